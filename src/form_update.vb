Imports System.Net
Imports System.IO
Public Class form_update
    Dim stop_update As Boolean      'I'd like to use the CancellAsync function of backgroundworker BUT this code stopped working when I downloaded something bigger than 100mb so I am doing it the 'old' way
    ''' <summary>
    ''' Holds the build number and version text read from the version file; the check worker writes
    ''' it, and its completion handler reads it on the UI thread.
    ''' </summary>
    Dim v_online As general_functions.scanastudio_version
    ''' <summary>
    ''' Set by start_download before the worker starts; the download loop writes here, and
    ''' DownloadComplete runs the file from here.
    ''' </summary>
    Dim whereToSave As String
    Private Const source As String = "http://www.vendor-site.example/scanastudio/scanastudio_setup.exe"
    ''' <summary>
    ''' These delegates are passed to Invoke so the worker thread's progress and completion calls
    ''' run on the UI thread, which owns the labels and progress bar.
    ''' </summary>
    Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)
    Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)

    ''' <summary>
    ''' The cancelled path shows a notice and closes the form, then resets the labels. The success
    ''' path launches the installer, saves settings and ends the whole program with End, so the
    ''' resets below only run after a cancel.
    ''' </summary>
    Sub DownloadComplete(ByVal cancelled As Boolean)
       
        If cancelled = True Then
            Label4.Text = "Cancelled"
            MessageBox.Show("Download aborted", "Aborted", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()

        Else
            Label4.Text = "Successfully downloaded"
            MessageBox.Show("Scanastudio will now be closed." + ControlChars.NewLine + "Then the installation of the new version will begin." + ControlChars.NewLine + "Please follow the instructions to finalize the installation", "SCANASTUDIO")

            Process.Start(whereToSave)
            file_system.save_settings()
            End
           

        End If
        ProgressBar1.Value = 0
        Label5.Text = "Downloading: "
        Label6.Text = "Save to: "
        Label3.Text = "File size: "
        Label2.Text = "Download speed: "
        Label4.Text = ""
        

    End Sub

    ''' <summary>
    ''' Converts byte counts to KB with two decimals. A speed of -1 means no sample has been taken
    ''' yet, so it shows "calculating..." instead of a number. The first call passes 0 for speed, so
    ''' "0 KB/s" appears until the loop starts.
    ''' </summary>
    Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)

        Label3.Text = "File Size: " & Math.Round(length / 1024, 2) & " KB"
        Label5.Text = "Downloading: " & "http://www.vendor-site.example/scanastudio/scanastudio_setup.exe"

        Label4.Text = "Downloaded " & Math.Round(position / 1024, 2) & " KB" & " of " & Math.Round(length / 1024, 2) & "KB" & " (" & percent & "%)"
        If speed = -1 Then
            Label2.Text = "Speed: calculating..."
        Else
            Label2.Text = "Speed: " & Math.Round(speed / 1024, 2) & " KB/s"
        End If


        ' percent stays within 0 to 100 only while position does not pass length.
        ProgressBar1.Value = percent
    End Sub

    Public Sub start_download()
        ' The installer always goes to the same name in the per-user local application data
        ' folder; FileMode.Create later overwrites any earlier copy.
        Dim save_path As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\scanastudio_setup.exe"
        whereToSave = save_path
        Label6.Text = "Save to: " + whereToSave
        ' Cleared here so that a stop request left over from a previous run does not end the new
        ' loop at once.
        stop_update = False
        Call BackgroundWorker1.RunWorkerAsync()
    End Sub
    Public Sub cancel_download()
        ' Sets CancellationPending, which the download loop checks before each chunk. That leads
        ' to the partial file being deleted and a cancelled result.
        Me.BackgroundWorker1.CancelAsync()
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        start_download()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork


        Dim req As HttpWebRequest
        Dim resp As HttpWebResponse

        Try
            req = WebRequest.Create(source)
            resp = req.GetResponse()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("An error occurred while downloading file. Possible causes:" & _
                 ControlChars.NewLine & "1) File doesn't exist" & _
                 ControlChars.NewLine & "2) Remote server error", _
                 "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim MyDownloadCompleteSafe As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Invoke(MyDownloadCompleteSafe, True) 'Cross threading
            Exit Sub
        End Try
        
        ' ContentLength is -1 when the server sends no length; the percent step below is then
        ' skipped and percent stays 0.
        Dim len As Long = resp.ContentLength
        Dim MyChangeTextsSafe As New ChangeTextsSafe(AddressOf ChangeTexts)
        Invoke(MyChangeTextsSafe, len, 0, 0, 0) 'Cross threading

        Dim fs As New FileStream(whereToSave, FileMode.Create)
        Try

        Dim stopwatch As Stopwatch = New Stopwatch() ' start measuring time for speed
        Dim speed As Double = -1
        Dim speedI As Integer = 0
        Dim speedBytes As Long = 0
        Dim readedb As Int32 = Nothing
        Dim percent As Int16
        While 1
            ' Either stop route ends the loop. CancelAsync is called even for the stop_update
            ' route so that CancellationPending is set and the check after the loop treats both
            ' routes as a cancel.
            If BackgroundWorker1.CancellationPending Or stop_update Then
                Call BackgroundWorker1.CancelAsync()
                Exit While
            End If
            ' The stopwatch runs only from here to Stop below, so the measured time covers the
            ' read, the UI update and the write.
            stopwatch.Start()
            Dim fileBuffer() As Byte = New Byte(4095) {}
            ' Read may return fewer than 4096 bytes, so only bytesRead bytes are counted and
            ' written.
            Dim bytesRead As Int32 = resp.GetResponseStream().Read(fileBuffer, 0, 4096)
            readedb = readedb + bytesRead
            ' For example, 4096 bytes read of a 10000-byte file gives 40.96, which is stored in
            ' the Int16 as 41.
            If len > 0 Then percent = (((CLng(readedb) * 100) / len))
            ' This update runs before the end-of-stream check, so the last call reports the final
            ' byte count.
            Invoke(MyChangeTextsSafe, len, readedb, percent, speed)   'Cross threading
            If bytesRead = 0 Then Exit While
            fs.Write(fileBuffer, 0, bytesRead)
            stopwatch.Stop()
            speedI = speedI + 1
            speedBytes = speedBytes + bytesRead
            ' For example, 5 chunks totalling 20480 bytes over 250 ms gives 81920 bytes/s, shown
            ' as 80 KB/s. The counters then restart for the next sample.
            If speedI >= 5 And stopwatch.ElapsedMilliseconds > 0 Then ' update speed every X chunks
                speed = speedBytes / (stopwatch.ElapsedMilliseconds / 1000)
                stopwatch.Reset()
                speedI = 0
                speedBytes = 0
            End If
        End While
        Finally
        ' Runs even if a read or write throws. The exception then leaves DoWork and appears as
        ' e.Error in RunWorkerCompleted.
        resp.GetResponseStream().Close()
        fs.Close()
        End Try
        If BackgroundWorker1.CancellationPending Then
            Call File.Delete(whereToSave)
            Dim MyDownloadCompleteSafe As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Invoke(MyDownloadCompleteSafe, True) 'Cross threading
        Else
            Dim MyDownloadCompleteSafe As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Invoke(MyDownloadCompleteSafe, False) 'Cross threading
        End If
    End Sub

    Private Sub form_update_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The first close request during a download is refused and only raises the stop flag. The
        ' loop then ends and calls DownloadComplete(True), whose Me.Close succeeds because
        ' stop_update is now True.
        If (stop_update = False And BackgroundWorker1.IsBusy = True) Then
            e.Cancel = True  'This stops the FORM from closing
            stop_update = True
        End If
    End Sub

    Private Sub mainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without this, CancelAsync would throw, and the loop's cancel step would fail.
        Me.BackgroundWorker1.WorkerSupportsCancellation = True

        Me.bg_check_for_update.WorkerSupportsCancellation = True

        Label4.Text = ""
        ' The download button stays disabled until the version check finds a newer build.
        Button1.Enabled = False

    End Sub

    Public Sub check_for_updates()
        Label1.Text = "Checking if a new version is available..."
        Button1.Enabled = False
        bg_check_for_update.RunWorkerAsync()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Windows.Forms.MessageBox.Show("Created by Sample_Author (www.sample-site.example)" + ControlChars.NewLine + "To report bugs/suggestions/comments please contact me by email: author@sample-site.example or in the project page on CodeProject.com", "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Shows errors that escaped DoWork, such as a failed file write.
        If e.Error IsNot Nothing Then
            MessageBox.Show("An error occurred while downloading file: " & e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Offers to save first, because a successful download ends the program.
        If Form1.changes_occured Then
            Dim ans As MsgBoxResult = MsgBox("After downloading the update, ScanaStudio will be closed." + ControlChars.NewLine + " Do you wish to save your workspace now?", MsgBoxStyle.YesNo, "SCANALOGIC 2")
            If ans = MsgBoxResult.Yes Then
                Form1.SaveDataStreamToolStripMenuItem_Click(sender, e)
            End If
        End If
        Button1.Enabled = False
        start_download()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub bg_check_for_update_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg_check_for_update.DoWork
        ' This local constant hides the class-level installer address inside this method.
        Const source As String = "http://www.vendor-site.example/scanastudio/version.txt"
        Dim save = Application.StartupPath ' Save the file in the application folder
        ' Reset to 0 first; if the download or parse fails, the build stays 0, and the completion
        ' handler reads that as a failure.
        v_online.build = 0
        Try
            ' Waits up to 10000 ms, shows no progress UI, and overwrites the previous copy of the
            ' version file.
            My.Computer.Network.DownloadFile(source, save & "\o_version.txt", "", "", False, 10000, True)


            Dim r As StreamReader = New StreamReader(save & "\o_version.txt")
            ' The first line holds the build number and the second the display string. Val returns
            ' 0 for text that does not start with a number, so that counts as a failure too.
            v_online.build = Val(r.ReadLine())
            v_online.verstion_str = r.ReadLine()

            r.Close()

        Catch ex As Exception
            ' The message is passed to the completion handler, which shows it instead of the
            ' generic connection text.
            e.Result = ex.Message
        End Try
    End Sub

    Private Sub bg_check_for_update_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bg_check_for_update.RunWorkerCompleted
        ' The update is offered only when the online build is strictly greater than the local one;
        ' equal or lower builds fall through to "no new version".
        If (v_online.build > Form1.local_version) Then
            Label1.Text = "New version (v" + v_online.verstion_str + ") is available!"
            Button1.Enabled = True
        ElseIf (v_online.build = 0) Then
            Label1.Text = "Connection error! make sure you have an Internet connection."
            If e.Result IsNot Nothing Then Label1.Text = "Update check failed: " & e.Result.ToString()
            Button1.Enabled = False
        Else
            Label1.Text = "No new version available," + ControlChars.NewLine + "you are already using the latest release"
            Button1.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The download loop reads this flag before each chunk and treats it as a cancel.
        stop_update = True
    End Sub
End Class
