' Decodes a Manchester bi-phase capture on one channel into one annotation per bit.
' decode_manchester first registers the decoder. It settles conflicts with other decoders on the
' channel by asking the user, picks a slot in the shared active_decoders table and a settings
' entry in manchester_decoders, and copies the panel's settings into that entry. It then walks the
' sampled levels in plot, learns the short and long spacing between transitions, syncs on a long
' interval that follows a shorter one, and records a bit at each transition about two short
' intervals after the previous bit. Alongside, it builds a rebuilt level trace that, in recovery
' mode, overwrites the destination channel.
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index into manchester_decoders of the entry filled by the latest decode call.
    ''' </summary>
    Dim current_n_decoder As Integer

    ''' <summary>
    ''' Returns False when nothing has been sampled, when the user declines to displace another
    ''' decoder, or when no sync is found after 1500 unsynced transitions; otherwise True. With
    ''' refresh set, the panel is loaded from entry ref_n_dec first, since everything after that
    ''' reads the panel controls, not the stored entry.
    ''' </summary>
    Public Function decode_manchester(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, Optional ByVal edit As Boolean = False) As Boolean
        'Check if another decoder is already using that channel
        If edit = False Then
            ' A negative dec_to_edit makes the slot choice below clear old instances and take an
            ' empty slot, rather than reuse the slot being edited.
            dec_to_edit = -1 ' cancel any editing
        End If
        If sampling_done = False Then
            Return False
        End If

        ' This id is how active_decoders slots are matched to this decoder type in every search
        ' below.
        Dim current_decoder_id As String = "manchester" 'Must be unique for each decoder
        If refresh Then
            'we init the editing panel with current decoder settings
            manchester_ch.SelectedIndex = manchester_decoders(ref_n_dec).channel
            man_biphase.Checked = manchester_decoders(ref_n_dec).biphase
            manchester_transistion10.Checked = manchester_decoders(ref_n_dec).logic10
            ' The two transition options are always set as complements of the single stored flag.
            manchester_transistion01.Checked = Not manchester_decoders(ref_n_dec).logic10
        End If

        Dim ch As Integer = manchester_ch.SelectedIndex
        Dim old_rec_from As Integer
        Dim old_rec_to As Integer
        ' In recovery mode the conflict check is made against the destination channel, because
        ' that channel's samples are overwritten at the end; ch is set back to the source channel
        ' after the check.
        If Form1.recover_manchester Then
            old_rec_from = man_rec_from.SelectedIndex
            old_rec_to = man_rec_to.SelectedIndex
            ch = old_rec_to
        End If

        'Only one manchester decoder per channel is allowed
        For n As Integer = 0 To 7
            ' Empty slots and other Manchester slots are skipped, so only foreign decoders raise
            ' the prompt.
            If active_decoders(n).id <> current_decoder_id And active_decoders(n).id <> "" Then
                'check if this decoder is using the current channel
                For c As Integer = 0 To 7
                    If active_decoders(n).channels_used(c) = True Then

                        If c = ch Then
                            ' another decoder is currently decoding that channel
                            If MsgBox("Channel " & (ch + 1).ToString & " is currently used by another decoder (" & dec_name(active_decoders(n).id) & ")" & Chr(13) & Chr(10) & "do you wish to clear existing decoding data and continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2") = MsgBoxResult.No Then
                                Return False ' user has chicken'ed out
                            End If
                            remove_decoder_active_list(n)
                            n -= 1 ' the next decoder moved into this slot
                            Exit For
                        End If
                    End If
                Next
            End If
        Next
        If Form1.recover_manchester Then ch = old_rec_from

        Dim dec_instance As Integer
        ' When not editing, any Manchester slot already on this channel is emptied, then the first
        ' empty slot is taken; if none is empty, dec_instance keeps its default of 0.
        If dec_to_edit < 0 Then
            'clear all other old instance of this decoder
            For n As Integer = 0 To 7
                If active_decoders(n).id = current_decoder_id _
                    And manchester_decoders(active_decoders(n).n).channel = ch Then
                    active_decoders(n).id = ""
                End If
            Next

            'find an unused instance slot
            For n As Integer = 0 To 7
                If active_decoders(n).id = "" Then
                    dec_instance = n
                    Exit For
                End If
            Next
        Else
            dec_instance = dec_to_edit
        End If


        'Find unused decoder internal storage
        For n As Integer = 0 To 7

            ' An entry stays marked used only if it is on a different channel from the one
            ' selected and a Manchester slot still refers to it; every other entry is freed, so
            ' the first free entry is picked below.
            If manchester_decoders(n).used = True And manchester_decoders(n).channel <> manchester_ch.SelectedIndex Then
                'Search matching decoder in active decoders list
                For an_a_dec As Integer = 0 To 7
                    If active_decoders(an_a_dec).id = current_decoder_id And active_decoders(an_a_dec).n = n Then
                        GoTo next_manch_int
                    End If
                Next
            End If
            manchester_decoders(n).used = False
next_manch_int:
        Next


        ' In recovery mode the slot's id is left as it stands.
        If Form1.recover_manchester = False Then active_decoders(dec_instance).id = current_decoder_id
        For n As Integer = 0 To 7
            If manchester_decoders(n).used = False Then
                active_decoders(dec_instance).n = n
                manchester_decoders(n).used = True
                Exit For
            End If
        Next

        current_n_decoder = active_decoders(dec_instance).n

        manchester_decoders(current_n_decoder).channel = manchester_ch.SelectedIndex
        manchester_decoders(current_n_decoder).biphase = man_biphase.Checked
        manchester_decoders(current_n_decoder).logic10 = manchester_transistion10.Checked

        active_decoders(dec_instance).show = True
        manchester_decoders(current_n_decoder).used = True
        For c As Integer = 0 To 7
            active_decoders(dec_instance).channels_used(c) = False
        Next
        ' Only the channel now in ch is marked, which in recovery mode is the source channel.
        active_decoders(dec_instance).channels_used(ch) = True

        ' dec1 and dec2 map the level after a transition to a bit value: with the 0-to-1 option, a
        ' fall to 0 gives 0 and a rise gives 1; otherwise both are inverted.
        Dim s As Integer = 0
        Dim dec1 As Integer = 0
        Dim dec2 As Integer = 1
        If manchester_transistion01.Checked = True Then
            dec1 = 0
            dec2 = 1
        Else
            dec1 = 1
            dec2 = 0
        End If
        Dim first_bit_after_sync_detected As Boolean = True
        ' Rebuilt level per sample for indices 0 to 800000, filled as the scan advances and copied
        ' to plot only in recovery mode.
        Dim fake_buf(800000) As Integer
        clear_previous_dec_text(dec_instance)
        Dim chsrc As Integer = ch
        If Form1.recover_manchester Then
            If chsrc <> old_rec_from Then GoTo recov_end ' plot was already copied to recover_from. we treat the source channel now..
        End If

        'Give initial low or high value to assume for the first channel samples
        Dim m0 As Integer = 0
        Dim bcount As Integer = 0
        s = 0
        first_bit_after_sync_detected = False
        Dim samples_since_last_change As Integer = s
        Dim one_bit_width As Integer = 0
        Dim half_bit_width As Integer = 0
        Dim last_sample_before_change As Integer = s

        ' Skips the idle level up to the first transition and records that point in
        ' samples_since_last_change; the next loop skips to the second transition, so the first
        ' measured interval runs between two real edges.
        For smp As Integer = s To Form1.n_samples_v2
            s = smp
            If replace_last.Checked Then
                fake_buf(smp) = m0
            Else
                If replace_logic0.Checked Then
                    fake_buf(smp) = 0
                Else
                    fake_buf(smp) = 1
                End If
            End If
            If plot(chsrc, smp) <> plot(chsrc, last_sample_before_change) Then
                samples_since_last_change = s
                Exit For
            End If
        Next
        last_sample_before_change = s
        For smp As Integer = s To Form1.n_samples_v2
            s = smp
            If replace_last.Checked Then
                fake_buf(smp) = m0
            Else
                If replace_logic0.Checked Then
                    fake_buf(smp) = 0
                Else
                    fake_buf(smp) = 1
                End If
            End If
            If plot(chsrc, smp) <> plot(chsrc, last_sample_before_change) Then
                Exit For
            End If
        Next

        Dim new_val As Integer
        Dim last_bit_val As Integer
        Dim sync_sample As Integer
        Dim cycle_couter As Integer
        Dim tcount As Integer
        Dim one_plus_inverse_detected As Boolean
        ' Each pass scans to the next transition, measures its distance dis from the previous one,
        ' then either learns bit widths, syncs, or emits a bit.
        While s < Form1.n_samples_v2
            'First, check for transistion
            last_sample_before_change = s
            For smp As Integer = s To Form1.n_samples_v2
                s = smp
                ' While synced between bits, the rebuilt trace holds the last decoded bit;
                ' otherwise it gets the chosen fill value.
                If first_bit_after_sync_detected And one_plus_inverse_detected = False Then
                    fake_buf(smp) = last_bit_val
                Else
                    If replace_last.Checked Then
                        fake_buf(smp) = m0
                    Else
                        If replace_logic0.Checked Then
                            fake_buf(smp) = 0
                        Else
                            fake_buf(smp) = 1
                        End If
                    End If
                End If
                If plot(chsrc, smp) <> plot(chsrc, last_sample_before_change) Then
                    If plot(chsrc, smp) = 0 Then
                        new_val = dec1
                    Else
                        new_val = dec2
                    End If
                    ' we found a transition
                    Exit For
                End If
            Next


            'is the first transistion ?
            Dim dis As Double = s - last_sample_before_change
            ' Before sync, accepted intervals shift the widths so half_bit_width holds the
            ' previous interval and one_bit_width the latest. An interval is accepted when no
            ' width is known yet or it is roughly double or half the last one. Example: intervals
            ' 10 then 20 give half 10 and one 20, which triggers sync.
            If one_plus_inverse_detected = False Then
                If (dis > (1.5 * one_bit_width) And dis < (2.5 * one_bit_width)) Or (dis > (0.25 * one_bit_width) And dis < (0.75 * one_bit_width)) Or one_bit_width = 0 Then  'got second transistion
                    If first_bit_after_sync_detected = False Then
                        half_bit_width = one_bit_width
                        one_bit_width = dis
                    End If
                    If half_bit_width = 0 Then half_bit_width = one_bit_width
                Else
                    ' An interval above 2.5 or below 0.25 of the learned width drops back to the
                    ' unsynced state, and the current sample becomes the new reference point for
                    ' the later rewind.
                    If dis > (2.5 * one_bit_width) Or dis < (0.25 * one_bit_width) Then
                        one_bit_width = 0 ' seems like out of spec..  Drive back to known state
                        half_bit_width = 0
                        first_bit_after_sync_detected = False
                        samples_since_last_change = s
                        GoTo next_loop
                    End If
                End If
            End If


            'decoder started properly ?
            ' find sync
            If first_bit_after_sync_detected = False Then

                If one_bit_width > 0 And half_bit_width > 0 And one_bit_width > half_bit_width Then
                    sync_sample = s
                    last_bit_val = new_val
                    first_bit_after_sync_detected = True
                    ' Rewinds s to a quarter bit past the whole number of long intervals since the
                    ' reference edge, so bits since that edge get decoded. Example: width 20, s
                    ' 170, reference 100 gives floor(75/20) = 3, then s = 170 - 65 = 105.
                    Dim back_bits As Integer = Math.Floor((s - samples_since_last_change + one_bit_width / 4) / (one_bit_width))
                    s -= (back_bits * one_bit_width + CInt(one_bit_width / 4))
                    If s < 0 Then s = 0
                    one_plus_inverse_detected = True
                Else ' still no sync
                    ' Counts unsynced transitions over the whole run; past 1500, the slot is
                    ' removed and decoding is abandoned.
                    cycle_couter += 1
                    If cycle_couter > 1500 Then
                        ' probably wrong bit width initialization, drive back non init mode
                        MsgBox("Unable to perform Manchester bi-phase decoding, data seem corrupted or in another format", , "SCANALOGIC-2")
                        remove_decoder_active_list(dec_instance)
                        Return False
                    End If
                End If

            Else
                ' search next bit
                If (s - sync_sample > (1.5 * half_bit_width) And s - sync_sample < (2.5 * half_bit_width)) Or one_plus_inverse_detected Then
                    'new decoded bit found
                    one_plus_inverse_detected = False
                    sync_sample = s
                    last_bit_val = new_val
                    first_bit_after_sync_detected = True

                    active_decoders(dec_instance).std_bytes(bcount).ch = ch
                    active_decoders(dec_instance).std_bytes(bcount).dec_text(0) = generate_decoder_text_for_a_byte(new_val, True, True, False, False)

                    ' Each bit spans half a short interval on each side of its transition: with a
                    ' short interval of 10 and s = 500, it covers 495 to 505.
                    active_decoders(dec_instance).std_bytes(bcount).start_sample = s - CInt(half_bit_width / 2)
                    active_decoders(dec_instance).std_bytes(bcount).stop_sample = s + CInt(half_bit_width / 2)
                    bcount += 1
                    tcount = 0
                Else
                    ' One off-grid transition between bits is tolerated as a mid-bit edge; a
                    ' second one forces a resync.
                    tcount += 1

                    If tcount > 1 Then
                        tcount = 0
                        one_bit_width = 0 ' seems like out of spec..  Drive back to known state
                        half_bit_width = 0
                        first_bit_after_sync_detected = False
                        samples_since_last_change = s
                        GoTo next_loop
                    End If
                End If
            End If
next_loop:
        End While

        ' Recovery mode replaces the destination channel with the rebuilt trace over the full
        ' buffer range.
        If Form1.recover_manchester Then
            For i As Integer = 0 To 800000
                plot(old_rec_to, i) = fake_buf(i)
            Next
        End If
recov_end:

        ' Flags the main form to redraw with the new annotations.
        Form1.drawing_changed = True
        Return True
    End Function

End Class
