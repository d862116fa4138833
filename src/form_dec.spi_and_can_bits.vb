' Decodes SPI traffic from the captured samples in plot(channel, sample) into per-word text
' records, and provides CAN helpers for edge tests and a bitwise CRC-15. decode_spi takes its
' channels and options from the form controls, which it can first restore from a stored
' spi_decoders entry. It guesses any unselected channels from Form1.get_freq and removes non-SPI
' decoders that share a selected channel, after the user agrees. It then claims an active_decoders
' slot and a free spi_decoders entry, and walks the samples with a GoTo-driven state machine. It
' shares state with the rest of the class and Form1: sampling_done, dec_to_edit,
' current_n_decoder, active_decoders, spi_decoders, setting_legend and drawing_changed.
Option Strict Off
Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Color
Imports System.Runtime.InteropServices

Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "SPI Protocol"

    ''' <summary>
    ''' Returns False when no samples are loaded, when the user refuses to clear a conflicting
    ''' decoder, or from the c &gt; 10000 check; otherwise True. With refresh set, the controls are
    ''' first loaded from spi_decoders(ref_n_dec), so that entry must hold settings that suit the
    ''' controls.
    ''' </summary>
    Function decode_spi(ByVal refresh As Boolean, ByVal ref_n_dec As Integer, ByVal edit As Boolean) As Boolean
        Dim byte_cnt As Integer
        Dim logic_result As Integer
        Dim n_dec As Integer

        ' A dec_to_edit of -1 makes the slot choice below take the first empty active slot instead
        ' of overwriting one.
        If (edit = False) Then dec_to_edit = -1
        If sampling_done = False Then
            MsgBox("Cannot perform decoding if no samples are loaded. Capture samples first or load existing data stream", , "SCANALOGIC 2")
            Return False
        End If
        byte_cnt = 0

        Dim bit_cnt As Integer = 0
        If refresh Then
            spi_mosi.SelectedIndex = spi_decoders(ref_n_dec).mosi_ch
            spi_miso.SelectedIndex = spi_decoders(ref_n_dec).miso_ch
            spi_clk.SelectedIndex = spi_decoders(ref_n_dec).sck_ch
            spi_cs.SelectedIndex = spi_decoders(ref_n_dec).cs_ch
            LSB_first_spi.Checked = spi_decoders(ref_n_dec).lsb
            cs_active_high.Checked = spi_decoders(ref_n_dec).cs_high
            spi_bits_per_trans.SelectedIndex = spi_decoders(ref_n_dec).bits_per_transfer_index
            spi_mode.SelectedIndex = spi_decoders(ref_n_dec).mode_index
            chk_miso.Checked = spi_decoders(ref_n_dec).chk_miso
            chk_mosi.Checked = spi_decoders(ref_n_dec).chk_mosi
        End If
        ' When only one data line is wanted, the unused line copies the other's index, so every
        ' later plot read and channels_used write still gets a valid channel.
        If (chk_miso.Checked = False) Then
            spi_miso.SelectedIndex = spi_mosi.SelectedIndex
            spi_miso.Enabled = False
        End If
        If (chk_mosi.Checked = False) Then
            spi_mosi.SelectedIndex = spi_miso.SelectedIndex
            spi_mosi.Enabled = False
        End If

        Dim spi_mosi_chan As Integer = spi_mosi.SelectedIndex
        Dim spi_miso_chan As Integer = spi_miso.SelectedIndex
        Dim spi_clk_chan As Integer = spi_clk.SelectedIndex
        Dim spi_cs_chan As Integer = spi_cs.SelectedIndex


        Dim data_valid As Boolean = False

        Dim clk_sens, cs_sens As Integer
        Dim i, c As Integer
        Dim clk_lvl, cs_lvl, clk_edge As Integer
        '--------- selects the freq ------
        If (spi_mosi.SelectedIndex < 0 Or spi_miso.SelectedIndex < 0 Or spi_clk.SelectedIndex < 0 Or spi_cs.SelectedIndex < 0) Then
            spi_clk_chan = 0
            For i = 0 To 3
                If Form1.get_freq(spi_clk_chan, 0, Form1.n_samples_v2) < Form1.get_freq(i, 0, Form1.n_samples_v2) Then spi_clk_chan = i
                spi_clk.SelectedIndex = spi_clk_chan
            Next
            spi_cs_chan = 0
            For i = 0 To 3
                If Form1.get_freq(i, 0, Form1.n_samples_v2) < Form1.get_freq(spi_cs_chan, 0, Form1.n_samples_v2) Then spi_cs_chan = i
                spi_cs.SelectedIndex = spi_cs_chan
            Next
            For i = 0 To 3
                If spi_cs_chan <> i And spi_clk_chan <> i Then
                    spi_mosi_chan = i
                    spi_mosi.SelectedIndex = spi_mosi_chan
                End If
            Next
            For i = 0 To 3
                If spi_cs_chan <> i And spi_clk_chan <> i And spi_mosi_chan <> i Then
                    spi_miso_chan = i
                    spi_miso.SelectedIndex = spi_miso_chan
                End If
            Next
            If (chk_miso.Checked = False) Then
                spi_miso.SelectedIndex = spi_mosi.SelectedIndex
                spi_miso.Enabled = False
            End If
            If (chk_mosi.Checked = False) Then
                spi_mosi.SelectedIndex = spi_miso.SelectedIndex
                spi_mosi.Enabled = False
            End If
            spi_mosi_chan = spi_mosi.SelectedIndex
            spi_miso_chan = spi_miso.SelectedIndex
            spi_clk_chan = spi_clk.SelectedIndex
            spi_cs_chan = spi_cs.SelectedIndex
            MsgBox("Some or all of the channels were not selected. SCANALOGIC tried to select the channels for you. Please make sure the selection is correct.", , "SCANALOGIC 2")

        End If

        '------------------------
        Dim selected_chans(3) As Integer
        selected_chans(0) = spi_mosi.SelectedIndex
        selected_chans(1) = spi_miso.SelectedIndex
        selected_chans(2) = spi_clk.SelectedIndex
        selected_chans(3) = spi_cs.SelectedIndex
        Dim i2 As Integer
        ' Walks the eight active slots. A non-SPI decoder that marks any of the four selected
        ' channels in channels_used is removed once the user confirms, and the GoTo skips its
        ' remaining channel checks.
        For i2 = 0 To 7
            If Not (active_decoders(i2).id = "spi") And Not (active_decoders(i2).id = "") Then
                Dim i3 As Integer
                For i3 = 0 To 7
                    If active_decoders(i2).channels_used(i3) = True Then
                        Dim i4 As Integer
                        For i4 = 0 To 3
                            If i3 = selected_chans(i4) Then

                                If (MsgBox("Channel " + (selected_chans(i4) + 1).ToString + " is currently used by another decoder (" + dec_name(active_decoders(i2).id) + ")" + vbCrLf + "do you wish to clear existing decoding data and continue?", vbYesNo, "SCANALOGIC-2") = vbNo) Then Return False
                                remove_decoder_active_list(i2)
                                i2 -= 1 ' the next decoder moved into this slot
                                GoTo next_active_dec
                            End If
                        Next
                    End If
                Next
            End If
