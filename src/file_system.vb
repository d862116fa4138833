Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Module-level routines that save Form1 state in two text formats and load it back. The settings
''' file holds "TypeName fieldName value" lines. The gzip-compressed workspace holds the same kind
''' of lines plus raw sample, decoder and generator blocks. build_var_str produces each such line by
''' reading a public Form1 field through reflection, and parse_line applies one back. So any field a
''' save routine writes can be restored only while it stays a public Form1 field with the same name
''' and type.
''' </summary>
Module file_system
    ''' <summary>
    ''' Applies one "Type name value" line to the Form1 field it names. The first space ends the
    ''' type token, which is held in var_name. For array types the name runs to "(" and the indices
    ''' sit inside the parentheses; otherwise the name runs to the second space. Everything after
    ''' that is the value, so values may contain spaces. Example: "System.Int32[] line_width(2) 3"
    ''' gives type "System.Int32[]", name "line_width", param1 = 2 and value "3".
    ''' </summary>
    Public Sub parse_line(ByVal line As String)
        Dim param1, param2 As Integer
        Dim index1, index2 As Integer
        Dim var_name As String
        Dim val_str As String
        ' An empty line, such as the blank line save_workspace writes before each dt group, does
        ' nothing.
        If line = "" Then
            Exit Sub
        End If
        ' A line needs at least one space. With none, index1 is 0 and the Mid call that cuts the
        ' type token gets a negative length and throws.
        index1 = InStr(line, " ")
        index2 = InStr(index1 + 1, line, " ")
        var_name = Mid(line, 1, index1 - 1)
        Dim var_str As String
        ' "[]" is tested before "[,]". A two-dimensional type name contains "[,]" but not the
        ' substring "[]", so the two branches never overlap.
        If InStr(var_name, "[]") <> 0 Then
            index2 = InStr(index1 + 1, line, "(")
            var_str = Mid(line, index1 + 1, index2 - index1 - 1)
            Dim ind_close As Integer
            ind_close = InStr(index2 + 1, line, ")")

            val_str = Mid(line, ind_close + 2) ' the value follows one space

            Dim param0 As String
            ' The index text lies between "(" and ")". For "line_width(2)" that is the single
            ' character "2", which CInt turns into param1.
            param0 = Mid(line, index2 + 1, ind_close - index2 - 1)
            param1 = CInt(param0)
            Form1.temp_var_name = var_str
        ElseIf InStr(var_name, "[,]") <> 0 Then
            index2 = InStr(index1 + 1, line, "(")
            var_str = Mid(line, index1 + 1, index2 - index1 - 1)
            Dim ind_close As Integer
            ind_close = InStr(index2 + 1, line, ")")
            val_str = Mid(line, ind_close + 2)
            ' The value is cut after ")" first. Then ind_close is reused to find the comma. For
            ' "setting_c_ch(1,2)", the text between "(" and "," gives param1 = 1 and the text
            ' between "," and ")" gives param2 = 2.
            ind_close = InStr(index2 + 1, line, ",")
            Dim param0 As String
            param0 = Mid(line, index2 + 1, ind_close - index2 - 1)
            param1 = CInt(param0)
            index2 = ind_close
            ind_close = InStr(ind_close + 1, line, ")")
            param0 = Mid(line, index2 + 1, ind_close - index2 - 1)
            param2 = CInt(param0)
            Form1.temp_var_name = var_str
        Else
            ' Scalar line: the name lies between the first and second space. "System.Int32
            ' current_profile 2" gives name "current_profile" and value "2".
            var_str = Mid(line, index1 + 1, index2 - index1 - 1)
            val_str = Mid(line, index2 + 1)
            Form1.temp_var_name = var_str
        End If
        Dim m_type As Type = Form1.GetType
        ' GetField with default binding finds only public fields of Form1. A name that matches
        ' none makes the whole line a silent no-op, so stale names in an old file are skipped.
        Dim m_field As Reflection.FieldInfo = m_type.GetField(Form1.temp_var_name)
        If m_field Is Nothing Then Exit Sub
        ' Dispatch uses the type token from the file, not the field's current type. Values arrive
        ' as strings and rely on implicit conversion, so text that can't convert to the target
        ' type raises an error here.
        Select Case var_name
            Case "System.Windows.Forms.ComboBox"
                Dim tvar_combo_box As ComboBox
                tvar_combo_box = m_field.GetValue(Form1)
                ' The text is converted to the Integer SelectedIndex; an index outside the combo's
                ' item list throws.
                tvar_combo_box.SelectedIndex = val_str
                m_field.SetValue(Form1, tvar_combo_box)
            Case "System.Windows.Forms.TrackBar"
                Dim tvar_track_bar As TrackBar
                tvar_track_bar = m_field.GetValue(Form1)
                ' Maximum is raised first because TrackBar.Value throws
                ' ArgumentOutOfRangeException above Maximum. A saved value of 150 against a
                ' Maximum of 100 first sets Maximum to 150, then Value to 150.
                If CInt(val_str) > tvar_track_bar.Maximum Then tvar_track_bar.Maximum = val_str
                tvar_track_bar.Value = val_str
                m_field.SetValue(Form1, tvar_track_bar)
            Case "System.String[]"
                Dim tvar_str() As String
                ' Arrays come back by reference, so the element write changes the array Form1
                ' already holds. param1 must lie within that array's current bounds.
                tvar_str = m_field.GetValue(Form1)
                tvar_str(param1) = val_str
                m_field.SetValue(Form1, tvar_str)
            Case "System.Drawing.Color[]"
                Dim tvar_col() As Color
                tvar_col = m_field.GetValue(Form1)
                ' The value is the signed integer build_var_str took from Color.ToArgb, so
                ' FromArgb restores alpha and RGB exactly.
                tvar_col(param1) = Color.FromArgb(val_str)
                m_field.SetValue(Form1, tvar_col)
            Case "System.Drawing.Color[,]"
                Dim tvar_col(,) As Color
                tvar_col = m_field.GetValue(Form1)
                tvar_col(param1, param2) = Color.FromArgb(val_str)
                m_field.SetValue(Form1, tvar_col)

            Case "System.String"
                m_field.SetValue(Form1, val_str)
            Case "System.Int32"
                m_field.SetValue(Form1, CInt(val_str))
            Case "System.Int32[]"
                Dim tvar() As Integer
                tvar = m_field.GetValue(Form1)
                tvar(param1) = CInt(val_str)
                m_field.SetValue(Form1, tvar)
            Case "System.Windows.Forms.ToolStripMenuItem[]"
                Dim tvar() As ToolStripMenuItem
                tvar = m_field.GetValue(Form1)
                ' Checked takes the trimmed text "True" or "False" through implicit Boolean
                ' conversion.
                tvar(param1).Checked = Trim(val_str)
                m_field.SetValue(Form1, tvar)

            Case "System.Windows.Forms.ToolStripMenuItem"
                Dim tvar As ToolStripMenuItem
                tvar = m_field.GetValue(Form1)
                tvar.Checked = Trim(val_str)
                m_field.SetValue(Form1, tvar)
            Case "System.Windows.Forms.CheckBox"
                Dim tvar As CheckBox
                tvar = m_field.GetValue(Form1)
                tvar.Checked = Trim(val_str)
                m_field.SetValue(Form1, tvar)
            Case "System.Windows.Forms.TextBox"
                Dim tvar As TextBox
                tvar = m_field.GetValue(Form1)
                ' An empty value keeps the current text. Otherwise the text must parse as an
                ' Integer and is stored in normalized form, so "007" becomes "7".
                If val_str <> "" Then tvar.Text = CInt(val_str).ToString
                m_field.SetValue(Form1, tvar)
            Case "float"
                ' Double, Single and the "float" token all go through
                ' general_functions.str_to_dbl, the same parser load_workspace uses for generator
                ' frequencies.
                m_field.SetValue(Form1, general_functions.str_to_dbl(val_str))
            Case "System.Double"
                m_field.SetValue(Form1, general_functions.str_to_dbl(val_str))
            Case "System.Single"
                m_field.SetValue(Form1, general_functions.str_to_dbl(val_str))
            Case "System.Single[]"
                Dim tvar() As Single
                tvar = m_field.GetValue(Form1)
                tvar(param1) = general_functions.str_to_dbl(val_str)
                m_field.SetValue(Form1, tvar)
            Case "System.Boolean"
                Dim boole_val As Boolean
                boole_val = m_field.GetValue(Form1)
                ' Only the file text decides the result: "True" and "False" convert, and any other
                ' text throws.
                boole_val = Trim(val_str)
                m_field.SetValue(Form1, boole_val)
        End Select

    End Sub

    ''' <summary>
    ''' Builds the line parse_line reads back: the runtime type name of the field, the name with its
    ''' indices, and the displayed value, separated by spaces. The argument is a field name,
    ''' optionally with one or two integer indices such as "setting_c_ch(1,2)". The field must be a
    ''' public Form1 field holding a non-Nothing value, and for arrays a non-Nothing element,
    ''' because both are dereferenced without checks.
    ''' </summary>
    Public Function build_var_str(ByVal var_str As String) As String
        Dim Is_array, arg1, arg2 As Integer
        ' Spaces are removed because parse_line splits on spaces. "x( 1 , 2 )" becomes "x(1,2)",
        ' which parses back as one token.
        var_str = Replace(var_str, " ", "")
        Dim start_1 As Integer
        Dim temp_str As String
        Dim real_name As String
        start_1 = InStr(var_str, "(")

        ' Is_array records the index count: 0 for a plain name, 1 for "name(i)", and 2 when a
        ' comma follows the "(" as in "name(i,j)".
        If start_1 <> 0 Then
            Is_array = 1
            real_name = Mid(var_str, 1, start_1 - 1)
            Dim start_2 As Integer
            start_2 = InStr(start_1 + 1, var_str, ",")
            If start_2 <> 0 Then
                Is_array = 2
                temp_str = Mid(var_str, start_1 + 1, start_2 - start_1 - 1)
                arg1 = CInt(temp_str)
                start_1 = start_2
                start_2 = InStr(start_1 + 1, var_str, ")")
                temp_str = Mid(var_str, start_1 + 1, start_2 - start_1 - 1)
                arg2 = CInt(temp_str)
            Else
                start_2 = InStr(start_1 + 1, var_str, ")")
                temp_str = Mid(var_str, start_1 + 1, start_2 - start_1 - 1)
                arg1 = CInt(temp_str)
            End If
        Else
            Is_array = 0
            real_name = var_str
        End If

        Form1.temp_var_name = real_name

        Dim m_type As Type = Form1.GetType
        Dim m_field As Reflection.FieldInfo = m_type.GetField(Form1.temp_var_name)
        Dim var_object As Object = m_field.GetValue(Form1)
        Dim type_str As String
        ' The type string comes from the value's runtime type, for example
        ' "System.Drawing.Color[,]" for a two-dimensional colour array. It becomes the token
        ' parse_line dispatches on.
        type_str = var_object.GetType.ToString
        Dim is_color As Boolean = False
        Dim is_checked As Boolean = False
        Dim is_text As Boolean = False
        Dim is_combo As Boolean = False
        Dim is_trackbar As Boolean = False
        ' These are substring tests on the full type name, so "Color[]" and "Color[,]" both count
        ' as colour. The first match wins, and a type matching none falls through to ToString
        ' below.
        If InStr(type_str, "Color") <> 0 Then
            is_color = True
        ElseIf (InStr(type_str, "ToolStripMenuItem") <> 0 Or InStr(type_str, "CheckBox") <> 0) Then
            is_checked = True
        ElseIf InStr(type_str, "TextBox") <> 0 Then
            is_text = True
        ElseIf InStr(type_str, "ComboBox") <> 0 Then
            is_combo = True
        ElseIf InStr(type_str, "TrackBar") <> 0 Then
            is_trackbar = True
        End If


        Dim visible_val As String = ""

        ' Element access and property reads are late-bound on Object. Each read mirrors the
        ' property parse_line writes for that type, so a CheckBox is saved as Checked and a
        ' ComboBox as SelectedIndex.
        Select Case Is_array
            Case 0
                If is_color = True Then
                    ' Colours are written as the signed ARGB integer so that Color.FromArgb in
                    ' parse_line restores them.
                    visible_val = var_object.toargb.ToString
                ElseIf is_checked = True Then
                    visible_val = var_object.checked.ToString
                ElseIf is_text = True Then
                    visible_val = var_object.text
                ElseIf is_combo = True Then
                    visible_val = var_object.SelectedIndex.ToString
                ElseIf is_trackbar = True Then
                    visible_val = var_object.value.ToString
                Else
                    visible_val = var_object.ToString
                End If
            Case 1
                If is_color = True Then
                    visible_val = var_object(arg1).toargb.ToString
                ElseIf is_checked = True Then
                    visible_val = var_object(arg1).checked.ToString
                ElseIf is_text = True Then
                    visible_val = var_object(arg1).text
                ElseIf is_combo = True Then
                    visible_val = var_object(arg1).SelectedIndex.ToString
                Else
                    visible_val = var_object(arg1).ToString
                End If
            Case 2
                If is_color = True Then
                    visible_val = var_object(arg1, arg2).toargb.ToString
                ElseIf is_checked = True Then
                    visible_val = var_object(arg1, arg2).checked.ToString
                ElseIf is_text = True Then
                    visible_val = var_object(arg1, arg2).text
                ElseIf is_combo = True Then
                    visible_val = var_object(arg1, arg2).SelectedIndex.ToString
                Else
                    visible_val = var_object(arg1, arg2).ToString
                End If
        End Select
        ' Both the name and the value are trimmed. A value of only spaces, like the " "
        ' recent-file placeholder, leaves the line ending in a space. parse_line then reads that
        ' back as an empty string, because its value starts past the end of the line.
        Return type_str & " " & Trim(var_str) & " " & Trim(visible_val)
    End Function

    ''' <summary>
    ''' Restores settings from Form1.config_path when that file exists. It then always syncs the
    ''' colour-profile menu with current_profile and rebuilds the recent-file menu, so both menus
    ''' reflect the current values even when no file is present.
    ''' </summary>
    Public Sub load_last_settings()
        If File.Exists(Form1.config_path) Then
            Dim sReader As StreamReader
            sReader = New StreamReader(Form1.config_path)
            Dim line As String
            line = sReader.ReadLine
            ' A Nothing line at end of file equals "" under VB string comparison. The loop
            ' therefore stops at end of file or at the first blank line, whichever comes first.
            ' Lines starting with "[" are section headers and are skipped.
            While line <> ""
                If Mid(line, 1, 1) <> "[" Then
                    parse_line(line)
                End If
                line = sReader.ReadLine
            End While
            sReader.Close()
        End If
        With Form1
            ' All four profile items are cleared first, so exactly one is checked for
            ' current_profile 0 to 3; any other value leaves all four unchecked.
            .StandardColoursToolStripMenuItem.Checked = False
            .PrinterFriendlyColoursToolStripMenuItem.Checked = False
            .CustomColours1ToolStripMenuItem.Checked = False
            .CustomColours2ToolStripMenuItem.Checked = False
            Select Case (Form1.current_profile)
                Case 0
                    .StandardColoursToolStripMenuItem.Checked = True
                Case 1
                    .PrinterFriendlyColoursToolStripMenuItem.Checked = True
                Case 2
                    .CustomColours1ToolStripMenuItem.Checked = True
                Case 3
                    .CustomColours2ToolStripMenuItem.Checked = True
            End Select
            .update_recent_file_menu()
        End With

    End Sub

    ''' <summary>
    ''' Writes the settings file next to the executable, overwriting any previous one, and points
    ''' config_path at it so load_last_settings reads the same file. Every value line comes from
    ''' build_var_str, so each name here must be a public Form1 field. The bracketed header lines
    ''' are skipped on load.
    ''' </summary>
    Public Sub save_settings()
        Form1.config_path = Application.StartupPath & "\config.cfg"
        Using swSettings As New StreamWriter(Form1.config_path, False)
            swSettings.WriteLine("[section golbal_configuration]")
            ' setting_c_ch is written as a 4 by 4 grid, indexes 0 to 3 in both dimensions. The
            ' field must be at least that large, or build_var_str fails on the element access.
            For i = 0 To 3
                For j = 0 To 3
                    swSettings.WriteLine(build_var_str("setting_c_ch(" & i.ToString & "," & j.ToString & ")"))
                Next
            Next

            swSettings.WriteLine(build_var_str("current_profile"))
            ' Seven per-index arrays are interleaved for indexes 0 to 3. parse_line restores each
            ' line by its own name and index, so this interleaving has no effect on loading.
            For i = 0 To 3
                swSettings.WriteLine(build_var_str("setting_c_comp(" & i.ToString & ")"))
                swSettings.WriteLine(build_var_str("setting_c_bg(" & i.ToString & ")"))
                swSettings.WriteLine(build_var_str("setting_c_grid(" & i.ToString & ")"))
                swSettings.WriteLine(build_var_str("setting_c_cur(" & i.ToString & ")"))
                swSettings.WriteLine(build_var_str("setting_c_fft(" & i.ToString & ")"))
                swSettings.WriteLine(build_var_str("setting_c_mark(" & i.ToString & ")"))
                swSettings.WriteLine(build_var_str("line_width(" & i.ToString & ")"))
            Next

            swSettings.WriteLine(build_var_str("setting_legend(0)"))
            swSettings.WriteLine(build_var_str("setting_legend(1)"))
            swSettings.WriteLine(build_var_str("setting_legend(2)"))
            swSettings.WriteLine(build_var_str("setting_legend(3)"))

            For i = 0 To 4
                ' An empty slot is given a single space first, because build_var_str calls
                ' ToString on the element and a Nothing element would fail. The saved space reads
                ' back as an empty string.
                If Form1.recent_files(i) = Nothing Then
                    Form1.recent_files(i) = " "
                End If
                swSettings.WriteLine(build_var_str("recent_files(" & i.ToString & ")"))
            Next

            swSettings.WriteLine(build_var_str("show_h_grid"))
            swSettings.WriteLine(build_var_str("show_v_grid"))
            ' The number of ch_hidden lines follows the current n_channels, so it varies with the
            ' channel count.
            For i = 0 To Form1.n_channels - 1
                swSettings.WriteLine(build_var_str("ch_hidden(" & i.ToString & ")"))
            Next
            swSettings.WriteLine(build_var_str("dec_show_in_hex"))
            swSettings.WriteLine(build_var_str("dec_show_ascii"))

            swSettings.WriteLine("[end section]")

            '   END OF GENERAL SECTION
            swSettings.WriteLine("[section scanalogic2_configuration]")
            swSettings.WriteLine(build_var_str("sl2_setting_trig_type_cbo"))
            swSettings.WriteLine(build_var_str("sl2_sampling_depth_cbo"))
            swSettings.WriteLine(build_var_str("sl2_sampling_rate_cbo"))
            swSettings.WriteLine(build_var_str("sl2_setting_trig_pos_trackbar"))
            swSettings.WriteLine(build_var_str("sl2_setting_add_trig_marker_cb"))
            swSettings.WriteLine(build_var_str("sl2_setting_trig_channel_cbo"))

            swSettings.WriteLine(build_var_str("sl2_after_trig_delay_config"))
            swSettings.WriteLine(build_var_str("sl2_data_dir_combo_index"))
            swSettings.WriteLine(build_var_str("sl2_close_sc2_config_after_click"))

            swSettings.WriteLine(build_var_str("sl2_sampling_depth_cbo"))
            swSettings.WriteLine(build_var_str("sl2_sampling_rate_cbo"))

            swSettings.WriteLine(build_var_str("sl2_activate_autorefresh"))
            swSettings.WriteLine(build_var_str("sl2_refresh_delay_index"))
            swSettings.WriteLine(build_var_str("sl2_center_t_pos"))

            swSettings.WriteLine("[end section]")

            swSettings.Close()
        End Using
    End Sub

    Public Sub read_decoders(ByRef objReader As IO.StreamReader)

    End Sub

    ''' <summary>
    ''' Keeps Form1.recent_files as a five-slot list, most recent first, and refreshes its menu.
    ''' Paths are trimmed, and files that don't exist are ignored. A path already listed moves to
    ''' slot 0 while the others keep their order: [A,B,C,D,E] with C added becomes [C,A,B,D,E].
    ''' Otherwise every entry shifts down one slot, slot 4 is dropped and the new path takes slot 0:
    ''' [A,B,C,D,E] with P becomes [P,A,B,C,D].
    ''' </summary>
    Public Sub add_recent_file(ByVal path As String)
        Dim nth As Integer
        Dim k, l As Integer
        path = Trim(path)
        If File.Exists(path) = False Then Exit Sub
        For nth = 0 To 4
            ' Stored entries are trimmed before comparing because empty slots may hold the
            ' single-space placeholder from save_settings.
            If Trim(Form1.recent_files(nth)) = path Then
                Dim temp_array(4) As String
                ' temp_array(0) holds the match. l starts at 1 and advances only for non-matching
                ' slots, so the four other entries fill slots 1 to 4 in their previous order.
                l = 1
                temp_array(0) = Form1.recent_files(nth)
                For k = 0 To 4
                    If k <> nth Then
                        temp_array(l) = Trim(Form1.recent_files(k))
                        l += 1
                    End If
                Next
                For k = 0 To 4
                    Form1.recent_files(k) = temp_array(k)
                Next
                Form1.update_recent_file_menu()
                Exit Sub
            End If
        Next

        'Need to shift things
        For l = 4 To 1 Step -1
            ' Copying from the bottom up (4 from 3, then 3 from 2, and so on) moves each entry
            ' before it can be overwritten.
            Form1.recent_files(l) = Form1.recent_files(l - 1)
        Next
        Form1.recent_files(0) = path
        Form1.update_recent_file_menu()
    End Sub

    ''' <summary>
    ''' Loads a workspace written by save_workspace. The file must be gzip data whose decompressed
    ''' text begins with "[". That text is written to a temporary copy and read line by line:
    ''' ordinary lines go to parse_line, and section headers switch to raw blocks read straight from
    ''' the reader. Afterwards the decoders, generator and display are rebuilt in a fixed order.
    ''' Finally the copy is deleted and the original path is added to the recent files. Either
    ''' validation failure ends at the error message at MSS.
    ''' </summary>
    Public Sub load_workspace(ByVal path As String)
        If File.Exists(path) = False Then Exit Sub
        ' loaded_file_path is set before any validation, so it changes even when the file then
        ' proves not to be a workspace.
        Form1.loaded_file_path = path
        Dim compLength As IO.MemoryStream = New IO.MemoryStream(IO.File.ReadAllBytes(path))
        Dim decompression As IO.Compression.GZipStream = New IO.Compression.GZipStream(compLength, IO.Compression.CompressionMode.Decompress)
        Dim byteHead(2) As Byte
        compLength.Position = 0
        Dim byteRes() As Byte

        byteHead(0) = compLength.ReadByte
        byteHead(1) = compLength.ReadByte
        byteHead(2) = compLength.ReadByte

        ' 1F 8B is the gzip signature and 08 the deflate method byte, which GZipStream writes in
        ' save_workspace. Any other file goes to MSS without being decompressed.
        If ((byteHead(0) = &H1F) And (byteHead(1) = &H8B) And (byteHead(2) = &H8)) Then
            ' Its a zip file, do nothing
        Else
            ' Its not a zip file
            form_wait.busy_end()
            decompression.Dispose()
            compLength.Dispose()
            GoTo MSS
        End If

        compLength.Position = 0   ' reset file pointer
        form_wait.busy_start(Nothing, "Loading previous workspace..." & vbCrLf & "Decompressing", 20)

        ' Decompresses the whole stream into memory, so byteRes holds the complete workspace text
        ' as bytes.
        Using decompressed As New IO.MemoryStream()
            decompression.CopyTo(decompressed)
            byteRes = decompressed.ToArray()
        End Using
        ' &H5B is "[", the first character of the header save_workspace writes. This branch has no
        ' Exit Sub, so a failed check falls through to the error message at MSS.
        If byteRes.Length = 0 OrElse byteRes(0) <> &H5B Then
            ' Compressed file Isnt one of ours
            form_wait.busy_end()
            decompression.Dispose()
            compLength.Dispose()

        Else
            decompression.Dispose()
            compLength.Dispose()
            Dim otmp, tmp As String
            otmp = path
            ' The decompressed text goes to a sibling file named after the original plus "gz", so
            ' "run.sst" becomes "run.sstgz". It is deleted after loading, and otmp keeps the
            ' original path for the recent list and the title.
            path &= "gz"
            File.WriteAllBytes(path, byteRes)  ' Create file from Byte() Structure

            ' Read the file and see if it is a valid workspace

            Dim sr As New System.IO.StreamReader(path)

            Dim line As String
            line = sr.ReadLine

            Dim i As Integer
            ' Generator signals are cleared and the comment box is reset to its default text
            ' before parsing. A workspace without those sections therefore doesn't keep the
            ' previous ones.
            clear_all_gen_signals()
            form_main.main_user_comments.Text = "~ User comments ~" & vbCrLf & "~~~~~~~~~~~~~~~~~" & vbCrLf & "User can type here any comments relative to the waveform." & vbCrLf & "Those comments are preserved and saved in the .SST (ScanaStudio Workspace) file along with the waveform, decoders, and all other configurations."
            While line IsNot Nothing AndAlso line <> "[EOF]" ' a file cut short ends at its last line
                ' Each section test needs the tag after position 1, that is, after "[section ".
                ' Headers with other tags, such as "[section gvars]", match none of the tests and
                ' change nothing.
                If Mid(line, 1, 1) <> "[" Then
                    parse_line(line)
                ElseIf InStr(line, "gl_matrix]") > 1 Then
                    ' The matrix values themselves follow this header as ordinary
                    ' bkup_gl_matrix(i) lines, which parse_line applies.
                    i = 0
                ElseIf InStr(line, "brute_samples]") > 1 Then
                    ' Reads n_channels times (n_samples_v2 / 8 + 1) lines. Both values were
                    ' already parsed from the gvars lines, which save_workspace writes before this
                    ' block, and the bound expression matches the one used when saving. For
                    ' example, 8 channels at 1,000,000 samples read 8 times 125,001 lines.
                    For k = 0 To Form1.n_channels - 1
                        For j As Integer = 0 To (Form1.n_samples_v2 / 8)
                            brute_samples(k, j) = Val(sr.ReadLine)
                        Next
                    Next
                    ' clear_all_decoders runs once the samples are in place. It runs before the
                    ' decoder_information section, which comes later in the file, fills the
                    ' decoder arrays again.
                    Form1.clear_all_decoders()
                ElseIf InStr(line, "main_user_comments]") > 1 Then
                    tmp = sr.ReadLine
                    ' The comments occupy one line; the "#newline#" markers written by
                    ' save_workspace become CRLF breaks again.
                    form_main.main_user_comments.Text = Replace(tmp, "#newline#", vbCrLf)
                ElseIf InStr(line, "data_builder_v2]") > 1 Then
                    ' The first line is the signal count, and ReDim without Preserve resizes the
                    ' array to exactly that many fresh entries. Each signal then supplies four
                    ' common lines and a type-specific block, in the order save_workspace writes
                    ' them.
                    ReDim gen_signals(Val(sr.ReadLine) - 1)
                    For i = 0 To gen_signals.Length - 1
                        ' type receives the saved code 0, 1 or 2. Those codes must equal the
                        ' gen_sig_type values of pwm, fm and serial for the Select below to read
                        ' the right block.
                        gen_signals(i).type = Val(sr.ReadLine)
                        gen_signals(i).type_str = sr.ReadLine
                        gen_signals(i).channel = Val(sr.ReadLine)
                        gen_signals(i).advanced_mode = sr.ReadLine
                        Select Case gen_signals(i).type
                            Case gen_sig_type.fm
                                gen_signals(i).fm.carrier_freq_max = str_to_dbl(sr.ReadLine)
                                gen_signals(i).fm.carrier_freq_min = str_to_dbl(sr.ReadLine)
                                gen_signals(i).fm.duty = str_to_dbl(sr.ReadLine)
                                gen_signals(i).fm.env_freq = str_to_dbl(sr.ReadLine)
                                gen_signals(i).fm.lag = Val(sr.ReadLine)
                                gen_signals(i).fm.wave_form_index = Val(sr.ReadLine)
                            Case gen_sig_type.pwm
                                gen_signals(i).pwm.carrier_freq = str_to_dbl(sr.ReadLine)
                                gen_signals(i).pwm.duty_max = str_to_dbl(sr.ReadLine)
                                gen_signals(i).pwm.duty_min = str_to_dbl(sr.ReadLine)
                                gen_signals(i).pwm.env_freq = str_to_dbl(sr.ReadLine)
                                gen_signals(i).pwm.lag = Val(sr.ReadLine)
                                gen_signals(i).pwm.wave_form_index = Val(sr.ReadLine)
                            Case gen_sig_type.serial
                                Dim tmp_serial_str As String
                                tmp_serial_str = sr.ReadLine
                                gen_signals(i).serial.data_script = Replace(tmp_serial_str, "#newline#", vbCrLf)
                        End Select
                    Next
                ElseIf InStr(line, "decoder_information]") > 1 Then
                    ' Eight id/n pairs are always present, empty slots included, because
                    ' save_workspace writes all eight.
                    For i = 0 To 7
                        active_decoders(i).id = sr.ReadLine
                        active_decoders(i).n = Val(sr.ReadLine)
                    Next

                    ' Settings follow only for slots up to the first empty id, and n indexes into
                    ' that protocol's own decoder array. Each case reads its fields in exactly the
                    ' order save_workspace writes them, so adding a field means changing both
                    ' routines together.
                    For i = 0 To 7
                        Select Case active_decoders(i).id
                            Case ""
                                Exit For
                            Case "uart"
                                uart_decoders(active_decoders(i).n).baud_txt = sr.ReadLine
                                uart_decoders(active_decoders(i).n).bits_per_trans_index = Val(sr.ReadLine)
                                uart_decoders(active_decoders(i).n).channel = Val(sr.ReadLine)
                                uart_decoders(active_decoders(i).n).inversed_logic = sr.ReadLine
                                uart_decoders(active_decoders(i).n).lsb = sr.ReadLine
                                uart_decoders(active_decoders(i).n).parity = sr.ReadLine
                                active_decoders(i).show = sr.ReadLine
                                uart_decoders(active_decoders(i).n).used = sr.ReadLine

                            Case "spi"
                                spi_decoders(active_decoders(i).n).bits_per_transfer_index = Val(sr.ReadLine)
                                spi_decoders(active_decoders(i).n).cs_ch = Val(sr.ReadLine)
                                spi_decoders(active_decoders(i).n).cs_high = sr.ReadLine
                                spi_decoders(active_decoders(i).n).lsb = sr.ReadLine
                                spi_decoders(active_decoders(i).n).miso_ch = Val(sr.ReadLine)
                                spi_decoders(active_decoders(i).n).mode_index = Val(sr.ReadLine)
                                spi_decoders(active_decoders(i).n).mosi_ch = Val(sr.ReadLine)
                                spi_decoders(active_decoders(i).n).sck_ch = Val(sr.ReadLine)
                                active_decoders(i).show = sr.ReadLine
                                spi_decoders(active_decoders(i).n).used = sr.ReadLine
                                spi_decoders(active_decoders(i).n).chk_miso = sr.ReadLine
                                spi_decoders(active_decoders(i).n).chk_mosi = sr.ReadLine
                            Case "i2c"
                                i2c_decoders(active_decoders(i).n).scl_ch = Val(sr.ReadLine)
                                i2c_decoders(active_decoders(i).n).sda_ch = Val(sr.ReadLine)
                                i2c_decoders(active_decoders(i).n).add_8 = sr.ReadLine
                                active_decoders(i).show = sr.ReadLine
                                i2c_decoders(active_decoders(i).n).used = sr.ReadLine

                            Case "onewire"
                                onewire_decoders(active_decoders(i).n).channel = Val(sr.ReadLine)
                                active_decoders(i).show = sr.ReadLine
                                onewire_decoders(active_decoders(i).n).used = sr.ReadLine
                            Case "maple"
                                maple_decoders(active_decoders(i).n).sdcka_ch = Val(sr.ReadLine)
                                maple_decoders(active_decoders(i).n).sdckb_ch = Val(sr.ReadLine)
                                maple_decoders(active_decoders(i).n).add_packet_info = sr.ReadLine
                                active_decoders(i).show = sr.ReadLine
                                maple_decoders(active_decoders(i).n).used = sr.ReadLine
                            Case "manchester"
                                manchester_decoders(active_decoders(i).n).channel = Val(sr.ReadLine)
                                manchester_decoders(active_decoders(i).n).biphase = sr.ReadLine
                                manchester_decoders(active_decoders(i).n).logic10 = sr.ReadLine
                                active_decoders(i).show = sr.ReadLine
                                manchester_decoders(active_decoders(i).n).used = sr.ReadLine
                            Case "lin"
                                lin_decoders(active_decoders(i).n).channel = Val(sr.ReadLine)
                                lin_decoders(active_decoders(i).n).v2 = sr.ReadLine
                                lin_decoders(active_decoders(i).n).used = sr.ReadLine
                                active_decoders(i).show = sr.ReadLine
                            Case "can"
                                can_decoders(active_decoders(i).n).channel = Val(sr.ReadLine)
                                can_decoders(active_decoders(i).n).baud_txt = sr.ReadLine
                                can_decoders(active_decoders(i).n).used = sr.ReadLine
                                active_decoders(i).show = sr.ReadLine
                                ' A CAN decoder also marks its channel in channels_used, so that
                                ' channel must be a valid index into the array.
                                active_decoders(i).channels_used(can_decoders(active_decoders(i).n).channel) = True
                        End Select
                    Next
                ElseIf InStr(line, "serial_generation_script]") > 1 Then
                    Dim tmp_serial_gen As String
                    tmp_serial_gen = sr.ReadLine
                    ' Restores the serial script text into the generator form, turning "#newline#"
                    ' back into CRLF.
                    form_sl2_gen.serial_data_text.Text = Replace(tmp_serial_gen, "#newline#", vbCrLf)

                End If
                ' Raw blocks read their own lines directly, so this read resumes with the first
                ' line after the last block consumed.
                line = sr.ReadLine

            End While
            sr.Close()

            ' gen_signal_fixed has been restored by parse_line from the file, so the generator
            ' form is switched to match it.
            If Form1.gen_signal_fixed = True Then
                form_sl2_gen.fix_signals()
            Else
                form_sl2_gen.unfix_signals()
            End If

            With form_dec_main.DataGridView1
                .Rows.Clear()
                ' The highlight grid is rebuilt from highlight_bytes as decimal, hex and character
                ' columns. For example, 65 gives "65", "0x41" and "A".
                If Form1.n_highligh_bytes > 0 Then
                    For i = 0 To Form1.n_highligh_bytes - 1
                        .Rows.Add()
                        .Item(0, i).Value = Form1.highlight_bytes(i).ToString
                        .Item(1, i).Value = "0x" & Form1.highlight_bytes(i).ToString("X")
                        .Item(2, i).Value = Chr(Form1.highlight_bytes(i))
                    Next
                End If
            End With
            ' The file stores the period under sample_period_ms_to_be_saved; it is copied into the
            ' live field here.
            Form1.sample_period_ms = Form1.sample_period_ms_to_be_saved
            ' Progress updates at 50, 70, 80, 90 and 100 percent bracket the rebuild calls.
            ' IntToBin2 runs only after brute_samples has been filled from the file, and
            ' refresh_decoders runs only after sampling_done is set.
            form_wait.busy_start(Nothing, "Loading previous workspace..." & vbCrLf & "Parsing logic signals", 50)
            Form1.IntToBin2()
            form_wait.busy_start(Nothing, "Loading previous workspace..." & vbCrLf & "Refreshing decoder", 70)
            sampling_done = True
            Form1.refresh_decoders()
            form_sl2_gen.rebuild_gen_list(True)


            Form1.reorganise_active_enc_list()
            form_wait.busy_start(Nothing, "Loading previous workspace..." & vbCrLf & "Refreshing decoder", 80)
            Form1.disable_compare_wavefrom()

            ' reinit_gl precedes gl_restore_matrix, which is called only after the bkup_gl_matrix
            ' values have been parsed from the file.
            Form1.reinit_gl()
            Form1.gl_restore_matrix()

            form_wait.busy_start(Nothing, "Rendering..." & vbCrLf, 90)

            Form1.build_waveform_gl_lists()
            form_wait.busy_start(Nothing, "Done" & vbCrLf, 100)
            Form1.fft_set_all_channels_need_rebuild()
            Form1.ts_fft.Checked = False
            redraw_frontbuffer = True
            form_wait.busy_end()
            Form1.new_work_space = False
            ' Removes the decompressed copy; the original compressed file is left as it was.
            File.Delete(path)
            add_recent_file(otmp)
            ' Paths longer than 50 characters keep their last 46 characters after "...". A
            ' 60-character path takes Mid from position 15, which covers characters 15 to 60.
            If Len(otmp) > 50 Then
                Form1.loaded_file_name = "..." & Mid(otmp, Len(otmp) - 45, 46)
            Else
                Form1.loaded_file_name = otmp
            End If
            Form1.update_title()
            ' The comment indicator is enabled only when the loaded comments differ from the
            ' default text set before parsing.
            If form_main.main_user_comments.Text <> "~ User comments ~" & vbCrLf & "~~~~~~~~~~~~~~~~~" & vbCrLf & "User can type here any comments relative to the waveform." & vbCrLf & "Those comments are preserved and saved in the .SST (ScanaStudio Workspace) file along with the waveform, decoders, and all other configurations." Then Form1.user_comment_blink_timer.Enabled = True
            If form_main.main_tabs.SelectedIndex <> 0 Then form_main.main_tabs.SelectedIndex = 0
            ' Positions the view so the saved middle sample is centred. With last_view_mid_sample
            ' at 10000 and 2000 samples per screen, the view starts at 9000.
            Form1.gls_start_sample(Form1.last_view_mid_sample - CInt(Form1.samples_per_screen() / 2))
            ' Exit Sub skips the MSS error message that the failure paths reach.
            Exit Sub
        End If
