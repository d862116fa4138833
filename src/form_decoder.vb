Imports System.Drawing.Drawing2D

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class form_dec
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this constructor when "Just My Code" is
    ''' enabled.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally is used here, not Try/Catch, so an exception from disposing the components
        ' still propagates to the caller after the base cleanup has run.
        Try
            ' Managed objects are released only when disposing is True, meaning Dispose was called
            ' explicitly; on the finalizer path (False) they must not be touched. The Nothing
            ' check covers the case where no component container was ever created, for example
            ' when InitializeComponent failed before assigning it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' MyBase.Dispose sits in the Finally block so the base form still releases its window
            ' handle and child controls even if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
