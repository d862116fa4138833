' Drives a two-step wizard that picks a protocol decoder, collects its settings and runs it over
' the captured samples, along with helpers the decoders use. Each time the form becomes visible it
' resets its controls. When dec_to_edit names an existing entry of active_decoders, it reloads
' that entry's settings from the matching protocol array and starts at step 1. The Next button
' moves from the protocol tree to the settings step, then calls the public decode_<node name>
' function by name; a True result refreshes the main form and closes this one. Decoded results
' live in active_decoders, eight slots whose n field indexes a per-protocol array such as
' onewire_decoders, and remove_decoder_active_list keeps those slots packed. detect_baud and
' detect_baud_can estimate a bit rate from the shortest gap between signal edges and snap it to a
' table of common rates.
Imports System.Math

Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    '--------------------------------------------
    Public add_dec_selected_step As Integer

    ''' <summary>
    ''' Runs on every visibility change, and the guard below lets only the shown case through.
    ''' Defaults are written before an edited decoder's settings overwrite them, so any field a
    ''' protocol does not store keeps its default.
    ''' </summary>
    Private Sub form_dec_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Visible Then Exit Sub ' closing only hides the wizard, so each opening sets it up again
        Me.Width = 320
        recover_chk.Checked = False
        text_baud.Text = "9600"
        bits_per_transfer.SelectedIndex = 3 '8
        baud_rate_incorrect_warning.Checked = Form1.warn_if_baud_incorrect
        can_ch_combo.SelectedIndex = 0
        spi_bits_per_trans.SelectedIndex = 3
        spi_mode.SelectedIndex = 0
        sda_combo.SelectedIndex = 0
        scl_combo.SelectedIndex = 1
        sdcka_combo.SelectedIndex = 0
        sdckb_combo.SelectedIndex = 1
        onewire_ch.SelectedIndex = 0
        manchester_ch.SelectedIndex = 0
        lin_ch.SelectedIndex = 0
        ' Every step panel is placed at the same point, so the panels occupy one spot on the form.
        GroupBox1.Location = New Point(12, 12)
        Group_uart.Location = New Point(12, 12)
        group_spi.Location = New Point(12, 12)
        group_i2c.Location = group_spi.Location
        onewire_group.Location = group_spi.Location
        maple_group.Location = group_spi.Location
        manchester_group.Location = group_spi.Location
        lin_group.Location = group_spi.Location
        can_group.Location = group_spi.Location
        ' A non-negative dec_to_edit is an index into active_decoders. That entry's id selects the
        ' tree node (looked up by key) and the protocol, and its n selects the record within that
        ' protocol's own settings array.
        If dec_to_edit > (-1) Then
            'we must edit a selected decoder
            tree_dec.SelectedNode = tree_dec.Nodes.Item(active_decoders(dec_to_edit).id)
            Select Case active_decoders(dec_to_edit).id
                Case "uart"
                    uart_ch.SelectedIndex = uart_decoders(active_decoders(dec_to_edit).n).channel
                    text_baud.Text = uart_decoders(active_decoders(dec_to_edit).n).baud_txt
                    bits_per_transfer.SelectedIndex = uart_decoders(active_decoders(dec_to_edit).n).bits_per_trans_index
                    parity_check.Checked = uart_decoders(active_decoders(dec_to_edit).n).parity
                    inversed_logic.Checked = uart_decoders(active_decoders(dec_to_edit).n).inversed_logic
                    lsb_first.Checked = uart_decoders(active_decoders(dec_to_edit).n).lsb
                Case "spi"
                    spi_mosi.SelectedIndex = spi_decoders(active_decoders(dec_to_edit).n).mosi_ch
                    spi_miso.SelectedIndex = spi_decoders(active_decoders(dec_to_edit).n).miso_ch
                    spi_clk.SelectedIndex = spi_decoders(active_decoders(dec_to_edit).n).sck_ch
                    spi_cs.SelectedIndex = spi_decoders(active_decoders(dec_to_edit).n).cs_ch
                    LSB_first_spi.Checked = spi_decoders(active_decoders(dec_to_edit).n).lsb
                    cs_active_high.Checked = spi_decoders(active_decoders(dec_to_edit).n).cs_high

                    spi_bits_per_trans.SelectedIndex = spi_decoders(active_decoders(dec_to_edit).n).bits_per_transfer_index
                    spi_mode.SelectedIndex = spi_decoders(active_decoders(dec_to_edit).n).mode_index
                    chk_miso.Checked = spi_decoders(active_decoders(dec_to_edit).n).chk_miso
                    chk_mosi.Checked = spi_decoders(active_decoders(dec_to_edit).n).chk_mosi
                Case "i2c"
                    scl_combo.SelectedIndex = i2c_decoders(active_decoders(dec_to_edit).n).scl_ch
                    sda_combo.SelectedIndex = i2c_decoders(active_decoders(dec_to_edit).n).sda_ch
                    decode_add_8.Checked = i2c_decoders(active_decoders(dec_to_edit).n).add_8

                Case "onewire"
                    onewire_ch.SelectedIndex = onewire_decoders(active_decoders(dec_to_edit).n).channel

                Case "maple"
                    sdcka_combo.SelectedIndex = maple_decoders(active_decoders(dec_to_edit).n).sdcka_ch
                    sdckb_combo.SelectedIndex = maple_decoders(active_decoders(dec_to_edit).n).sdckb_ch

                Case "lin"
                    lin_ch.SelectedIndex = lin_decoders(active_decoders(dec_to_edit).n).channel
                    lin2.Checked = lin_decoders(active_decoders(dec_to_edit).n).v2

                Case "can"
                    can_ch_combo.SelectedIndex = can_decoders(active_decoders(dec_to_edit).n).channel
                    can_baud_text.Text = can_decoders(active_decoders(dec_to_edit).n).baud_txt

                Case "manchester"
                    manchester_ch.SelectedIndex = manchester_decoders(active_decoders(dec_to_edit).n).channel
                    man_biphase.Checked = manchester_decoders(active_decoders(dec_to_edit).n).biphase
                    manchester_transistion10.Checked = manchester_decoders(active_decoders(dec_to_edit).n).logic10
                    ' The two transition radio buttons always get opposite values from the single
                    ' logic10 flag.
                    manchester_transistion01.Checked = Not manchester_decoders(active_decoders(dec_to_edit).n).logic10

            End Select
            add_dec_selected_step = 1 'go to second step because we already have chosen a decoder
        Else
            'no decoder is being edited
            If last_chosed_protocol <> "" Then tree_dec.SelectedNode = tree_dec.Nodes.Item(last_chosed_protocol)
            add_dec_selected_step = 0 'start from begining
        End If
        ' Passes the step picked above to select_step: 0 for the protocol tree, 1 for the
        ' settings.
        select_step(add_dec_selected_step)
    End Sub

    ''' <summary>
    ''' Next button. Step 0 advances only once a protocol node is selected, and step 1 runs that
    ''' protocol's decoder. In both cases the active list is reorganised afterwards and the current
    ''' step is passed to select_step, even after the form has closed.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_next.Click
        Dim the_function_name As String
        Dim is_edit As Boolean = False
        If dec_to_edit > (-1) Then is_edit = True
        Select Case add_dec_selected_step
            Case 0 'tree view
                If tree_dec.SelectedNode Is Nothing Then Exit Select ' no protocol chosen yet
                add_dec_selected_step += 1
            Case 1 'decoder parameters
                ' Late binding: the tree node's Name must match a public decode_ function of this
                ' form, called as (refresh, ref_n_dec, edit). For the node named onewire this
                ' becomes decode_onewire(False, 0, is_edit), and a name with no matching method
                ' throws at run time.
                the_function_name = "decode_" & tree_dec.SelectedNode.Name
                If CallByName(Me, the_function_name, CallType.Method, False, 0, is_edit) = True Then
                    Form1.drawing_changed = True
                    redraw_frontbuffer = True
                    ' Clearing dec_to_edit before closing means the next opening starts in add
                    ' mode at step 0.
                    dec_to_edit = -1
                    Form1.reorganise_active_enc_list()
                    Form1.write_decoding_report()
                    Me.Close()
                    Call Form1.Form1_Resize(sender, e)
                End If
        End Select
        Form1.reorganise_active_enc_list()
        select_step(add_dec_selected_step)
    End Sub

    ''' <summary>
    ''' Estimates a UART bit rate on channel j from the shortest interval between consecutive signal
    ''' transitions, then snaps it to the closest entry of the table below.
    ''' </summary>
    Public Function detect_baud(ByVal j As Integer) As Integer
        Dim v, pos_old, min_gap, gap, next_common_baud_index As Integer
        Dim counter, previous_init, i As Integer
        ' Fourteen common rates at indices 0 to 13, in descending order; the snapping loop depends
        ' on that order.
        Dim baud_values(13) As Integer
        min_gap = 999999999
        i = 0
        baud_values(i) = 230400 : i += 1
        baud_values(i) = 115200 : i += 1
        baud_values(i) = 57600 : i += 1
        baud_values(i) = 38400 : i += 1
        baud_values(i) = 19200 : i += 1
        baud_values(i) = 9600 : i += 1
        baud_values(i) = 8192 : i += 1
        baud_values(i) = 7200 : i += 1
        baud_values(i) = 4800 : i += 1
        baud_values(i) = 2400 : i += 1
        baud_values(i) = 1800 : i += 1
        baud_values(i) = 1200 : i += 1
        baud_values(i) = 600 : i += 1
        baud_values(i) = 300 : i += 1
        '-----------------------------
        next_common_baud_index = 0
        pos_old = 0
        ' An edge is any change from the previous sample value. The first two transitions are not
        ' measured, at most 500 are examined, and edges in the last 55 samples are ignored.
        ' Because pos_old starts at 0, the first measured gap runs from sample 0 to the third
        ' transition.
        previous_init = plot(j, 0)
        counter = 0
        For v = 0 To Form1.n_samples_v2
            If plot(j, v) <> previous_init Then
                counter += 1
                previous_init = plot(j, v)
                If counter > 500 Then Exit For
                If counter > 2 Then
                    If v < Form1.n_samples_v2 - 55 Then
                        gap = Abs(v - pos_old)
                        If gap > 0 And gap < min_gap Then
                            min_gap = Abs(v - pos_old)
                        End If
                        pos_old = v
                    End If
                End If
            End If
        Next v
        ' min_gap is in samples and sample_period_ms in milliseconds, so this gives bits per
        ' second, rounded when stored as Integer. Example: with 1 µs samples (0.001 ms) and a
        ' shortest gap of 104 samples, 1000 / 0.104 gives 9615.
        detect_baud = 1000 / (min_gap * Form1.sample_period_ms)
        ' Walks the descending table and stops at the first rate that is closer than the next one.
        ' For 9615, indices 0 to 4 each lose to their neighbour, and at index 5 the distance to
        ' 9600 (15) beats the distance to 8192 (1423), so 9600 is returned. A value closer to 300
        ' than to 600 matches nothing and is returned as measured.
        For i = 0 To 12
            If Abs(detect_baud - baud_values(i)) < Abs(detect_baud - baud_values(i + 1)) Then
                detect_baud = baud_values(i)
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Uses the same edge-gap measurement as detect_baud, snapped to common CAN bit rates instead.
    ''' </summary>
    Public Function detect_baud_can(ByVal j As Integer) As Integer
        Dim v, pos_old, min_gap, gap, next_common_baud_index As Integer
        Dim counter, previous_init, i As Integer
        Dim baud_values(13) As Integer
        min_gap = 999999999
        i = 0
        ' Rates in descending order; the last five slots all hold 10000.
        baud_values(i) = 1000000 : i += 1
        baud_values(i) = 800000 : i += 1
        baud_values(i) = 500000 : i += 1
        baud_values(i) = 250000 : i += 1
        baud_values(i) = 125000 : i += 1
        baud_values(i) = 100000 : i += 1

        baud_values(i) = 50000 : i += 1
        baud_values(i) = 33300 : i += 1
        baud_values(i) = 20000 : i += 1
        baud_values(i) = 10000 : i += 1
        baud_values(i) = 10000 : i += 1
        baud_values(i) = 10000 : i += 1
        baud_values(i) = 10000 : i += 1
        baud_values(i) = 10000 : i += 1

        '-----------------------------
        next_common_baud_index = 0
        pos_old = 0
        previous_init = plot(j, 0)
        counter = 0
        For v = 0 To Form1.n_samples_v2
            If plot(j, v) <> previous_init Then
                counter += 1
                previous_init = plot(j, v)
                If counter > 500 Then Exit For
                If counter > 2 Then
                    If v < Form1.n_samples_v2 - 55 Then
                        gap = Abs(v - pos_old)
                        If gap > 0 And gap < min_gap Then
                            min_gap = Abs(v - pos_old)
                        End If
                        pos_old = v
                    End If
                End If
            End If
        Next v
        ' Same bits-per-second conversion as detect_baud. For example, 2 µs samples with a
        ' shortest gap of 4 give 1000 / 0.008 = 125000.
        detect_baud_can = 1000 / (min_gap * Form1.sample_period_ms)
        ' Because of the repeated 10000 entries, every comparison from index 9 on is a tie that
        ' never succeeds. A measured rate closer to 10000 than to 20000 is therefore returned as
        ' measured.
        For i = 0 To 12
            If Abs(detect_baud_can - baud_values(i)) < Abs(detect_baud_can - baud_values(i + 1)) Then
                detect_baud_can = baud_values(i)
                Exit For
            End If
        Next i
    End Function

    '------------------------------------------------------------------------------------------------
    Public Sub remove_decoder_active_list(ByVal active_dec As Integer)
        ' Takes the slot to drop. decode_onewire calls it when the user agrees to take over a
        ' channel that another decoder holds.
        Dim i As Integer
        ' Slots 0 to 7 form a packed list, and removing one moves every later entry down one
        ' place. The last slot is emptied, which marks it free.
        For i = active_dec To 6
            active_decoders(i) = active_decoders(i + 1)
        Next i
        If dec_to_edit > active_dec Then dec_to_edit -= 1 ' the decoder being edited moves down too
        ' The copies share their arrays, so the emptied last slot gets arrays of its own.
        active_decoders(7).id = ""
        ' New Boolean(8) gives nine flags, indices 0 to 8, and std_bytes gets DEC_N_STD_BYTES + 1
        ' entries.
        active_decoders(7).channels_used = New Boolean(8) {}
        active_decoders(7).std_bytes = New std_byte(Form1.DEC_N_STD_BYTES) {}
        For i = 0 To Form1.DEC_N_STD_BYTES
            ' Each entry holds four text forms, indices 0 to 3, which decode_onewire fills from
            ' longest to shortest.
            active_decoders(7).std_bytes(i).dec_text = New decoder_text(3) {}
        Next
        ' The main form rebuilds its view of the list, and the front buffer is flagged for redraw.
        Form1.reorganise_active_enc_list()
        redraw_frontbuffer = True
    End Sub

    '------------------------------------------------------------------------------------------------
    Public Function decode_onewire(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, ByVal edit As Boolean) As Boolean
        ' Decodes the 1-Wire traffic on the selected channel into active_decoders entries: RESET
        ' and PRESENCE markers plus LSB-first data bytes. It returns False when no samples are
        ' loaded or the user declines to take over a busy channel, and True otherwise. When edit
        ' is False the call is an add, and dec_to_edit is cleared. refresh = True reloads the
        ' channel from onewire_decoders(ref_n_dec).
        Dim ch_to_edit, out_n, i_ad, i_deb, i_d, bit_value, i, active_dec As Integer
        Dim earlier_test, recognized_preset, reset_found, present_flag, waiting_first_reset As Boolean
        Dim bit_delay As Double
        Dim samples_to_wait As Integer
        Dim k_aux As Integer
        Dim current_ch As Integer
        Dim loop_int, byte_counter, state, byte_value As Integer
        Dim the_function_name As String

        the_function_name = "onewire"
        'determine channel
        If edit = False Then dec_to_edit = (-1)
        If sampling_done = False Then
            MsgBox("Cannot perform decoding if no samples are loaded. Capture samples first or load existing data stream", vbOKOnly, "SCANALOGIC 2")
            Return False
        End If
        If refresh = True Then onewire_ch.SelectedIndex = onewire_decoders(ref_n_dec).channel
        ch_to_edit = onewire_ch.SelectedIndex
        'make sure no other decoder uses the channel
        For active_dec = 0 To 7
            If active_decoders(active_dec).id <> the_function_name And active_decoders(active_dec).id <> "" Then
                For current_ch = 0 To 7
                    If active_decoders(active_dec).channels_used(current_ch) = True Then
                        If current_ch = ch_to_edit Then
                            If MsgBox("Channel " & (ch_to_edit + 1).ToString & " is currently used by another decoder (" & dec_name(active_decoders(active_dec).id) & ")" & vbCrLf & _
                               "do you wish to clear existing decoding data and continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2") = MsgBoxResult.No Then
                                Return False
                            Else
                                remove_decoder_active_list(active_dec)
                                active_dec -= 1 ' the next decoder moved into this slot
                                Exit For
                            End If
                        End If
                    End If
                Next current_ch
            End If
        Next active_dec
        '--------------------------------------
        If dec_to_edit < 0 Then
            'find inactive onewire decoder with same ch
            For active_dec = 0 To 7
                ' In add mode, an existing 1-Wire entry on the same channel is emptied so it is
                ' replaced rather than duplicated. The first empty slot then receives the result.
                If active_decoders(active_dec).id = the_function_name And onewire_decoders(active_decoders(active_dec).n).channel = ch_to_edit Then
                    active_decoders(active_dec).id = ""
                End If
            Next active_dec
            'find inactive onewire decoder empty place
            For active_dec = 0 To 7
                If active_decoders(active_dec).id = "" Then
                    out_n = active_dec
                    Exit For
                End If
            Next active_dec
        Else
            out_n = dec_to_edit
        End If
        '-----------------------------------
        'find free onewire decoders
        For active_dec = 0 To 7
            ' Releases each onewire_decoders record except those on another channel that an active
            ' 1-Wire slot still references. The GoTo skips the release for those. Records on the
            ' chosen channel are released and can be reclaimed below.
            If onewire_decoders(active_dec).used = True And onewire_decoders(active_dec).channel <> onewire_ch.SelectedIndex Then
                For loop_int = 0 To 7
                    If active_decoders(loop_int).id = the_function_name And active_decoders(loop_int).n = active_dec Then GoTo decoder_in_use
                Next loop_int
            End If
            onewire_decoders(active_dec).used = False
