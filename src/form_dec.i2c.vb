' Decodes an I2C bus capture from the form's sample data into labelled markers for display.
' decode_i2c first sorts out decoder bookkeeping: it settles channel clashes with other decoder
' types, picks a slot in active_decoders and a free entry in i2c_decoders, and records the SDA and
' SCL channels. It then walks the samples with GoTo labels acting as a state machine: find a
' START, read the address byte and its ACK, then read data bytes and ACKs until a STOP or repeated
' START. The small i2c_* predicates each test a two-sample window at s and s+1 on one line, so
' each edge is found between a sample and the one after it.
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False without decoding when no samples are loaded or when the user declines to clear
    ''' a clashing decoder. Otherwise it fills std_bytes of the chosen active_decoders slot, stores
    ''' the configuration in i2c_decoders(current_n_decoder), sets Form1.drawing_changed and returns
    ''' True.
    ''' </summary>
    Public Function decode_i2c(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, ByVal edit As Boolean) As Boolean
        'arguments from function call
        '[ref_n_dec] index / number of the decoder from which data will be extracted
        '[refresh] will refresh control content with data stored in memory

        'dec_edit: when true, extract parameters from specified decoder instead of GUI. This will retain modifications. Deocding will be performed on the edited decoder instead of a new one.
        Dim dec_to_edit_temp As Integer
        ' A fresh decode sets dec_to_edit to -1 so the slot selection further down allocates a new
        ' active_decoders entry; in edit mode the existing dec_to_edit slot is decoded again in
        ' place.
        If Not edit Then
            dec_to_edit = -1
        End If

        If sampling_done = False Then
            MsgBox("Cannot perform decoding if no samples are loaded. Capture samples first or load existing data stream", , "SCANALOGIC 2")
            Return False
        End If
        If sampling_done = False Then Return False
        If refresh Then
            ' With refresh, the combos are loaded from stored decoder ref_n_dec, so the channels
            ' and the add_8 option that are read from the GUI below are that decoder's settings.
            sda_combo.SelectedIndex = i2c_decoders(ref_n_dec).sda_ch
            scl_combo.SelectedIndex = i2c_decoders(ref_n_dec).scl_ch
            decode_add_8.Checked = i2c_decoders(ref_n_dec).add_8
        End If

        i2c_replace_legend.Checked = True

        ' Because the box is forced on just above, both chosen channels always get their legends
        ' renamed to SDA and SCL.
        If i2c_replace_legend.Checked = True Then
            Form1.setting_legend(sda_combo.SelectedIndex) = "SDA"
            Form1.setting_legend(scl_combo.SelectedIndex) = "SCL"
        End If

        Dim j As Integer = 0
        Dim dec_name As String = "i2c"
        Dim scl_channel, sda_channel As Integer
        sda_channel = sda_combo.SelectedIndex
        scl_channel = scl_combo.SelectedIndex
        ' Index 0 holds SDA and index 1 holds SCL; the clash checks and the channels_used update
        ' below both use this pair.
        Dim new_decoder_channels(1) As Integer
        new_decoder_channels(0) = sda_combo.SelectedIndex
        new_decoder_channels(1) = scl_combo.SelectedIndex
        'check if channels are used by other decoders
        'using For loops, find existing channel configuration for requested decoder
        For i = 0 To 7
            ' Only decoders of another type are checked here; overlaps with other i2c decoders are
            ' handled after this loop. Any channel flagged in channels_used that equals either
            ' requested channel brings up the prompt.
            If (active_decoders(i).id <> dec_name) And (active_decoders(i).id <> "") Then
                For j = 0 To 7
                    If active_decoders(i).channels_used(j) = True Then
                        For c = 0 To 1
                            If j = new_decoder_channels(c) Then
                                'ask user if he wants to override that decoder
                                If MsgBox("Channel " & (new_decoder_channels(c) + 1).ToString & " is currently used by another decoder (" & general_functions.dec_name(active_decoders(i).id) & ")" & vbNewLine & "do you wish to clear existing decoding data and continue?", 4, "SCANALOGIC-2") = MsgBoxResult.No Then
                                    Return False
                                Else
                                    remove_decoder_active_list(i)
                                    i -= 1 ' the next decoder moved into this slot
                                    ' The jump lands on the outer Next, which undoes the
                                    ' decrement, so index i is checked again with whatever entry
                                    ' now sits there.
                                    GoTo continue_next_decoder
                                End If
                            End If
                        Next
                    End If
                Next
            End If
