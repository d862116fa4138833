' Decodes a two-wire bus from captured samples into maple decoder records, then into decoder
' entries that can be drawn. decode_maple first checks that samples exist and settles channel
' conflicts with other active decoders. It then claims a slot in active_decoders and a free entry
' in maple_decoders, and relabels the legend. Next it walks the sample plot with the SDCKA channel
' as clk_ch and SDCKB as data_ch, writing sample positions and values into bytes(clk_ch, field,
' record). Finally each record becomes a std_bytes entry of the chosen slot, and the drawing is
' flagged as changed.
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns False when no samples are loaded or the user declines to replace a conflicting
    ''' decoder, else True after decoding. With refresh, the channel combos and packet-info box are
    ''' first reloaded from maple_decoders(ref_n_dec), so a stored setup can be decoded again;
    ''' without it the current combo choices are used. With edit, dec_to_edit stays the target slot;
    ''' otherwise it is reset to -1 so a new slot is picked.
    ''' </summary>
    Public Function decode_maple(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, ByVal edit As Boolean) As Boolean
        Dim dec_id As String = "maple"
        Dim n As Integer
        If (Not edit) Then
            dec_to_edit = -1
        End If
        If (sampling_done = False) Then
            MsgBox("Cannot perform decoding if no samples are loaded. Capture samples first or load existing data stream", , "SCANALOGIC 2")
            Return False
        End If
        If (refresh = True) Then
            sdcka_combo.SelectedIndex = maple_decoders(ref_n_dec).sdcka_ch
            sdckb_combo.SelectedIndex = maple_decoders(ref_n_dec).sdckb_ch
            dream_cast_info.Checked = maple_decoders(ref_n_dec).add_packet_info

        End If

        If (sampling_done = False) Then
            MsgBox("Cannot perform decoding if no samples are loaded. Capture samples first or load existing data stream", , "SCANALOGIC 2")
            Exit Function
        End If

        ' Index 0 holds the SDCKA channel and index 1 the SDCKB channel; both are checked against
        ' the other decoders below.
        Dim channels(1) As Integer
        channels(0) = sdcka_combo.SelectedIndex
        channels(1) = sdckb_combo.SelectedIndex

        ' Any slot with another id that uses either chosen channel raises a prompt; empty slots
        ' (id "") are ignored. No abandons the decode. Yes removes that decoder and jumps to skip,
        ' so the removed decoder's other channels are not prompted for again.
        For k As Integer = 0 To 7
            If (active_decoders(k).id <> dec_id And active_decoders(k).id <> "") Then
                For l As Integer = 0 To 7
                    If (active_decoders(k).channels_used(l) = True) Then
                        For chan As Integer = 0 To 1
                            If (l = channels(chan)) Then
                                If (MsgBox("Channel " + (channels(chan) + 1).ToString + " is currently used by another decoder (" + dec_name(active_decoders(k).id) + ")" + ControlChars.CrLf + "do you wish to clear existing decoding data and continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2") = MsgBoxResult.No) Then
                                    decode_maple = False
                                    Exit Function
                                Else
                                    remove_decoder_active_list(k)
                                    k -= 1 ' the next decoder moved into this slot
                                    GoTo skip
                                End If
                            End If
                        Next
                    End If
                Next
            End If
skip:
        Next

        Dim n_dec As Integer
        Dim tmp7 As Integer
        ' A new decode first empties any maple slot whose stored decoder uses either chosen
        ' channel, in either role, then takes the first slot with an empty id. If no slot is
        ' empty, n_dec keeps its default of 0. When editing, dec_to_edit is reused as the slot.
        If (dec_to_edit < 0) Then
            'clear all similar decoders sharing these channels
            For i As Integer = 0 To 7
                ' With channels (2,3), a maple slot whose decoder used SDCKA 3 and SDCKB 5 is
                ' emptied, because 3 equals channels(1). Only the id is blanked here.
                If (active_decoders(i).id = dec_id _
                    And (maple_decoders(active_decoders(i).n).sdcka_ch = channels(0) Or maple_decoders(active_decoders(i).n).sdcka_ch = channels(1) Or maple_decoders(active_decoders(i).n).sdckb_ch = channels(0) Or maple_decoders(active_decoders(i).n).sdckb_ch = channels(1))) Then
                    active_decoders(i).id = ""
                End If
            Next
            'find next empty slot on active dec list
            For i As Integer = 0 To 7
                If (active_decoders(i).id = "") Then
                    n_dec = i
                    Exit For
                End If
            Next

        Else
            n_dec = dec_to_edit
        End If


        ' Frees maple_decoders entries that no active maple slot refers to. A used entry with a
        ' different SDCKA channel is kept only if some maple slot's n points to it; every other
        ' entry falls through and is marked unused. For example, with SDCKA at 1, a used entry
        ' with sdcka_ch 1 is freed even if a slot still points to it, so it can be reclaimed
        ' below.
        For i As Integer = 0 To 7
            If (maple_decoders(i).used = True And maple_decoders(i).sdcka_ch <> sdcka_combo.SelectedIndex) Then
                For l As Integer = 0 To 7
                    If (active_decoders(l).id = dec_id And active_decoders(l).n = i) Then
                        GoTo skip_id_decoder
                    End If
                Next
            End If
            maple_decoders(i).used = False  'not found, it is an orphan maple decoder then clear it
skip_id_decoder:
        Next


        ' The slot is claimed before an entry is picked, and the first unused maple_decoders entry
        ' becomes its n. If all eight entries are still used, n keeps the value it already held.
        active_decoders(n_dec).id = dec_id

        'find first no-used decoder
        For tmp7 = 0 To 7
            If (maple_decoders(tmp7).used = False) Then
                active_decoders(n_dec).n = tmp7
                maple_decoders(tmp7).used = True
                Exit For
            End If
        Next
        ' current_n_decoder is the entry that every later step writes to; its channels are
        ' overwritten with the combo selections.
        current_n_decoder = active_decoders(n_dec).n
        maple_decoders(current_n_decoder).sdcka_ch = sdcka_combo.SelectedIndex
        maple_decoders(current_n_decoder).sdckb_ch = sdckb_combo.SelectedIndex
        active_decoders(n_dec).show = True
        maple_decoders(current_n_decoder).used = True


        ' channels_used is rebuilt so only the two chosen channels are marked; this is what the
        ' conflict check reads on later decodes.
        For tmp7 = 0 To 7
            active_decoders(n_dec).channels_used(tmp7) = False
        Next
        For tmp7 = 0 To 1
            active_decoders(n_dec).channels_used(channels(tmp7)) = True
        Next

        ' The box is forced on, so the legend is always relabelled. Only channels 0 to 3 are
        ' renamed, and other indices match no Case. If both combos name the same channel, SDCKB is
        ' written last and wins.
        maple_replace_legend.Checked = True

        If (maple_replace_legend.Checked) Then
            Select Case sdcka_combo.SelectedIndex
                Case 0
                    Form1.setting_legend(0) = "SDCKA"
                Case 1
                    Form1.setting_legend(1) = "SDCKA"
                Case 2
                    Form1.setting_legend(2) = "SDCKA"
                Case 3
                    Form1.setting_legend(3) = "SDCKA"
            End Select

            Select Case sdckb_combo.SelectedIndex
                Case 0
                    Form1.setting_legend(0) = "SDCKB"
                Case 1
                    Form1.setting_legend(1) = "SDCKB"
                Case 2
                    Form1.setting_legend(2) = "SDCKB"
                Case 3
                    Form1.setting_legend(3) = "SDCKB"
            End Select
        End If

        n = 0
        Dim clk_ch As Integer
        Dim data_ch As Integer
        ' The roles alternate in the byte loop: one bit is read from data_ch when clk_ch falls,
        ' and the next bit from clk_ch when data_ch falls.
        clk_ch = sdcka_combo.SelectedIndex
        data_ch = sdckb_combo.SelectedIndex
        ' tmp2 is the record index, and each header, byte or frame end takes its own record.
        ' Fields of bytes(clk_ch, field, tmp2): 0 and 1 header start and end; 2 and 3 byte start
        ' and end; 4 byte value; 5 and 6 frame-end start and stop; 7 data channel; 8 first data
        ' sample of the block; 9 and 10 block end and counter, or on a frame end the last byte end
        ' and checksum flag; 11 header kind.
        Dim tmp2 As Integer = 0
        n = 0
        Array.Clear(maple_decoders(current_n_decoder).bytes, 0, maple_decoders(current_n_decoder).bytes.Length) ' no record of an earlier decode is read
        Dim nlength As Integer = 0
        Dim d As Integer = 0
        Dim bit_count_bytes As Integer = 0

        ' bit_count counts data_ch pulses seen while clk_ch stays low in a header; its value picks
        ' the header kind at got_3_ticks.
        Dim bit_count As Integer
        Dim vdata As Integer
        Dim q As Integer
        ' xor_mask holds a frame's running XOR before the latest byte is folded in, so at a frame
        ' end it can be compared with the last byte.
        Dim xor_mask As Integer
        Dim first_data_sample As Integer
        Dim last_d_n As Integer
        ' The outer For and Do only wrap the state machine driven by labels, and Continue Do in
        ' the header branches restarts at find_frame_start. Scans are bounded by n_samples_v2, and
        ' the checks on n end decoding with the records made so far.
        For tmp As Integer = 0 To Form1.n_samples_v2 Step 1
            Do
find_frame_start:
                If (n >= Form1.n_samples_v2) Then
                    GoTo decoding_done
                End If
                ' The idle state is both lines high. If it never occurs, n ends at n_samples_v2
                ' and the next check ends decoding.
                For smp As Integer = n To Form1.n_samples_v2 Step 1 'find first 1
                    n = smp
                    If (plot(clk_ch, n) = 1 And plot(data_ch, n) = 1) Then
                        GoTo got_first_one
                    End If
                Next
got_first_one:
                ' The first clk_ch low after idle opens a header: its sample is the header start
                ' in field 0, and bit_count restarts.
                For smp As Integer = n To Form1.n_samples_v2 Step 1 'find first 0 after first 1 encountered above
                    If (n >= Form1.n_samples_v2) Then
                        GoTo decoding_done
                    End If
                    n = smp
                    If (plot(clk_ch, n) = 0) Then
                        bit_count = 0
                        maple_decoders(current_n_decoder).bytes(clk_ch, 0, tmp2) = n
                        GoTo found_first_0
                    End If
                Next
found_first_0:
                'find next 1 followed by 0 (clk/data) (start bit)
                For smp As Integer = n To Form1.n_samples_v2 Step 1
                    If (n >= Form1.n_samples_v2) Then
                        GoTo decoding_done
                    End If
                    n = smp
                    If (plot(clk_ch, n) = 1) Then
                        GoTo got_3_ticks
                    End If
                    If (plot(clk_ch, n) = 0 And plot(data_ch, n) = 1) Then
                        GoTo find_consecutive_1
                    End If
                Next
find_consecutive_1:
                For smp As Integer = n To Form1.n_samples_v2 Step 1
                    If (n >= Form1.n_samples_v2) Then
                        GoTo decoding_done
                    End If
                    n = smp
                    If (plot(clk_ch, n) = 1) Then
                        GoTo got_3_ticks
                    End If
                    If (plot(clk_ch, n) = 0 And plot(data_ch, n) = 0) Then
                        bit_count = bit_count + 1
                        GoTo found_first_0
                    End If
                Next

                'make sure at least 2 0's encountered with 1 on clock
                For smp As Integer = n To Form1.n_samples_v2 Step 1
                    If (n >= Form1.n_samples_v2) Then
                        GoTo decoding_done
                    End If
                    n = smp
                    If (plot(clk_ch, n) = 1) Then
                        bit_count = 0
                        maple_decoders(current_n_decoder).bytes(clk_ch, 1, tmp2) = n
                        d = 0
                        q = 0
                        tmp2 = tmp2 + 1
                        GoTo found_start_bit
                    End If
                Next

got_3_ticks:

                ' Field 1 is the header end, the sample where clk_ch rose. With fewer than 4
                ' pulses the record is not closed: tmp2 is not advanced and the search restarts,
                ' so the next header overwrites it.
                maple_decoders(current_n_decoder).bytes(clk_ch, 1, tmp2) = n 'that sample is not relevant
                ' The pulse count sets the kind stored in field 11. 4 to 7 pulses give kind 0 and
                ' fall through to byte decoding; 8 to 13 give kind 1 plus an extra record of kind
                ' 3; 14 or more give kind 2. Only kind 0 reads bytes, and the others restart the
                ' frame search. For example, 6 pulses close a kind 0 header and decoding continues
                ' at found_start_bit, with n at the clk_ch rise.
                If (bit_count >= 4) Then
                    If ((bit_count >= 4) And (bit_count < 8)) Then 'not enough 0,s meaning not our header
                        maple_decoders(current_n_decoder).bytes(clk_ch, 11, tmp2) = 0
                        bit_count = 0
                        d = 0
                        q = 0
                        tmp2 = tmp2 + 1
                    ElseIf ((bit_count >= 8) And (bit_count < 14)) Then 'found some bits in between, comment these frames and stil consider them
                        maple_decoders(current_n_decoder).bytes(clk_ch, 11, tmp2) = 1
                        bit_count = 0
                        d = 0
                        q = 0
                        tmp2 = tmp2 + 1
                        ' The kind 3 record spans the next clk_ch low period, starting at its fall
                        ' (field 0) and ending at its rise (field 1).
                        For smp As Integer = n To Form1.n_samples_v2 Step 1
                            n = smp
                            If (plot(clk_ch, n) = 0) Then
                                Exit For
                            End If
                        Next
                        maple_decoders(current_n_decoder).bytes(clk_ch, 0, tmp2) = n
                        For smp As Integer = n To Form1.n_samples_v2 Step 1
                            n = smp
                            If (plot(clk_ch, n) = 1) Then
                                Exit For
                            End If
                        Next
                        maple_decoders(current_n_decoder).bytes(clk_ch, 1, tmp2) = n

                        maple_decoders(current_n_decoder).bytes(clk_ch, 11, tmp2) = 3
                        tmp2 = tmp2 + 1
                        Continue Do
                    ElseIf (bit_count >= 14) Then 'found bit_count + bit_count good data bits (non extended) (could be missed frames, but keep them)
                        maple_decoders(current_n_decoder).bytes(clk_ch, 11, tmp2) = 2
                        bit_count = 0
                        d = 0
                        q = 0
                        tmp2 = tmp2 + 1
                        Continue Do
                    End If
                Else
                    Continue Do
                End If

found_start_bit:
                Do
                    If (n >= Form1.n_samples_v2) Then
                        GoTo decoding_done
                    End If
                    ' Each pass of the inner Do reads two bits, so four passes make a byte, and
                    ' nlength counts the bits. The first bit's sample is the byte start in field
                    ' 2, and first_data_sample is kept from the first byte of each block of four.
                    nlength = 0
                    Do 'find next falling edge of clock
                        For smp As Integer = n To Form1.n_samples_v2 Step 1
                            n = smp
                            If (plot(clk_ch, n) = 1) Then
                                Exit For
                            End If
                        Next
                        For smp As Integer = n To Form1.n_samples_v2 Step 1
                            n = smp
                            If (plot(clk_ch, n) = 0) Then
                                If (nlength = 0) Then
                                    maple_decoders(current_n_decoder).bytes(clk_ch, 2, tmp2) = n
                                    If (bit_count_bytes = 0) Then
                                        first_data_sample = n
                                    End If
                                End If

                                ' Bits shift in most significant first: bits 1,0,1,0,0,0,0,1 build
                                ' vdata 161 (0xA1).
                                vdata = vdata * 2 + plot(data_ch, n)
                                nlength = nlength + 1
                                Exit For
                            End If
                        Next
                        ' last_d_n is the clk_ch level just after its fall. clk_ch changing from
                        ' it before data_ch rises is read as the frame end, not as a next bit.
                        last_d_n = plot(clk_ch, n)
                        For smp As Integer = n To Form1.n_samples_v2 Step 1
                            n = smp
                            If (plot(data_ch, n) = 1) Then
                                GoTo got_end_of_frame
                            End If
                            If (last_d_n <> plot(clk_ch, n)) Then 'new single frame or start of block, so reset checksum and counters and flag
                                ' The frame end reuses the record opened for a byte. Its start
                                ' moves from field 2 to field 5, and field 2 is zeroed so the
                                ' record is later shown as an end, not a byte. Field 9 gets the
                                ' previous record's byte end.
                                maple_decoders(current_n_decoder).bytes(clk_ch, 5, tmp2) = maple_decoders(current_n_decoder).bytes(clk_ch, 2, tmp2)
                                maple_decoders(current_n_decoder).bytes(clk_ch, 2, tmp2) = 0
                                bit_count_bytes = 0
                                vdata = 0
                                maple_decoders(current_n_decoder).bytes(clk_ch, 9, tmp2) = maple_decoders(current_n_decoder).bytes(clk_ch, 3, tmp2 - 1)
                                ' xor_mask is the XOR of every byte but the last, and it is
                                ' compared with the last byte (field 4 of the previous record): -1
                                ' means equal, -2 different. For bytes 0x01, 0x02, 0x03, xor_mask
                                ' ends at 0x03, which matches, so the flag is -1.
                                If (xor_mask <> (maple_decoders(current_n_decoder).bytes(clk_ch, 4, tmp2 - 1))) Then
                                    maple_decoders(current_n_decoder).bytes(clk_ch, 10, tmp2) = -2
                                Else
                                    maple_decoders(current_n_decoder).bytes(clk_ch, 10, tmp2) = -1
                                End If
                                maple_decoders(current_n_decoder).bytes(clk_ch, 8, tmp2) = first_data_sample
                                maple_decoders(current_n_decoder).bytes(clk_ch, 7, tmp2) = data_ch

                                ' The end marker closes when data_ch rises again (field 6); the
                                ' record is counted and the search resumes at find_frame_start. If
                                ' data_ch never rises, decoding ends without counting this record.
                                For smp2 As Integer = n To Form1.n_samples_v2 Step 1
                                    n = smp2
                                    If (plot(data_ch, n) = 1) Then
                                        maple_decoders(current_n_decoder).bytes(clk_ch, 6, tmp2) = n
                                        tmp2 = tmp2 + 1
                                        GoTo find_frame_start
                                    End If
                                Next
                                GoTo decoding_done
                            End If
                        Next
got_end_of_frame:

                        ' The second bit of the pass is taken from clk_ch at the next fall of
                        ' data_ch.
                        For smp As Integer = n To Form1.n_samples_v2 Step 1
                            n = smp
                            If (plot(data_ch, n) = 0) Then
                                vdata = vdata * 2 + plot(clk_ch, n)
                                nlength = nlength + 1
                                ' Only this second bit is tested, which works because a byte has
                                ' an even eight bits. A full byte stores its end sample and value,
                                ' updates the running XOR, and advances tmp2 so each byte keeps
                                ' its own record.
                                If (nlength >= 8) Then 'got full byte
                                    maple_decoders(current_n_decoder).bytes(clk_ch, 3, tmp2) = n
                                    maple_decoders(current_n_decoder).bytes(clk_ch, 4, tmp2) = vdata

                                    xor_mask = q
                                    If (tmp2 = 0) Then
                                        q = vdata
                                    Else
                                        q = q Xor vdata
                                    End If

                                    bit_count_bytes = bit_count_bytes + 1
                                    'checking for end of block here may lead to wrongly ending the block as the edge sample of the zero has not occured to its' end
                                    'will check end of block on new frame start
                                    If (bit_count_bytes >= 4) Then
                                        ' After every fourth byte, the record also gets the block
                                        ' end (field 9), the block counter d (field 10), the
                                        ' block's first data sample and the data channel. d counts
                                        ' blocks and is reset to 0 on the next header.
                                        bit_count_bytes = 0
                                        maple_decoders(current_n_decoder).bytes(clk_ch, 9, tmp2) = n
                                        maple_decoders(current_n_decoder).bytes(clk_ch, 10, tmp2) = d
                                        maple_decoders(current_n_decoder).bytes(clk_ch, 8, tmp2) = first_data_sample
                                        maple_decoders(current_n_decoder).bytes(clk_ch, 7, tmp2) = data_ch
                                        d = d + 1
                                    End If

                                    tmp2 = tmp2 + 1
                                    vdata = 0
                                    GoTo found_start_bit
                                End If
                                ' With fewer than eight bits, the inner Do goes round again for
                                ' the next pair.
                                GoTo got_full_byte
                            End If

                        Next
got_full_byte:
                    Loop
                Loop
            Loop
        Next
decoding_done:
        ' decoded_packets counts closed records of every kind, including headers and frame ends,
        ' not only bytes.
        maple_decoders(current_n_decoder).decoded_packets = tmp2
        ' The records become the slot's entries, drawn as every decoder's are: each header, byte and
        ' frame end (with its checksum) in sample order.
        clear_previous_dec_text(n_dec)
        Dim entry As Integer = 0
        With maple_decoders(current_n_decoder)
            ' The record kind is read from which field pairs are ordered, since the cleared array
            ' leaves unused fields at 0. The tests run in order: byte (field 2 above 0 and field 3
            ' after it), then frame end (field 6 after 5), then header (field 1 after 0). A record
            ' matching none makes no entry, and every header kind shows as HEADER.
            For record As Integer = 0 To tmp2 - 1
                Dim e As Integer = entry
                If .bytes(clk_ch, 2, record) > 0 And .bytes(clk_ch, 3, record) > .bytes(clk_ch, 2, record) Then
                    active_decoders(n_dec).std_bytes(e).start_sample = .bytes(clk_ch, 2, record)
                    active_decoders(n_dec).std_bytes(e).stop_sample = .bytes(clk_ch, 3, record)
                    ' Both byte texts come from generate_decoder_text_for_a_byte with the value in
                    ' field 4; they differ only in the third flag.
                    active_decoders(n_dec).std_bytes(e).dec_text(0) = generate_decoder_text_for_a_byte(.bytes(clk_ch, 4, record), True, True, True, True)
                    active_decoders(n_dec).std_bytes(e).dec_text(1) = generate_decoder_text_for_a_byte(.bytes(clk_ch, 4, record), True, True, False, True)
                ElseIf .bytes(clk_ch, 6, record) > .bytes(clk_ch, 5, record) Then
                    active_decoders(n_dec).std_bytes(e).start_sample = .bytes(clk_ch, 5, record)
                    active_decoders(n_dec).std_bytes(e).stop_sample = .bytes(clk_ch, 6, record)
                    ' Texts 0 to 3 run from long to short. Only a flag of -1 counts as a good
                    ' checksum; any other value is shown as an error.
                    active_decoders(n_dec).std_bytes(e).dec_text(0).pre_txt = If(.bytes(clk_ch, 10, record) = -1, "END (checksum OK)", "END (CHECKSUM ERROR)")
                    active_decoders(n_dec).std_bytes(e).dec_text(1).pre_txt = If(.bytes(clk_ch, 10, record) = -1, "END", "END!")
                    active_decoders(n_dec).std_bytes(e).dec_text(2).pre_txt = If(.bytes(clk_ch, 10, record) = -1, "E", "E!")
                    active_decoders(n_dec).std_bytes(e).dec_text(3).pre_txt = If(.bytes(clk_ch, 10, record) = -1, "E", "!")
                ElseIf .bytes(clk_ch, 1, record) > .bytes(clk_ch, 0, record) Then
                    active_decoders(n_dec).std_bytes(e).start_sample = .bytes(clk_ch, 0, record)
                    active_decoders(n_dec).std_bytes(e).stop_sample = .bytes(clk_ch, 1, record)
                    active_decoders(n_dec).std_bytes(e).dec_text(0).pre_txt = "HEADER"
                    active_decoders(n_dec).std_bytes(e).dec_text(1).pre_txt = "HEAD"
                    active_decoders(n_dec).std_bytes(e).dec_text(2).pre_txt = "H"
                    active_decoders(n_dec).std_bytes(e).dec_text(3).pre_txt = "H"
                Else
                    Continue For
                End If
                ' Every entry is tied to clk_ch, the SDCKA channel, even though bits are read from
                ' both lines.
                active_decoders(n_dec).std_bytes(e).ch = clk_ch
                ' inc_std_byte is called only for records that filled entry e; skipped records
                ' never reach it.
                inc_std_byte(entry, n_dec)
            Next
        End With

        ' Marks the drawing as changed, then enables and checks the maple display option.
        Form1.drawing_changed = True
        show_maple.Enabled = True
        show_maple.Checked = True
        Return True
    End Function

End Class