decoder_in_use:
        Next active_dec
        '----------
        active_decoders(out_n).id = the_function_name
        ' Claims the lowest-numbered free record for this slot.
        For loop_int = 0 To 7
            If onewire_decoders(loop_int).used = False Then
                active_decoders(out_n).n = loop_int
                onewire_decoders(loop_int).used = True
                Exit For
            End If
        Next loop_int

        current_n_decoder = active_decoders(out_n).n
        onewire_decoders(current_n_decoder).channel = onewire_ch.SelectedIndex

        active_decoders(out_n).show = True

        onewire_decoders(current_n_decoder).used = True
        'now clear all channels used
        For loop_int = 0 To 7
            active_decoders(out_n).channels_used(loop_int) = False
        Next loop_int
        ' Only this channel is marked as used, and the conflict check above reads these flags on
        ' later runs.
        active_decoders(out_n).channels_used(ch_to_edit) = True

        byte_value = 0
        state = 0
        i = 0
        waiting_first_reset = True
        ' recognized_preset starts True and earlier_test starts False (its default), so no pulse
        ' is decoded until the first reset has been seen.
        recognized_preset = True
        reset_found = False
        ' Called before entries are written again from index 0.
        clear_previous_dec_text(out_n)
        current_ch = ch_to_edit

        '-------------------------
        byte_counter = 0
        i = 0
        ' k_aux only bounds the pass count. The scan position is i, and progress comes from jumps
        ' back to next_edge, each of which searches for the next falling edge from i.
        For k_aux = 0 To Form1.n_samples_v2
