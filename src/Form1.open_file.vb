Imports System.IO
Imports System.IO.Compression

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the file named by OpenFileDialog1 into the shared capture state. A gzip file is first
    ''' expanded to a sibling file. The text is then sent down one of three paths: workspace files
    ''' go to file_system.load_workspace, comma-separated files go through a 1000-sample parser, and
    ''' everything else goes through a line-per-value parser. On success it updates the recent-files
    ''' list and rebuilds the decoders and the display.
    ''' </summary>
    Sub open_file(ByVal dest As Integer)

        ' Holds the user's original path while OpenFileDialog1.FileName temporarily names the
        ' decompressed copy. restore_gz_name uses it to put the name back.
        Dim file_bck As String = ""

        ' Restarted after each major stage, so every phase is timed from zero.
        Dim sw As New Stopwatch
        ' Set only when the header carries a compressed tag. It switches each channel's sample
        ' block from n lines to n/8 + 1 lines.
        Dim is_compressed As Boolean
        Dim load_from_gz As Boolean
        Dim tmpval_double As Double
        ' Stays 0 when the header has no compressed tag, otherwise it becomes 1, 2 or 3. Only
        ' version 3 uses the newer trailing layout, and only version 2 reads the extra trailing
        ' block at get_out.
        Dim ver_n As Integer
        Dim id_str As String
        ' Count of marker label lines that follow. It is assigned from a text line by implicit
        ' conversion, so a non-numeric line throws instead of yielding 0.
        Dim end_n_marker As Integer
        Dim serial_str As String

        Dim i As Integer
        Dim ch As Integer
        Dim tmpval As Integer
        ' Next free slot in active_decoders while the older single-decoder layout is turned into
        ' active decoder entries.
        Dim activei As Integer = 0
        ' Next free slot in uart_decoders. Slot 7 is kept as a template, so at most four channel
        ' slots (0 to 3) are filled here.
        Dim uart_decoders_i As Integer = 0
        Dim onewire_decoders_i As Integer = 0
        Dim decoders_str As String = ""

        Dim fileReader As System.IO.StreamReader

        ' The wait form shows stage text and a percentage, which rises through 20, 40, 50, 60, 70,
        ' 80, 90 and 100 as loading proceeds.
        form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "opening file", 10)

        Cursor = Cursors.WaitCursor
        log("Loading """ & OpenFileDialog1.FileName() & """...", True)


        drag_path = "" 'different file... :)

        Me.Refresh()

        ' Dir returns an empty string for a missing path. That case jumps to the final Else, which
        ' logs an error and leaves sampling_done False.
        If (Dir(OpenFileDialog1.FileName) <> "") Then 'file exists

            ' Long paths keep only their last 46 characters behind "...". For a 60-character path,
            ' Mid starts at 60 - 45 = 15 and takes 46 characters (15 through 60), so 49 characters
            ' are displayed.
            If (Len(OpenFileDialog1.FileName) > 50) Then
                loaded_file_name = "..." & Mid(OpenFileDialog1.FileName, Len(OpenFileDialog1.FileName) - 45, 46)
            Else
                loaded_file_name = OpenFileDialog1.FileName
            End If

            ' Decoding for channel 0 is cleared before any new data is read. Channels 0 to 3 are
            ' cleared again later on the line-format path.
            clear_decoding(0)

            sw.Start()
            ' The whole file is held in memory. The GZipStream wraps it but decompresses nothing
            ' until CopyTo runs, so a plain text file costs only the three signature reads.
            Dim compressedFileStream As New MemoryStream(System.IO.File.ReadAllBytes(OpenFileDialog1.FileName))
            Dim zipStream As New GZipStream(compressedFileStream, CompressionMode.Decompress)

            Dim buff(2) As Byte
            Dim uncompressedFile() As Byte

            'Seek back to the start of the compressed file before doing any decompression
            compressedFileStream.Position = 0

            'check the first 3 bytes are the GZip signature
            buff(0) = compressedFileStream.ReadByte()
            buff(1) = compressedFileStream.ReadByte()
            buff(2) = compressedFileStream.ReadByte()

            ' 31 and 139 are the gzip magic bytes and 8 is the deflate method byte. A file without
            ' them skips straight to reading the original path as text.
            If (buff(0) = 31 And buff(1) = 139 And buff(2) = 8) Then 'gz ?

                ' The three ReadByte calls advanced the stream. GZipStream reads from the current
                ' position, so the header must be rewound into view before CopyTo.
                compressedFileStream.Position = 0 'reset position
                form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "Decompressing", 20)
                Dim decompressedStream As New MemoryStream()
                ' Decompresses the entire file in one pass into memory.
                zipStream.CopyTo(decompressedStream)
                uncompressedFile = decompressedStream.ToArray()
                decompressedStream.Dispose()

                ' The copy is kept only when the expanded text starts with 's' or '['. Otherwise
                ' FileName is left unchanged and the original bytes are read as text below.
                If uncompressedFile.Length > 0 AndAlso ((uncompressedFile(0) = 115) Or (uncompressedFile(0) = 91)) Then 'first letter of "scanalogic" file, or [
                    zipStream.Dispose()
                    compressedFileStream.Dispose()

                    ' The expanded bytes are written next to the original, with "gz" appended to
                    ' its name, and FileName is switched to that copy so every later read and log
                    ' uses it. Every Exit Sub after this point calls restore_gz_name to delete the
                    ' copy and restore the name.
                    file_bck = OpenFileDialog1.FileName
                    OpenFileDialog1.FileName = OpenFileDialog1.FileName & "gz"

                    load_from_gz = True

                    File.WriteAllBytes(OpenFileDialog1.FileName, uncompressedFile)
                    sw.Stop()
                    sw.Reset()
                    sw.Start()
                End If
            End If

            ' Opens either the decompressed copy or the original file, depending on the switch
            ' above.
            fileReader = New System.IO.StreamReader(OpenFileDialog1.FileName)
            ' Cleared here so that a failed or comma-format load does not keep the previous file's
            ' count.
            dt_count = 0

            Dim currentLine As String

            ' The whole text is read once for format detection. This leaves the reader at the end,
            ' which is why the line-format path rewinds the base stream before parsing.
            Dim fstring As String = fileReader.ReadToEnd()
            ' The workspace marker is matched case-insensitively (CompareMethod.Text). It must sit
            ' after the first character, because a result of 1 does not pass the > 1 test.
            If (InStr(fstring, "scanastudio workspace]", CompareMethod.Text) > 1) Then
                form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "Loading signals information", 50)

                ' Closed before load_workspace runs, so this reader no longer holds the file open.
                fileReader.Close()
                file_system.load_workspace(If(load_from_gz, file_bck, OpenFileDialog1.FileName)) ' it reads the compressed file itself
            Else

                Dim coma_pos As Integer
                ' Immediately overwritten on the next line. The effective value is the last ", "
                ' found scanning back from the middle of the text, or 0 if there is none.
                coma_pos = Len(fstring) / 2
                coma_pos = InStrRev(fstring, ", ", (Len(fstring) / 2))

                ' A ", " that appears past the first quarter of the text marks the comma-separated
                ' layout. For a 4000-character file the search covers characters 1 to 2000; a ", "
                ' at 1900 exceeds 1000 and selects this path, while none at all gives 0 and
                ' selects the line path.
                If coma_pos > CInt(Len(fstring) / 4) Then
                    ' Turns every comma into a line break and removes all spaces, so each value
                    ' sits on its own line for ReadLine and Val.
                    fstring = Replace(fstring, ",", vbCrLf)
                    fstring = Replace(fstring, " ", "")

                    ' Written to a relative path, so it lands in the current working directory and
                    ' overwrites any earlier file of that name. Both outcomes below delete it with
                    ' Kill.
                    Dim swtmp As New IO.StreamWriter("scanalogic_temp.scl", False)
                    swtmp.WriteLine(fstring)
                    swtmp.Close()

                    Dim fileReade As System.IO.StreamReader
                    fileReade = New System.IO.StreamReader("scanalogic_temp.scl")

                    ' The first value must contain the format marker; anything else takes the
                    ' error path and stops.
                    If InStr(fileReade.ReadLine(), "scanalogic") > 0 Then 'if scanalogic file
                        log("""" & OpenFileDialog1.FileName & """ is in old scanalogic V1 format, converting to scanalogic V2 format...", True)
                        ' The second value is the sample period, and the next 1000 values fill
                        ' sample(0 to 999) in order.
                        sample_period_ms = Val(fileReade.ReadLine())
                        sample_period_ms_to_be_saved = sample_period_ms
                        n_samples_v2 = 1000

                        For i = 0 To n_samples_v2 - 1
                            sample(i) = Val(fileReade.ReadLine)
                        Next

                        fileReade.Close()
                        Kill("scanalogic_temp.scl")

                        log("""" & OpenFileDialog1.FileName & """ Read successfully!", True)
                        ' This layout carries no markers or channel names, so the marker count is
                        ' zeroed and default legends are set.
                        marker_count = 0
                        setting_legend(0) = "CH1"
                        setting_legend(1) = "CH2"
                        setting_legend(2) = "CH3"
                        setting_legend(3) = "CH4"

                        sampling_done = True

                    Else
                        log("Error opening file.", True)

                        fileReade.Close()
                        fileReader.Close()
                        Kill("scanalogic_temp.scl")
                        restore_gz_name(load_from_gz, file_bck)
                        Cursor = Cursors.Arrow
                        sampling_done = False
                        form_wait.busy_end()
                        Exit Sub
                    End If


                    ' This path converts sample() with IntToBin, while the line-format path
                    ' converts brute_samples with IntToBin2.
                    IntToBin()

                Else
                    form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "Reading samples", 40)

                    ' ReadToEnd left the stream at the end, so it is rewound before reading the
                    ' header line.
                    fileReader.BaseStream.Position = 0

                    currentLine = fileReader.ReadLine()

                    ' The header must contain the format marker; otherwise the final Else logs an
                    ' error and exits.
                    If InStr(currentLine, "scanalogic") > 0 Then 'if scanalogic file
                        ' Both versioned tags contain the bare tag as a substring, so they must be
                        ' tested first. A header with the marker but no tag leaves ver_n at 0 and
                        ' the layout uncompressed.
                        If InStr(currentLine, "scanalogic_commpressedV2") > 0 Then
                            ver_n = 2
                            is_compressed = 1
                        ElseIf InStr(currentLine, "scanalogic_commpressedV3") > 0 Then
                            ver_n = 3
                            is_compressed = 1
                        ElseIf InStr(currentLine, "scanalogic_commpressed") > 0 Then
                            ver_n = 1
                            is_compressed = 1
                        End If


                        ' Val accepts only '.' as a decimal separator whatever the culture, so
                        ' commas are converted first so that comma-decimal files still parse.
                        sample_period_ms = Val(fileReader.ReadLine().Replace(",", "."))
                        sample_period_ms_to_be_saved = sample_period_ms

                        'translate sampling period to sampling rate index, to show in the combobox
                        tmpval_double = 1 / sample_period_ms

                        ' Exact Double equality is used, so only a reciprocal that lands exactly
                        ' on a listed value changes the selection. Any other rate leaves the
                        ' combobox as it was.
                        Select Case tmpval_double
                            Case 20000
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 0
                            Case 10000
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 1
                            Case 5000
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 2
                            Case 2500
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 3
                            Case 1000
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 4
                            Case 500
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 5
                            Case 250
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 6
                            Case 100
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 7
                            Case 50
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 8
                            Case 10
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = 9
                            Case 1.25
                                form_scanalogic2.sampling_rate_combo.SelectedIndex = anim_max_steps
                        End Select


                        ' The sample count selects the sampling depth entry, sizes the sample
                        ' blocks and drives the bounds check below.
                        n_samples_v2 = Val(fileReader.ReadLine())
                        log("Reading " & n_samples_v2.ToString & " samples", True)


                        ' Selects each depth entry in turn and stops at the first one whose value
                        ' equals the sample count. If none matches, the loop ends with the last
                        ' entry selected.
                        For i = 0 To form_scanalogic2.sampling_depth.Items.Count - 1
                            form_scanalogic2.sampling_depth.SelectedIndex = i
                            If Val(form_scanalogic2.sampling_depth.SelectedItem) = n_samples_v2 Then
                                Exit For
                            End If
                        Next


                        ' Rejects the file before anything is written into brute_samples. For
                        ' example, a compressed file with 8000 samples needs index 1000, and an
                        ' uncompressed one needs index 7999, in the second dimension.
                        If (is_compressed AndAlso CInt(n_samples_v2 / 8) > UBound(brute_samples, 2)) OrElse ((Not is_compressed) AndAlso n_samples_v2 - 1 > UBound(brute_samples, 2)) Then
                            log("Error opening file.", True)

                            fileReader.Close()
                            restore_gz_name(load_from_gz, file_bck)
                            Cursor = Cursors.Arrow
                            sampling_done = False
                            form_wait.busy_end()
                            Exit Sub
                        End If

                        ' The four channels are stored as consecutive blocks, so channel 0's lines
                        ' come before channel 1's, and so on.
                        For ch = 0 To 3 'each CH
                            If is_compressed Then 'format compressed

                                ' The bound is inclusive, so 8000 samples read indices 0 to 1000,
                                ' which is 1001 lines per channel.
                                For i = 0 To (n_samples_v2 / 8)
                                    brute_samples(ch, i) = Val(fileReader.ReadLine())
                                Next

                            Else      'format normal --> uncompressed

                                For i = 0 To n_samples_v2 - 1
                                    brute_samples(ch, i) = Val(fileReader.ReadLine())
                                Next


                            End If
                        Next

                        form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "Reading global parameters", 60)


                        marker_count = 0


                        ' The marker count is followed by a block of all positions and then a
                        ' block of all names.
                        marker_count = Val(fileReader.ReadLine())

                        ' Checks both arrays before anything is written. A count of 0 always
                        ' passes, because -1 exceeds no upper bound.
                        If marker_count - 1 > UBound(markers) OrElse marker_count - 1 > UBound(markers_names) Then
                            log("Error opening file.", True)

                            fileReader.Close()
                            restore_gz_name(load_from_gz, file_bck)
                            Cursor = Cursors.Arrow
                            sampling_done = False
                            form_wait.busy_end()
                            Exit Sub
                        End If

                        If marker_count <> 0 Then
                            For i = 0 To marker_count - 1
                                markers(i) = Val(fileReader.ReadLine())
                            Next
                            For i = 0 To marker_count - 1
                                markers_names(i) = fileReader.ReadLine()
                                ' Recomputed for each marker and truncated to four decimals (Int
                                ' of the value times 10000, divided by 10000). Only the last
                                ' marker's result remains afterwards.
                                tmpval_double = Int(markers(i) * sample_period_ms * 10000) / 10000
                            Next
                        End If

                        dt_count = 0
                        ' The dt count is followed by four blocks of equal length, in this order:
                        ' all dt1, all dt2, all dt_visible and all dt_level.
                        dt_count = Val(fileReader.ReadLine)

                        ' Bounds are checked against all four arrays before any element is
                        ' written, so a count too large for any one of them rejects the file.
                        If dt_count - 1 > UBound(dt1) OrElse dt_count - 1 > UBound(dt2) OrElse dt_count - 1 > UBound(dt_visible) OrElse dt_count - 1 > UBound(dt_level) Then
                            log("Error opening file.", True)

                            fileReader.Close()
                            restore_gz_name(load_from_gz, file_bck)
                            Cursor = Cursors.Arrow
                            sampling_done = False
                            form_wait.busy_end()
                            Exit Sub
                        End If

                        If dt_count <> 0 Then

                            For i = 0 To dt_count - 1
                                dt1(i) = Val(fileReader.ReadLine)
                            Next
                            For i = 0 To dt_count - 1
                                dt2(i) = Val(fileReader.ReadLine)
                            Next
                            For i = 0 To dt_count - 1
                                dt_visible(i) = Val(fileReader.ReadLine)
                            Next
                            For i = 0 To dt_count - 1
                                dt_level(i) = Val(fileReader.ReadLine)
                            Next

                        End If


                        ' Four legend lines follow. An empty first line, or end of file (Nothing
                        ' compares equal to "" in VB), resets all four to the defaults.
                        setting_legend(0) = fileReader.ReadLine()
                        setting_legend(1) = fileReader.ReadLine()
                        setting_legend(2) = fileReader.ReadLine()
                        setting_legend(3) = fileReader.ReadLine()
                        If setting_legend(0) = "" Then
                            setting_legend(0) = "CH1"
                            setting_legend(1) = "CH2"
                            setting_legend(2) = "CH3"
                            setting_legend(3) = "CH4"
                        End If

                        real_after_trigger_delay_ms = Val(fileReader.ReadLine()) 'from start (start of post trigger buffer to trigger)
                        ' The first of these two lines is read only to advance past it. A nonzero
                        ' second value replaces scale_value, and 0 keeps the current scale.
                        tmpval = Val(fileReader.ReadLine())
                        tmpval = Val(fileReader.ReadLine())
                        If tmpval <> 0 Then
                            scale_value = tmpval
                        End If

                        tmpval = Val(fileReader.ReadLine())
                        ' Assigned directly, so a value outside the combobox's item range raises
                        ' ArgumentOutOfRangeException.
                        form_scanalogic2.data_direction_combo.SelectedIndex = tmpval

                        ' All four channels' decoding is cleared, and all eight active decoder
                        ' slots are emptied, before the file's decoder section is applied.
                        clear_decoding(0)
                        clear_decoding(1)
                        clear_decoding(2)
                        clear_decoding(3)

                        For i = 0 To 7
                            active_decoders(i).id = ""
                            uart_decoders(i).used = False
                        Next


                        ' The highlight count is zeroed before Button15_Click is invoked directly
                        ' with a placeholder sender.
                        n_highligh_bytes = 0
                        Button15_Click(0, New System.EventArgs)

                        ' Version 3 stores, in order: marker labels, highlight bytes, an
                        ' eight-entry decoder table, per-decoder settings, and the generator text.
                        ' Other versions use the older layout in the Else branch.
                        If ver_n = 3 Then
                            end_n_marker = fileReader.ReadLine()
                            If end_n_marker <> 0 Then
                                For i = 0 To end_n_marker - 1
                                    markers_lables(i) = fileReader.ReadLine()
                                Next
                            End If

                            'update highlighed bytes

                            n_highligh_bytes = Val(fileReader.ReadLine())

                            ' The grid gets one row more than the loaded bytes. Each value is
                            ' written into column 0 and then passed through the grid's CellEndEdit
                            ' handler, as if the user had typed it.
                            form_dec_main.DataGridView1.Rows.Clear()

                            form_dec_main.DataGridView1.RowCount = n_highligh_bytes + 1


                            For i = 0 To n_highligh_bytes - 1
                                highlight_bytes(i) = Val(fileReader.ReadLine)
                                form_dec_main.DataGridView1.Item(0, i).Value = highlight_bytes(i)
                                form_dec_main.DataGridView1_CellEndEdit(0, New System.Windows.Forms.DataGridViewCellEventArgs(0, i))
                            Next

                            'active decoders list

                            For i = 0 To 7
                                ' Always eight id/index line pairs, whatever the number of
                                ' decoders in use, so the settings blocks that follow start at a
                                ' fixed offset.
                                active_decoders(i).id = fileReader.ReadLine()
                                active_decoders(i).n = Val(fileReader.ReadLine())
                            Next

                            For i = 0 To 7
                                ' Settings blocks are read in slot order, and the first empty id
                                ' ends the loop. Each type reads a different number of lines, so
                                ' the order and field sequence must match the writer exactly; an
                                ' unlisted id consumes no lines.
                                Select Case active_decoders(i).id
                                    Case ""
                                        Exit For
                                    Case "uart"
                                        ' The saved index n selects the decoder slot. Boolean
                                        ' fields are filled from "True" or "False" text through
                                        ' implicit conversion.
                                        uart_decoders(active_decoders(i).n).baud_txt = fileReader.ReadLine()
                                        uart_decoders(active_decoders(i).n).bits_per_trans_index = Val(fileReader.ReadLine())
                                        uart_decoders(active_decoders(i).n).channel = Val(fileReader.ReadLine())
                                        uart_decoders(active_decoders(i).n).inversed_logic = fileReader.ReadLine()
                                        uart_decoders(active_decoders(i).n).lsb = fileReader.ReadLine()
                                        uart_decoders(active_decoders(i).n).parity = fileReader.ReadLine()
                                        active_decoders(i).show = fileReader.ReadLine()
                                        uart_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                    Case "spi"
                                        spi_decoders(active_decoders(i).n).bits_per_transfer_index = Val(fileReader.ReadLine())
                                        spi_decoders(active_decoders(i).n).cs_ch = Val(fileReader.ReadLine())
                                        spi_decoders(active_decoders(i).n).cs_high = fileReader.ReadLine()
                                        spi_decoders(active_decoders(i).n).lsb = fileReader.ReadLine()
                                        spi_decoders(active_decoders(i).n).miso_ch = Val(fileReader.ReadLine())
                                        spi_decoders(active_decoders(i).n).mode_index = Val(fileReader.ReadLine())
                                        spi_decoders(active_decoders(i).n).mosi_ch = Val(fileReader.ReadLine())
                                        spi_decoders(active_decoders(i).n).sck_ch = Val(fileReader.ReadLine())
                                        active_decoders(i).show = fileReader.ReadLine()
                                        spi_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                        spi_decoders(active_decoders(i).n).chk_miso = fileReader.ReadLine()
                                        spi_decoders(active_decoders(i).n).chk_mosi = fileReader.ReadLine()
                                    Case "i2c"
                                        i2c_decoders(active_decoders(i).n).scl_ch = Val(fileReader.ReadLine())
                                        i2c_decoders(active_decoders(i).n).sda_ch = Val(fileReader.ReadLine())
                                        i2c_decoders(active_decoders(i).n).add_8 = fileReader.ReadLine()
                                        active_decoders(i).show = fileReader.ReadLine()
                                        i2c_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                    Case "onewire"
                                        onewire_decoders(active_decoders(i).n).channel = Val(fileReader.ReadLine())
                                        active_decoders(i).show = fileReader.ReadLine()
                                        onewire_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                    Case "maple"
                                        maple_decoders(active_decoders(i).n).sdcka_ch = Val(fileReader.ReadLine())
                                        maple_decoders(active_decoders(i).n).sdckb_ch = Val(fileReader.ReadLine())
                                        maple_decoders(active_decoders(i).n).add_packet_info = fileReader.ReadLine()
                                        active_decoders(i).show = fileReader.ReadLine()
                                        maple_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                    Case "manchester"
                                        manchester_decoders(active_decoders(i).n).channel = Val(fileReader.ReadLine())
                                        manchester_decoders(active_decoders(i).n).biphase = fileReader.ReadLine()
                                        manchester_decoders(active_decoders(i).n).logic10 = fileReader.ReadLine()
                                        active_decoders(i).show = fileReader.ReadLine()
                                        manchester_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                    Case "lin"
                                        ' For this type the used flag precedes the show flag, the
                                        ' reverse of the UART, SPI, I2C, one-wire and Manchester
                                        ' blocks.
                                        lin_decoders(active_decoders(i).n).channel = Val(fileReader.ReadLine())
                                        lin_decoders(active_decoders(i).n).v2 = fileReader.ReadLine()
                                        lin_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                        active_decoders(i).show = fileReader.ReadLine()
                                    Case "can"
                                        can_decoders(active_decoders(i).n).channel = Val(fileReader.ReadLine())
                                        can_decoders(active_decoders(i).n).baud_txt = fileReader.ReadLine()
                                        can_decoders(active_decoders(i).n).used = fileReader.ReadLine()
                                        active_decoders(i).show = fileReader.ReadLine()
                                        ' Records the CAN decoder's channel in this slot's
                                        ' channels_used table, indexed by the channel number just
                                        ' read.
                                        active_decoders(i).channels_used(can_decoders(active_decoders(i).n).channel) = True
                                End Select
                            Next

                            'serial data generator text

                            serial_str = fileReader.ReadLine()
                            ' The generator text is kept only if it has at least 5 characters, and
                            ' its "#newline#" placeholders become line breaks again. virtual_datum
                            ' is read only in that case, so shorter text consumes no further line.
                            If Len(serial_str) >= 5 Then
                                Form_sl2_gen.serial_data_text.Text = Replace(serial_str, "#newline#", vbCrLf)
                                virtual_datum = Val(fileReader.ReadLine())
                            End If
                        Else
                            ' The older layout names a single selected decoder type, such as
                            ' "dec_uart". It is followed by settings blocks for every type, which
                            ' are always read to keep the line position aligned.
                            decoders_str = fileReader.ReadLine()

                            id_str = fileReader.ReadLine()
                            ' In VB a comparison with Nothing treats Nothing as an empty string,
                            ' so an empty line or end of file skips the entire decoder block.
                            If (id_str <> Nothing) Then

                                'uarts
                                uart_decoders_i = 0
                                onewire_decoders_i = 0
                                ' Slot 7 serves as a template: the shared UART settings are read
                                ' into it, and each enabled channel's slot is assigned from it.
                                uart_decoders(7).used = False
                                uart_decoders(7).baud_txt = id_str
                                uart_decoders(7).bits_per_trans_index = Val(fileReader.ReadLine)
                                id_str = fileReader.ReadLine()
                                uart_decoders(7).parity = id_str
                                id_str = fileReader.ReadLine()
                                uart_decoders(7).inversed_logic = id_str
                                id_str = fileReader.ReadLine()
                                uart_decoders(7).lsb = id_str
                                ' This line is channel 0's enable flag. The next three reads are
                                ' the flags for channels 1, 2 and 3.
                                id_str = fileReader.ReadLine()

                                If decoders_str = "dec_uart" Then
                                    ' "If id_str" converts the text to Boolean. The flag takes
                                    ' effect only when UART is the selected type. For example,
                                    ' flags enabled on channels 1 and 3 give uart_decoders(0) on
                                    ' channel 1 and uart_decoders(1) on channel 3, with activei
                                    ' ending at 2.
                                    If id_str Then
                                        uart_decoders(uart_decoders_i) = uart_decoders(7)
                                        uart_decoders(uart_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        uart_decoders(uart_decoders_i).channel = 0
                                        active_decoders(activei).id = "uart"
                                        active_decoders(activei).n = uart_decoders_i
                                        uart_decoders_i += 1
                                        activei += 1
                                    End If
                                End If

                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_uart" Then
                                    If id_str Then
                                        ' Channel 1 gets the next free UART slot, which is slot 0
                                        ' if channel 0 was not enabled.
                                        uart_decoders(uart_decoders_i) = uart_decoders(7)
                                        uart_decoders(uart_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        uart_decoders(uart_decoders_i).channel = 1
                                        active_decoders(activei).id = "uart"
                                        active_decoders(activei).n = uart_decoders_i
                                        uart_decoders_i += 1
                                        activei += 1
                                    End If
                                End If
                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_uart" Then
                                    If id_str Then


                                        ' Same assignment for channel 2, again using the next free
                                        ' slot rather than a fixed index.
                                        uart_decoders(uart_decoders_i) = uart_decoders(7)
                                        uart_decoders(uart_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        uart_decoders(uart_decoders_i).channel = 2
                                        active_decoders(activei).id = "uart"
                                        active_decoders(activei).n = uart_decoders_i
                                        uart_decoders_i += 1
                                        activei += 1


                                    End If
                                End If
                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_uart" Then
                                    If id_str Then
                                        ' Same assignment for channel 3, the last of the four
                                        ' enable flags read for UART.
                                        uart_decoders(uart_decoders_i) = uart_decoders(7)
                                        uart_decoders(uart_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        uart_decoders(uart_decoders_i).channel = 3
                                        active_decoders(activei).id = "uart"
                                        active_decoders(activei).n = uart_decoders_i
                                        uart_decoders_i += 1
                                        activei += 1
                                    End If
                                End If


                                'SPI

                                spi_decoders(0).mosi_ch = Val(fileReader.ReadLine)
                                ' SPI settings always go into slot 0.
                                spi_decoders(0).miso_ch = Val(fileReader.ReadLine)
                                spi_decoders(0).sck_ch = Val(fileReader.ReadLine)
                                spi_decoders(0).cs_ch = Val(fileReader.ReadLine)
                                spi_decoders(0).lsb = fileReader.ReadLine
                                id_str = fileReader.ReadLine()
                                ' The chip-select line sets the cs_active_low checkbox on
                                ' form_dec, and cs_high is then read back from cs_active_high. The
                                ' stored polarity therefore depends on how those two controls
                                ' respond to each other.
                                form_dec.cs_active_low.Checked = id_str
                                spi_decoders(0).cs_high = form_dec.cs_active_high.Checked
                                spi_decoders(0).bits_per_transfer_index = Val(fileReader.ReadLine())
                                spi_decoders(0).mode_index = Val(fileReader.ReadLine())
                                ' This line is read only to move past it.
                                id_str = fileReader.ReadLine()

                                ' SPI adds one active entry pointing at slot 0 when it is the
                                ' selected type.
                                If decoders_str = "dec_spi" Then
                                    active_decoders(activei).id = "spi"
                                    active_decoders(activei).n = 0
                                    activei += 1
                                End If

                                'I2C

                                i2c_decoders(0).sda_ch = Val(fileReader.ReadLine)
                                ' I2C lines are always consumed; the slot is marked used and
                                ' listed as active only when I2C is the selected type.
                                i2c_decoders(0).scl_ch = Val(fileReader.ReadLine)
                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_i2c" Then
                                    i2c_decoders(0).used = True
                                    active_decoders(activei).id = "i2c"
                                    active_decoders(activei).n = 0
                                    activei += 1
                                End If


                                'OW

                                id_str = fileReader.ReadLine()
                                ' One-wire follows the UART pattern without a template. Each
                                ' enabled flag, for channels 0 to 3, claims the next onewire slot
                                ' and the next active entry.
                                If decoders_str = "dec_ow" Then
                                    If id_str Then
                                        onewire_decoders(onewire_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        onewire_decoders(onewire_decoders_i).channel = 0
                                        active_decoders(activei).id = "onewire"
                                        active_decoders(activei).n = onewire_decoders_i
                                        onewire_decoders_i += 1
                                        activei += 1


                                    End If
                                End If
                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_ow" Then
                                    ' Channel 1's flag claims the next free one-wire slot, so slot
                                    ' numbers depend on which earlier flags were enabled.
                                    If id_str Then
                                        onewire_decoders(onewire_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        onewire_decoders(onewire_decoders_i).channel = 1
                                        active_decoders(activei).id = "onewire"
                                        active_decoders(activei).n = onewire_decoders_i
                                        onewire_decoders_i += 1
                                        activei += 1
                                    End If
                                End If
                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_ow" Then
                                    ' Channel 2's flag uses the same next-free-slot rule.
                                    If id_str Then
                                        onewire_decoders(onewire_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        onewire_decoders(onewire_decoders_i).channel = 2
                                        active_decoders(activei).id = "onewire"
                                        active_decoders(activei).n = onewire_decoders_i
                                        onewire_decoders_i += 1
                                        activei += 1
                                    End If
                                End If
                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_ow" Then
                                    ' Channel 3's flag is the last enable flag in the one-wire
                                    ' block.
                                    If id_str Then
                                        onewire_decoders(onewire_decoders_i).used = 1
                                        active_decoders(activei).show = True
                                        onewire_decoders(onewire_decoders_i).channel = 3
                                        active_decoders(activei).id = "onewire"
                                        active_decoders(activei).n = onewire_decoders_i
                                        onewire_decoders_i += 1
                                        activei += 1
                                    End If
                                End If


                                'Maple

                                maple_decoders(0).sdcka_ch = Val(fileReader.ReadLine())
                                ' For this type only the used flag is set when it is the selected
                                ' type; no active_decoders entry is added here.
                                maple_decoders(0).sdckb_ch = Val(fileReader.ReadLine())
                                id_str = fileReader.ReadLine()
                                maple_decoders(0).add_packet_info = id_str
                                id_str = fileReader.ReadLine()
                                If decoders_str = "dec_maple" Then
                                    maple_decoders(0).used = 1
                                End If

                                'update highlighed bytes

                                n_highligh_bytes = Val(fileReader.ReadLine())

                                ' Same grid rebuild as the version 3 path: one spare row, and each
                                ' value passed through the CellEndEdit handler.
                                form_dec_main.DataGridView1.Rows.Clear()

                                form_dec_main.DataGridView1.RowCount = n_highligh_bytes + 1


                                For i = 0 To n_highligh_bytes - 1
                                    highlight_bytes(i) = Val(fileReader.ReadLine)
                                    form_dec_main.DataGridView1.Item(0, i).Value = highlight_bytes(i)
                                    form_dec_main.DataGridView1_CellEndEdit(0, New System.Windows.Forms.DataGridViewCellEventArgs(0, i))
                                Next


                                '============== important  for compatibility ===================
                                'checking for sl2, S1 or sla depending of the trailing \n: if format is sl2 or sla => no new line else format is S1 => a trailing \n is added->supress it


                                id_str = fileReader.ReadLine()
                                ' An empty line or end of file here ends the older layout.
                                ' Otherwise five more lines are stepped over before the marker
                                ' label count.
                                If id_str = Nothing Then GoTo get_out
                                id_str = fileReader.ReadLine()
                                id_str = fileReader.ReadLine()
                                id_str = fileReader.ReadLine()
                                id_str = fileReader.ReadLine()
                                id_str = fileReader.ReadLine()
                                ' A count of 0 goes straight to get_out. Otherwise that many label
                                ' lines fill markers_lables.
                                end_n_marker = fileReader.ReadLine()
                                If end_n_marker = 0 Then GoTo get_out
                                If end_n_marker <> 0 Then
                                    For i = 0 To end_n_marker - 1
                                        markers_lables(i) = fileReader.ReadLine()
                                    Next
                                End If
                            End If
get_out:

                            ' Version 3 never reaches this label because it takes the other
                            ' branch, so only version 2 reads and discards these nine trailing
                            ' lines.
                            If ver_n >= 2 Then 'ver2
                                id_str = fileReader.ReadLine()
                                id_str = fileReader.ReadLine() 'comport firmware version error protection (as last will be a line return !!!! )
                                id_str = fileReader.ReadLine()
                                id_str = fileReader.ReadLine() 'comport_s1count
                                id_str = fileReader.ReadLine() 'comport_di1 protection
                                id_str = fileReader.ReadLine() 'noise dectetect read garbage data
                                id_str = fileReader.ReadLine() 'n bad samples
                                id_str = fileReader.ReadLine() 'n scan samples
                                id_str = fileReader.ReadLine() 'sample jitter
                            End If
                        End If

                        ' Reaching this point means every section was consumed without a bounds
                        ' failure.
                        log("""" & OpenFileDialog1.FileName & """ Read successfully!", True)
                    Else
                        log("Error opening file.", True)

                        fileReader.Close()
                        restore_gz_name(load_from_gz, file_bck)
                        Cursor = Cursors.Arrow
                        sampling_done = False
                        form_wait.busy_end()
                        Exit Sub
                    End If

                    ' Restarted so that the conversion below is timed on its own.
                    sw.Stop()
                    sw.Reset()
                    sw.Start()


                    form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "Parsing logic signals", 50)
                    ' Runs on the brute_samples just loaded, before sampling_done marks the data
                    ' as ready.
                    IntToBin2()
                    sw.Stop()
                    sw.Reset()
                    sw.Start()

                    ' Marks the capture as available. Every failure path above sets it False
                    ' instead.
                    sampling_done = True

                End If

                ' Closes the reader on both the comma path and the line path. The comma path's
                ' temporary reader was already closed before the temp file was deleted.
                fileReader.Close()

            End If

        Else
            ' Reached only for a missing file, before any decompressed copy exists, so no name
            ' restore is needed.
            log("Error opening file.", True)
            Cursor = Cursors.Arrow
            sampling_done = False
            form_wait.busy_end()
            Exit Sub
        End If

        ' Deletes the decompressed copy and restores the user's path, so the recent-files list and
        ' the title show the original file.
        restore_gz_name(load_from_gz, file_bck)

        sw.Stop()
        sw.Reset()
        sw.Start()

        last_active_delta_t = &H3E7


        ' The recent list is most-recent-first with five entries. Reopening an entry moves it to
        ' the front and keeps the others in order, so [A,B,C,D,E] reopening C becomes [C,A,B,D,E].
        For tempi = 0 To 4
            If recent_files(tempi) = OpenFileDialog1.FileName Then
                'array should go up
                Dim stmp(4) As String
                Dim stmpi As Integer

                stmpi = 1
                stmp(0) = recent_files(tempi)

                For tempi2 = 0 To 4
                    If tempi2 <> tempi Then
                        stmp(stmpi) = recent_files(tempi2)
                        stmpi = stmpi + 1
                    End If
                Next

                For tempi3 = 0 To 4
                    recent_files(tempi3) = stmp(tempi3)
                Next

                update_recent_file_menu()

                ' Skips the insertion below, which would otherwise add a duplicate of the entry
                ' just moved.
                GoTo end_update_recent_files
            End If
        Next

        'if it is not already in
        For tempi = 4 To 1 Step -1
            ' A new file shifts every entry down one place and drops the fifth, so [A,B,C,D,E]
            ' opening F becomes [F,A,B,C,D].
            recent_files(tempi) = recent_files(tempi - 1)
        Next

        recent_files(0) = OpenFileDialog1.FileName
        update_recent_file_menu()
end_update_recent_files:


        update_title()

        ' Comparison and the FFT view are switched off, because their results belong to the
        ' previous data.
        disable_compare_wavefrom()

        ShowFFTresults.Checked = False
        ShowFFTresults.Enabled = False
        ts_fft.Checked = False


        ' Reallocates dft as 5 x 400001 elements, discarding any earlier FFT data.
        ReDim dft(4, 400000)


        ' Runs after dt_count and the dt arrays have been filled, so the list reflects the loaded
        ' file.
        dt_list_update()

        form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "Refreshing decoder", 70)


        ' Decoders are refreshed only after active_decoders and the per-type settings have been
        ' loaded, and the active list is then reorganised.
        refresh_decoders()
        reorganise_active_enc_list()


        form_wait.busy_start(Me, "Loading previous workspace..." & vbCrLf & "Refreshing decoder", 80)




        Cursor = Cursors.Arrow

        ' Flags the waveform as changed before the GL state is reinitialised and the display lists
        ' are rebuilt from the new samples.
        drawing_changed = True

        sw.Stop()
        sw.Reset()
        sw.Start()

        ' The GL state is reinitialised before build_waveform_gl_lists, so the lists are created
        ' against the fresh state.
        reinit_gl()

        sw.Stop()
        sw.Reset()
        sw.Start()

        form_wait.busy_start(Me, "Rendering..." & vbCrLf, 90)

        build_waveform_gl_lists()

        form_wait.busy_start(Me, "Done" & vbCrLf, 100)


        ' Closes the wait form only after the final 100% stage has been shown.
        form_wait.busy_end()

        ' Every channel's FFT is flagged for rebuild, because the sample data has changed.
        fft_set_all_channels_need_rebuild()

        ts_fft.Checked = False

        ' Requests a repaint of the front buffer with the newly built lists.
        redraw_frontbuffer = True

    End Sub

    ''' <summary>
    ''' Does nothing unless from_gz is True. It deletes whatever file FileName currently names, so
    ''' it must run exactly once, while FileName still names the decompressed copy; a second call
    ''' would delete the restored path.
    ''' </summary>
    Private Sub restore_gz_name(ByVal from_gz As Boolean, ByVal original_name As String)
        If from_gz Then
            System.IO.File.Delete(OpenFileDialog1.FileName)
            OpenFileDialog1.FileName = original_name
        End If
    End Sub

End Class