continue_next_decoder:
        Next
        'remove previous decode text of curent curremt decoder
        'if new decoder, delete existing decoder with same signature
        If dec_to_edit < 0 Then
            For i = 0 To 7
                ' Any existing i2c decoder that shares either channel, in either role, is dropped.
                ' For example, a new SDA=0/SCL=1 decoder replaces one on SDA=1/SCL=2 because
                ' channel 1 overlaps.
                If (active_decoders(i).id = dec_name) And ((i2c_decoders(active_decoders(i).n).scl_ch = new_decoder_channels(0) Or i2c_decoders(active_decoders(i).n).scl_ch = new_decoder_channels(1) Or i2c_decoders(active_decoders(i).n).sda_ch = new_decoder_channels(0) Or i2c_decoders(active_decoders(i).n).sda_ch = new_decoder_channels(1))) Then
                    active_decoders(i).id = ""
                End If
            Next
            'find first empty array index
            For i = 0 To 7
                If active_decoders(i).id = "" Then
                    dec_to_edit_temp = i
                    Exit For
                End If
            Next
        Else
            dec_to_edit_temp = dec_to_edit
        End If
        'search for unused and available i2c_decoder elements
        'decrease by one for unused slots that are not suing the same scl_ch anymore
        For i = 0 To 7
            ' An i2c_decoders entry stays marked used only when its SCL differs from the selected
            ' one and some active i2c decoder still points at it through n. Every other entry is
            ' released here, including one on the same SCL.
            If (i2c_decoders(i).used = True) And (i2c_decoders(i).scl_ch <> scl_combo.SelectedIndex) Then
                For j = 0 To 7
                    If active_decoders(j).id = dec_name And active_decoders(j).n = i Then
                        GoTo continue_next_i2c_dec
                    End If
                Next
            End If
            i2c_decoders(i).used = False
continue_next_i2c_dec:
        Next
        active_decoders(dec_to_edit_temp).id = dec_name
        ' Takes the lowest free i2c_decoders entry; that index is stored in n and becomes
        ' current_n_decoder.
        For i = 0 To 7
            If i2c_decoders(i).used = False Then
                active_decoders(dec_to_edit_temp).n = i
                i2c_decoders(i).used = True
                Exit For
            End If
        Next
        current_n_decoder = active_decoders(dec_to_edit_temp).n
        'save decoder input channels
        i2c_decoders(current_n_decoder).scl_ch = scl_combo.SelectedIndex
        i2c_decoders(current_n_decoder).sda_ch = sda_combo.SelectedIndex

        active_decoders(dec_to_edit_temp).show = True
        i2c_decoders(current_n_decoder).used = True
        i2c_decoders(current_n_decoder).add_8 = decode_add_8.Checked

        'update channels_used array depending on current configuration
        'erase previous
        For i = 0 To 7
            ' All eight flags are cleared first so that channels from an edited slot's earlier
            ' configuration do not linger.
            active_decoders(dec_to_edit_temp).channels_used(i) = False
        Next
        'add current channels
        For i = 0 To 1
            active_decoders(dec_to_edit_temp).channels_used(new_decoder_channels(i)) = True
        Next

        'perform i2c decoding

        Dim byte_value As Object
        Dim byte_index As Integer
        Dim data_bit As Integer

        ' Distance in samples between the first two SCL rising edges of the address byte, measured
        ' once. Markers span half of it on each side of their sample. It stays zero until it is
        ' measured.
        Dim clock_half_period As Integer

        Dim startofbyte As Integer
        Dim last_start As Integer

        Dim MasterWrite As Integer

        ' The stopwatch starts before retry_decode_i2c, so the printed time includes the measuring
        ' pass.
        Dim sw As New Stopwatch
        sw.Reset()
        sw.Start()
        startofbyte = 0
        clock_half_period = 0