next_edge:
            ' Except at the very start, first skip ahead to where the line is high again, so the
            ' previous low pulse is not found a second time.
            If i > 0 Then
                For loop_int = i To Form1.n_samples_v2
                    i = loop_int
                    If plot(current_ch, loop_int) = 1 Then
                        Exit For
                    End If
                Next loop_int
            End If
            For loop_int = i To Form1.n_samples_v2
                ' Right after a reset earlier_test is set. If the line then stays high for more
                ' than 60 µs with no falling edge, recognized_preset is set and the pulses that
                ' follow are skipped until the next reset. Elapsed time is the sample count times
                ' sample_period_ms * 1000, in microseconds.
                If earlier_test And ((loop_int - i) * (Form1.sample_period_ms * 1000) > 60) Then
                    'reset longerthan 60
                    recognized_preset = True
                    i = loop_int
                    GoTo next_edge
                End If
                ' A falling edge, and i_ad marks the start of the low pulse. An edge on the final
                ' sample ends decoding.
                If plot(current_ch, loop_int) = 0 Then
                    If loop_int < Form1.n_samples_v2 Then
                        i = loop_int
                        i_ad = loop_int
                        GoTo OK_gate1
                    Else
                        GoTo all_done
                    End If
                End If
            Next loop_int
            GoTo all_done
