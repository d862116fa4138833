' Decodes CAN frames from the captured samples of one channel into a list of labelled records
' after first settling which decoder slot and settings entry the decoding will use. The form-level
' tables active_decoders (eight slots holding id, n, show, channels_used and the std_bytes output)
' and can_decoders (eight settings entries holding used, channel and baud_txt) are shared with the
' rest of the form; decode_can validates the baud, removes other decoders on the same channel with
' the user's consent, then picks a slot and a free settings entry. Decoding walks the samples
' frame by frame: start of frame, arbitration and control bits, data bytes, CRC, delimiters, ACK
' and end of frame. Each field becomes one std_bytes record with four texts. A stuffing or form
' error writes an error record and jumps back to search for the next start of frame.
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' refresh copies the saved channel and baud of can_decoders(ref_n_dec) into the controls
    ''' first, so both paths then read their settings from the controls. edit keeps the form-level
    ''' dec_to_edit as the slot to overwrite. Returns False when the baud is below 1 or the user
    ''' declines to replace a conflicting decoder, and True after the samples have been scanned.
    ''' Records are appended to active_decoders(dec_n).std_bytes, with n_std_bytes as the next free
    ''' index.
    ''' </summary>
    Public Function decode_can(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, ByVal edit As Boolean) As Boolean
        Dim dec_n As Integer
        Dim byte_bal As Integer
        Dim is_extended As Boolean
        ' The level of the previously sampled bit, starting at 0 for the start-of-frame bit;
        ' together with n_same it counts runs of equal bits for the stuffing rule.
        Dim decode_sample_state As Integer = 0
        ' Sampling reference: the next bit is read once the sample index reaches this value plus
        ' sample_period.
        Dim n_high_samples_real As Integer

        ' Without edit, -1 makes the slot choice below take a fresh slot instead of overwriting an
        ' edited one.
        If edit = False Then dec_to_edit = -1

        Dim current_decoder As String = "can"
        If refresh = True Then
            can_ch_combo.SelectedIndex = can_decoders(ref_n_dec).channel
            can_baud_text.Text = can_decoders(ref_n_dec).baud_txt
        End If
        Dim channel As Integer = can_ch_combo.SelectedIndex
        ' An empty box becomes "0" so the conversions below do not fail, and the check below
        ' then rejects it before any decoder or slot is touched.
        If can_baud_text.Text = "" Then can_baud_text.Text = "0"
        ' Val reads only a leading number, so text such as "abc" also gives 0 and is rejected
        ' here.
        If Val(can_baud_text.Text) < 1 Then
            MsgBox("Please define a BAUD rate first", , "SCANALOGIC 2")
            Return False
        End If
        Dim g As Integer

        ' An active slot with an empty id is free. Any slot of another decoder kind that has this
        ' channel in channels_used is offered for removal.
        For g = 0 To 7
            If (active_decoders(g).id <> current_decoder And active_decoders(g).id <> "") Then
                For ch = 0 To 7
                    If active_decoders(g).channels_used(ch) = True Then
                        If ch = channel Then
                            ' Answering No leaves through Exit Function with the Boolean default
                            ' False; decoders removed in earlier passes of this loop stay removed.
                            If MsgBox("Channel " & (channel + 1).ToString & " is currently used by another decoder (" & dec_name(active_decoders(g).id) & ")" & vbCrLf & "do you wish to clear existing decoding data and continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2") = MsgBoxResult.No Then Exit Function
                            remove_decoder_active_list(g)
                            g -= 1 ' the next decoder moved into this slot
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        Dim z As Integer
        ' For a new decoding, any existing CAN slot on this channel is blanked, so it is replaced
        ' rather than duplicated. The first empty slot is then taken. For example, with slot 0
        ' holding CAN on channel 2, decoding channel 2 again blanks slot 0 and reuses it. If no
        ' slot is empty, dec_n keeps its initial 0.
        If dec_to_edit < 0 Then
            For g = 0 To 7
                ' A CAN slot's channel is read through its n index into can_decoders.
                If active_decoders(g).id = current_decoder And can_decoders(active_decoders(g).n).channel = channel Then
                    active_decoders(g).id = ""
                End If
            Next
            For z = 0 To 7
                If active_decoders(z).id = "" Then
                    dec_n = z
                    Exit For
                End If
            Next
        Else
            dec_n = dec_to_edit
        End If

        'clear unused decoders
        Dim g3 As Integer
        Dim g2 As Integer
        ' A settings entry stays used only if it is on another channel and a CAN slot still points
        ' to it through n; entries on the selected channel are always freed. For example, with
        ' entry 0 on channel 1 referenced by slot 3, entry 1 on channel 2, and channel 2 selected,
        ' entry 0 stays used and entry 1 is freed, so the search below picks it again.
        For g3 = 0 To 7
            If (can_decoders(g3).used = True) And (can_decoders(g3).channel <> channel) Then
                'possibility that decoder is still used even 
                For g2 = 0 To 7
                    ' This jump skips the reset below and keeps used True, acting as a continue
                    ' for the outer loop.
                    If active_decoders(g2).id = current_decoder And active_decoders(g2).n = g3 Then GoTo next_decoder
                Next
            End If
            can_decoders(g3).used = False