' Entered a second time once clock_half_period is known. The markers from the first pass are
' cleared and the scan restarts at sample 0, so the markers written afterwards use the measured
' width.
retry_decode_i2c:
        'clear previous decoding data from decoding text lists
        clear_previous_dec_text(dec_to_edit_temp)

        'also tested for clock stretching!
        byte_index = 0
        j = 0

loop_find_start:
        ' START means SCL is high at i and i+1 while SDA falls between them. Example: with
        ' clock_half_period = 40 and the edge at sample 1000, the marker spans 980 to 1020. If no
        ' START is found, execution falls through to the next label with j at the last sample.
        For i = j To Form1.n_samples_v2
            j = i
            If i2c_scl_high(scl_channel, sda_channel, i) Then 'start begins with scl high and sda toggling
                If i2c_sda_change(scl_channel, sda_channel, i) Then 'start begins with scl high and sda toggling
                    If i2c_sda_falling(scl_channel, sda_channel, i) Then 'start begins with scl high and sda fallings

                        'save information for byte n°0 (start)
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).ch = sda_channel
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).start_sample = j - clock_half_period / 2
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).stop_sample = j + clock_half_period / 2
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "START"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "STRT"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "ST"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "S"

                        byte_index += 1
                        j += 1
                        GoTo loop_find_a_bit
                    End If
                End If
            End If
        Next