OK_gate1:
            '-----
            bit_delay = 0
            ' 480 µs expressed in samples and rounded to Integer: 480 with 1 µs samples, 120 with
            ' 4 µs samples. If the line stays low for the whole window, the pulse counts as a
            ' reset.
            samples_to_wait = 480 / (Form1.sample_period_ms * 1000)
            '-----
            For i_d = i To i + samples_to_wait
                i = i_d
                'if no edge in detected within x us then consider the device released the line...
                bit_delay += Form1.sample_period_ms * 1000
                ' Line released: the low time in bit_delay decides what the pulse was.
                If plot(current_ch, i_d) = 1 Then
                    'mesure the duration until the slave recovers
                    If bit_delay < 60 And earlier_test Then ' this is an invalid presence but a valid reset
                        earlier_test = False
                    End If
                    '-------
                    If bit_delay > 450 Then 'slave took too long to replay
                        ' A low longer than 450 µs that ends inside the window is treated as a
                        ' short reset. Leaving the loop sends it to the reset block below with the
                        ' warning text.
                        reset_found = True
                        Exit For
                    End If
                    If earlier_test = False Then
                        ' Data-bit path, taken only when a presence pulse started within 60 µs of
                        ' the reset.
                        If recognized_preset = False Then
                            If state = 0 Then
                                active_decoders(out_n).std_bytes(byte_counter).start_sample = i_ad
                            End If
                            ' A low of up to 15 µs reads as 1 and a longer one as 0. Bits arrive
                            ' least significant first, so bits 1,0,1,1,0,0,0,0 give 1 + 4 + 8 =
                            ' 13.
                            If bit_delay > 15 Then bit_value = 0 Else bit_value = 1
                            byte_value += bit_value * (2 ^ state)
                            state += 1
                            ' After eight bits the byte gets its end sample, two text forms and
                            ' its channel, and the next entry begins.
                            If state >= 8 Then
                                active_decoders(out_n).std_bytes(byte_counter).stop_sample = i_d
                                active_decoders(out_n).std_bytes(byte_counter).dec_text(0) = generate_decoder_text_for_a_byte(byte_value, True, True, True, True)
                                active_decoders(out_n).std_bytes(byte_counter).dec_text(1) = generate_decoder_text_for_a_byte(byte_value, True, True, False, True)
                                active_decoders(out_n).std_bytes(byte_counter).ch = current_ch
                                state = 0
                                byte_value = 0
                                byte_counter += 1
                            End If
                        Else
                            GoTo next_edge
                        End If
                    Else
                        'this is a preset > 60us
                        If bit_delay >= 60 Then
                            'reset should not come before 60us
                            earlier_test = False ' this is first detected slave preset...
                            'present_flag <> 0 means we are counting a preset BUT presence could have finished and we are still in preset (which is valid)
                            present_flag = True
                            ' A low of at least 60 µs straight after a reset is a presence pulse.
                            ' It is recorded from its falling edge to the first high sample, which
                            ' is already at i.
                            If recognized_preset = False Then
                                active_decoders(out_n).std_bytes(byte_counter).start_sample = i_ad
                                For i_deb = i To Form1.n_samples_v2
                                    If plot(current_ch, i_deb) = 1 Then
                                        active_decoders(out_n).std_bytes(byte_counter).stop_sample = i_deb
                                        active_decoders(out_n).std_bytes(byte_counter).dec_text(0).pre_txt = "PRESENCE"
                                        active_decoders(out_n).std_bytes(byte_counter).dec_text(1).pre_txt = "PRES"
                                        active_decoders(out_n).std_bytes(byte_counter).dec_text(2).pre_txt = "P"
                                        active_decoders(out_n).std_bytes(byte_counter).dec_text(3).pre_txt = ""
                                        active_decoders(out_n).std_bytes(byte_counter).ch = current_ch
                                        byte_counter += 1
                                        GoTo next_edge
                                    End If
                                    If i_deb >= Form1.n_samples_v2 Then GoTo all_done
                                Next i_deb
                            Else
                                GoTo next_edge
                            End If
                        End If
                    End If
                    '-----
                    If i_d < Form1.n_samples_v2 Then
                        GoTo next_edge
                    Else
                        GoTo all_done
                    End If
                End If
            Next i_d
            'reset last byte to end of packet
            state = 0
            ' Reached when the line stayed low through the whole window or a short reset left the
            ' loop. Any partial byte is dropped and the flags are rearmed for the presence test
            ' that follows a reset.
            byte_value = 0
            earlier_test = True
            present_flag = False
            waiting_first_reset = False
            recognized_preset = False
            ' The reset entry runs from the falling edge to the first high sample after it, and
            ' scanning resumes from there.
            active_decoders(out_n).std_bytes(byte_counter).start_sample = i_ad
            For i_deb = i To Form1.n_samples_v2
                If plot(current_ch, i_deb) = 1 Then
                    active_decoders(out_n).std_bytes(byte_counter).stop_sample = i_deb
                    ' reset_found selects the warning text and is then cleared for the next reset.
                    If reset_found = True Then
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(0).pre_txt = "WARNING: RESET < 480µS!"
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(1).pre_txt = "RST!"
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(2).pre_txt = "R!"
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(3).pre_txt = "!"
                        reset_found = False
                    Else
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(0).pre_txt = "RESET"
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(1).pre_txt = "RST"
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(2).pre_txt = "R"
                        active_decoders(out_n).std_bytes(byte_counter).dec_text(3).pre_txt = ""
                    End If

                    active_decoders(out_n).std_bytes(byte_counter).ch = current_ch
                    byte_counter += 1
                    i = i_deb
                    GoTo next_edge
                End If
                If i_deb >= Form1.n_samples_v2 Then GoTo all_done
            Next i_deb
            GoTo next_edge
        Next k_aux
all_done:
        ' Every decoding path lands here, including reaching the end of the samples mid-pulse. The
        ' 1-Wire display toggle is enabled and turned on, and True tells the caller to refresh.
        Form1.drawing_changed = True
        ow_show.Enabled = True
        ow_show.Checked = True
        Return True
    End Function
    '------------------------------------------------------------------------------------------------
End Class
