''' <summary>
''' About dialog that fills label_version with the version string and build number from
''' updates.current_version when it loads, and closes itself when but_ok is clicked.
''' </summary>
Public Class form_about

    Private Sub form_about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        label_version.Text = "Version " & updates.current_version.verstion_str & " (build " & updates.current_version.build.ToString & ")"
    End Sub

    Private Sub but_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_ok.Click
        Me.Close()
    End Sub
End Class