next_active_dec:
        Next

        ' The sck_ch test compares each existing SPI decoder's clock against all four selected
        ' channels, not just the new clock, and clears the slot id of any match.
        If dec_to_edit < 0 Then
            For i2 = 0 To 7 'avoid duplicate usage of sck channel
                If active_decoders(i2).id = "spi" And _
                (spi_decoders(active_decoders(i2).n).sck_ch = selected_chans(0) Or spi_decoders(active_decoders(i2).n).sck_ch = selected_chans(1) Or spi_decoders(active_decoders(i2).n).sck_ch = selected_chans(2) Or spi_decoders(active_decoders(i2).n).sck_ch = selected_chans(3)) Then active_decoders(i2).id = ""
            Next
            For i2 = 0 To 7 'find first empty slot
                If (active_decoders(i2).id = "") Then
                    n_dec = i2
                    Exit For
                End If

            Next

        Else
            n_dec = dec_to_edit
        End If

        ' Keeps an spi_decoders entry marked used only if its clock differs from the current clock
        ' and an active SPI slot still points at it. Every other entry is released, so an edited
        ' decoder on the same clock frees its own entry before the first free one is taken below.
        Dim i_dec As Integer
        For i_dec = 0 To 7
            If spi_decoders(i_dec).used = True And spi_decoders(i_dec).sck_ch <> spi_clk.SelectedIndex Then
                For i2 = 0 To 7
                    If active_decoders(i2).id = "spi" And active_decoders(i2).n = i_dec Then GoTo next_i_dec
                Next
            End If
            spi_decoders(i_dec).used = False
