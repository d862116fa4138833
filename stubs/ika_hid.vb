' Stand-in for ika_hid, the SCANALOGIC-2 USB HID library: a simulated device behind the same
' members. Its input pins are the rows of the CSV file named by SCANALOGIC2_INPUT (the program's
' own "Export waveforms as CSV" format, one row per sample period); without that file the device
' is unplugged and hid_read returns Nothing. Its output pins are written to the file named by
' SCANALOGIC2_OUTPUT, in the same format, when an output mode starts.
Namespace ika_hid

    Public Class avr
        Public hid_report_lenght As Integer = 128

        Private Shared ReadOnly periods_ms As Double() = {0.00005, 0.0001, 0.0002, 0.0004, 0.001, 0.002, 0.004, 0.01, 0.02, 0.1, 0.8}
        Private ReadOnly lock_object As New Object
        Private ReadOnly replies As New Queue(Of Byte())
        Private ReadOnly outputs(3) As List(Of Byte)
        Private output_channel As Integer
        Private status As Byte = 99
        Private statuses As New Queue(Of Byte)
        Private data_reports As New List(Of Byte())
        Private sampling_ends As DateTime

        Public Function detect_device(ByVal vid As String, ByVal pid As String) As Short
            Return If(plugged(), 1, 0)
        End Function

        Private Shared Function plugged() As Boolean
            Dim input As String = Environment.GetEnvironmentVariable("SCANALOGIC2_INPUT")
            Return input <> "" AndAlso IO.File.Exists(input)
        End Function

        Public Function hid_read() As Byte()
            If Not plugged() Then Return Nothing
            SyncLock lock_object
                If replies.Count > 0 Then Return replies.Dequeue()
                If statuses.Count > 0 AndAlso (statuses.Peek() <> 96 OrElse DateTime.Now >= sampling_ends) Then
                    status = statuses.Dequeue()
                    ' The data follows the "done" status.
                    If status = 96 Then
                        For Each report As Byte() In data_reports
                            replies.Enqueue(report)
                        Next
                        data_reports.Clear()
                    End If
                ElseIf status = 96 Then
                    status = 99
                End If
                Return report_of(5, status)
            End SyncLock
        End Function

        Public Function hid_write(ByVal data As Byte()) As Boolean
            If Not plugged() Then Return False
            SyncLock lock_object
                Select Case data(0)
                    Case 2 ' reset
                        replies.Clear()
                        statuses.Clear()
                        data_reports.Clear()
                        status = 99
                    Case 10 ' device information: serial number, firmware version
                        Dim info As Byte() = report_of(10, 0)
                        BitConverter.GetBytes(1300000000).CopyTo(info, 1)
                        info(5) = 1
                        info(6) = 2
                        replies.Enqueue(info)
                    Case 12 ' output upload begins
                        For ch As Integer = 0 To 3
                            outputs(ch) = New List(Of Byte)
                        Next
                    Case 8 ' output channel to load
                        output_channel = data(1)
                        If outputs(output_channel) Is Nothing Then outputs(output_channel) = New List(Of Byte)
                        outputs(output_channel).Clear()
                    Case 7 ' 124 bytes of the output channel, once an upload began
                        If outputs(output_channel) Is Nothing Then Exit Select
                        For i As Integer = 4 To 127
                            outputs(output_channel).Add(data(i))
                        Next
                    Case 1
                        start(data)
                End Select
            End SyncLock
            Return True
        End Function

        Private Shared Function report_of(ByVal type As Byte, ByVal value As Byte) As Byte()
            Dim report(127) As Byte
            report(0) = type
            report(1) = value
            Return report
        End Function

        ' Command 1: byte 1 mode, 2-3 pre-trigger and 4-5 post-trigger samples / 8, 6 rate index,
        ' 7 trigger type (0 falling, 1 rising, 2 change, 3 none), 8 trigger channel (0 any, 1-4),
        ' 10-11 after-trigger delay in ms.
        Private Sub start(ByVal data As Byte())
            Dim mode As Integer = data(1)
            Dim pre As Integer = (data(2) + 256 * data(3)) * 8
            Dim depth As Integer = pre + (data(4) + 256 * data(5)) * 8
            Dim period_ms As Double = periods_ms(data(6))
            Dim is_output(3) As Boolean
            For ch As Integer = 0 To 3
                is_output(ch) = (mode = 1) Or (mode = 2 And ch < 2) Or (mode = 3 And ch >= 2)
            Next
            If mode > 0 Then write_outputs(is_output, depth, period_ms)
            If mode = 1 Then Exit Sub ' the generator runs until command 2

            Dim rows As List(Of Integer()) = read_input()
            Dim trigger_row As Integer = find_trigger(rows, data(7), data(8))
            statuses.Clear()
            statuses.Enqueue(97)
            If trigger_row < 0 Then Exit Sub ' waits for its trigger until reset
            statuses.Enqueue(98)
            statuses.Enqueue(96)
            sampling_ends = DateTime.Now.AddMilliseconds(data(10) + 256 * data(11))
            If data(7) = 3 Then pre = 0

            data_reports.Clear()
            For ch As Integer = 0 To 3
                Dim sequence As Integer = 0
                For first_byte As Integer = 0 To depth \ 8 - 124 Step 124
                    Dim report As Byte() = report_of(5, ch)
                    report(2) = sequence Mod 256
                    For b As Integer = 0 To 123
                        For bit As Integer = 0 To 7
                            Dim k As Integer = (first_byte + b) * 8 + bit
                            Dim level As Integer
                            If is_output(ch) Then
                                level = output_level(ch, k)
                            Else
                                level = rows(Math.Max(0, Math.Min(rows.Count - 1, trigger_row - pre + k)))(ch)
                            End If
                            If level <> 0 Then report(4 + b) = report(4 + b) Or CByte(128 >> bit)
                        Next
                    Next
                    data_reports.Add(report)
                    sequence += 1
                Next
            Next
        End Sub

        Private Function output_level(ByVal ch As Integer, ByVal k As Integer) As Integer
            If outputs(ch) Is Nothing OrElse k \ 8 >= outputs(ch).Count Then Return 0
            Return (outputs(ch)(k \ 8) >> (7 - k Mod 8)) And 1
        End Function

        ' The first row whose level on the trigger channel (or any channel) makes the edge asked
        ' for; -1 when the input holds none.
        Private Shared Function find_trigger(ByVal rows As List(Of Integer()), ByVal type As Integer, ByVal channel As Integer) As Integer
            If type = 3 Then Return 0
            For r As Integer = 1 To rows.Count - 1
                For ch As Integer = 0 To 3
                    If channel = 0 Or channel = ch + 1 Then
                        Dim before As Integer = rows(r - 1)(ch), now As Integer = rows(r)(ch)
                        If before <> now And (type = 2 Or (type = 1 And now = 1) Or (type = 0 And now = 0)) Then Return r
                    End If
                Next
            Next
            Return -1
        End Function

        Private Shared Function read_input() As List(Of Integer())
            Dim rows As New List(Of Integer())
            Dim lines As String() = IO.File.ReadAllLines(Environment.GetEnvironmentVariable("SCANALOGIC2_INPUT"))
            For i As Integer = 1 To lines.Length - 1
                Dim fields As String() = lines(i).Trim().Trim(""""c).Split({""","""}, StringSplitOptions.None)
                If fields.Length < 5 Then fields = lines(i).Replace("""", "").Split(","c)
                If fields.Length >= 5 Then rows.Add({CInt(Val(fields(1))), CInt(Val(fields(2))), CInt(Val(fields(3))), CInt(Val(fields(4)))})
            Next
            If rows.Count = 0 Then rows.Add({0, 0, 0, 0})
            Return rows
        End Function

        Private Sub write_outputs(ByVal is_output As Boolean(), ByVal depth As Integer, ByVal period_ms As Double)
            Dim output As String = Environment.GetEnvironmentVariable("SCANALOGIC2_OUTPUT")
            If output = "" Then Exit Sub
            Using writer As New IO.StreamWriter(output, False)
                writer.WriteLine("""T [ms]"",""CH1"",""CH2"",""CH3"",""CH4""")
                For k As Integer = 0 To depth - 1
                    Dim line As String = """" & (k * period_ms).ToString(Globalization.CultureInfo.InvariantCulture) & """"
                    For ch As Integer = 0 To 3
                        line &= ",""" & If(is_output(ch), output_level(ch, k), 0) & """"
                    Next
                    writer.WriteLine(line)
                Next
            End Using
        End Sub
    End Class

End Namespace
