' Decodes a LIN bus capture on one logic channel into labelled fields (break, sync, protected ID,
' parity, data bytes and checksum) and stores them as display entries in a shared slot of
' active_decoders. A decoder slot is claimed first. Other decoders on the same channel are removed
' after the user agrees, and a free lin_decoders settings entry is bound to the slot. The capture
' is then walked frame by frame with plot(channel, sample). The bit period is measured from each
' sync field and then used to sample ID and data bits mid-bit, check parity and verify the
' checksum.
Imports System.Math
Imports System.Convert
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' refresh reloads the channel and LIN 2 setting from lin_decoders(ref_n_dec) into the controls
    ''' before decoding. edit keeps the slot already held in dec_to_edit instead of allocating one.
    ''' Returns False when nothing is sampled or the user refuses to clear a conflicting decoder,
    ''' and True once decoding has run.
    ''' </summary>
    Function decode_lin(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, ByVal edit As Boolean) As Boolean


        ' A dec_to_edit of -1 makes the slot search below pick a fresh slot; any other value is
        ' used directly as the slot index.
        If (edit = False) Then dec_to_edit = -1

        If (sampling_done = False) Then
            MsgBox("Cannot perform decoding if no samples are loaded. Capture samples first or load existing data stream", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
            Return False
        End If

        Dim dec_id As String = "lin"

        Dim dec_index_to_use As Integer

        ' The controls are set first so that the channel and version read below come from the
        ' stored settings rather than the current UI.
        If (refresh = True) Then
            lin_ch.SelectedIndex = lin_decoders(ref_n_dec).channel
            lin2.Checked = lin_decoders(ref_n_dec).v2
        End If

        Dim channel As Integer
        channel = lin_ch.SelectedIndex

        Dim adec As Integer
        Dim adch As Integer


        ' Only decoders of another kind that claim this channel are considered; answering No
        ' leaves every decoder untouched and aborts.
        For adec = 0 To 7
            If (active_decoders(adec).id <> dec_id) And (active_decoders(adec).id <> "") Then
                For adch = 0 To 7
                    If (active_decoders(adec).channels_used(adch) = True) Then
                        If (adch = channel) Then
                            If (MsgBox("Channel " & (channel + 1).ToString & " is currently used by another decoder (" & dec_name(active_decoders(adec).id) & ")" & vbCrLf & "do you wish to clear existing decoding data and continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2") = MsgBoxResult.No) Then Return False
                            remove_decoder_active_list(adec)
                            adec -= 1 ' the next decoder moved into this slot
                            Exit For
                        End If
                    End If
                Next
            End If
        Next


        ' Any earlier LIN slot on the same channel is emptied first, so decoding that channel
        ' again replaces it; the first empty slot is then taken.
        If (dec_to_edit < 0) Then
            Dim slot As Integer
            For slot = 0 To 7
                If (active_decoders(slot).id = dec_id) And lin_decoders(active_decoders(slot).n).channel = channel Then
                    active_decoders(slot).id = ""
                End If
            Next

            For slot = 0 To 7
                If (active_decoders(slot).id = "") Then
                    dec_index_to_use = slot
                    Exit For
                End If
            Next

        Else

            dec_index_to_use = dec_to_edit
        End If


        Dim ldm As Integer
        Dim i As Integer

        ' A settings entry stays reserved only if it is marked used, is on a different channel,
        ' and is still referenced by a LIN slot; everything else is released, including the entry
        ' for this channel.
        For ldm = 0 To 7
            Dim in_use As Boolean = False
            If (lin_decoders(ldm).used = True) And lin_decoders(ldm).channel <> channel Then
                For i = 0 To 7
                    If (active_decoders(i).id = dec_id) And active_decoders(i).n = ldm Then
                        in_use = True
                        Exit For
                    End If
                Next
            End If
            If (in_use = False) Then
                lin_decoders(ldm).used = False
            End If

        Next

        active_decoders(dec_index_to_use).id = dec_id

        ' The first released entry is bound to the slot, so an edited decoder on the same channel
        ' usually gets its own entry back.
        For ldm = 0 To 7
            If lin_decoders(ldm).used = False Then
                active_decoders(dec_index_to_use).n = ldm
                lin_decoders(ldm).used = True
                Exit For
            End If
        Next

        current_n_decoder = active_decoders(dec_index_to_use).n
        lin_decoders(current_n_decoder).channel = channel
        lin_decoders(current_n_decoder).v2 = lin2.Checked

        active_decoders(dec_index_to_use).show = True
        ' The slot ends up claiming exactly one channel, which is what the conflict check above
        ' tests for other decoders.
        For i = 0 To 7
            active_decoders(dec_index_to_use).channels_used(i) = False
        Next

        active_decoders(dec_index_to_use).channels_used(channel) = True

        Dim cdec_in_dec As Integer
        Dim cb As Integer
        Dim dec_bits(8) As Integer
        Dim sample As Integer
        Dim remaining_level As Integer
        Dim long_header As Integer
        Dim first As Boolean
        Dim first_bit As Boolean
        Dim search_next_level As Boolean
        Dim last_sample As Integer


        Dim data_byte As Integer

        Dim bits(8) As Boolean
        Dim byte_val As Integer
        Dim state As Integer
        Dim st As Integer = 0

        Dim sim_val As Integer
        Dim sim_st_val As Integer
        Dim byte_validate As Boolean


        Dim bitperiods As Integer
        Dim timed_sample As Double

        Dim bit_per2 As Double

        Dim n_bits As Integer
        Dim byte_index As Integer
        Dim a As Integer
        Dim id_byte As Integer


        ' long_header holds one bit period in samples; starting at 0 disables the 20-bit timeouts
        ' until a sync field has been measured.
        sample = 0
        first_bit = True
        long_header = 0
        first = True
        search_next_level = True
        Dim txt(3) As String
        Dim it_bit As Integer

        ' Old entries for this slot are cleared before cb restarts at 0 and refills std_bytes.
        clear_previous_dec_text(dec_index_to_use)


        ' Runs once, with adch equal to the chosen channel.
        For adch = channel To channel
            cdec_in_dec = 0
            cb = 0
            sample = 0
            ' Each pass decodes one frame; cb indexes std_bytes and is advanced once per labelled
            ' field.
            While (sample < Form1.n_samples_v2)
                n_bits = 0
                ' The line must first be seen idle high, so a capture that starts low is not taken
                ' as a break.
                For st = sample To Form1.n_samples_v2
                    sample = st
                    If (plot(adch, st) = 1) Then
                        Exit For
                    End If

                Next
                ' Any falling edge after idle is labelled BREAK; its length is not checked here.
                For st = sample To Form1.n_samples_v2
                    sample = st
                    If (plot(adch, st) = 0) Then
                        active_decoders(dec_index_to_use).std_bytes(cb).start_sample = st
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "BREAK"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "BRK"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "BK"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "B"
                        Exit For
                    End If
                Next
                ' No break before the end of the samples: the last frame is done.
                If (sample >= Form1.n_samples_v2) Then Exit While

                For st = sample To Form1.n_samples_v2
                    sample = st
                    If (plot(adch, st) = 1) Then
                        active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = st
                        Exit For
                    End If
                Next

                If (sample >= Form1.n_samples_v2) Then Exit While
                first_bit = True
                last_sample = sample
                ' A gap longer than 20 bit periods while waiting for a start bit abandons the
                ' frame and restarts the break search from the current sample.
                cb += 1


                For st = sample To Form1.n_samples_v2
                    sample = st
                    If ((st - last_sample) > (20 * long_header)) And (long_header > 0) Then Continue While

                    If (plot(adch, st) = 0) Then

                        active_decoders(dec_index_to_use).std_bytes(cb).start_sample = st - 1

                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "START"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "STRT"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "ST"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "S"

                        Exit For
                    End If
                Next


                ' The start bit ends at the rising edge that begins the sync byte's first data
                ' bit.
                For st = sample To Form1.n_samples_v2
                    sample = st
                    If (plot(adch, st) = 1) Then
                        active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = st + 1
                        Exit For
                    End If

                Next

                cb += 1

                active_decoders(dec_index_to_use).std_bytes(cb).start_sample = sample


                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "SYNCHRONIZATION"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "SYN"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "SY"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "S"

                timed_sample = sample
                ' The sync byte alternates bits, so four low-then-high cycles end at the rising
                ' edge of the stop bit, 8 bit periods after the start. For example, 800 samples
                ' gives a long_header of 100.
                For st = 0 To 3
                    For a = sample To Form1.n_samples_v2
                        sample = a
                        If (plot(adch, a) = 0) Then Exit For
                    Next
                    For a = sample To Form1.n_samples_v2
                        sample = a
                        If (plot(adch, a) = 1) Then Exit For
                    Next
                Next

                active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = sample

                cb += 1

                ' The Double quotient is rounded when stored in the Integer, so the period can be
                ' off by a fraction of a sample per bit.
                long_header = (sample - timed_sample) / 8

                last_sample = sample
                For st = sample To Form1.n_samples_v2
                    sample = st

                    If ((st - last_sample) > (20 * long_header)) And (long_header > 0) Then Continue While

                    If (plot(adch, st) = 0) Then
                        active_decoders(dec_index_to_use).std_bytes(cb).start_sample = st - 1

                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "START"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "STRT"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "ST"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "S"

                        Exit For
                    End If
                Next

                ' The start bit is taken to last exactly one bit period from its falling edge, not
                ' from a measured edge.
                sample += long_header
                active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = sample + 1
                cb += 1
                active_decoders(dec_index_to_use).std_bytes(cb).start_sample = sample + 1

                ' A zero period would make the sampling loop below step by 0, so the frame search
                ' stops.
                If (long_header < 1) Then Exit While
                state = 0


                ' Bits are sampled mid-bit from bit 7 down to bit 0, and the first read ends up
                ' most significant. With long_header 100 and sample S, the reads are at S+750,
                ' 650, … , 50, which is 8 values above the S+33 limit.
                For timed_sample = sample + long_header * 1 / 2 + long_header * 7 To sample + long_header * 1 / 3 Step -long_header
                    state = (state * 2 + plot(adch, CInt(timed_sample)))
                Next

                ' The ID field is drawn over the 6 identifier bits; the remaining 2 bit periods
                ' form the parity field below.
                sample += long_header * 6

                active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = sample

                dec_bits = Form1.byte_to_bin(state)


                ' Only dec_bits(5) down to dec_bits(0) form the identifier, with dec_bits(5) as
                ' the most significant bit.
                byte_val = 0
                For i = 5 To 0 Step -1
                    byte_val = (byte_val * 2) + dec_bits(i)
                Next
                ' With LIN 2 checked, identifiers below 0x3C add the whole protected ID byte to
                ' the checksum sum (the enhanced checksum); 0x3C and above keep the classic sum.
                If (lin2.Checked = True) Then
                    If (byte_val < &H3C) Then
                        n_bits += state
                    End If

                End If

                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0) = generate_decoder_text_for_a_byte(byte_val, True, True, False, True)
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1) = generate_decoder_text_for_a_byte(byte_val, True, True, False, False)
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2) = generate_decoder_text_for_a_byte(byte_val, True, True, False, False)


                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "ID:"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "ID"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = ""


                cb += 1
                active_decoders(dec_index_to_use).std_bytes(cb).start_sample = sample
                sample += long_header * 2
                active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = sample


                ' The error text is the default and is replaced only when both parity equations
                ' hold.
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "PARITY ERROR !"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "!PARITY ERR!"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "!P!"
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "P"


                For i = 0 To 7
                    bits(i) = dec_bits(i)
                Next
                ' bits(7) must equal the inverse of bits 1, 3, 4 and 5 XORed together, and bits(6)
                ' must equal bits 0, 1, 2 and 4 XORed together.
                If (bits(7) = (Not (bits(1) Xor bits(3) Xor bits(4) Xor bits(5)))) Then
                    If (bits(6) = (bits(0) Xor bits(1) Xor bits(2) Xor bits(4))) Then
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "PARITY OK"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "PARITY OK"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "P OK"
                        active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "P"
                    End If
                End If

                ' Moves to the high stop bit so the next start bit is found as a fresh falling
                ' edge.
                For sim_st_val = sample To Form1.n_samples_v2
                    sample = sim_st_val
                    If (plot(adch, sim_st_val) = 1) Then Exit For
                Next

                sim_val = 0

                ' Reads one byte per pass. The loop repeats via Continue Do while another start
                ' bit follows, and leaves with Exit Do when the line stays low for 13 bit periods
                ' or the samples run out.
                Do

                    ' The byte from the previous pass is added at the top of the next one. The
                    ' final byte, which is the checksum, is therefore never added to the sum.
                    n_bits += sim_val

                    ' Subtracting 255 adds the carry back in. For example, 200 + 100 = 300 becomes
                    ' 45.
                    If n_bits > 255 Then
                        n_bits -= 255
                    End If

                    cb += 1
                    first_bit = True
                    last_sample = sample

                    For st = sample To Form1.n_samples_v2
                        sample = st
                        ' Continue While leaves both this loop and the Do and restarts the frame
                        ' search, so a timed-out frame gets no checksum entry.
                        If ((st - last_sample) > (20 * long_header)) And (long_header > 0) Then Continue While

                        If (plot(adch, st) = 0) Then
                            active_decoders(dec_index_to_use).std_bytes(cb).start_sample = st - 1

                            active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "START"
                            active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "STRT"
                            active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "ST"
                            active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "S"

                            Exit For
                        End If
                    Next

                    sample += long_header

                    active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = sample + 1

                    cb += 1

                    ' The data field begins two samples after the start bit's computed end.
                    active_decoders(dec_index_to_use).std_bytes(cb).start_sample = sample + 2


                    sim_val = 0
                    For timed_sample = sample + long_header * 1 / 2 + long_header * 7 To sample + long_header * 1 / 3 Step -long_header
                        sim_val = (sim_val * 2 + plot(adch, CInt(timed_sample)))
                    Next

                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0) = generate_decoder_text_for_a_byte(sim_val, True, True, True, True)
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1) = generate_decoder_text_for_a_byte(sim_val, True, True, True, False)

                    ' The field is drawn over the 8 data bits, and the stop bit is located by the
                    ' edge search that follows.
                    sample += long_header * 8
                    active_decoders(dec_index_to_use).std_bytes(cb).stop_sample = sample

                    For st = sample To Form1.n_samples_v2
                        sample = st
                        If (plot(adch, st) = 1) Then Exit For
                    Next

                    ' A low that stays low for 13 bit periods is treated as the next break, ending
                    ' this frame; any high within that window means another byte.
                    For st = sample To Form1.n_samples_v2
                        If (plot(adch, st) = 0) Then
                            For a = st To st + 13 * long_header
                                If (plot(adch, a) = 1) Then
                                    Continue Do
                                End If
                            Next
                            Exit For
                        End If
                    Next
                    Exit Do
                Loop Until False

                ' The checksum is the inverted carry sum. For example, bytes 0x4A and 0x55 sum to
                ' 0x9F, giving 255 - 159 = 0x60 expected.
                n_bits = (255 - n_bits) And 255

                ' The last byte read is relabelled as the checksum and compared against the
                ' expected value.
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0) = generate_decoder_text_for_a_byte(sim_val, True, True, True, True)
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1) = generate_decoder_text_for_a_byte(sim_val, True, True, True, False)

                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).pre_txt = "Checksum = "
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).pre_txt = "CHKSUM: "
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).pre_txt = "CHK."
                active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).pre_txt = "C"

                If (n_bits = sim_val) Then
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).post_text = " OK!"
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).post_text = " OK"
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).post_text = ""
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).post_text = ""
                Else
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(0).post_text = " Error!"
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(1).post_text = " ERR!"
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(2).post_text = " E!"
                    active_decoders(dec_index_to_use).std_bytes(cb).dec_text(3).post_text = " !"
                End If
                ' Leaves cb on a fresh entry for the next frame's break.
                cb += 1
            End While
            ' Entries are tagged with the channel until the first one whose start_sample equals
            ' its stop_sample, which is taken as the end of the decoded list.
            For a = 0 To 20000
                If (active_decoders(dec_index_to_use).std_bytes(a).start_sample = active_decoders(dec_index_to_use).std_bytes(a).stop_sample) Then
                    Exit For
                End If
                active_decoders(dec_index_to_use).std_bytes(a).ch = channel
            Next

            Form1.drawing_changed = True
        Next

        ' The LIN display toggle is enabled and switched on so the newly decoded fields are shown.
        lin_show.Enabled = True
        lin_show.Checked = True
        Form1.drawing_changed = True

        Return True
    End Function


End Class