next_i_dec:
        Next
        active_decoders(n_dec).id = "spi"
        Dim i_dec2 As Integer
        For i_dec2 = 0 To 7
            If spi_decoders(i_dec2).used = False Then
                active_decoders(n_dec).n = i_dec2
                spi_decoders(i_dec2).used = True
                Exit For
            End If
        Next


        ' From here on, current_n_decoder indexes spi_decoders and n_dec indexes active_decoders.
        current_n_decoder = active_decoders(n_dec).n
        ' Setting the box makes the legend block always run; a legend is renamed only for an
        ' enabled line whose channel index is not negative.
        spi_replace_legend.Checked = True
        If spi_replace_legend.Checked Then
            If chk_miso.Checked = True Then
                If (spi_miso_chan >= 0) Then Form1.setting_legend(spi_miso_chan) = "MISO"
            End If
            If chk_mosi.Checked = True Then
                If (spi_mosi_chan >= 0) Then Form1.setting_legend(spi_mosi_chan) = "MOSI"
            End If
            If spi_clk_chan >= 0 Then
                Form1.setting_legend(spi_clk_chan) = "CLK"
            End If
            If (spi_cs_chan >= 0) Then Form1.setting_legend(spi_cs_chan) = "CS"
        End If


        ' cs_lvl is the CS level that marks a selected device and cs_sens the idle level, so
        ' cs_active_low picks between 0/1 and 1/0.
        clk_sens = spi_clk_chan
        If cs_active_low.Checked Then 'active low
            cs_lvl = 0
            cs_sens = 1
        Else
            cs_lvl = 1
            cs_sens = 0
        End If
        ' clk_edge is the clock level awaited before each bit and logic_result the level at which
        ' the bit is read. Modes 0 and 3 read on a low-to-high change, and modes 1 and 2 on a
        ' high-to-low change.
        Select Case spi_mode.SelectedIndex
            Case 0
                clk_lvl = 0
                clk_edge = 0
                logic_result = 1
            Case 1
                clk_lvl = 0
                clk_edge = 1
                logic_result = 0
            Case 2
                clk_lvl = 1
                clk_edge = 1
                logic_result = 0

            Case 3
                clk_lvl = 1
                clk_edge = 0
                logic_result = 1
        End Select


        Dim DCNT_SAMP As Integer

        bit_cnt = 0
        c = 0
        DCNT_SAMP = 0
        ' Saves the settings in use into the decoder entry, so a later call with refresh set
        ' rebuilds the same controls.
        spi_decoders(current_n_decoder).mosi_ch = spi_mosi.SelectedIndex
        spi_decoders(current_n_decoder).miso_ch = spi_miso.SelectedIndex
        spi_decoders(current_n_decoder).sck_ch = spi_clk.SelectedIndex
        spi_decoders(current_n_decoder).cs_ch = spi_cs.SelectedIndex
        spi_decoders(current_n_decoder).lsb = LSB_first_spi.Checked
        spi_decoders(current_n_decoder).cs_high = cs_active_high.Checked
        spi_decoders(current_n_decoder).bits_per_transfer_index = spi_bits_per_trans.SelectedIndex
        spi_decoders(current_n_decoder).mode_index = spi_mode.SelectedIndex
        active_decoders(n_dec).show = True
        spi_decoders(current_n_decoder).chk_miso = chk_miso.Checked
        spi_decoders(current_n_decoder).chk_mosi = chk_mosi.Checked

        ' channels_used is rebuilt from the four selected indices; a mirrored MISO/MOSI channel is
        ' simply marked twice.
        For i = 0 To 7
            active_decoders(n_dec).channels_used(i) = False
        Next
        For i = 0 To 3
            active_decoders(n_dec).channels_used(selected_chans(i)) = True
        Next

        clear_previous_dec_text(n_dec)

        ' DCNT_SAMP is both the loop variable and a cursor that the inner loops advance, and GoTo
        ' no_cs re-enters the body without stepping it. Each frame waits for CS idle, which is
        ' skipped at sample 0 so that a frame already active there is decoded, and then for CS
        ' active. After that, bits are read clock edge by clock edge until CS goes idle or the
        ' data ends.
        For DCNT_SAMP = 0 To Form1.n_samples_v2