next_decoder:
        Next

        'find next available slot on decoder list
        active_decoders(dec_n).id = current_decoder

        ' The first free entry becomes this slot's settings; if all eight are used, n keeps its
        ' earlier value.
        For z = 0 To 7
            If can_decoders(z).used = False Then
                active_decoders(dec_n).n = z
                can_decoders(z).used = True
                Exit For
            End If
        Next
        current_n_decoder = active_decoders(dec_n).n

        ' When the warning option is on and the typed rate differs from what detect_baud_can
        ' reports for the channel, an accepted suggestion replaces the text. That rate is then
        ' both stored and used for decoding.
        If can_baud_rate_incorrect_warning.Checked = True Then
            If CInt(can_baud_text.Text) <> detect_baud_can(channel) Then
                Dim dr As Object
                dr = MsgBox("The data you are trying to decode seem to be in " & detect_baud_can(channel).ToString & " BAUD" & vbCrLf & "Use this BAUD rate?", MsgBoxStyle.YesNo, "SCANALOGIC 2")
                If dr = MsgBoxResult.Yes Then
                    can_baud_text.Text = detect_baud_can(channel).ToString
                End If
            End If
        End If

        ' Saved after any baud replacement, so the stored baud_txt always matches the rate this
        ' decoding uses.
        can_decoders(current_n_decoder).channel = channel

        can_decoders(current_n_decoder).baud_txt = can_baud_text.Text

        'set channels_used flag
        active_decoders(dec_n).show = True
        ' Only the selected channel is marked. The conflict scan at the top of a later decode call
        ' for another decoder reads these flags.
        For z = 0 To 7
            active_decoders(dec_n).channels_used(z) = False
        Next
        active_decoders(dec_n).channels_used(channel) = True

        Dim i As Integer
        Dim sample_start As Integer
        ' Destuffed arbitration and control bits: indexes 0..17 for a standard frame and 0..37 for
        ' an extended one.
        Dim buffer_state(38) As Integer
        Dim form_error As Boolean
        Dim n_std_bytes As Integer
        ' Every destuffed bit from the start of frame through the last data bit is stored here in
        ' order as the CRC dividend. It is zeroed for each frame, and the zeros after the last
        ' stored bit act as the 15 zero bits appended for the division.
        Dim buffer_id(3500) As Integer
        Dim n_high_samples As Integer
        Dim n_same As Integer
        Dim n_total_bits As Integer
        Dim n_poly_bits As Integer
        Dim id_s As Integer
        ' Holds the 16 divisor bits for the CRC division.
        Dim id_rec_f(2500) As Integer
        ' Bits of the data byte being read, most significant first.
        Dim f_control(8) As Integer
        ' Holds the 15 received CRC bits.
        Dim data_field(15) As Integer
        Dim x As Integer 'x byte
        Dim x_crc As Integer
        Dim baud As Integer
        Dim sample_time_us As Double
        Dim sample_period As Object

        sample_start = 0
        n_std_bytes = 0

        baud = CInt(can_baud_text.Text)
        ' Samples per bit = Int(1000 / baud / Form1.sample_period_ms). For example, baud 500000
        ' gives 0.002 and, at a sample period of 0.0001, about 20 samples per bit. Int drops the
        ' fraction, so 20.7 becomes 20.
        sample_time_us = 1 / baud * 1000
        sample_period = Int(sample_time_us / Form1.sample_period_ms)

        n_high_samples = 0
        ' Called before any record is written for slot dec_n in this run.
        clear_previous_dec_text(dec_n)

