' Decodes a UART stream from one captured logic channel into labelled entries for the form's
' decoder view, and holds the dialog's small event handlers. decode_uart reads its settings from
' the dialog controls, or first copies them into the controls from a saved uart_decoders entry. It
' then checks the settings, clears other decoders on the same channel, and claims an
' active_decoders slot linked to a free uart_decoders slot. It then walks the samples frame by
' frame, writing START, data and PARITY entries into that slot's std_bytes list, which
' inc_std_byte advances and grows. At the end it sets redraw_frontbuffer.
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Advances the entry index passed by reference and, when it would point past the end of
    ''' std_bytes, doubles the array; since ReDim takes an upper bound, 100 elements become 201.
    ''' Every element, old and new, then gets dec_text resized to upper bound 3, so new slots have
    ''' text fields to write into.
    ''' </summary>
    Public Sub inc_std_byte(ByRef cur_val As Integer, ByVal active_dec As Integer)
        cur_val = cur_val + 1
        If active_decoders(active_dec).std_bytes.Length < (cur_val + 1) Then
            ReDim Preserve active_decoders(active_dec).std_bytes(active_decoders(active_dec).std_bytes.Length * 2)
            For i As Integer = 0 To (active_decoders(active_dec).std_bytes.Length - 1)
                ReDim Preserve active_decoders(active_dec).std_bytes(i).dec_text(3)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows a message and returns False when no samples are loaded, no channel or baud is set, a
    ''' bit is under 10 samples long, or the user refuses to clear a clashing decoder; otherwise
    ''' decodes and returns True. refresh loads the controls from uart_decoders(ref_n_dec) first;
    ''' edit False clears dec_to_edit so an empty active slot is taken.
    ''' </summary>
    Function decode_uart(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, edit As Boolean) As Boolean
        If edit = False Then
            dec_to_edit = -1
        End If
        If sampling_done = False Then
            MsgBox("Cannot perform decoding if no samples are loaded. Capture samples first or load existing data stream", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
            Return False
        End If
        If refresh Then
            uart_ch.SelectedIndex = uart_decoders(ref_n_dec).channel
            text_baud.Text = uart_decoders(ref_n_dec).baud_txt
            bits_per_transfer.SelectedIndex = uart_decoders(ref_n_dec).bits_per_trans_index
            parity_check.Checked = uart_decoders(ref_n_dec).parity
            inversed_logic.Checked = uart_decoders(ref_n_dec).inversed_logic
            lsb_first.Checked = uart_decoders(ref_n_dec).lsb
        End If
        Dim dec_line As Integer
        dec_line = uart_ch.SelectedIndex
        If (uart_ch.SelectedIndex < 0) Then
            MsgBox("Please select at least 1 channel to decode.", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
            Return False
        End If
        If Val(text_baud.Text) < 1 Then
            MsgBox("Please define a BAUD rate first", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
            Return False
        End If
        ' Keeps its default value unless the warning prompt is shown, so without the prompt the
        ' typed baud is used below.
        Dim auto_detected_baud As MsgBoxResult
        If baud_rate_incorrect_warning.Checked Then
            If (Val(text_baud.Text) <> detect_baud(dec_line)) Then
                auto_detected_baud = MsgBox("The data you are trying to decode seem to be in " & detect_baud(dec_line).ToString & " BAUD" & vbCrLf & "Use this BAUD rate?", MsgBoxStyle.YesNo, "SCANALOGIC 2")
            End If
        End If
        Dim baud, t_sample_period As Object
        Dim bits_per_trans As Integer
        If auto_detected_baud = MsgBoxResult.Yes Then
            baud = detect_baud(dec_line)
        Else
            baud = CInt(text_baud.Text)
        End If
        ' Bit period in milliseconds, e.g. 9600 baud gives 1000/9600, about 0.104 ms.
        t_sample_period = (1 / baud) * 1000
        bits_per_trans = CInt(bits_per_transfer.SelectedItem)
        Dim n_samp_in_single_bit As Object
        ' Samples per bit, truncated: 0.104 ms per bit at a 0.001 ms sample period gives 104;
        ' anything under 10 is rejected.
        n_samp_in_single_bit = Int(t_sample_period / (Form1.sample_period_ms))
        If (n_samp_in_single_bit < 10) Then
            MsgBox("Sampling frequency too low to decode uart." & vbCrLf & "Increase sampling frequency or decrese BAUD rate", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
            Return False
        End If

        ' A decoder of another type that claims the selected channel must be removed, with the
        ' user's consent, before UART decoding can use the channel.
        For i As Integer = 0 To 7     'check if the selected channel is used by other decoder
            If (active_decoders(i).id <> "uart" And active_decoders(i).id <> "") Then
                For j As Integer = 0 To 7
                    If (active_decoders(i).channels_used(j) = True) Then
                        If (j = uart_ch.SelectedIndex) Then
                            If (MsgBox("Channel " & (uart_ch.SelectedIndex + 1).ToString & " is currently used by another decoder (" & dec_name(active_decoders(i).id) & ")" & vbCrLf & "do you wish to clear existing decoding data and continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2") = MsgBoxResult.No) Then
                                Return False
                            Else
                                remove_decoder_active_list(i)
                                i -= 1 ' the next decoder moved into this slot
                                Exit For
                            End If
                        End If
                    End If
                Next
            End If
        Next

        ' Index into active_decoders that will hold this decode: the first empty slot for a new
        ' decoder, or dec_to_edit when editing.
        Dim active_n_decoder As Integer
        For n As Integer = 0 To 7
            If n <> dec_to_edit And (active_decoders(n).id = "uart") And uart_decoders(active_decoders(n).n).channel = uart_ch.SelectedIndex Then 'clear existing decoding on the same channel
                active_decoders(n).id = ""
            End If
        Next
        If dec_to_edit < 0 Then ' if  not editing an existing decoder
            For n As Integer = 0 To 7
                If (active_decoders(n).id = "") Then
                    active_n_decoder = n

                    Exit For
                End If
            Next
        Else
            active_n_decoder = dec_to_edit
        End If
        ' Frees every uart_decoders entry except those still used on a different channel and
        ' referenced by an active uart entry; entries on the selected channel are freed too, since
        ' their active entries were cleared above.
        For i As Integer = 0 To 7
            If uart_decoders(i).used = True And uart_decoders(i).channel <> uart_ch.SelectedIndex Then 'if a decoder is not using a channel, delete it
                For j As Integer = 0 To 7
                    If active_decoders(j).id = "uart" And active_decoders(j).n = i Then
                        ' Skips the reset so this entry stays marked used.
                        GoTo not_used
                    End If
                Next
            End If

            uart_decoders(i).used = False
not_used:
        Next
        active_decoders(active_n_decoder).id = "uart"
        ' Links the active slot to the first free uart_decoders entry, which then receives this
        ' decode's settings.
        For i As Integer = 0 To 7
            If (uart_decoders(i).used = False) Then
                active_decoders(active_n_decoder).n = i
                uart_decoders(i).used = True

                Exit For
            End If
        Next
        current_n_decoder = active_decoders(active_n_decoder).n
        If baud_rate_incorrect_warning.Checked Then
            ' Writes the accepted detected rate back into the textbox so it is stored in baud_txt
            ' below.
            If auto_detected_baud = MsgBoxResult.Yes Then
                text_baud.Text = detect_baud(dec_line).ToString
            End If
        End If


        Dim start_sample As Integer
        Dim ch As Integer
        ch = uart_ch.SelectedIndex
        Dim t_counter As Integer = 0
        start_sample = 0
        uart_decoders(current_n_decoder).channel = uart_ch.SelectedIndex
        uart_decoders(current_n_decoder).baud_txt = text_baud.Text
        uart_decoders(current_n_decoder).bits_per_trans_index = bits_per_transfer.SelectedIndex
        uart_decoders(current_n_decoder).parity = parity_check.Checked
        uart_decoders(current_n_decoder).lsb = lsb_first.Checked
        uart_decoders(current_n_decoder).inversed_logic = inversed_logic.Checked

        active_decoders(active_n_decoder).show = True
        For l2 As Integer = 0 To 7
            active_decoders(active_n_decoder).channels_used(l2) = False
        Next
        ' Marks only the decoded channel, which the clash check above reads on later calls.
        active_decoders(active_n_decoder).channels_used(uart_ch.SelectedIndex) = True
        clear_previous_dec_text(active_n_decoder)
        clear_previous_dec_text(active_n_decoder)

        ' Index of the next std_bytes entry to fill; inc_std_byte advances it and grows the array.
        Dim l As Integer = 0
        Dim msg As Object
        ' i serves only as a bound: each pass sets it to the next search position, so the loop
        ' ends once that passes n_samples_v2.
        For i As Integer = 0 To Form1.n_samples_v2
            ' After the first frame, first skip to a sample at the level bit_polarity gives for 1,
            ' so the next start bit must begin with a fresh change to the 0 level.
            If (start_sample > 0) Then
                For j As Integer = start_sample To Form1.n_samples_v2
                    start_sample = j
                    If (plot(ch, j) = bit_polarity(inversed_logic.Checked, 1)) Then
                        GoTo j_found
                    End If
                Next
            End If
j_found:
            ' Finds the first sample at the level bit_polarity gives for 0, taken as the start
            ' bit.
            For j As Integer = start_sample To Form1.n_samples_v2
                If plot(ch, j) = bit_polarity(inversed_logic.Checked, 0) Then
                    ' Only frames whose start bit, data bits and three more bit periods fit before
                    ' the last sample are decoded; otherwise decoding stops. With 10 samples per
                    ' bit and 8 bits the start must lie more than 110 samples before the end.
                    If j < (Form1.n_samples_v2 - (n_samp_in_single_bit * (bits_per_trans + 3))) Then
                        start_sample = j
                        active_decoders(active_n_decoder).std_bytes(l).start_sample = j
                        active_decoders(active_n_decoder).std_bytes(l).stop_sample = j + n_samp_in_single_bit
                        active_decoders(active_n_decoder).std_bytes(l).ch = ch
                        active_decoders(active_n_decoder).std_bytes(l).dec_text(0).pre_txt = "START"
                        active_decoders(active_n_decoder).std_bytes(l).dec_text(1).pre_txt = "STRT"
                        active_decoders(active_n_decoder).std_bytes(l).dec_text(2).pre_txt = "S"
                        inc_std_byte(l, active_n_decoder)
                        ' The next entry is the data byte; its span begins a third of a bit past
                        ' the start bit's end, e.g. j=100 and 10 samples per bit give
                        ' 100+10+3=113.
                        active_decoders(active_n_decoder).std_bytes(l).start_sample = j + n_samp_in_single_bit + CInt(n_samp_in_single_bit / 3)
                        GoTo start_bit_found
                    Else
                        GoTo end_s
                    End If
                End If
            Next
            ' Reached when the scan runs out of samples without finding a start bit.
            GoTo end_s
start_bit_found:
            msg = 0
            If (lsb_first.Checked) Then
                ' start_sample still holds the start edge j. Samples are taken mid-bit from 1.5 to
                ' bits+0.5 periods after it: j=100, 10 samples per bit and 8 bits give
                ' 115,125,...,185. Walking from last to first makes the first received bit the
                ' least significant.
                For k As Object = start_sample + Math.Floor(0.5 + (n_samp_in_single_bit / 2)) + (n_samp_in_single_bit * bits_per_trans) To start_sample + Math.Floor(0.5 + ((n_samp_in_single_bit * 3) / 2)) Step -n_samp_in_single_bit
                    msg = (msg * 2) + bit_polarity(inversed_logic.Checked, plot(ch, CInt(k)))

                Next
            Else
                ' Same sample points in arrival order, so the first received bit ends up most
                ' significant.
                For k As Object = start_sample + Math.Floor(0.5 + ((n_samp_in_single_bit * 3) / 2)) To start_sample + Math.Floor(0.5 + (n_samp_in_single_bit / 2)) + (n_samp_in_single_bit * bits_per_trans) Step n_samp_in_single_bit
                    msg = (msg * 2) + bit_polarity(inversed_logic.Checked, plot(ch, CInt(k)))

                Next
            End If

            active_decoders(active_n_decoder).std_bytes(l).ch = ch
            ' The data entry ends bits_per_trans periods after its offset start, e.g. 113+80=193.
            active_decoders(active_n_decoder).std_bytes(l).stop_sample = CInt(active_decoders(active_n_decoder).std_bytes(l).start_sample + (n_samp_in_single_bit * bits_per_trans))

            ' dec_text(0) and dec_text(1) get two renderings of the value that differ only in the
            ' last flag; dec_text(2) is not set for data entries.
            active_decoders(active_n_decoder).std_bytes(l).dec_text(0) = generate_decoder_text_for_a_byte(CInt(msg), True, True, True, True)
            active_decoders(active_n_decoder).std_bytes(l).dec_text(1) = generate_decoder_text_for_a_byte(CInt(msg), True, True, True, False)
            inc_std_byte(l, active_n_decoder)


            ' t_counter rises by 1 per frame, and by 3 once l exceeds 1990, so decoding stops with
            ' an error once the count passes 5000.
            If t_counter > 5000 Then
                'positive infinite loop
                'abort decoding
                MsgBox("Unknown error, Please try again", MsgBoxStyle.OkOnly, "SCANALOGIC 2")

                Return False
            End If

            ' The search resumes half a bit past the data entry's end, e.g. 193+5=198; with parity
            ' it moves one bit further, to 208.
            start_sample = active_decoders(active_n_decoder).std_bytes(l - 1).stop_sample + CInt(n_samp_in_single_bit / 2)
            If parity_check.Checked Then
                start_sample = start_sample + n_samp_in_single_bit
                active_decoders(active_n_decoder).std_bytes(l).ch = ch
                ' The parity entry spans one bit from the data entry's end, 193 to 203 in the
                ' example.
                active_decoders(active_n_decoder).std_bytes(l).start_sample = active_decoders(active_n_decoder).std_bytes(l - 1).start_sample + (n_samp_in_single_bit * bits_per_trans)
                active_decoders(active_n_decoder).std_bytes(l).stop_sample = active_decoders(active_n_decoder).std_bytes(l).start_sample + n_samp_in_single_bit
                active_decoders(active_n_decoder).std_bytes(l).dec_text(0).pre_txt = "PARITY BIT"
                active_decoders(active_n_decoder).std_bytes(l).dec_text(1).pre_txt = "PARITY"
                active_decoders(active_n_decoder).std_bytes(l).dec_text(2).pre_txt = "P"
                inc_std_byte(l, active_n_decoder)
            End If
            ' Feeds the resume point back into the loop variable; the level scan at the top starts
            ' from it on the next pass.
            i = start_sample

            t_counter = t_counter + 1
            If l > 1990 Then t_counter = t_counter + 2
        Next

end_s:


        redraw_frontbuffer = True
        Return True
    End Function




    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    End Sub


    ''' <summary>
    ''' Fills the baud box with the rate detect_baud reports for the selected channel, and does
    ''' nothing when no channel is selected. Str prefixes a space for the sign, which Val in
    ''' decode_uart ignores.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim n_uart_ch As Integer = uart_ch.SelectedIndex
        If (n_uart_ch > -1) Then text_baud.Text = Str(detect_baud(n_uart_ch))
    End Sub

    ''' <summary>
    ''' Keeps CheckBox9 and lsb_first opposite; CheckedChanged fires only on a real change, so the
    ''' two handlers stop after one round.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked Then
            lsb_first.Checked = False
        Else
            lsb_first.Checked = True
        End If
    End Sub

    Private Sub lsb_first_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsb_first.CheckedChanged
        If lsb_first.Checked Then
            CheckBox9.Checked = False
        Else
            CheckBox9.Checked = True
        End If
    End Sub


    Private Sub tree_dec_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tree_dec.AfterSelect
        ' Stores the Name of the selected tree node in last_chosed_protocol.
        last_chosed_protocol = tree_dec.SelectedNode.Name
    End Sub

    Private Sub but_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_cancel.Click
        Me.Close()
    End Sub



    Private Sub form_dec_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus


    End Sub



    Private Sub form_dec_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

    End Sub
End Class
