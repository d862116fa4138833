' Runs a two-step decoder setup dialog: the first step shows the protocol choice, and the second
' shows only the settings group box that matches the node chosen in tree_dec. select_step is the
' one place that switches what is visible. It hides every group box first and then shows those for
' the current step, so at most one protocol group is visible at step 1. The step it acts on is
' read from add_dec_selected_step, so callers set that field before calling it, as the closing
' handler does. A user close resets the dialog to step 0 and hides it, and Escape is routed to the
' cancel button's click handler.
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declaring these controls WithEvents lets handlers in this class bind to their events through
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents sdcka_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents sdckb_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents recover_box As System.Windows.Forms.GroupBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents man_rec_from As System.Windows.Forms.ComboBox
    Friend WithEvents man_rec_to As System.Windows.Forms.ComboBox
    Friend WithEvents replace_last As System.Windows.Forms.RadioButton
    Friend WithEvents replace_logic1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Button22 As System.Windows.Forms.Button
    Friend WithEvents replace_logic0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents manchester_transistion01 As System.Windows.Forms.RadioButton
    Friend WithEvents manchester_transistion10 As System.Windows.Forms.RadioButton
    Friend WithEvents man_biphase As System.Windows.Forms.RadioButton
    Friend WithEvents show_manchester_decoding As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents man_ch4 As System.Windows.Forms.CheckBox
    Friend WithEvents man_ch3 As System.Windows.Forms.CheckBox
    Friend WithEvents man_ch2 As System.Windows.Forms.CheckBox
    Friend WithEvents man_ch1 As System.Windows.Forms.CheckBox
    Friend WithEvents manch_dec_button As System.Windows.Forms.Button
    Friend WithEvents Group_uart As System.Windows.Forms.GroupBox
    Friend WithEvents uart_ch As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents timer_colors As System.Windows.Forms.Timer
    Friend WithEvents group_spi As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents group_i2c As System.Windows.Forms.GroupBox
    Friend WithEvents onewire_group As System.Windows.Forms.GroupBox
    Friend WithEvents onewire_ch As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents maple_group As System.Windows.Forms.GroupBox
    Friend WithEvents manchester_group As System.Windows.Forms.GroupBox
    Friend WithEvents manchester_ch As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents recover_chk As System.Windows.Forms.CheckBox
    Friend WithEvents lin_group As System.Windows.Forms.GroupBox
    Friend WithEvents lin_ch As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chk_miso As System.Windows.Forms.CheckBox
    Friend WithEvents chk_mosi As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents decode_add_7 As System.Windows.Forms.RadioButton
    Friend WithEvents decode_add_8 As System.Windows.Forms.RadioButton
    Friend WithEvents can_group As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents can_ch_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents can_baud_text As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents can_baud_rate_incorrect_warning As System.Windows.Forms.CheckBox
    Friend WithEvents p_pwm_sawtooth As System.Windows.Forms.PictureBox
    Friend WithEvents p_pwn_triangle As System.Windows.Forms.PictureBox
    Friend WithEvents p_pwm_sine As System.Windows.Forms.PictureBox
    Friend WithEvents p_fm_sawtooth As System.Windows.Forms.PictureBox
    Friend WithEvents p_fm_triangle As System.Windows.Forms.PictureBox
    Friend WithEvents p_fm_sine As System.Windows.Forms.PictureBox
    Friend WithEvents pic_spi_10 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_spi_01 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_spi_11 As System.Windows.Forms.PictureBox
    Friend WithEvents pic_spi_00 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Hides GroupBox1 and all eight protocol group boxes before revealing the set for the current
    ''' step. Step 1 relies on this, so switching protocols never leaves an earlier group showing.
    ''' </summary>
    Public Sub select_step(ByVal dec_step As Integer)
        GroupBox1.Hide()
        group_spi.Hide()
        Group_uart.Hide()
        group_i2c.Hide()
        onewire_group.Hide()
        maple_group.Hide()
        manchester_group.Hide()
        lin_group.Hide()
        can_group.Hide()
        ' The branch is chosen by add_dec_selected_step, and dec_step is not read: select_step(1)
        ' while that field is 0 still shows step 0. Values other than 0 and 1 match no case, so
        ' every group stays hidden and the buttons keep their previous state.
        Select Case add_dec_selected_step
            Case 0
                ' On the first step the forward button reads Next, and Back is disabled because
                ' there is no earlier step.
                but_next.Text = "Next"
                but_prev.Enabled = False

                Group_uart.Hide()
                group_spi.Hide()
                GroupBox1.Show()
            Case 1
                ' The second step is the last one, so the forward button becomes Finish and Back
                ' is enabled again.
                but_next.Text = "Finish"
                but_prev.Enabled = True
                ' The selected node's Name picks the group, and names are compared exactly, so a
                ' node named "UART" shows no group under the default binary comparison. If no node
                ' is selected, SelectedNode is Nothing and reading Name throws a
                ' NullReferenceException.
                Dim dec_name As String = tree_dec.SelectedNode.Name
                If dec_name = "uart" Then Group_uart.Show()
                If dec_name = "spi" Then group_spi.Show()
                If dec_name = "i2c" Then group_i2c.Show()
                If dec_name = "onewire" Then onewire_group.Show()
                If dec_name = "maple" Then maple_group.Show()
                If dec_name = "manchester" Then manchester_group.Show()
                If dec_name = "lin" Then lin_group.Show()
                If dec_name = "can" Then can_group.Show()
        End Select
    End Sub

#Region "form display & fading effect"

    Private Sub form_dec_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps this form instance alive, so it is only hidden and can be
        ' shown again with its controls intact. Closes not started by the user are let through.
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        ' The field is reset before select_step runs because select_step reads the field rather
        ' than its argument. This order makes the next Show start at the protocol choice.
        add_dec_selected_step = 0
        select_step(0)
        Me.Hide()
    End Sub

    Private Sub form_dec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Escape arrives in KeyPress as character 27, so this makes the Escape key act like the
        ' cancel button. The form receives key presses from its focused child controls only when
        ' KeyPreview is set.
        If e.KeyChar.ToString = Chr(27) Then but_cancel_Click(sender, e)
    End Sub

#End Region


End Class