' Every frame starts here, including the retry after an error record and the search that follows a
' complete end of frame. sample_start then points one sample past where the previous attempt
' stopped.
begin_frame_process:
        n_high_samples = 0
        form_error = False
        n_total_bits = 0
        n_same = 0

        ' Needed because the CRC division of the previous frame shifted and XORed this buffer, and
        ' the trailing zeros must be zero again.
        For i = 0 To 3500
            buffer_id(i) = 0
        Next

        For i = sample_start To Form1.n_samples_v2
            'find idle then find falling edge
            sample_start = i
            ' The first falling edge after sample_start is taken as the start of frame; its record
            ' spans one bit period from the edge.
            If (can_falling(channel, i)) Then
                active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start + 1
                active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + sample_period + 1
                active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "START OF FRAME"
                active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "START"
                active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "SOF"
                active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "S"
                n_std_bytes += 1
                '=================================================

                decode_sample_state = 0
                ' The reference is the middle of the start bit, so the first identifier bit is
                ' read 1.5 periods after the edge. With a period of 20 and an edge at 1000: the
                ' reference is 1010 and the first read is at 1030, the middle of the bit spanning
                ' 1020..1039.
                n_high_samples_real = sample_start + Math.Floor(sample_period / 2)
                ' The start bit is bit 0 of the CRC dividend.
                buffer_id(n_total_bits) = 0
                n_total_bits += 1
                sample_start = sample_start + 1
                Exit For
            End If
        Next
        ' No start of frame before the end of the samples: the last frame is done.
        If i > Form1.n_samples_v2 Then Return True
        ' The identifier record begins one bit after the start of frame.
        active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start + sample_period + 1
        n_high_samples = 0

        'find first rising edge
        For i = sample_start To Form1.n_samples_v2
            sample_start = i
            If can_change(channel, i) Then
                n_high_samples_real = sample_start - Math.Floor(sample_period / 2)
            End If
            If (i >= n_high_samples_real + sample_period) Then
                buffer_state(n_high_samples) = plot(channel, i)

                ' n_same counts repeats of the previous level, so 4 means five equal bits. A sixth
                ' equal bit (n_same 5) is recorded as a stuffing error spanning that bit, and the
                ' next start of frame is searched from the following sample.
                If (decode_sample_state = buffer_state(n_high_samples)) Then
                    n_same += 1
                Else
                    n_same = 0
                End If
                If n_same >= 5 Then
                    'error => configure as error and go back to find falling edge or sig change
                    active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start - Math.Floor(sample_period / 2) + 1
                    active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + Math.Floor(sample_period / 2) + 1
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Stuffing error"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "Stuff. err"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "!Err!"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "!"
                    active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                    n_std_bytes += 1
                    sample_start += 1
                    GoTo begin_frame_process
                End If

                decode_sample_state = buffer_state(n_high_samples)

                ' form_error set on the previous bit marks this bit as a stuff bit. Its level
                ' still updates decode_sample_state and n_same, but n_high_samples stays, so the
                ' next real bit overwrites it in buffer_state, and it is not added to buffer_id.
                ' For example, 0,0,0,0,0 then a stuffed 1 resets n_same to 0 and clears the flag
                ' below.
                If form_error = False Then n_high_samples += 1

                ' sample_start equals i here, so without an edge the next read is exactly one
                ' period later.
                n_high_samples_real = sample_start

                If form_error = False Then
                    buffer_id(n_total_bits) = buffer_state(n_high_samples - 1)
                    n_total_bits += 1
                    ' Index 12 decides the format, 1 meaning extended. The first 12 bits have the
                    ' same layout in both formats.
                    If n_high_samples = 13 Then
                        If buffer_state(n_high_samples - 1) = 1 Then
                            is_extended = True
                        Else : is_extended = False
                        End If
                    End If
                    'ID
                    If (n_high_samples >= 18 And is_extended = False) Then
                        ' i is the middle of bit 17; going back six periods and a half period more
                        ' gives the start of bit 11, so this record covers exactly the 11
                        ' identifier bits.
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = i - (6 * sample_period) - Math.Floor(sample_period / 2)
                        x = 0
                        ' The identifier is read most significant bit first; for example,
                        ' 1,0,0,0,0,0,0,0,0,1,1 gives 1024 + 2 + 1 = 1027.
                        For z = 0 To 10
                            x = (x * 2) + buffer_state(z)
                        Next
                        ' The four texts go from the longest label in 0 to the shortest in 3.
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0) = generate_decoder_text_for_a_byte(x, True, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1) = generate_decoder_text_for_a_byte(x, True, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2) = generate_decoder_text_for_a_byte(x, True, True, False, False)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3) = generate_decoder_text_for_a_byte(x, True, True, False, False)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "NORMAL ID: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "ID: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "ID "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = ""
                        ' A 1 in the RTR position labels a remote frame.
                        If buffer_state(11) = 1 Then
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " Remote Trans. Request"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " R. Trans. Req."
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).post_text = " RTR"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).post_text = ""
                        Else
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = ""
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = ""
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).post_text = ""
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).post_text = ""
                        End If
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                        n_std_bytes += 1

                        '=========================================================

                        byte_bal = buffer_state(n_high_samples - 1) + buffer_state(n_high_samples - 2) * 2 + buffer_state(n_high_samples - 3) * 4 + buffer_state(n_high_samples - 4) * 8

                        ' Spans from the start of bit 11 to the end of bit 17, so the DLC record
                        ' also covers the RTR, IDE and reserved bits.
                        active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = i - (6 * sample_period) - Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = i + Math.Floor(sample_period / 2) + 1

                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Data length code: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "Data length: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "DLC: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = ""
                        ' 0 and 1 both get the singular label.
                        If byte_bal > 1 Then
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " Bytes"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " Bytes"
                        Else
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " Byte"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " Byte"
                        End If
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                        n_std_bytes += 1
                        '========================================================
                        sample_start += 1

                        ' Arbitration ends at the last DLC bit, with sample_start one past it.
                        Exit For
                    End If
                    ' Extended layout: 0..10 base identifier, 11 SRR, 12 IDE, 13..30 extension, 31
                    ' RTR, 32..33 reserved, 34..37 DLC.
                    If (n_high_samples >= 38 And is_extended = True) Then
                        ' The 29-bit identifier is the 11 base bits followed by the 18 extension
                        ' bits; for example, base 1 and extension 0 give 2^18 = 262144.
                        x = 0
                        For z = 0 To 10
                            x = (x * 2) + buffer_state(z)
                        Next
                        For z = 13 To 13 + 17
                            x = (x * 2) + buffer_state(z)
                        Next

                        ' Ends at the start of bit 31, so the identifier record covers bits 0..30,
                        ' including SRR and IDE.
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = i - (6 * sample_period) - Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0) = generate_decoder_text_for_a_byte(x, True, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1) = generate_decoder_text_for_a_byte(x, True, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2) = generate_decoder_text_for_a_byte(x, True, True, False, False)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3) = generate_decoder_text_for_a_byte(x, True, True, False, False)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "EXTENDED ID: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "EID: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "EID "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = ""
                        If buffer_state(31) = 1 Then
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " Remote Trans. Request"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " R. Trans. Req."
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).post_text = " RTR"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).post_text = ""
                        Else
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = ""
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = ""
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).post_text = ""
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).post_text = ""
                        End If
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                        n_std_bytes += 1
                        '=========================================================

                        byte_bal = buffer_state(n_high_samples - 1) + buffer_state(n_high_samples - 2) * 2 + buffer_state(n_high_samples - 3) * 4 + buffer_state(n_high_samples - 4) * 8
                        active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = i - (6 * sample_period) - Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = i + Math.Floor(sample_period / 2) + 1

                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3) = generate_decoder_text_for_a_byte(byte_bal, False, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Data length code: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "Data length: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "DLC: "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = ""

                        If byte_bal > 1 Then
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " Bytes"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " Bytes"
                        Else
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " Byte"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " Byte"
                        End If
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                        n_std_bytes += 1
                        '========================================================
                        sample_start += 1

                        Exit For
                    End If
                End If
                ' Five equal bits in a row (n_same 4) make the next sampled bit a stuff bit.
                If n_same >= 4 Then form_error = True Else form_error = False
            End If
        Next

        ''=========================================
        'data field
        If buffer_state(If(is_extended, 31, 11)) = 1 Then byte_bal = 0 ' a remote frame has no data field
        ' One pass per data byte. n_same and decode_sample_state carry over from arbitration, so a
        ' run of equal bits crossing a field boundary still counts toward stuffing.
        For g = 0 To byte_bal - 1
            n_high_samples = 0
            For i = sample_start To Form1.n_samples_v2
                sample_start = i
                If can_change(channel, i) Then
                    n_high_samples_real = sample_start - Math.Floor(sample_period / 2)
                End If
                If (i >= n_high_samples_real + sample_period) Then
                    f_control(n_high_samples) = plot(channel, i)

                    If (decode_sample_state = f_control(n_high_samples)) Then
                        n_same += 1
                    Else
                        n_same = 0
                    End If

                    If n_same >= 5 Then
                        active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start - Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Stuffing error"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "Stuff. err"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "!Err!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                        n_std_bytes += 1
                        sample_start += 1
                        GoTo begin_frame_process
                    End If

                    decode_sample_state = f_control(n_high_samples)

                    If form_error = False Then n_high_samples += 1

                    n_high_samples_real = sample_start

                    If form_error = False Then
                        buffer_id(n_total_bits) = f_control(n_high_samples - 1)
                        n_total_bits += 1
                        ' The first real bit starts the record and the eighth ends it; for
                        ' example, 0,1,0,0,0,0,0,1 gives 65.
                        If n_high_samples = 1 Then
                            active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = i - Math.Floor(sample_period / 2) + 1
                        End If
                        If n_high_samples = 8 Then

                            active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = i + Math.Floor(sample_period / 2) + 1

                            x = 0
                            For z = 0 To 7
                                x = (x * 2) + f_control(z)
                            Next

                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0) = generate_decoder_text_for_a_byte(x, True, True, True, True)
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1) = generate_decoder_text_for_a_byte(x, True, True, True, True)
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2) = generate_decoder_text_for_a_byte(x, True, True, True, True)
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3) = generate_decoder_text_for_a_byte(x, True, True, True, False)
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Data: "
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "D: "
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = ""

                            active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                            n_std_bytes += 1
                        End If
                    End If

                    If n_same >= 4 Then form_error = True Else form_error = False

                    ' Checked after the stuff flag is updated, so a stuff bit that follows the
                    ' byte's last bit is skipped at the start of the next section.
                    If n_high_samples = 8 Then
                        sample_start += 1
                        Exit For
                    End If
                End If
            Next
        Next
        ''=========================================
        'CRC
        n_high_samples = 0
        ' The CRC bits are read into data_field and kept out of buffer_id, so the dividend ends
        ' with the last data bit.
        For i = sample_start To Form1.n_samples_v2
            sample_start = i
            'handle idle condition where there is no state
            If (can_change(channel, i)) Then
                n_high_samples_real = sample_start - Math.Floor(sample_period / 2)
            End If

            If (i >= n_high_samples_real + sample_period) Then

                'found sample
                data_field(n_high_samples) = plot(channel, i)

                If (decode_sample_state = data_field(n_high_samples)) Then
                    n_same += 1
                Else
                    n_same = 0
                End If

                If n_same >= 5 Then
                    active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start - Math.Floor(sample_period / 2) + 1
                    active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + Math.Floor(sample_period / 2) + 1
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Stuffing error"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "Stuff. err"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "!Err!"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "!"
                    active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                    n_std_bytes += 1
                    sample_start += 1
                    GoTo begin_frame_process
                End If
                decode_sample_state = data_field(n_high_samples)

                If form_error = False Then n_high_samples += 1

                n_high_samples_real = sample_start

                If form_error = False Then
                    If n_high_samples = 1 Then
                        active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = i - Math.Floor(sample_period / 2) + 1
                    End If

                    ' The expected CRC is computed once the fifteenth received bit is in.
                    If n_high_samples = 15 Then
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = i + Math.Floor(sample_period / 2) + 1
                        n_poly_bits = 0
                        id_s = 0
                        ' The divisor's 16 bits are written highest power first.
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 0
                        n_poly_bits += 1
                        id_rec_f(n_poly_bits) = 1
                        n_poly_bits += 1

                        'going back to do xor
