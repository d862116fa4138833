''' <summary>
''' A busy window that shows a status text and progress value, and centres itself over Form1 only
''' when it first becomes visible. busy_end hides it and brings Form1 forward. Closing it stops
''' Form1's sampling and FFT work and re-enables Form1.
''' </summary>
Public Class form_wait
    Sub busy_start(ByRef caller As Form, ByVal text As String, ByVal percent_complete As Single)

        Label.Text = text
        progress.Value = percent_complete
        If Me.Visible = False Then
            Me.Show()
            ' This centres the window horizontally: with Form1.Left 100, Form1.Width 800 and this
            ' window 200 wide, the result is 100 + 400 - 100 = 400.
            Me.Left = ((2 * Form1.Left) + Form1.Width) / 2 - Me.Width / 2
            Me.Top = ((2 * Form1.Top) + Form1.Height) / 2 - Me.Height / 2

        End If
        Me.Refresh()

    End Sub
    Sub busy_end()
        Me.Hide()
        Form1.Show()
        Form1.BringToFront()
    End Sub

    Private Sub form_wait_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form1.sl2_stop(True)
        Form1.fft_abort()
        Form1.Enabled = True
    End Sub

    Private Sub form_wait_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

    End Sub

    Private Sub form_wait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Label_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label.Click

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
