' Declares the parts of a Windows Forms window: labels, two horizontal scroll bars, buttons, a
' text box, a context menu with two items, and private fields for flags, colors, a sample count
' and a scroll bar reference. The constructor runs the designer setup, and Dispose releases the
' component container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form_sl2_gen
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ch_pwm As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents lets event handlers bind to this menu through Handles clauses.
    ''' </summary>
    Friend WithEvents gsn_list_context As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteThisSignalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents AddNewSignalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents group_simple As System.Windows.Forms.GroupBox
    Friend WithEvents ch_simple As System.Windows.Forms.Label
    Friend WithEvents txt_simple_duty As System.Windows.Forms.Label
    Friend WithEvents simple_duty As System.Windows.Forms.HScrollBar
    Friend WithEvents txt_simple_freq As System.Windows.Forms.Label
    Friend WithEvents simple_freq As System.Windows.Forms.HScrollBar
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents but_fix_edit As System.Windows.Forms.Button
    Friend WithEvents txt_manual_adjust As System.Windows.Forms.TextBox

    Dim title_md As Boolean
    Const WM_NCLBUTTONDOWN As Long = &HA1&
    Const WM_NCLBUTTONUP As Long = &HA2&

    ''' <summary>
    ''' With no As clause, this field is typed Object.
    ''' </summary>
    Dim gen_sample_period_ms
    Dim normal_script_text_bg_color As Color 'stores the default window color
    Dim normal_script_text_fg_color As Color 'stores the default window color
    Dim n_samples_gen As Int32
    Dim form_loaded As Boolean = False
    Dim scroll_being_adjusted As HScrollBar

    ''' <summary>
    ''' The designer setup call comes first so the control fields are set before any later
    ''' initialization uses them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the components throws.
        Try
            ' Components are released only on an explicit dispose, not from the finalizer, and
            ' only when a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