' Reached when the gzip signature is missing or the decompressed data doesn't start with "[".
MSS:
        MsgBox("Error while opening file", , "ScanaStudio")
    End Sub

    ''' <summary>
    ''' Loads the samples of another saved workspace into Form1.sample_compare for comparison. It
    ''' uses the same gzip check, "[" check and temporary copy as load_workspace. Only two things
    ''' come from the text part: the sample depth, stored as n_samples_cmp, and whether the
    ''' sampling-rate line matches the current setting. The compare controls are disabled on entry
    ''' and re-enabled only after a successful load.
    ''' </summary>
    Public Sub load_comr_data(ByVal path As String)
        If File.Exists(path) = False Then Exit Sub
        ' Every failure path leaves the compare controls disabled, because they are switched on
        ' again only at the end of a successful load.
        Form1.ts_skew_compare.Enabled = False
        Form1.ts_show_compare.Enabled = False
        Form1.ts_show_compare.Checked = False

        Dim compLength As IO.MemoryStream = New IO.MemoryStream(IO.File.ReadAllBytes(path))
        Dim decompression As IO.Compression.GZipStream = New IO.Compression.GZipStream(compLength, IO.Compression.CompressionMode.Decompress)
        Dim byteHead(2) As Byte
        compLength.Position = 0
        Dim byteRes() As Byte

        byteHead(0) = compLength.ReadByte
        byteHead(1) = compLength.ReadByte
        byteHead(2) = compLength.ReadByte

        If ((byteHead(0) = &H1F) And (byteHead(1) = &H8B) And (byteHead(2) = &H8)) Then
            ' Its a zip file, do nothing
        Else
            ' Its not a zip file
            form_wait.busy_end()
            decompression.Dispose()
            compLength.Dispose()
            GoTo MSS
        End If

        compLength.Position = 0   ' reset file pointer
        form_wait.busy_start(Nothing, "Loading Compare data..." & vbCrLf & "Decompressing", 20)

        Using decompressed As New IO.MemoryStream()
            decompression.CopyTo(decompressed)
            byteRes = decompressed.ToArray()
        End Using

        If byteRes.Length = 0 OrElse byteRes(0) <> &H5B Then
            ' Compressed file Isnt one of ours
            form_wait.busy_end()
            decompression.Dispose()
            compLength.Dispose()

        Else
            decompression.Dispose()
            compLength.Dispose()
            Dim tmp As String
            tmp = path
            path &= "gz"
            File.WriteAllBytes(path, byteRes)  ' Create file from Byte() Structure
            Dim sr As New System.IO.StreamReader(path)
            Dim line As String
            line = sr.ReadLine
            Dim bIsSampRate As Boolean
            bIsSampRate = False
            While line IsNot Nothing AndAlso line <> "[EOF]" ' a file cut short ends at its last line
                If Mid(line, 1, 1) <> "[" Then
                    ' The name is rewritten to n_samples_cmp before parse_line, so the file's
                    ' depth lands in the compare field and the live n_samples_v2 stays unchanged.
                    ' The surrounding spaces make the test match only the whole name token.
                    If InStr(line, " n_samples_v2 ") > 0 Then ' the depth line, whatever depth the file holds
                        line = Replace(line, "n_samples_v2", "n_samples_cmp")
                        parse_line(line)
                    ElseIf InStr(line, build_var_str("sl2_sampling_rate_cbo")) > 0 Then
                        bIsSampRate = True
                    End If
                ElseIf InStr(line, "brute_samples]") > 1 Then
                    ' When no matching rate line came before the sample block, loading stops. The
                    ' Sub exits after its own message and never reaches the generic error at MSS.
                    If bIsSampRate = False Then
                        form_wait.busy_end()
                        MsgBox("File has different sampling rate than actual data" & vbCrLf & "The compare file must have the same sampling rate", , "ScanaStudio")
                        sr.Close()
                        File.Delete(path) ' the decompressed copy
                        Exit Sub
                    End If

                    ' Slots 0 to 200000 of every channel are zeroed first, so a shorter file
                    ' leaves no samples from an earlier comparison. This requires sample_compare
                    ' to have at least 200001 columns.
                    For i = 0 To Form1.n_channels - 1
                        For j = 0 To 200000
                            Form1.sample_compare(i, j) = 0
                        Next
                    Next
                    For k = 0 To Form1.n_channels - 1
                        ' The block size follows n_samples_cmp from the file. The channel count,
                        ' however, is the current Form1.n_channels, because the file's n_channels
                        ' line isn't applied here.
                        For j As Integer = 0 To (Form1.n_samples_cmp / 8)
                            Form1.sample_compare(k, j) = Val(sr.ReadLine)
                        Next
                    Next
                End If
                line = sr.ReadLine
            End While
            sr.Close()
            Form1.comp_offset = 0.0
            Form1.compare_skew = 0 ' a new compared file starts unshifted
            Form1.compare_skew_start = 0

            form_wait.busy_start(Nothing, "Loading Compare data..." & vbCrLf & "Parsing logic signals", 50)
            ' IntToBin_Compare2 runs after sample_compare is filled. The compare toolbar and menu
            ' entries are then enabled and checked.
            Form1.IntToBin_Compare2()
            form_wait.busy_start(Nothing, "Done" & vbCrLf, 100)
            form_wait.busy_end()
            File.Delete(path)
            Form1.ts_skew_compare.Enabled = True
            Form1.ts_show_compare.Enabled = True
            Form1.ts_show_compare.Checked = True
            Form1.ShowComparedWavefromToolStripMenuItem.Enabled = True
            Form1.ShowComparedWavefromToolStripMenuItem.Checked = True

            redraw_frontbuffer = True
            Exit Sub
        End If
MSS:
        MsgBox("Error while opening file", , "ScanaStudio")
    End Sub

    ''' <summary>
    ''' Writes the workspace as text, then replaces the file with a gzip-compressed copy of itself,
    ''' which both loaders expect. Section order matters. n_samples_v2 and n_channels come before
    ''' brute_samples because the loader sizes that block from them. The sampling-rate line also
    ''' comes before it because load_comr_data checks it there. Raw blocks must be read back with
    ''' exactly these line counts and this order.
    ''' </summary>
    Public Sub save_workspace(ByVal path As String)
        Using swWorkspace As New StreamWriter(path, False)
            ' This header makes "[" the first byte of the text, which load_workspace checks after
            ' decompression.
            swWorkspace.WriteLine("[file ScanaStudio workspace]")
            'NEW IN 2.7: Saving  global variables
            swWorkspace.WriteLine("[section gvars]")
            swWorkspace.WriteLine(build_var_str("sample_period_ms_to_be_saved"))
            swWorkspace.WriteLine(build_var_str("n_samples_v2"))
            swWorkspace.WriteLine(build_var_str("marker_count"))
            ' Lines are written only for the marker_count markers in use. markers_lables elements
            ' that are Nothing are skipped, since build_var_str would fail on them; such labels
            ' simply keep their current value when loaded.
            If Form1.marker_count <> 0 Then
                For i = 0 To Form1.marker_count - 1
                    swWorkspace.WriteLine(build_var_str("markers(" & i.ToString & ")"))
                    swWorkspace.WriteLine(build_var_str("markers_names(" & i.ToString & ")"))
                    If Form1.markers_lables(i) <> Nothing Then swWorkspace.WriteLine(build_var_str("markers_lables(" & i.ToString & ")"))

                Next
            End If
            swWorkspace.WriteLine(build_var_str("dt_count"))
            If Form1.dt_count <> 0 Then
                For i = 0 To Form1.dt_count - 1
                    swWorkspace.WriteLine()
                    swWorkspace.WriteLine(build_var_str("dt1(" & i.ToString & ")"))
                    swWorkspace.WriteLine(build_var_str("dt2(" & i.ToString & ")"))
                    swWorkspace.WriteLine(build_var_str("dt_level(" & i.ToString & ")"))
                Next
            End If
            swWorkspace.WriteLine(build_var_str("n_channels"))
            ' A second gvars header has no effect on loading, because the loaders act only on the
            ' specific section tags they test for.
            swWorkspace.WriteLine("[section gvars]")

            swWorkspace.WriteLine(build_var_str("setting_legend(0)"))
            swWorkspace.WriteLine(build_var_str("setting_legend(1)"))
            swWorkspace.WriteLine(build_var_str("setting_legend(2)"))
            swWorkspace.WriteLine(build_var_str("setting_legend(3)"))

            swWorkspace.WriteLine(build_var_str("real_after_trigger_delay_ms"))
            ' start_sample is copied into start_sample_rw because build_var_str reads values only
            ' by field name, and the file stores the position under that name.
            Form1.start_sample_rw = Form1.start_sample
            swWorkspace.WriteLine(build_var_str("start_sample_rw"))

            swWorkspace.WriteLine(build_var_str("dec_show_in_hex"))
            swWorkspace.WriteLine(build_var_str("dec_show_ascii"))
            swWorkspace.WriteLine("[section scanalogic2_configuration]")

            swWorkspace.WriteLine(build_var_str("sl2_setting_trig_type_cbo"))
            swWorkspace.WriteLine(build_var_str("sl2_sampling_depth_cbo"))
            swWorkspace.WriteLine(build_var_str("sl2_sampling_rate_cbo"))
            swWorkspace.WriteLine(build_var_str("sl2_setting_trig_pos_trackbar"))
            swWorkspace.WriteLine(build_var_str("sl2_setting_add_trig_marker_cb"))
            swWorkspace.WriteLine(build_var_str("sl2_setting_trig_channel_cbo"))

            swWorkspace.WriteLine(build_var_str("sl2_after_trig_delay_config"))
            swWorkspace.WriteLine(build_var_str("sl2_data_dir_combo_index"))
            swWorkspace.WriteLine(build_var_str("sl2_close_sc2_config_after_click"))

            swWorkspace.WriteLine(build_var_str("sl2_sampling_depth_cbo"))
            swWorkspace.WriteLine(build_var_str("sl2_sampling_rate_cbo"))

            swWorkspace.WriteLine(build_var_str("sl2_activate_autorefresh"))
            swWorkspace.WriteLine(build_var_str("sl2_refresh_delay_index"))
            swWorkspace.WriteLine(build_var_str("sl2_center_t_pos"))
            swWorkspace.WriteLine(build_var_str("gen_signal_fixed"))

            For i = 0 To Form1.n_channels - 1
                swWorkspace.WriteLine(build_var_str("ch_hidden(" & i.ToString & ")"))
            Next
            ' Writes n_channels blocks of n_samples_v2 / 8 + 1 values each, one per line, using
            ' the same bound the loaders use to read them.
            swWorkspace.WriteLine("[section brute_samples]")
            For i = 0 To Form1.n_channels - 1
                For j As Integer = 0 To (Form1.n_samples_v2 / 8)
                    swWorkspace.WriteLine(brute_samples(i, j).ToString)
                Next
            Next

            ' The highlight bytes follow the sample block as ordinary lines. load_workspace
            ' applies them through parse_line and rebuilds its grid from them after reading.
            swWorkspace.WriteLine(build_var_str("n_highligh_bytes"))
            For i = 0 To Form1.n_highligh_bytes - 1
                swWorkspace.WriteLine(build_var_str("highlight_bytes(" & i.ToString & ")"))
            Next

            swWorkspace.WriteLine("[section decoder_information]")
            ' All eight ids and indices are written, empty ones included, because load_workspace
            ' always reads eight pairs.
            For i = 0 To 7
                swWorkspace.WriteLine(active_decoders(i).id)
                swWorkspace.WriteLine(active_decoders(i).n.ToString)
            Next
            ' Settings are written for slots up to the first empty id. The field order in each
            ' case must match the corresponding Select in load_workspace.
            For i = 0 To 7
                Select Case active_decoders(i).id
                    Case ""
                        Exit For
                    Case "uart"
                        swWorkspace.WriteLine(uart_decoders(active_decoders(i).n).baud_txt)
                        swWorkspace.WriteLine(uart_decoders(active_decoders(i).n).bits_per_trans_index.ToString)
                        swWorkspace.WriteLine(uart_decoders(active_decoders(i).n).channel.ToString)
                        swWorkspace.WriteLine(uart_decoders(active_decoders(i).n).inversed_logic.ToString)
                        swWorkspace.WriteLine(uart_decoders(active_decoders(i).n).lsb.ToString)
                        swWorkspace.WriteLine(uart_decoders(active_decoders(i).n).parity.ToString)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                        swWorkspace.WriteLine(uart_decoders(active_decoders(i).n).used.ToString)
                    Case "spi"

                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).bits_per_transfer_index.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).cs_ch.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).cs_high.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).lsb.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).miso_ch.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).mode_index.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).mosi_ch.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).sck_ch.ToString)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).used.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).chk_miso.ToString)
                        swWorkspace.WriteLine(spi_decoders(active_decoders(i).n).chk_mosi.ToString)
                    Case "i2c"
                        swWorkspace.WriteLine(i2c_decoders(active_decoders(i).n).scl_ch)
                        swWorkspace.WriteLine(i2c_decoders(active_decoders(i).n).sda_ch)
                        swWorkspace.WriteLine(i2c_decoders(active_decoders(i).n).add_8)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                        swWorkspace.WriteLine(i2c_decoders(active_decoders(i).n).used)

                    Case "maple"
                        swWorkspace.WriteLine(maple_decoders(active_decoders(i).n).sdcka_ch)
                        swWorkspace.WriteLine(maple_decoders(active_decoders(i).n).sdckb_ch)
                        swWorkspace.WriteLine(maple_decoders(active_decoders(i).n).add_packet_info)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                        swWorkspace.WriteLine(maple_decoders(active_decoders(i).n).used)
                    Case "onewire"
                        swWorkspace.WriteLine(onewire_decoders(active_decoders(i).n).channel)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                        swWorkspace.WriteLine(onewire_decoders(active_decoders(i).n).used)
                    Case "manchester"
                        swWorkspace.WriteLine(manchester_decoders(active_decoders(i).n).channel)
                        swWorkspace.WriteLine(manchester_decoders(active_decoders(i).n).biphase)
                        swWorkspace.WriteLine(manchester_decoders(active_decoders(i).n).logic10)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                        swWorkspace.WriteLine(manchester_decoders(active_decoders(i).n).used)
                    Case "lin"
                        swWorkspace.WriteLine(lin_decoders(active_decoders(i).n).channel)
                        swWorkspace.WriteLine(lin_decoders(active_decoders(i).n).v2)
                        swWorkspace.WriteLine(lin_decoders(active_decoders(i).n).used)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                    Case "can"
                        swWorkspace.WriteLine(can_decoders(active_decoders(i).n).channel)
                        swWorkspace.WriteLine(can_decoders(active_decoders(i).n).baud_txt)
                        swWorkspace.WriteLine(can_decoders(active_decoders(i).n).used)
                        swWorkspace.WriteLine(active_decoders(i).show.ToString)
                End Select
            Next
            ' The generator section is written only when the first signal has a non-empty
            ' type_str. gen_signals must hold at least one element here.
            If gen_signals(0).type_str <> "" Then
                swWorkspace.WriteLine("[section data_builder_v2]")
                swWorkspace.WriteLine(gen_signals.Length)
                Dim tmp_serial_gen As String
                For i = 0 To gen_signals.Length - 1
                    ' Types are written as the codes 0, 1 and 2, which load_workspace assigns
                    ' straight back to type.
                    Select Case gen_signals(i).type
                        Case gen_sig_type.pwm
                            swWorkspace.WriteLine("0")
                        Case gen_sig_type.fm
                            swWorkspace.WriteLine("1")
                        Case gen_sig_type.serial
                            swWorkspace.WriteLine("2")
                    End Select
                    swWorkspace.WriteLine(gen_signals(i).type_str)
                    swWorkspace.WriteLine(gen_signals(i).channel.ToString)
                    swWorkspace.WriteLine(gen_signals(i).advanced_mode.ToString)
                    Select Case gen_signals(i).type
                        Case gen_sig_type.fm
                            swWorkspace.WriteLine(gen_signals(i).fm.carrier_freq_max.ToString)
                            swWorkspace.WriteLine(gen_signals(i).fm.carrier_freq_min.ToString)
                            swWorkspace.WriteLine(gen_signals(i).fm.duty.ToString)
                            swWorkspace.WriteLine(gen_signals(i).fm.env_freq.ToString)
                            swWorkspace.WriteLine(gen_signals(i).fm.lag.ToString)
                            swWorkspace.WriteLine(gen_signals(i).fm.wave_form_index.ToString)
                        Case gen_sig_type.pwm
                            swWorkspace.WriteLine(gen_signals(i).pwm.carrier_freq.ToString)
                            swWorkspace.WriteLine(gen_signals(i).pwm.duty_max.ToString)
                            swWorkspace.WriteLine(gen_signals(i).pwm.duty_min.ToString)
                            swWorkspace.WriteLine(gen_signals(i).pwm.env_freq.ToString)
                            swWorkspace.WriteLine(gen_signals(i).pwm.lag.ToString)
                            swWorkspace.WriteLine(gen_signals(i).pwm.wave_form_index.ToString)
                        Case gen_sig_type.serial

                            ' CRLF is first reduced to LF, then each LF becomes "#newline#".
                            ' Either line-ending style thus gives one marker per break, and the
                            ' script stays on the single line the loader reads.
                            tmp_serial_gen = Replace(Replace(gen_signals(i).serial.data_script, vbCrLf, vbLf), vbLf, "#newline#")
                            swWorkspace.WriteLine(tmp_serial_gen)

                    End Select
                Next
            End If

            ' The comment text is saved as a single line using the same newline encoding as the
            ' serial script.
            swWorkspace.WriteLine("[section main_user_comments]")
            Dim tmp2 As String
            tmp2 = Replace(Replace(form_main.main_user_comments.Text, vbCrLf, vbLf), vbLf, "#newline#") ' Enter types a bare LF under Mono
            swWorkspace.WriteLine(tmp2)

            swWorkspace.WriteLine("[section chart_position]")
            ' parse_line restores last_view_mid_sample, and load_workspace uses it to centre the
            ' view.
            swWorkspace.WriteLine(build_var_str("last_view_mid_sample"))

            swWorkspace.WriteLine("[section gl_matrix]")
            ' gl_bkup_matrix is called first to fill bkup_gl_matrix; its elements are then written
            ' one per line.
            Form1.gl_bkup_matrix()
            For i = 0 To Form1.bkup_gl_matrix.Length - 1
                swWorkspace.WriteLine(build_var_str("bkup_gl_matrix(" & i.ToString & ")"))
            Next

            swWorkspace.WriteLine("[EOF]")
            swWorkspace.Close()
        End Using
        ' The text just written is read back as raw bytes through the reader's underlying stream,
        ' with no text decoding. The compressed copy therefore holds exactly the bytes that were
        ' written.
        Dim srReader As New IO.StreamReader(path)
        Dim strmInput As Stream = srReader.BaseStream
        Dim ByteInput(strmInput.Length - 1) As Byte
        strmInput.Read(ByteInput, 0, ByteInput.Length)
        strmInput.Close()
        ' File.Create truncates the text file, and the gzip output replaces it under the same
        ' path, starting with the 1F 8B 08 header the loaders check. Closing the GZipStream also
        ' closes tmpStrm, since leaveOpen isn't set.
        Dim tmpStrm As FileStream = File.Create(path)
        Dim strmGZipStream As New Compression.GZipStream(tmpStrm, Compression.CompressionMode.Compress)
        strmGZipStream.Write(ByteInput, 0, ByteInput.Length)
        strmGZipStream.Close()
        ' The path is added to the recent files only after compression, when the file exists, as
        ' add_recent_file requires.
        add_recent_file(path)
    End Sub

End Module