no_cs:
            bit_cnt = 0
            If DCNT_SAMP >= Form1.n_samples_v2 Then Exit For ' stops if end of data
            'seek CS until it is inactive
            If DCNT_SAMP > 0 Then
                For i = DCNT_SAMP To Form1.n_samples_v2
                    DCNT_SAMP = i
                    If plot(spi_cs_chan, i) = cs_sens Then
                        clk_sens = plot(spi_cs_chan, i)
                        GoTo found_sel
                    End If
                Next
            End If
found_sel:
            ''''''''''''''''
            For i = DCNT_SAMP To Form1.n_samples_v2
                DCNT_SAMP = i
                If DCNT_SAMP >= Form1.n_samples_v2 Then Exit For ' stops if end of data
                clk_sens = plot(spi_cs_chan, i)
                If plot(spi_cs_chan, i) = cs_lvl Then
                    If i < Form1.n_samples_v2 Then
                        bit_cnt = 0
                        Exit For
                    Else
                        Exit For
                    End If
                End If
            Next
            If DCNT_SAMP >= Form1.n_samples_v2 Then Exit For
            ' These values stay Object under Option Strict Off, so the arithmetic below is
            ' late-bound; the 2 ^ term yields Double.
            Dim data_mosi As Object = 0
            Dim data_miso As Object = 0
            Dim clk_count As Integer = 0
' Jumping back here keeps clk_count and the partial data. Leaving through no_cs discards a partial
' word, because the declarations above run again.
next_bit:
            ' now wait for clock active edge...
            For i = DCNT_SAMP To Form1.n_samples_v2
                DCNT_SAMP = i
                If DCNT_SAMP >= Form1.n_samples_v2 Then GoTo end_of_data ' stops if end of data
                If plot(spi_cs_chan, i) = cs_sens Then GoTo no_cs
                '
                If plot(spi_clk_chan, i) = clk_edge Then Exit For
            Next
            ' ok we have active edge next is test bits...
            For ij As Integer = DCNT_SAMP To Form1.n_samples_v2
                DCNT_SAMP = ij
                If DCNT_SAMP >= Form1.n_samples_v2 Then GoTo end_of_data ' stops if end of data
                If plot(spi_cs_chan, ij) = cs_sens Then GoTo no_cs
                '
                If plot(spi_clk_chan, ij) = logic_result Then
                    clk_count = clk_count + 1
                    If clk_count = 1 Then
                        active_decoders(n_dec).std_bytes(byte_cnt).start_sample = ij
                        active_decoders(n_dec).std_bytes(byte_cnt + 1).start_sample = ij
                        active_decoders(n_dec).std_bytes(byte_cnt + 2).start_sample = ij
                        active_decoders(n_dec).std_bytes(byte_cnt).ch = spi_miso_chan
                        active_decoders(n_dec).std_bytes(byte_cnt + 1).ch = spi_mosi_chan
                        active_decoders(n_dec).std_bytes(byte_cnt + 2).ch = spi_clk_chan
                    End If

                    ' store result
                    If LSB_first_spi.Checked = True Then
                        If clk_count < Val(spi_bits_per_trans.SelectedItem) + 1 Then
                            data_miso = data_miso + plot(spi_miso_chan, ij) * ((2 ^ (clk_count - 1)))
                            data_mosi = data_mosi + plot(spi_mosi_chan, ij) * ((2 ^ (clk_count - 1)))
                        End If
                    Else
                        ' In MSB-first order, the value shifts left and adds each bit: the same
                        ' levels give 1, 2, 5, 11, 22, 44, 88, 176.
                        If clk_count < Val(spi_bits_per_trans.SelectedItem) + 1 Then
                            data_miso = data_miso * 2 + plot(spi_miso_chan, ij)
                            data_mosi = data_mosi * 2 + plot(spi_mosi_chan, ij)
                        End If
                    End If
                    ' A finished word writes two text variants for each data line, which differ
                    ' only in the fourth flag passed, and labels the clock entry with its word
                    ' number within the frame. All three entries get the word's final sample;
                    ' byte_cnt then advances by 3 and c counts words across all frames.
                    If clk_count = Val(spi_bits_per_trans.SelectedItem) Then
                        bit_cnt = bit_cnt + 1
                        clk_count = 0
                        active_decoders(n_dec).std_bytes(byte_cnt).dec_text(0) = generate_decoder_text_for_a_byte(data_miso, True, True, True, True)
                        active_decoders(n_dec).std_bytes(byte_cnt).dec_text(1) = generate_decoder_text_for_a_byte(data_miso, True, True, False, True)
                        active_decoders(n_dec).std_bytes(byte_cnt + 1).dec_text(0) = generate_decoder_text_for_a_byte(data_mosi, True, True, True, True)
                        active_decoders(n_dec).std_bytes(byte_cnt + 1).dec_text(1) = generate_decoder_text_for_a_byte(data_mosi, True, True, False, True)
                        active_decoders(n_dec).std_bytes(byte_cnt + 2).dec_text(0).pre_txt = "#" + bit_cnt.ToString

                        active_decoders(n_dec).std_bytes(byte_cnt).stop_sample = ij
                        active_decoders(n_dec).std_bytes(byte_cnt + 1).stop_sample = ij
                        active_decoders(n_dec).std_bytes(byte_cnt + 2).stop_sample = ij
                        c = c + 1
                        byte_cnt = byte_cnt + 3
                        data_mosi = 0
                        data_miso = 0
                    End If
                    ' Going back to wait for the clk_edge level from the current sample stops a
                    ' clock held at logic_result from being counted again.
                    GoTo next_bit
                End If
            Next
            ' At this point, more than 10000 words abandons decoding with False.
            If c > 10000 Then
                MsgBox("Unknown error, Please try again", , "SCANALOGIC 2")
                Return False
            End If
        Next
end_of_data:
        ' Stores the total word count in the entry, sets Form1.drawing_changed and enables and
        ' checks show_spi_decoding.
        spi_decoders(current_n_decoder).decoded_spi_packets = c

        Form1.drawing_changed = True

        show_spi_decoding.Enabled = True
        show_spi_decoding.Checked = True
        Return True
    End Function
#End Region

    
#Region "CAN Protocol"

    ''' <summary>
    ''' Reads samples s and s + 1, so s must be at least one below the last index plot holds for the
    ''' channel.
    ''' </summary>
    Function can_falling(ByVal can_channel As Integer, ByVal s As Integer) As Boolean

        If plot(can_channel, s) = 1 And plot(can_channel, s + 1) = 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Reports any level difference between samples s and s + 1, in either direction, with the same
    ''' index limit as can_falling.
    ''' </summary>
    Function can_change(ByVal can_channel As Integer, ByVal s As Integer) As Boolean

        If plot(can_channel, s) <> plot(can_channel, s + 1) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Performs one bitwise CRC-15 step: the register's top bit (bit 14) is XORed with the incoming
    ''' bit, the register shifts left and is masked back to 15 bits, and it is XORed with &amp;H4599
    ''' when that XOR is 1. Example: from 0, bit 1 gives &amp;H4599, and then bit 0 gives &amp;H0B32
    ''' Xor &amp;H4599 = &amp;H4EAB. nxt_bit is not changed, and the first mask drops any bits above
    ''' 15 that the caller passes in.
    ''' </summary>
    Sub can_crc_update(ByRef nxt_bit As Integer, ByRef crc_reg As Integer) ' CRC is Shifted LEFT
        Dim xor_reg, msb As Integer
        Const poly15 As Integer = &H4599 '// x15 + x14 + x10 + x8 + x7 + x4 + x3 + x0
        Dim mask15 As Integer = &H7FFF
        crc_reg = crc_reg And mask15
        msb = crc_reg >> 14 'get msb of CRC register
        xor_reg = nxt_bit Xor msb     'then xor with next bit
        crc_reg = crc_reg << 1    'and clock CRC left
        crc_reg = crc_reg And mask15
        If (xor_reg <> 0) Then
            crc_reg = crc_reg Xor poly15    '//it's one, XOR register with the poly.
        End If

    End Sub

#End Region


End Class
