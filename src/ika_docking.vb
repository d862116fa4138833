''' <summary>
''' Hosts one tool form at a time inside the left panel of the split container on Form1, with
''' form_main filling the right panel. check_if_dock_need_preparing compares a form's position with
''' Form1 and opens or collapses the left panel, setting dock_ready. dock_form reads dock_ready and
''' current_docked_form to decide whether to embed the form, swap out the one already there or close
''' it. undock_form and close_docked_form both clear current_docked_form and collapse the panel.
''' </summary>
Module ika_docking

    Public dock_ready As Boolean 'Set to true if the current docking form is able to display a docked window
    ''' <summary>
    ''' The form embedded in Panel1, or Nothing when no form is docked; dock_form compares against
    ''' it to toggle and swap forms.
    ''' </summary>
    Private current_docked_form As Form = Nothing

    Sub initialise_main_dock()
        'Main form setup for docking
        Form1.main_dock.Parent = Form1
        Form1.main_dock.Dock = DockStyle.Fill

        Form1.main_dock.SplitterDistance = 50

        form_main.TopLevel = False 'Otherwise it will have a border etc
        form_main.Parent = Form1.main_dock.Panel2
        form_main.Dock = DockStyle.Fill
        form_main.Show()

        ' The left panel stays collapsed until a form is docked or a dock is prepared.
        Form1.main_dock.Panel1Collapsed = True
    End Sub

    ''' <summary>
    ''' Returns True and opens the dock area when the form's left edge lies less than half its width
    ''' to the right of Form1's left edge. For example, with Form1 at X=100 and a 400-wide form, X
    ''' below -100 or X of 300 and above collapses it, and X from -100 to 299 prepares it.
    ''' </summary>
    Function check_if_dock_need_preparing(ByVal sender_form) As Boolean
        ' Minimized or maximized forms return False without changing the panel or dock_ready.
        If (sender_form.WindowState = FormWindowState.Minimized) Or (sender_form.WindowState = FormWindowState.Maximized) Then Return False

        If (sender_form.Location.X + (sender_form.width / 2)) < Form1.Location.X Then
            unprepare_dock()
            Return False
        End If
        If sender_form.Location.X < (Form1.Location.X + (sender_form.width / 2)) Then
            prepare_dock()
            Return True
        End If

        unprepare_dock()
        Return False
    End Function

    Sub dock_form(ByRef target_form As Form)
        ' A visible form is docked only when dock_ready is set, unless it is already the docked
        ' form so that a second call can toggle it closed.
        If target_form.Visible = True And dock_ready = False Then
            If current_docked_form IsNot target_form Then Exit Sub ' Dont touch if the user wants to drag without dock
        End If

        ' All three toolbar buttons are cleared and only the target's own button is checked; any
        ' form that is neither form_dec_main nor form_scanalogic2 maps to ts_show_gen.
        Form1.tsbutton_show_decoder_main.Checked = False
        Form1.ts_config.Checked = False
        Form1.ts_show_gen.Checked = False
        If target_form Is form_dec_main Then
            Form1.tsbutton_show_decoder_main.Checked = True
        ElseIf target_form Is form_scanalogic2 Then
            Form1.ts_config.Checked = True
        Else
            Form1.ts_show_gen.Checked = True
        End If

        If current_docked_form IsNot Nothing Then
            If current_docked_form Is target_form Then
                'The form is already docked: close it
                If target_form Is form_dec_main Then
                    Form1.tsbutton_show_decoder_main.Checked = False
                ElseIf target_form Is form_scanalogic2 Then
                    Form1.ts_config.Checked = False
                Else
                    Form1.ts_show_gen.Checked = False
                End If
                close_docked_form(target_form)
                Exit Sub
            End If

            'Undock current form
            current_docked_form.Parent = Nothing
            ' The previously docked form becomes a hidden top-level window before the new form
            ' takes its place.
            current_docked_form.TopLevel = True
            current_docked_form.Hide()
        End If

        Form1.main_dock.Panel1Collapsed = False 'Show the docking
        Form1.main_dock.Panel1MinSize = target_form.MinimumSize.Width 'Maintain the splitter to the minimum size of the form
        Form1.main_dock.SplitterDistance = Math.Max(Form1.main_dock.SplitterDistance, target_form.MinimumSize.Width) ' Mono's Panel1MinSize leaves the splitter where it is

        target_form.ShowInTaskbar = False
        target_form.FormBorderStyle = FormBorderStyle.None
        target_form.TopLevel = False 'Otherwise the docking wont work
        target_form.Parent = Form1.main_dock.Panel1
        target_form.Dock = DockStyle.Fill
        target_form.Show()
        target_form.Refresh()
        current_docked_form = target_form

        ' Cleared so that a later drag must prepare the dock again.
        dock_ready = False

    End Sub

    ''' <summary>
    ''' Makes the form a floating, sizable, topmost window and collapses the dock. It does not call
    ''' Show.
    ''' </summary>
    Sub undock_form(ByRef target_form As Form)
        target_form.Parent = Nothing
        target_form.MaximizeBox = False
        target_form.MinimizeBox = False

        target_form.TopLevel = True
        target_form.Dock = DockStyle.None
        target_form.ShowInTaskbar = True
        target_form.FormBorderStyle = FormBorderStyle.Sizable
        target_form.SizeGripStyle = SizeGripStyle.Show
        target_form.TopMost = True

        Form1.main_dock.Panel1Collapsed = True
        current_docked_form = Nothing
    End Sub

    ''' <summary>
    ''' Hides the form and clears every toolbar toggle, then returns focus to Form1.
    ''' </summary>
    Sub close_docked_form(ByRef target_form As Form)
        target_form.Parent = Nothing
        target_form.TopLevel = True
        target_form.FormBorderStyle = FormBorderStyle.SizableToolWindow
        target_form.Hide()
        Form1.main_dock.Panel1Collapsed = True

        current_docked_form = Nothing
        Form1.ts_config.Checked = False
        Form1.ts_show_gen.Checked = False
        Form1.tsbutton_show_decoder_main.Checked = False
        Form1.Focus()
    End Sub

    Sub prepare_dock()
        Form1.main_dock.Panel1Collapsed = False
        dock_ready = True
    End Sub

    Sub unprepare_dock()
        Form1.main_dock.Panel1Collapsed = True
        dock_ready = False
    End Sub


End Module