' Address phase: nine SCL rising edges give seven address bits, the R/W bit and the ACK bit.
loop_find_a_bit:
        'decode addresse / RW
        'first bit is '7' --> MSB
        'last bit is '0'
        byte_value = 0
        data_bit = 0

        For i = j To Form1.n_samples_v2
            j = i
            If i2c_scl_high(scl_channel, sda_channel, i) Then
                If i2c_sda_change(scl_channel, sda_channel, i) Then
                    ' A rising SDA while SCL is high is a STOP. A falling one is a repeated START:
                    ' the code jumps back without recording it, and loop_find_start then records
                    ' it at this same sample.
                    If i2c_sda_rising(scl_channel, sda_channel, i) Then
                        'save information for byte n°0 (start)
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).ch = sda_channel
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).start_sample = j - clock_half_period / 2
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).stop_sample = j + clock_half_period / 2
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "STOP"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "STP"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "P"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "P"
                        byte_index += 1
                        j += 1
                        GoTo loop_find_start
                    Else
                        GoTo loop_find_start
                    End If
                End If
            End If

            ' The SDA bit is read at sample i, the last sample before SCL goes high, because
            ' i2c_scl_rising compares i with i+1.
            If i2c_scl_rising(scl_channel, sda_channel, i) Then
                data_bit += 1 'start counting the data bits
                If data_bit = 1 Then
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).ch = sda_channel
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).start_sample = j - clock_half_period * 1 / 2
                    startofbyte = j
                End If
                ' Example: rising edges at samples 100 and 140 give clock_half_period = 40 and
                ' trigger the single restart.
                If data_bit = 2 Then 'on the second scl_edge, we can compute the clock half period
                    If clock_half_period = 0 Then
                        clock_half_period = j - startofbyte
                        GoTo retry_decode_i2c
                    End If
                End If
                ' Bits 1 to 7 build the 7-bit address, most significant bit first.
                If data_bit < 8 Then 'from bit 1 to bit 7
                    byte_value = (byte_value * 2) + plot(sda_channel, i)
                ElseIf data_bit = 8 Then 'from bit 8 (write / read)
                    ' With add_8 the R/W bit is appended to give the 8-bit form. For address bits
                    ' 1010000 with R/W = 1, the value is 80 without the option and 161 with it.
                    If decode_add_8.Checked Then
                        byte_value = (byte_value * 2) + plot(sda_channel, i)
                    End If
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).stop_sample = j + clock_half_period * 1 / 2
                    last_start = byte_index
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0) = generate_decoder_text_for_a_byte(byte_value, True, True, False, True)
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1) = generate_decoder_text_for_a_byte(byte_value, True, True, False, True)
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2) = generate_decoder_text_for_a_byte(byte_value, True, True, False, True)
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3) = generate_decoder_text_for_a_byte(byte_value, True, True, False, False)
                    ' The R/W bit is read from SDA whether or not it was added to the value; 1
                    ' labels a read and 0 a write.
                    If plot(sda_channel, i) = 1 Then
                        'READ FROM SLAVE
                        MasterWrite = 1
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "Read from slave: "
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "Read from: "
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "R<<"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "R"
                    Else
                        MasterWrite = 0
                        'WRITE TO SLAVE
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "Write to slave: "
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "Write to: "
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "W>>"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "W"
                    End If
                    ' The address entry is closed here, so the ACK on bit 9 goes into the next
                    ' std_bytes entry.
                    byte_index += 1

                ElseIf data_bit = 9 Then 'ack/nack
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).ch = sda_channel
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).start_sample = j - clock_half_period * 1 / 2
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).stop_sample = j + clock_half_period * 1 / 2
                    ' SDA low on the ninth clock is an ACK; SDA high is a NACK.
                    If plot(sda_channel, i) = 0 Then
                        'ACK FROM SLAVE (0)
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "ACKNOWLEDGE FROM SLAVE"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "ACKNOWLEDGE"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "ACK"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "A"
                    Else
                        'NO ACK FROM SLAVE (1)
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "NO ACKNOWLEDGE!"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "NO ACK!"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "A!"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "!"
                    End If
                    byte_index += 1
                    j += 1
                    ' After the address ACK, every further byte up to a STOP or repeated START is
                    ' handled as data.
                    GoTo loop_find_other_bits
                End If
            End If

        Next