x_begin:
                        ' Long division by XOR. The divisor is XORed into the first 16 dividend
                        ' bits, then leading zeros are shifted out, and each shift consumes one
                        ' message bit. Because bit 0 is the 0 start bit, the first XOR turns it
                        ' into 1, no shift follows, and the second XOR undoes the first, so the
                        ' real division begins after the first shift.
                        For z = 0 To 15
                            buffer_id(z) = buffer_id(z) Xor id_rec_f(z)
                        Next

                        ' Once n_total_bits shifts have removed every message bit, the first 15
                        ' entries hold the remainder.
                        Do While buffer_id(0) = 0
                            For z = 0 To 2499
                                buffer_id(z) = buffer_id(z + 1)
                            Next
                            n_total_bits -= 1
                            If n_total_bits <= 0 Then GoTo end_crc
                        Loop
                        GoTo x_begin
end_crc:
                        ' The computed remainder and the received CRC are both read most
                        ' significant bit first, and equal values label the CRC OK.
                        For z = 0 To 14
                            id_s = (id_s * 2) + buffer_id(z)
                        Next

                        x_crc = 0

                        For z = 0 To 14
                            x_crc = (x_crc * 2) + data_field(z)
                        Next

                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0) = generate_decoder_text_for_a_byte(x_crc, True, True, True, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1) = generate_decoder_text_for_a_byte(x_crc, True, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2) = generate_decoder_text_for_a_byte(x_crc, True, True, False, True)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3) = generate_decoder_text_for_a_byte(x_crc, True, True, False, False)
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "CRC CHECK : "
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "CRC "
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel

                        If id_s = x_crc Then
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " OK"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " OK"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).post_text = " OK"
                        Else
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).post_text = " Error"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).post_text = " Err"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).post_text = " !"
                            active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).post_text = "!"
                        End If
                        n_std_bytes += 1
                    End If
                End If

                If n_same >= 4 Then form_error = True Else form_error = False

                If n_high_samples = 15 Then
                    sample_start += 1
                    Exit For
                End If

            End If
        Next
        ''=========================================
        'ACK
        n_high_samples = 0
        For i = sample_start To Form1.n_samples_v2
            sample_start = i
            'handle idle condition where there is no state
            If (can_change(channel, i)) Then
                n_high_samples_real = sample_start - Math.Floor(sample_period / 2)
            End If
            If (i >= n_high_samples_real + sample_period) Then

                ' Stuffing ends with the CRC: a stuff bit after its last bit is skipped, then every
                ' sampled bit counts and n_same is no longer updated. Bit 1 is the CRC delimiter,
                ' bit 2 the ACK slot, bit 3 the ACK delimiter, and bits 4..10 the seven EOF bits.
                If form_error = False Then n_high_samples += 1
                form_error = False

                n_high_samples_real = sample_start
                ' The CRC delimiter and the ACK delimiter must be 1. A 0 writes a form error
                ' record spanning that bit and restarts the frame search.
                If n_high_samples = 1 Or n_high_samples = 3 Then
                    If plot(channel, i) = 0 Then
                        active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start - Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Form error"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "F. err"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "!Err!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                        n_std_bytes += 1
                        sample_start += 1
                        GoTo begin_frame_process
                    End If
                End If
                ' The ACK slot is labelled acknowledged when 0 and not acknowledged when 1;
                ' decoding continues either way.
                If n_high_samples = 2 Then
                    active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start - Math.Floor(sample_period / 2) + 1
                    active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + Math.Floor(sample_period / 2) + 1

                    active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                    If plot(channel, i) = 0 Then
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "Acknowledge"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "ACK"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "A"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "A"
                    Else
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "No Acknowledge!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "!NACK!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "!A!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "!"
                    End If
                    n_std_bytes += 1
                End If
                ' The end-of-frame record is written at the first EOF bit and spans seven bit
                ' periods: from half a bit before this read to 6.5 periods after it.
                If n_high_samples = 4 Then
                    active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start - Math.Floor(sample_period / 2) + 1
                    active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + (sample_period * 6) + Math.Floor(sample_period / 2) + 1
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "End Of Frame"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "EOF"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "E"
                    active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "E"
                    active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                    n_std_bytes += 1
                End If
                ' Each EOF bit, the first included, must be 1. A 0 steps n_std_bytes back so the
                ' end-of-frame record is overwritten by an error spanning only that bit.
                If n_high_samples >= 4 Then
                    If plot(channel, i) = 0 Then
                        n_std_bytes -= 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).start_sample = sample_start - Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).stop_sample = sample_start + Math.Floor(sample_period / 2) + 1
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(0).pre_txt = "EOF Form error"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(1).pre_txt = "EOF. err"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(2).pre_txt = "!Err!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).dec_text(3).pre_txt = "!"
                        active_decoders(dec_n).std_bytes(n_std_bytes).ch = channel
                        n_std_bytes += 1
                        sample_start += 1
                        GoTo begin_frame_process
                    End If
                End If
                ''===========================================
                If n_high_samples = 10 Then
                    sample_start += 1
                    GoTo begin_frame_process
                End If
            End If
        Next
        ' Reached only when the scan after the CRC runs past the last sample before its tenth bit,
        ' meaning a frame cut off by the end of the capture.
        Form1.drawing_changed = True
        Return True
    End Function
End Class
