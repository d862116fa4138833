' Converts between pixels on PictureBox1 and OpenGL coordinates taken from the current modelview
' matrix. It also re-runs the stored decoders, rebuilds the decoder checklist, measures frequency
' and duty cycle over a sample range, and handles the main form's window, closing and keyboard
' events. The scale and offset helpers share the glmatrix array: passing update_value False reuses
' the matrix from the last read, so a caller can read once and then convert many values. Most form
' events only raise redraw_frontbuffer or drawing_changed instead of drawing. Page navigation sets
' keys_pressed in KeyDown and clears it in KeyUp, so a held key moves the view only once.
Option Explicit On
Option Infer Off

Imports ika_hid
Imports Tao.OpenGl

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the modelview matrix into bkup_gl_matrix, and gl_restore_matrix loads it back. Calls
    ''' are meant to pair as backup then restore; a restore without a backup loads whatever
    ''' bkup_gl_matrix already holds.
    ''' </summary>
    Public Sub gl_bkup_matrix()
        Gl.glGetFloatv(Gl.GL_MODELVIEW_MATRIX, bkup_gl_matrix)
    End Sub

    Public Sub gl_restore_matrix()
        Gl.glLoadMatrixf(bkup_gl_matrix)
    End Sub

    Public Function glc_pixel_to_gloffset(ByVal pixel As Integer, Optional ByVal update_value As Boolean = True) As Single
        ' The GL x range -1..1 spans the box width, so one pixel is 2/Width units, further divided
        ' by the zoom scale. With width 800, scale 2 and pixel 100, the result is 200/1600 =
        ' 0.125.
        Return 2 * pixel / (form_main.PictureBox1.Width * glg_scale(update_value))
    End Function

    Public Function glc_pixel_to_gloffset_unscaled(ByVal pixel As Integer) As Single
        ' Same conversion with no zoom factor: width 800 and pixel 100 give 0.25.
        Return CSng(2 * pixel / CDbl(form_main.PictureBox1.Width))
    End Function

    Public Function glc_pixel_to_gloffset_scaled(ByVal pixel As Integer) As Single
        Return CSng(2 * pixel / CDbl(form_main.PictureBox1.Width))
    End Function

    Public Function glc_gloffset_to_pixel(ByVal offset As Single, ByVal update_value As Boolean) As Integer
        ' Inverse of glc_pixel_to_gloffset: offset 0.125, width 800 and scale 2 give 0.125*800*2/2
        ' = 100 pixels. CInt rounds to the nearest integer, with halves going to even.
        Return CInt(offset * form_main.PictureBox1.Width * glg_scale(update_value) / 2)
    End Function

    Public Function glg_pixel_offset(ByVal update_value As Boolean) As Integer
        ' Maps GL -1 to pixel 0 and +1 to pixel Width, so offset 0 on a box 800 wide gives 400.
        Return CInt((glg_offset(update_value) + 1) * form_main.PictureBox1.Width / 2)
    End Function

    Public Function glg_scale(Optional ByVal update_value As Boolean = True) As Single
        If update_value Then
            Gl.glGetFloatv(Gl.GL_MODELVIEW_MATRIX, glmatrix)
        End If
        ' Element 0 of the column-major modelview matrix is the x scale factor.
        Return glmatrix(0)
    End Function

    Public Function glg_offset_scaled(Optional ByVal update_value As Boolean = True) As Single
        ' tmp_mat(16) has 17 elements, enough for the 16 floats written. This translation is
        ' always read fresh, but the divisor can come from the cached glmatrix when update_value
        ' is False.
        Dim tmp_mat(16) As Single
        Gl.glGetFloatv(Gl.GL_MODELVIEW_MATRIX, tmp_mat)
        ' With translation 0.5 and scale 2, the result is (0.5 + 1) / 2 = 0.75.
        Return (tmp_mat(12) + 1) / glg_scale(update_value)
    End Function

    Public Function glg_offset(ByVal update_value As Boolean) As Single
        If update_value Then
            Gl.glGetFloatv(Gl.GL_MODELVIEW_MATRIX, glmatrix)
        End If
        ' Element 12 is the x translation in column-major order. With update_value False it is the
        ' value cached by the last read.
        Return glmatrix(12)
    End Function

    ''' <summary>
    ''' Runs every configured decoder again on the samples now in plot, each from its stored
    ''' settings and in its own slot. The baud-rate warnings are held back meanwhile, so the re-run
    ''' does not wait on a message box.
    ''' </summary>
    Public Sub refresh_decoders()
        Dim n As Integer
        ' The warning settings are saved before being cleared, so they can be put back after every
        ' slot has run.
        Dim uart_warning As Boolean = form_dec.baud_rate_incorrect_warning.Checked
        Dim can_warning As Boolean = form_dec.can_baud_rate_incorrect_warning.Checked
        form_dec.baud_rate_incorrect_warning.Checked = False
        form_dec.can_baud_rate_incorrect_warning.Checked = False
        For n = 0 To 7
            ' An empty id skips that slot, but the loop goes on to later slots.
            If active_decoders(n).id <> "" Then
                dec_to_edit = n
                ' The method name is built from the stored id, so form_dec must have a decode_
                ' method for each id; otherwise CallByName throws at run time.
                CallByName(form_dec, "decode_" & active_decoders(n).id, CallType.Method, True, active_decoders(n).n, True)
            End If
        Next
        dec_to_edit = -1
        form_dec.baud_rate_incorrect_warning.Checked = uart_warning
        form_dec.can_baud_rate_incorrect_warning.Checked = can_warning
        ' Only after all slots are decoded are the checklist and report rebuilt and both redraw
        ' flags raised.
        reorganise_active_enc_list()
        write_decoding_report()
        drawing_changed = True
        redraw_frontbuffer = True
    End Sub

    Public Sub reorganise_active_enc_list()
        Dim i As Integer
        Dim str As String
        Dim first_name As Boolean
        Dim ch_counter As Integer

        ' The list is rebuilt from scratch on every call, so its item order matches the slot
        ' order.
        form_dec_main.current_dec_checklist.Items.Clear()
        For i = 0 To 7
            ' Stops at the first empty slot, so any decoder stored after a gap is not listed and
            ' gets no calculate_decoders_boxes call.
            If active_decoders(i).id = "" Then Exit For
            str = dec_name(active_decoders(i).id) & " on CH: "
            first_name = True
            ' Channels are shown 1-based: if channels_used(0) and (2) are set, the text ends in
            ' "on CH: 1, 3".
            For ch_counter = 0 To 7
                If active_decoders(i).channels_used(ch_counter) = True Then
                    If first_name = True Then
                        first_name = False
                        str = str & (ch_counter + 1).ToString
                    Else
                        str = str & ", " & (ch_counter + 1).ToString
                    End If
                End If
            Next
            form_dec_main.current_dec_checklist.Items.Add(str)
            ' The item just added is at Count - 1, and its check box mirrors the slot's show flag.
            form_dec_main.current_dec_checklist.SetItemChecked(form_dec_main.current_dec_checklist.Items.Count - 1, active_decoders(i).show)
            calculate_decoders_boxes(i)
        Next
    End Sub

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.BringToFront()
    End Sub

    Private Sub Form1_AutoSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.AutoSizeChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DragLeave
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim rep As Object
        Dim AllProcs(999) As Process
        AllProcs = Process.GetProcesses

        ' Settings are saved before any question, even if the close is later cancelled.
        save_settings()

        closing_app = True

        ' When a device is online, the keep-alive timer stops and command byte 7 is written before
        ' the save prompt appears.
        If device_online = True Then
            timer_stay_alive.Enabled = False
            usb_data(0) = 7
            avr_hid.hid_write(usb_data)
        End If

        If changes_occured = True Then
            rep = MsgBox("Save changes before closing?", MsgBoxStyle.YesNoCancel, "SCANALOGIC 2")
            ' Yes cancels this close and runs the save handler with the same event arguments. No
            ' falls through to End.
            If rep = MsgBoxResult.Yes Then
                e.Cancel = True
                SaveDataStreamToolStripMenuItem_Click(sender, e)
            ElseIf rep = MsgBoxResult.Cancel Then
                e.Cancel = True
                closing_app = False ' the program stays open, so a later save must not close it
                timer_stay_alive.Enabled = True
            End If
        End If

        ' End stops the process at once, without the normal shutdown of the other forms.
        If e.Cancel = False Then End
    End Sub

    Private Sub Form1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        display_changed = True
        redraw_frontbuffer = True
    End Sub

    Public Function get_freq(ByVal channel As Integer, ByVal start_sample As Integer, ByVal end_sample As Integer) As Double
        Dim tmp_i As Integer
        ' last_value starts at -1, so the first sample always counts as a change; the formula
        ' subtracts that 1 again.
        Dim last_value As Integer = -1
        Dim change_counter As Integer = 0
        If start_sample > end_sample Then
            tmp_i = end_sample
            end_sample = start_sample
            start_sample = tmp_i
        End If
        ' Reversed bounds are swapped and a negative start is clamped to 0. The end is not
        ' clamped.
        If start_sample < 0 Then start_sample = 0
        For tmp_i = start_sample To end_sample
            If plot(channel, tmp_i) <> last_value Then
                change_counter = change_counter + 1
            End If
            last_value = plot(channel, tmp_i)
        Next
        ' A count of zero happens only when the loop does not run; setting it to 1 makes the
        ' numerator 0 rather than negative.
        If change_counter = 0 Then change_counter = 1
        ' Two edges make one period. For samples 0..10 with 4 transitions, the count is 5, giving
        ' (5-1)/2 = 2 periods over 10*sample_period_ms. Equal bounds make the divisor zero, so the
        ' result is NaN.
        Return (change_counter - 1) / 2 / (System.Math.Abs(end_sample - start_sample) * sample_period_ms)
    End Function

    Public Function get_duty(ByVal channel As Integer, ByVal start_sample As Integer, ByVal end_sample As Integer) As Double
        Dim tmp_i As Integer
        Dim last_value As Integer = -1
        Dim one_counter As Integer = 0
        If start_sample > end_sample Then
            tmp_i = end_sample
            end_sample = start_sample
            start_sample = tmp_i
        End If
        If start_sample < 0 Then start_sample = 0
        For tmp_i = start_sample To end_sample
            If plot(channel, tmp_i) = 1 Then
                one_counter = one_counter + 1
            End If
        Next
        ' This is the fraction of samples equal to 1 over the inclusive count: samples 0..9 with
        ' three ones give 3/10 = 0.3.
        Return (one_counter) / (System.Math.Abs(end_sample - start_sample) + 1)
    End Function

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = True Then
            ctrl_pressed = True
        End If
        ' Alt sets the same ctrl_pressed flag as Control, so both modifiers act alike wherever
        ' that flag is read.
        If e.Alt = True Then
            ctrl_pressed = True
        End If
        If sampling_done = True Then
            If e.KeyCode = Keys.PageUp Then
                If keys_pressed = False Then
                    keys_pressed = True
                    ' Steps back one screen, or to sample 0 when less than a screen lies behind.
                    ' With start 300 and a screen of 1000 samples, the step is -300.
                    If start_sample() > samples_per_screen() Then
                        change_start_sample_legacy(-samples_per_screen())
                    Else
                        change_start_sample_legacy(-start_sample())
                    End If
                    drawing_changed = True
                End If
            End If
            If e.KeyCode = Keys.PageDown Then
                If keys_pressed = False Then
                    keys_pressed = True
                    ' Moves forward only while the new screen start stays below n_samples_v2.
                    If start_sample() + samples_per_screen() < n_samples_v2 Then
                        change_start_sample_legacy(samples_per_screen())
                    End If
                    drawing_changed = True
                End If
            End If
            ' Home and End only take the key lock and raise drawing_changed.
            If e.KeyCode = Keys.Home Then
                If keys_pressed = False Then
                    keys_pressed = True
                    drawing_changed = True
                End If
            End If
            If e.KeyCode = Keys.End Then
                If keys_pressed = False Then
                    keys_pressed = True
                    drawing_changed = True
                End If
            End If
        End If
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim num As Integer
        Dim ch_enum As Integer
        Dim marker_enum As Integer
        Dim newpos As Integer
        Dim oldstart As Integer

        If e.KeyChar.ToString = Chr(27) Then
            ' Cancelling a paste at step 1 copies channels 0..3, samples 0..800000, back from
            ' block_clipboard_bkup.
            If block_paste_step = 1 Then
                block_paste_step = 0
                For ch_enum = 0 To 3
                    For num = 0 To 800000
                        plot(ch_enum, num) = block_clipboard_bkup(ch_enum, num)
                    Next
                Next
            End If
            ' Cancelling a marker being added removes the newest marker, without letting the count
            ' drop below zero.
            If adding_marker = True Then
                curr_hl_marker = 999
                If marker_count > 0 Then marker_count = marker_count - 1
                adding_marker = False
                moving_marker = 999
            End If
            Select Case quick_time_step
                Case 1
                    quick_time_step = 0
                    If marker_count > 0 Then marker_count = marker_count - 1
                    moving_marker = 999
                ' Step 2 has already placed two markers and one time span, so it removes all
                ' three.
                Case 2
                    quick_time_step = 0
                    If marker_count > 0 Then marker_count = marker_count - 1
                    If marker_count > 0 Then marker_count = marker_count - 1
                    moving_marker = 999
                    If dt_count > 0 Then dt_count = dt_count - 1
                    moving_dt = 999
            End Select
            drawing_changed = True
        ElseIf e.KeyChar = " "c Then
        End If

        If mouse_over = True Then
            'numeric keys always refer to Markers, not other displays (time, annotations, etc..)
            For num = 0 To 9
                If CStr(e.KeyChar) = num.ToString Then
                    ' Keys 0..9 jump to the marker named M plus that digit.
                    For marker_enum = 0 To marker_count - 1
                        ' Every marker whose name matches is visited, so with duplicate names the
                        ' last one decides the view.
                        If markers_names(marker_enum) = "M" & num.ToString Then
                            oldstart = start_sample()
                            ' Places the view start one screen before the marker: marker 5000 with
                            ' a screen of 1000 samples gives start 4000.
                            newpos = CInt(markers(marker_enum) - samples_per_screen() / 1)
                            gls_start_sample(newpos)
                            If start_sample() < 0 Then
                            End If
                            redraw_frontbuffer = True
                            drawing_changed = True
                            ' A jump counts as an unsaved change, so it triggers the save question
                            ' on close.
                            changes_occured = True
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    Private Sub Form1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' ctrl_pressed is cleared on any key release. keys_pressed is cleared only for the four
        ' navigation keys, which lets the next press act.
        ctrl_pressed = False
        If e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Then
            keys_pressed = False
        End If
    End Sub
End Class