' Data phase: each pass reads eight bits and one ACK and then starts over for the next byte.
loop_find_other_bits:
        'decode next bytes until stop is found
        byte_value = 0
        data_bit = 0

        For i = j To Form1.n_samples_v2
            j = i
            If i2c_scl_high(scl_channel, sda_channel, i) Then
                If i2c_sda_change(scl_channel, sda_channel, i) Then
                    If i2c_sda_rising(scl_channel, sda_channel, i) Then
                        'save information for byte n°0 (start)
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).ch = sda_channel
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).start_sample = j - clock_half_period / 2
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).stop_sample = j + clock_half_period / 2
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "STOP"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "STP"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "P"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "P"
                        byte_index += 1
                        j += 1
                        GoTo loop_find_start
                    Else 'jump back to j +1 to detect start
                        ' The net effect is a rescan that starts four samples before the falling
                        ' SDA edge, so loop_find_start finds that edge again and records it as a
                        ' repeated START.
                        j -= 5 '5 samples before STOP condition must be high!
                        j += 1
                        GoTo loop_find_start
                    End If
                End If
            End If

            If i2c_scl_rising(scl_channel, sda_channel, i) Then
                data_bit += 1 'start counting the data bits
                If data_bit = 1 Then
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).ch = sda_channel
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).start_sample = j - clock_half_period * 1 / 2
                End If
                ' All eight data bits are shifted in, most significant first; the ninth edge is
                ' the ACK and is not added. Example: bits 00110101 give 53.
                If (data_bit < 9) Then
                    byte_value = (byte_value * 2) + plot(sda_channel, i)
                End If
                If data_bit = 8 Then
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).stop_sample = j + clock_half_period * 1 / 2
                    ' Data bytes get text for levels 0 to 2 only; the START, STOP, address and ACK
                    ' entries set all four levels.
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0) = generate_decoder_text_for_a_byte(byte_value, True, True, True, True)
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1) = generate_decoder_text_for_a_byte(byte_value, True, True, False, True)
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2) = generate_decoder_text_for_a_byte(byte_value, True, True, False, False)
                    byte_index += 1
                ElseIf data_bit = 9 Then 'ack/nack
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).ch = sda_channel
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).start_sample = j - clock_half_period * 1 / 2
                    active_decoders(dec_to_edit_temp).std_bytes(byte_index).stop_sample = j + clock_half_period * 1 / 2
                    If plot(sda_channel, i) = 0 Then
                        'ACK FROM SLAVE (0)
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "ACKNOWLEDGE FROM SLAVE"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "ACKNOWLEDGE"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "ACK"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "A"
                    Else
                        'NO ACK FROM SLAVE (1)
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(0).pre_txt = "NO ACKNOWLEDGE!"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(1).pre_txt = "NO ACK!"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(2).pre_txt = "A!"
                        active_decoders(dec_to_edit_temp).std_bytes(byte_index).dec_text(3).pre_txt = "!"
                    End If
                    byte_index += 1
                    j += 1
                    GoTo loop_find_other_bits
                End If
            End If
        Next
        If j < Form1.n_samples_v2 Then GoTo loop_find_other_bits
        sw.Stop()
        Debug.Print("i2c decoding done in :" & sw.ElapsedMilliseconds)
        ' decoded_packets counts every std_bytes entry written, markers included. START, address,
        ' ACK, one data byte, ACK and STOP give 6.
        i2c_decoders(current_n_decoder).decoded_packets = byte_index
        Form1.drawing_changed = True
        Return True
    End Function

    Function i2c_scl_high(ByVal scl_channel As Integer, ByVal sda_channel As Integer, _
                          ByVal s As Integer) As Boolean
        ' SCL counts as high only when samples s and s+1 are both 1; sda_channel is not read.
        If plot(scl_channel, s) = 1 And plot(scl_channel, s + 1) = 1 Then Return True
        Return False
    End Function

    Function i2c_scl_rising(ByVal scl_channel As Integer, ByVal sda_channel As Integer, _
                        ByVal s As Integer) As Boolean
        ' Rising means 0 at s and 1 at s+1 on SCL. The decoder counts these edges to number the
        ' bits of each byte.
        If plot(scl_channel, s) = 0 And plot(scl_channel, s + 1) = 1 Then Return True
        Return False
    End Function

    Function i2c_sda_rising(ByVal scl_channel As Integer, ByVal sda_channel As Integer, _
                ByVal s As Integer) As Boolean
        ' Used only while SCL is high, where a low-to-high SDA step marks a STOP.
        If plot(sda_channel, s) = 0 And plot(sda_channel, s + 1) = 1 Then Return True
        Return False
    End Function

    Function i2c_sda_falling(ByVal scl_channel As Integer, ByVal sda_channel As Integer, _
            ByVal s As Integer) As Boolean
        ' Used only while SCL is high, where a high-to-low SDA step marks a START or a repeated
        ' START.
        If plot(sda_channel, s) = 1 And plot(sda_channel, s + 1) = 0 Then Return True
        Return False
    End Function

    Function i2c_sda_change(ByVal scl_channel As Integer, ByVal sda_channel As Integer, _
            ByVal s As Integer) As Boolean
        ' Any difference on SDA between s and s+1. Callers then use i2c_sda_rising or
        ' i2c_sda_falling to tell the direction.
        If plot(sda_channel, s) <> plot(sda_channel, s + 1) Then Return True
        Return False
    End Function

End Class
