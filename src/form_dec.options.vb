' Handles the option controls of the decoder setup form. It keeps colour tags in step with the
' channel each combo box selects, keeps pairs of opposing check boxes consistent, and runs
' Manchester recovery and the wizard's back step. Settings go straight into shared state on Form1,
' such as current_profile, the colour tables, warn_if_baud_incorrect, recover_manchester and
' drawing_changed. Recovery raises Form1.recover_manchester only while decode_manchester runs.
' Paired handlers set each other's Checked property, and the chain stops because assigning an
' unchanged Checked value raises no further event.
Imports ika_hid

Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On each timer tick, each label's BackColor becomes the colour of the channel picked in its
    ''' combo, read as setting_c_ch(channel, profile). Its ForeColor becomes the profile's
    ''' background colour. For example, uart_ch at index 2 in profile 1 paints Label1 with
    ''' setting_c_ch(2, 1). Because this is polled, a change of profile or combo shows up on the
    ''' next tick without handlers on every combo. If SelectedIndex is -1 (nothing picked), no Case
    ''' matches, so BackColor keeps its old value while ForeColor is still refreshed.
    ''' </summary>
    Private Sub timer_colors_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_colors.Tick
        With Label1
            Select Case uart_ch.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        ' Label58 tracks sdcka_combo, and Label62 below tracks sdckb_combo, using the same
        ' channel-to-colour rule.
        With Label58
            Select Case sdcka_combo.SelectedIndex

                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        With Label62
            Select Case sdckb_combo.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        ' Same rule without a With block: Label37 follows sda_combo, then Label38 follows
        ' scl_combo.
        Select Case sda_combo.SelectedIndex
            Case 0
                Label37.BackColor = Form1.setting_c_ch(0, Form1.current_profile)
            Case 1
                Label37.BackColor = Form1.setting_c_ch(1, Form1.current_profile)
            Case 2
                Label37.BackColor = Form1.setting_c_ch(2, Form1.current_profile)
            Case 3
                Label37.BackColor = Form1.setting_c_ch(3, Form1.current_profile)
        End Select
        Label37.ForeColor = Form1.setting_c_bg(Form1.current_profile)

        With Label38
            Select Case scl_combo.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        ' The SPI group follows: clock, MOSI, MISO and chip select, each tinted by its own combo.
        With Label11
            Select Case spi_clk.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        ' The MOSI and MISO check boxes are tinted themselves rather than a separate label, so the
        ' box that enables a line also shows its channel colour.
        With chk_mosi
            Select Case spi_mosi.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        With chk_miso
            Select Case spi_miso.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        With Label14
            Select Case spi_cs.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        ' Label44 and Label45 show the source and destination channels chosen for Manchester
        ' recovery.
        With Label44
            Select Case man_rec_from.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With

        With Label45
            Select Case man_rec_to.SelectedIndex
                Case 0
                    .BackColor = Form1.setting_c_ch(0, Form1.current_profile)
                Case 1
                    .BackColor = Form1.setting_c_ch(1, Form1.current_profile)
                Case 2
                    .BackColor = Form1.setting_c_ch(2, Form1.current_profile)
                Case 3
                    .BackColor = Form1.setting_c_ch(3, Form1.current_profile)
            End Select
            .ForeColor = Form1.setting_c_bg(Form1.current_profile)
        End With
    End Sub

    ''' <summary>
    ''' Maps SPI mode indices 0 to 3 to pic_spi_00, 01, 10 and 11 by copying that picture box's
    ''' image reference. An index of -1 leaves the current image in place.
    ''' </summary>
    Private Sub spi_mode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spi_mode.SelectedIndexChanged
        Select Case spi_mode.SelectedIndex
            Case 0
                pic_spi_mode.BackgroundImage = pic_spi_00.BackgroundImage
            Case 1
                pic_spi_mode.BackgroundImage = pic_spi_01.BackgroundImage
            Case 2
                pic_spi_mode.BackgroundImage = pic_spi_10.BackgroundImage
            Case 3
                pic_spi_mode.BackgroundImage = pic_spi_11.BackgroundImage
        End Select
    End Sub

    ''' <summary>
    ''' The preference is written straight into Form1, so there is no local copy to keep in sync.
    ''' </summary>
    Private Sub baud_rate_incorrect_warning_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles baud_rate_incorrect_warning.CheckedChanged
        Form1.warn_if_baud_incorrect = baud_rate_incorrect_warning.Checked
    End Sub

    ''' <summary>
    ''' LSB and MSB stay opposite. For example, checking LSB clears MSB. The MSB handler then sets
    ''' LSB to True, which is already its value, so no further event fires.
    ''' </summary>
    Private Sub LSB_first_spi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LSB_first_spi.CheckedChanged
        If LSB_first_spi.Checked Then
            msb_first_spi.Checked = False
        Else
            msb_first_spi.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the LSB handler. Whichever box the user changes, the other ends up with the
    ''' opposite state.
    ''' </summary>
    Private Sub msb_first_spi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles msb_first_spi.CheckedChanged
        If msb_first_spi.Checked Then
            LSB_first_spi.Checked = False
        Else
            LSB_first_spi.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Chip-select polarity uses the same opposing pair scheme, written with Not.
    ''' </summary>
    Private Sub cs_active_low_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cs_active_low.CheckedChanged
        cs_active_high.Checked = Not (cs_active_low.Checked)
    End Sub

    Private Sub cs_active_high_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cs_active_high.CheckedChanged
        cs_active_low.Checked = Not (cs_active_high.Checked)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

    End Sub

    Private Sub manchester_transistion10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles manchester_transistion10.CheckedChanged

    End Sub

    ''' <summary>
    ''' At least one SPI data line stays selected. Unchecking MISO forces MOSI on, and the MOSI
    ''' handler does the same in reverse, so both can never be off. The line's channel combo is
    ''' enabled only while its box is checked.
    ''' </summary>
    Private Sub chk_miso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_miso.CheckedChanged
        If chk_miso.Checked = False Then
            chk_mosi.Checked = True
        End If
        spi_miso.Enabled = chk_miso.Checked
    End Sub

    ''' <summary>
    ''' Counterpart of the MISO rule. When MOSI is unchecked, MISO is checked and spi_mosi is greyed
    ''' out.
    ''' </summary>
    Private Sub chk_mosi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_mosi.CheckedChanged
        If chk_mosi.Checked = False Then
            chk_miso.Checked = True
        End If
        spi_mosi.Enabled = chk_mosi.Checked
    End Sub

    ''' <summary>
    ''' The 7-bit and 8-bit address options form another opposing pair that settles after one echo
    ''' event.
    ''' </summary>
    Private Sub decode_add_8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles decode_add_8.CheckedChanged
        If (decode_add_8.Checked = True) Then
            decode_add_7.Checked = False
        Else
            decode_add_7.Checked = True
        End If
    End Sub

    Private Sub decode_add_7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles decode_add_7.CheckedChanged
        If (decode_add_7.Checked = True) Then
            decode_add_8.Checked = False
        Else
            decode_add_8.Checked = True
        End If
    End Sub


    ''' <summary>
    ''' Recovery mode enables the recovery group. It turns off the Next button and the plain
    ''' Manchester channel picker, because recovery uses its own source and destination combos
    ''' instead.
    ''' </summary>
    Private Sub recover_chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles recover_chk.CheckedChanged
        Form1.recover_manchester = recover_chk.Checked
        recover_box.Enabled = recover_chk.Checked
        but_next.Enabled = Not (recover_chk.Checked)
        manchester_ch.Enabled = Not (recover_chk.Checked)
    End Sub

    ''' <summary>
    ''' Checks run in order: source chosen, destination chosen, overwrite confirmed, then any
    ''' decoder already on the destination confirmed for clearing. Any refusal exits with nothing
    ''' changed. Channel numbers are shown 1-based, so destination index 2 is reported as "CH 3".
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        If (man_rec_from.SelectedIndex < 0) Then
            MsgBox("Please select a channel to recover Manchester data from.", MsgBoxStyle.OkOnly, "SCANALOGIC-2")
            Exit Sub
        ElseIf (man_rec_to.SelectedIndex < 0) Then
            MsgBox("Please select a destination channel to write recovered Manchester data to.", MsgBoxStyle.OkOnly, "SCANALOGIC-2")
            Exit Sub
        Else
            Dim ans
            ans = MsgBox("This will overwrite the content of the destination channel (CH " + (man_rec_to.SelectedIndex + 1).ToString + "), do you wish to continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2")
            If (ans = MsgBoxResult.No) Then
                Exit Sub
            End If

            ' active_decoders is indexed by channel. An empty id marks a channel with no decoder
            ' attached.
            If (active_decoders(man_rec_to.SelectedIndex).id <> "") Then 'some other decoder exists on that channel
                ans = MsgBox("Channel " + (man_rec_to.SelectedIndex + 1).ToString + " is currently used by another decoder (" + dec_name(active_decoders(man_rec_to.SelectedIndex).id) + ")" + vbCrLf + "do you wish to clear existing decoding data and continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2")
                If (ans = MsgBoxResult.No) Then
                    Exit Sub
                End If
            End If


            ' The flag is True only for this call. The Enabled and Checked state of
            ' show_manchester_decoding is saved first and restored afterwards, so nothing the call
            ' does to that box outlives the recovery run.
            Form1.recover_manchester = True
            Dim cp0 As Boolean = show_manchester_decoding.Enabled
            Dim cp1 As Boolean = show_manchester_decoding.Checked
            decode_manchester(False, 0, False)
            Form1.recover_manchester = False
            show_manchester_decoding.Enabled = cp0
            show_manchester_decoding.Checked = cp1
            ' Marks the plot for redrawing and rebuilds the active decoder list before the form
            ' closes.
            Form1.drawing_changed = True
            Form1.reorganise_active_enc_list()
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' At step 1 while an existing decoder is being edited (dec_to_edit is not -1), going back
    ''' removes that decoder after a confirmation. It then resets dec_to_edit to -1 so later steps
    ''' act as adding a new one. At step 0 the step stays put, but select_step still runs to refresh
    ''' the page. Declining the prompt exits before select_step.
    ''' </summary>
    Private Sub but_prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_prev.Click
        Select Case add_dec_selected_step
            Case 1
                If (dec_to_edit <> -1) Then
                    Dim ans = MsgBox("This action will remove current " + dec_name(active_decoders(dec_to_edit).id) + " decoder." + vbCrLf + "do you wish to continue?", MsgBoxStyle.YesNo, "SCANALOGIC-2")
                    If (ans = MsgBoxResult.No) Then
                        Exit Sub
                    End If

                    remove_decoder_active_list(dec_to_edit)
                    dec_to_edit = -1
                End If
                add_dec_selected_step -= 1
            Case 0

        End Select
        select_step(add_dec_selected_step)
    End Sub

    ''' <summary>
    ''' Detects the CAN bit rate on the chosen channel, and does nothing if no channel is picked
    ''' (index -1). Str puts a leading space before non-negative numbers, so a result of 500000
    ''' appears as " 500000".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim s As Int32 = can_ch_combo.SelectedIndex
        If (s <= -1) Then
            Exit Sub
        End If
        can_baud_text.Text = Str(detect_baud_can(s))
    End Sub

    ''' <summary>
    ''' Double-clicking a decoder in the tree acts like pressing Button23, passing the mouse event
    ''' through as its arguments.
    ''' </summary>
    Private Sub tree_dec_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tree_dec.MouseDoubleClick
        Me.Button23_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The two LIN options form an opposing pair. Each handler sets the other to the inverse, and
    ''' the echo event changes nothing further.
    ''' </summary>
    Private Sub lin2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lin2.CheckedChanged
        lin1.Checked = Not (lin2.Checked)
    End Sub

    Private Sub lin1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lin1.CheckedChanged
        lin2.Checked = Not (lin1.Checked)
    End Sub


End Class
