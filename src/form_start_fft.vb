Public Class form_start_fft
    ''' <summary>
    ''' Centers on form1 only when first shown; if already visible, it keeps its position but is
    ''' still raised and focused.
    ''' </summary>
    Public Sub pop()
        Me.TopMost = True
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.BringToFront()
        If Me.Visible = False Then
            Me.Show()
            ' Example: form1.Left 100, Width 800 and Me.Width 300 give (200+800)/2-150 = 350.
            Me.Left = CInt(((2 * form1.Left + form1.Width) / 2) - Me.Width / 2)
            Me.Top = CInt(((2 * form1.Top + form1.Height) / 2) - Me.Height / 2)
        End If
        Me.Refresh()
        but_ok.Focus()
    End Sub

    Private Sub form_start_fft_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Other close reasons proceed; a user close only hides the form, so its checkboxes survive
        ' for the next pop, and unticks the menu item.
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        form1.ts_fft.Checked = False
        Me.Hide()
    End Sub


    Private Sub form_start_fft_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer

        ' Every slot gets a checkbox, but only the first n_channels are placed and ticked.
        For i = 0 To form1.cb_fft_ch.Length - 1
            form1.cb_fft_ch(i) = New CheckBox
        Next

        For i = 0 To form1.n_channels - 1
            form1.cb_fft_ch(i).Parent = Me
            form1.cb_fft_ch(i).Text = "CH" + (i + 1).ToString
            form1.cb_fft_ch(i).Location = New Point(10, 70 + i * 25)
            form1.cb_fft_ch(i).Font = New Font(Label1.Font.Name, 12, FontStyle.Regular)
            form1.cb_fft_ch(i).Checked = True
        Next
    End Sub

    Private Sub but_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_ok.Click
        Dim ch_index As Integer
        Me.Hide()

        For ch_index = 0 To form1.n_channels - 1
            ' Saves the current hidden states before the FFT selection overwrites them.
            form1.ch_hidden_bkup(ch_index).Checked = form1.ch_hidden(ch_index).Checked
            form1.ch_hidden(ch_index).Checked = Not form1.cb_fft_ch(ch_index).Checked
        Next

        form1.build_waveform_gl_lists()

        ' If a run is already busy, no new run starts, though the hidden flags have already
        ' changed.
        If form1.bg_fft.IsBusy = False Then
            form1.bg_fft.WorkerReportsProgress = True
            form1.bg_fft.RunWorkerAsync()        ' start background worker
        End If
    End Sub
End Class
