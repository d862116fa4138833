' Runs a radix-2 FFT on the sampled channels in a BackgroundWorker and toggles the FFT view, which
' swaps the waveform tools and channel visibility in and out. The worker reports progress and
' errors through ReportProgress, and its handlers drive the wait form and can uncheck the FFT
' button, which sends control back through the revert path of the check handler. Further handlers
' poll a remote version file on a timer, blink the user-comment button, restore the default
' configuration, and load the bundled sample captures through the normal load handler.
Imports System.IO
Imports System
Imports System.IO.Ports
Imports System.Windows.Forms

Imports Tao.Platform.Windows
Imports Tao.OpenGl
Imports Tao.FreeGlut
Imports ika_hid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Double buffer MODES"
    ''' <summary>
    ''' Pairs a string with a Single length for drawing text.
    ''' </summary>
    Public Structure gl_text
        Dim text As String
        Dim length As Single
    End Structure


    ''' <summary>
    ''' Checking saves each channel's hidden flag and disables marker, measure and compare tools,
    ''' since these do not apply to a spectrum. Unchecking restores the flags saved by the checked
    ''' branch and rebuilds the waveform lists. Every path sets redraw_frontbuffer so the view is
    ''' repainted.
    ''' </summary>
    Private Sub ts_fft_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_fft.CheckStateChanged

        ts_skew_compare.Checked = False


        If (ts_fft.Checked = True) Then
            For i = 0 To n_channels - 1
                'Backup old state
                If ch_hidden_bkup(i) Is Nothing Then ch_hidden_bkup(i) = New ToolStripMenuItem
                ch_hidden_bkup(i).Checked = ch_hidden(i).Checked
            Next
            ts_add_marker.Enabled = False
            ts_add_measure.Enabled = False
            ts_open_compare.Enabled = False
            ' The start form is popped only when show_fft is not already set.
            If Not show_fft Then form_start_fft.pop() ' Show FFT results brings its spectra
        Else
            show_fft = False
            'Revert to old state
            ts_add_marker.Enabled = True
            ts_add_measure.Enabled = True
            ts_open_compare.Enabled = True

            For i = 0 To n_channels - 1
                ch_hidden(i).Checked = ch_hidden_bkup(i).Checked
            Next

            build_waveform_gl_lists()

        End If

        redraw_frontbuffer = True

    End Sub

    Private Sub ts_fft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_fft.Click

    End Sub

    Private Sub bg_fft_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg_fft.DoWork
        Dim reply As New bg_progress_report
        ' With no data the worker reports an error and stops; ProgressChanged then shows the text
        ' and unchecks ts_fft.
        If sampling_done = False Then
            reply.err = True
            reply.txt = "Cannot perform FFT if no data is loaded"
            bg_fft.ReportProgress(0, reply)
            Exit Sub
        End If
        Dim pi As Double
        Dim n_samples As Integer
        pi = 3.14159265
        ' The reordering and the stages below need a power of two: the largest one of the samples.
        n_samples = 2 ^ Int(Math.Log(n_samples_v2) / Math.Log(2))
        Dim i As Integer

        For ch = 0 To n_channels - 1
            ' Only channels that are ticked and flagged for rebuild are computed; other channels
            ' keep their previous fft_plot and peak.
            If cb_fft_ch(ch).Checked = True And fft_need_rebuild(ch) = True Then

                'Clear FFT
                For i = 0 To n_samples_v2
                    fft_plot(ch, i) = 0
                Next
                fft_need_rebuild(ch) = False


                Dim n As Integer
                ' The buffers are Object arrays, so the arithmetic on them below is late-bound at
                ' run time.
                Dim real(n_samples * 2) As Object
                Dim imag(n_samples * 2) As Object


                ' The input is purely real: the channel's samples go into real and imag is zeroed.
                For i = 0 To n_samples
                    imag(i) = 0
                    real(i) = plot(ch, i)
                Next

                Dim k As Integer

                Dim reverse As Integer
                Dim mmax, m As Integer, istep As Integer
                Dim wr, wi As Double
                Dim theta As Double
                Dim wpr, wpi, wtemp As Double

                n = n_samples - 1
                mmax = n_samples / 2


                ' Assigning the Double to an Integer rounds to the nearest whole number, so a
                ' ratio such as 8.9999 still yields 9 stages for 512 samples.
                m = Math.Log(n_samples) / Math.Log(2) 'Log2(n_samples)
                reverse = mmax
                Dim tempr, tempi As Double
                Dim invi, inv As Integer

                ' Bit-reversal permutation. reverse holds the bit-reversed index of i, starting at
                ' n/2 for i = 1. Swapping only when i < reverse exchanges each pair once. Trace
                ' for 8 samples: i=1 swaps with 4, i=3 swaps with 6, and i=2 is skipped because it
                ' reverses to itself.
                For i = 1 To n_samples - 2
                    If (i >= reverse) Then GoTo fail1
                    tempr = real(reverse)
                    tempi = imag(reverse)
                    real(reverse) = real(i)
                    imag(reverse) = imag(i)
                    real(i) = tempr
                    imag(i) = tempi
fail1:
                    ' Adds 1 to reverse as if its bits were read backwards. High bits that are set
                    ' are cleared while the carry moves down, and the first clear bit is set.
                    ' Example: reverse 6 (110) clears 4, then 2, and ends at 1 (001).
                    inv = mmax
                    While (inv <= reverse)
                        reverse = reverse - inv
                        inv = inv / 2
                    End While

                    reverse = reverse + inv

                Next

                '  /* Here begins the Danielson-Lanczos section of the FFT. */
                istep = 1
                Dim j As Integer
                ' Stage k merges blocks of size j = 2^k from halves of size mmax. The progress
                ' value (k*99)/m stays at or below 99.
                For k = 1 To m
                    reply.err = False
                    reply.txt = "Performing FFT analysis on CH" & (ch + 1).ToString

                    bg_fft.ReportProgress((k * 99) / m, reply)
                    If bg_fft.CancellationPending Then
                        reply.err = True
                        reply.txt = ""
                        ' If the stage loop is cancelled, the channel is flagged again so a later
                        ' run redoes it.
                        fft_need_rebuild(ch) = True ' its spectrum is not done
                        Exit Sub
                    End If
                    j = 2 ^ k
                    mmax = j / 2 'Half power of 2
                    wr = 1
                    wi = 0
                    theta = pi / mmax * 2
                    ' The twiddle step is the angle pi/mmax, because theta/2 equals pi/mmax. The
                    ' sine is negated, which gives the forward transform.
                    wpr = Math.Cos(theta / 2)
                    wpi = -Math.Sin(theta / 2)

                    ' reverse is reused here as a twiddle counter. istep = reverse-1 is the offset
                    ' of the butterfly within each block, and the inner loop visits that offset in
                    ' every block, stepping by j.
                    For reverse = 1 To mmax
                        istep = reverse - 1

                        For inv = istep To n Step j
                            invi = inv + mmax
                            ' Butterfly: the lower element is multiplied by the twiddle (wr, wi).
                            ' It is then subtracted from the upper element to form the lower
                            ' result, and added to the upper element in place.
                            tempr = (real(invi) * wr) - (imag(invi) * wi)
                            tempi = (real(invi) * wi) + (imag(invi) * wr)
                            real(invi) = real(inv) - tempr
                            imag(invi) = imag(inv) - tempi
                            real(inv) += tempr
                            imag(inv) += tempi
                        Next

                        ' Rotates the twiddle by one step with a complex multiply instead of
                        ' calling Cos and Sin for each offset.
                        wtemp = wr
                        wr = (wtemp * wpr) - (wi * wpi)
                        wi = (wtemp * wpi) + (wi * wpr)
                    Next

                Next
                max_fft_amplitude(ch) = 0

                For inv = 0 To n_samples
                    ' Each bin stores the magnitude sqrt(re²+im²).
                    fft_plot(ch, inv) = Math.Sqrt(imag(inv) * imag(inv) + real(inv) * real(inv))
                    ' The peak search skips bins within 0.1% of either end. For 512 samples,
                    ' CInt(0.512)=1 and CInt(511.488)=511, so only bins 2 to 510 are compared,
                    ' which leaves the DC bin out.
                    If inv > CInt(n_samples * 0.001) And inv < CInt(n_samples - (n_samples * 0.001)) Then
                        If fft_plot(ch, inv) > max_fft_amplitude(ch) Then
                            max_fft_amplitude(ch) = fft_plot(ch, inv)
                        End If
                    End If

                Next


            End If
        Next

        For ch = 0 To n_channels - 1
            ' A channel whose peak is zero gets a peak of 1 and a single bin of 1, so every
            ' channel ends up with a nonzero peak.
            If max_fft_amplitude(ch) = 0 Then
                max_fft_amplitude(ch) = 1
                fft_plot(ch, 0) = 1
            End If
        Next

        update_fft_size()
        ' Bin spacing is the inverse of the transformed duration. Example: a period of 0.01 and
        ' 512 samples give 1/5.12 ≈ 0.195 per bin.
        fft_step = 1 / (sample_period_ms * n_samples)
    End Sub

    Private Sub bg_fft_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bg_fft.ProgressChanged
        Dim rep As bg_progress_report
        rep = CType(e.UserState, bg_progress_report)
        ' An error with empty text is a cancellation, so the wait form closes without a message.
        ' In both error cases ts_fft is unchecked, which runs the revert branch of the check
        ' handler.
        If rep.err = True Then
            If rep.txt <> "" Then MsgBox(rep.txt)
            ts_fft.Checked = False
            form_wait.busy_end()
            Exit Sub
        End If

        form_wait.busy_start(Me, rep.txt, e.ProgressPercentage)
    End Sub

    Private Sub bg_fft_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bg_fft.RunWorkerCompleted
        ' Runs after success, error or cancel alike, so the wait form is always closed and the
        ' view repainted.
        form_wait.busy_end()
        redraw_frontbuffer = True
    End Sub

    Private Sub ToolStripMenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        ' Unchecking fires CheckStateChanged, which restores the waveform view.
        ts_fft.Checked = False
    End Sub

    Private Sub serial_data_sytax_text_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

#End Region

    Private Sub timer_check_for_updates_Tick(sender As System.Object, e As System.EventArgs) Handles timer_check_for_updates.Tick
        ' A tick is skipped while a previous check is still running.
        If bg_check_for_updates.IsBusy = True Then Exit Sub
        bg_check_for_updates.RunWorkerAsync()
    End Sub

    Private Sub bg_check_for_updates_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bg_check_for_updates.DoWork
        ' The version is preset to the local one, so any failure leaves it equal and the update
        ' button stays hidden.
        temp_version_check = local_version
        Dim dir As String = System.Windows.Forms.Application.StartupPath
        Try
            ' The download overwrites the previous file and times out after 8000 ms. Any exception
            ' is swallowed.
            My.Computer.Network.DownloadFile("http://www.vendor.example/scanastudio/version.txt", dir + "\o_version.txt", "", "", False, 8000, True)
            Dim filer As System.IO.StreamReader = New System.IO.StreamReader(dir + "\o_version.txt")
            ' Val reads the leading number of the first line and gives 0 for text that is not a
            ' number.
            temp_version_check = Val(filer.ReadLine())
            filer.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub bg_check_for_updates_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bg_check_for_updates.RunWorkerCompleted
        ' Only a strictly greater remote version shows the button.
        If (temp_version_check > local_version) Then
            ts_new_version.Visible = True

        End If

    End Sub


    Private Sub ts_new_version_Click(sender As System.Object, e As System.EventArgs) Handles ts_new_version.Click
        CheckForUpdatesToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub RestoreDefaultConfigurationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RestoreDefaultConfigurationToolStripMenuItem.Click
        If MsgBox("Your current configuration will be lost, continue?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' Points config_path at the bundled default file, then reloads settings from it.
        config_path = Application.StartupPath & "\default_configuration.cfg"
        load_last_settings()

    End Sub
    Private Sub SaveWorkspaveAsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaveWorkspaveAsToolStripMenuItem.Click
        ' Sets new_work_space when the loaded file exists, then runs the normal save handler.
        If System.IO.File.Exists(loaded_file_path) = True Then new_work_space = True
        SaveDataStreamToolStripMenuItem_Click(sender, e)
    End Sub


    Private Sub user_comment_blink_timer_Tick(sender As System.Object, e As System.EventArgs) Handles user_comment_blink_timer.Tick
        number_of_user_comment_blinks += 1
        Dim tab_index As Integer = 0
        For i = 0 To form_main.main_tabs.TabPages.Count - 1
            If form_main.main_tabs.TabPages.Item(i).Tag = "user_com" Then
                tab_index = i
                Exit For
            End If
        Next

        ' Each tick flips visibility. When the counter passes 20 it is reset and the timer stops,
        ' after 21 toggles.
        If ts_user_com.Visible = False Then
            ts_user_com.Visible = True
        Else
            ts_user_com.Visible = False
        End If

        If number_of_user_comment_blinks > 20 Then
            number_of_user_comment_blinks = 0
            user_comment_blink_timer.Enabled = False
        End If

    End Sub

    Private Sub ToolStripButton3_Click_1(sender As System.Object, e As System.EventArgs) Handles ts_user_com.Click
        Dim tab_index As Integer = 0
        For i = 0 To form_main.main_tabs.TabPages.Count - 1
            ' Finds the tab tagged "user_com"; if none is found, index 0 is selected.
            If form_main.main_tabs.TabPages.Item(i).Tag = "user_com" Then
                tab_index = i
                Exit For
            End If
        Next
        form_main.main_tabs.SelectedIndex = tab_index
        ' Places the caret at position 1 with nothing selected, then hides the notification
        ' button.
        form_main.main_user_comments.SelectionStart = 1
        form_main.main_user_comments.SelectionLength = 0
        ts_user_com.Visible = False
    End Sub

    Private Sub ts_user_com_MouseHover(sender As System.Object, e As System.EventArgs) Handles ts_user_com.MouseHover
        ' Hovering stops the blinking and leaves the button shown so it can be clicked; the
        ' mouse-move handler below does the same.
        number_of_user_comment_blinks = 0
        user_comment_blink_timer.Enabled = False
        ts_user_com.Visible = True
    End Sub

    Private Sub ts_user_com_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles ts_user_com.MouseMove
        number_of_user_comment_blinks = 0
        user_comment_blink_timer.Enabled = False
        ts_user_com.Visible = True
    End Sub

    Private Sub LoadDataStreamToolStripMenuItem_Disposed(sender As System.Object, e As System.EventArgs) Handles LoadDataStreamToolStripMenuItem.Disposed

    End Sub
    Private Sub TestToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TestToolStripMenuItem.Click
        ' Each sample entry sets drag_path to a file in sample_path and then runs the load menu
        ' handler; the entries below differ only in file name.
        drag_path = sample_path & "\can.sst"
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub I2CBusExampleToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles I2CBusExampleToolStripMenuItem.Click
        drag_path = sample_path & "\i2c.sst"
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub WireBusExampleToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles WireBusExampleToolStripMenuItem.Click
        drag_path = sample_path & "\1-wire.sst"
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub SPIBusExampleToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SPIBusExampleToolStripMenuItem.Click
        drag_path = sample_path & "\spi.sst"
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub LINBusExampleToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles LINBusExampleToolStripMenuItem1.Click
        drag_path = sample_path & "\lin.sst"
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub UARTExampleToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles UARTExampleToolStripMenuItem1.Click
        drag_path = sample_path & "\uart.sst"
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ManchesterCodeExampleToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ManchesterCodeExampleToolStripMenuItem1.Click
        drag_path = sample_path & "\manchester.sst"
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripButton3_Click_2(sender As System.Object, e As System.EventArgs)
        ' Opens the FFT start form directly.
        form_start_fft.pop()
    End Sub

    Private Sub ShowScanalogic2ProbesLegendToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ShowScanalogic2ProbesLegendToolStripMenuItem.Click
        ' Docks the probe form and selects tab index 2 of its TabControl3.
        dock_form(form_scanalogic2)
        form_scanalogic2.TabControl3.SelectedIndex = 2
    End Sub
End Class
