''' <summary>
''' Shows the decoder report by loading dec_report.htm from the application folder into a browser
''' control that follows the window's size, and gives Form1 back its enabled state and focus when
''' the report is deactivated.
''' </summary>
Public Class Form_report

    Private Sub Form_report_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Form1.Enabled = True
        Form1.Focus()
    End Sub

    Private Sub Form_report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WebBrowser1.Navigate(System.AppDomain.CurrentDomain.BaseDirectory & "dec_report.htm")
    End Sub

    Private Sub Form_report_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Leaves a fixed margin of 40 pixels in width and 62 in height for the window's frame.
        WebBrowser1.Width = Me.Width - 40
        WebBrowser1.Height = Me.Height - 62
    End Sub
End Class
