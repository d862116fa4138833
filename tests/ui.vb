' Runs the program's forms on one thread of their own, as the program runs them: the default
' instances (Form1, form_main, ...) belong to the thread that made them, and so does the GL
' context. Message boxes the program shows are answered and kept in `messages`.
Public Module ui
    Private ReadOnly work As New Concurrent.BlockingCollection(Of Action)
    Private ui_thread As Threading.Thread
    Public messages As New List(Of String)
    Public answer As DialogResult = DialogResult.OK
    ' The file name typed into the next file dialog; Nothing cancels it.
    Public file_answer As String
    Public file_type As Integer ' the filter to choose, counted from 1; 0 keeps the program's

    Public Sub run(ByVal action As Action)
        If ui_thread Is Nothing Then
            ui_thread = New Threading.Thread(Sub()
                                                 For Each a As Action In work.GetConsumingEnumerable()
                                                     a()
                                                 Next
                                             End Sub)
            ui_thread.IsBackground = True
            ui_thread.SetApartmentState(Threading.ApartmentState.STA)
            ui_thread.Start()
            ' Mono's finalizers of forms left open at exit may crash the runner: close them first.
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub()
                                                                Using closed As New Threading.ManualResetEventSlim
                                                                    work.Add(Sub()
                                                                                 For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                                                                                     f.Dispose()
                                                                                 Next
                                                                                 closed.Set()
                                                                             End Sub)
                                                                    closed.Wait(10000)
                                                                End Using
                                                            End Sub
        End If
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim
            work.Add(Sub()
                         Try
                             main()
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ' The main window, loaded and shown once, as the program starts it.
    Public Function main() As ScanaStudio.Form1
        Dim form As ScanaStudio.Form1 = ScanaStudio.My.MyProject.Forms.Form1
        If Not form.Visible Then
            Dim answerer As New Timer With {.Interval = 50}
            AddHandler answerer.Tick, AddressOf answer_message_boxes
            answerer.Start()
            form.Show()
            pump(500)
        End If
        Return form
    End Function

    Private Sub answer_message_boxes(ByVal sender As Object, ByVal e As EventArgs)
        Const hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                Dim dialog As Object = f.GetType().GetField("owner", hidden).GetValue(f)
                If TypeOf dialog Is FileDialog Then
                    If file_answer Is Nothing Then
                        CType(GetType(FileDialog).GetField("cancelButton", hidden).GetValue(dialog), Button).PerformClick()
                    Else
                        If file_type > 0 Then CType(GetType(FileDialog).GetField("fileTypeComboBox", hidden).GetValue(dialog), ComboBox).SelectedIndex = file_type - 1
                        CType(GetType(FileDialog).GetField("fileNameComboBox", hidden).GetValue(dialog), ComboBox).Text = file_answer
                        CType(GetType(FileDialog).GetField("openSaveButton", hidden).GetValue(dialog), Button).PerformClick()
                    End If
                    Exit For
                End If
            End If
            If f.GetType().Name.Contains("MessageBox") Then
                messages.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.DialogResult = answer
                f.Close()
                Exit For
            End If
        Next
    End Sub

    ' Lets the window's timers and the workers' completion handlers run, for ms milliseconds or
    ' until done says so.
    Public Sub pump(ByVal ms As Integer, Optional ByVal done As Func(Of Boolean) = Nothing)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < ms
            Application.DoEvents()
            If done IsNot Nothing AndAlso done() Then Exit While
            Threading.Thread.Sleep(5)
        End While
    End Sub

    ' Mouse events into form_main's own handlers, as the view raises them.
    Public Sub mouse(ByVal handler As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal button As MouseButtons = MouseButtons.None)
        Dim view As ScanaStudio.form_main = ScanaStudio.My.MyProject.Forms.form_main
        view.GetType().GetMethod("PictureBox1_" & handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {view.PictureBox1, New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ' The view's x pixel of a sample, and the y pixel of the middle of a channel's band.
    Public Function x_of(ByVal sample As Integer) As Integer
        Dim form As ScanaStudio.Form1 = ScanaStudio.My.MyProject.Forms.Form1
        Return CInt((sample - form.start_sample()) * 4 * form.glg_scale(True))
    End Function

    Public Function y_of(ByVal channel As Integer) As Integer
        Dim form As ScanaStudio.Form1 = ScanaStudio.My.MyProject.Forms.Form1
        Return ScanaStudio.My.MyProject.Forms.form_main.PictureBox1.Height - CInt(form.line_base(channel) + form.channel_height / 2)
    End Function

    Public Function temp_file(ByVal name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "scanastudio-tests")
        Directory.CreateDirectory(folder)
        Return Path.Combine(folder, name)
    End Function

    ' A legacy capture (.scl, compressed form): period, depth, then each channel's samples packed
    ' eight to a byte, the earliest in bit 7.
    Public Function write_scl(ByVal name As String, ByVal period_ms As Double, ByVal levels As Func(Of Integer, Integer, Integer), Optional ByVal depth As Integer = 9920) As String
        Dim file As String = temp_file(name)
        Using w As New StreamWriter(file)
            w.WriteLine("scanalogic_commpressedV2")
            w.WriteLine(period_ms.ToString(Globalization.CultureInfo.InvariantCulture))
            w.WriteLine(depth)
            For ch As Integer = 0 To 3
                For b As Integer = 0 To depth \ 8
                    Dim value As Integer = 0
                    For bit As Integer = 0 To 7
                        value = value * 2 + levels(ch, b * 8 + bit)
                    Next
                    w.WriteLine(value)
                Next
            Next
            w.WriteLine(0)
            w.WriteLine(0)
            For ch As Integer = 1 To 4
                w.WriteLine("CH" & ch)
            Next
        End Using
        Return file
    End Function

    ' A saved workspace cut short before its [EOF] line, written to dest (which may be the same file).
    Public Sub cut_before_eof(ByVal source As String, ByVal dest As String)
        Dim text As String
        Using input As New StreamReader(New Compression.GZipStream(File.OpenRead(source), Compression.CompressionMode.Decompress))
            text = input.ReadToEnd()
        End Using
        Using output As New StreamWriter(New Compression.GZipStream(File.Create(dest), Compression.CompressionMode.Compress))
            output.Write(text.Substring(0, text.IndexOf("[EOF]")))
        End Using
    End Sub

    ' The simulated device's input pins, in the program's "Export waveforms as CSV" format.
    Public Function write_csv(ByVal name As String, ByVal rows As Integer, ByVal levels As Func(Of Integer, Integer, Integer)) As String
        Dim file As String = temp_file(name)
        Using w As New StreamWriter(file)
            w.WriteLine("""T [ms]"",""CH1"",""CH2"",""CH3"",""CH4""")
            For k As Integer = 0 To rows - 1
                w.WriteLine("""" & k & """,""" & levels(0, k) & """,""" & levels(1, k) & """,""" & levels(2, k) & """,""" & levels(3, k) & """")
            Next
        End Using
        Return file
    End Function

    ' Opens a docked panel through the toolbar button or menu item a user clicks (closing it
    ' first if it is open) and checks that it shows in the dock.
    Public Sub open_panel(ByVal item As ToolStripItem, ByVal panel As Form)
        Dim dock As SplitterPanel = main().main_dock.Panel1
        If panel.Visible AndAlso panel.Parent Is dock Then item.PerformClick()
        item.PerformClick()
        Assert.True(panel.Visible AndAlso panel.Parent Is dock AndAlso Not main().main_dock.Panel1Collapsed, panel.Name & " is not shown in the dock")
    End Sub

    ' Opens a file as a drop on the view does.
    Public Sub open(ByVal file As String)
        ScanaStudio.My.MyProject.Forms.Form1.drag_path = file
        ScanaStudio.My.MyProject.Forms.Form1.LoadDataStreamToolStripMenuItem_Click(Nothing, EventArgs.Empty)
        pump(200)
    End Sub
End Module
