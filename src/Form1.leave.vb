Imports System.Threading
Imports Tao.OpenGl
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Threading.Thread
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the form's Leave event, raised when input focus leaves it; with an empty body,
    ''' leaving has no effect.
    ''' </summary>
    Private Sub Form1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

End Class
