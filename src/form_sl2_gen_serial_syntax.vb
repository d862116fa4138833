''' <summary>
''' Keeps a text window on top of Form1: pop raises it, centres it over Form1 only when it was
''' hidden, and resets the caret, while Escape hides rather than closes it so later pop calls reuse
''' it.
''' </summary>
Public Class form_sl2_gen_serial_syntax
    Public Sub pop()

        Me.TopMost = True
        Me.BringToFront()
        ' Already-visible windows keep their current position.
        If (Me.Visible = False) Then
            Me.Show()
            ' Equals Form1.Left + Form1.Width/2 - Me.Width/2; e.g. Left 100, Width 800, own width
            ' 200 gives 400.
            Me.Left = ((2 * Form1.Left) + Form1.Width) / 2 - Me.Width / 2
            Me.Top = ((2 * Form1.Top) + Form1.Height) / 2 - Me.Height / 2
        End If
        Me.Refresh()
        ' Caret goes to index 1 with nothing selected.
        serial_data_sytax_text.SelectionStart = 1
        serial_data_sytax_text.SelectionLength = 0

    End Sub
    Private Sub form_sl2_gen_serial_syntax_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Hide()
        End If
    End Sub
  
    Private Sub form_sl2_gen_serial_syntax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub form_sl2_gen_serial_syntax_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub serial_data_sytax_text_TextChanged(sender As Object, e As EventArgs) Handles serial_data_sytax_text.TextChanged

    End Sub
End Class
