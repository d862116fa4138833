' Handles editing, export and display chores for the capture held in Plot, a per-channel array of
' samples indexed by channel and sample number. Copy and paste move samples between Plot and the
' block_clipboard and plot_clipboard buffers. After any change to Plot, each edit repacks the
' affected channels into Brute_Samples, eight samples per byte. The CSV and AVR source exports,
' and the block copy, all work on the inclusive range between the two markers picked by
' hl_delta_t, with the lower marker first. Edits, colour changes and display options end by
' raising drawing_changed and redraw_frontbuffer, and edits also raise changes_occured.
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region
#Region "Global Variables Scopies"
#End Region
    ''' <summary>
    ''' Overwrites samples 0 to 800000 of the channel under the mouse with plot_clipboard, then
    ''' rebuilds Brute_Samples for all four channels, not only the pasted one.
    ''' </summary>
    Private Sub PasteEntireChannelFromClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteEntireChannelFromClipboardToolStripMenuItem.Click
        Dim tmp As Integer
        Dim temp_val As Integer
        Dim temp As Integer
        For tmp = 0 To 800000
            Plot(mouse_cur_channel, tmp) = plot_clipboard(tmp)
        Next tmp


        ' Packs each group of eight samples into one value, with the first sample as the most
        ' significant bit. For example, samples 1,0,1,1,0,0,0,0 give 128+32+16 = 176. The pack
        ' only makes sense while every Plot entry is 0 or 1.
        For i_ch = 0 To 3
            ' The upper bound is inclusive, so the last group starts at sample (n_samples_v2 / 8)
            ' * 8 and reads the seven samples after it.
            For i_sample = 0 To n_samples_v2 / 8
                temp_val = 0
                For i_byte = 0 To 7
                    temp = Plot(i_ch, i_sample * 8 + i_byte)
                    ' 2 ^ n is a Double, and the running sum is converted back to Integer on each
                    ' assignment. The total stays within 0 to 255 for 0/1 samples.
                    temp_val = temp_val + (temp * (2 ^ (7 - i_byte)))
                Next i_byte
                Brute_Samples(i_ch, i_sample) = temp_val
            Next i_sample
        Next i_ch

        ' Set only after both Plot and Brute_Samples hold the pasted data.
        drawing_changed = True
        changes_occured = True
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Copies one channel's samples between the two markers into block_clipboard, starting at index
    ''' 0. The channel is dt_level(hl_delta_t).
    ''' </summary>
    Private Sub CopyBockToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyBockToClipboardToolStripMenuItem.Click
        Dim temp As Integer
        Dim temp_val As Integer

        Dim marker_lower As Integer
        Dim marker_higher As Integer
        ' Orders the two marker positions. Equal markers take the Else branch, which gives a
        ' one-sample block.
        If (markers(dt1(hl_delta_t)) < markers(dt2(hl_delta_t))) Then
            marker_lower = markers(dt1(hl_delta_t))
            marker_higher = markers(dt2(hl_delta_t))
        Else
            marker_higher = markers(dt1(hl_delta_t))
            marker_lower = markers(dt2(hl_delta_t))

        End If

        Dim block_size As Integer = 0
        ' Both ends are inclusive. Markers at 100 and 40 copy samples 40 to 100, so
        ' block_clipboard_size becomes 61.
        For i_sample = marker_lower To marker_higher
            block_clipboard(block_size) = Plot(dt_level(hl_delta_t), i_sample)
            block_size = block_size + 1
        Next i_sample
        block_clipboard_size = block_size

        ' Repacks the copied channel into Brute_Samples with the same bit order as the
        ' full-channel paste, even though Plot itself is unchanged here.
        For i_sample = 0 To n_samples_v2 / 8
            temp_val = 0
            For i_byte = 0 To 7
                temp = Plot(dt_level(hl_delta_t), i_sample * 8 + i_byte)
                temp_val = temp_val + (temp * (2 ^ (7 - i_byte)))
            Next i_byte
            Brute_Samples(dt_level(hl_delta_t), i_sample) = temp_val
        Next i_sample

        drawing_changed = True
        changes_occured = True
        redraw_frontbuffer = True

        ' Enabling both paste items here ties pasting to a block having been copied at least once.
        PasteBlockFromClipboardToolStripMenuItem.Enabled = True
        PasteDataBlockFromClipboardToolStripMenuItem.Enabled = True
        Log("Hint: Data block copied to clipboard", False)
    End Sub

    ''' <summary>
    ''' Only arms the block paste: block_paste_step becomes 1 and the placement is left to the
    ''' user's next left-click. All four channels are snapshotted first, so the data as it stood
    ''' before the paste is kept in block_clipboard_bkup.
    ''' </summary>
    Private Sub PasteBlockFromClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteBlockFromClipboardToolStripMenuItem.Click
        Log("Hint: Move your mouse to the place where you want to paste the data block, then left-click to confirm.", False)
        block_paste_step = 1
        For tmp_compteur = 0 To 3
            For tmp_compteur_ts = 0 To 800000
                block_clipboard_bkup(tmp_compteur, tmp_compteur_ts) = Plot(tmp_compteur, tmp_compteur_ts)
            Next tmp_compteur_ts
        Next tmp_compteur

    End Sub

    ''' <summary>
    ''' Second menu entry for the same block paste.
    ''' </summary>
    Private Sub PasteDataBlockFromClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteDataBlockFromClipboardToolStripMenuItem.Click
        PasteBlockFromClipboardToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Rejects every key, then re-allows the digits 0-9 (codes 48 to 57) and Backspace (8). A minus
    ''' sign, a decimal point and control keys other than Backspace are all blocked.
    ''' </summary>
    Private Sub after_trigger_delay_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Then e.Handled = False '0 - 9
        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 
    End Sub
    Private Sub after_trigger_delay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clamps the trigger delay to 65000. Val reads the leading number, so "70000" becomes
        ' "65000". The reassignment fires TextChanged again, but 65000 is not above the limit, so
        ' it stops there. It reads the text box on form_scanalogic2, not the sender.
        If Val(form_scanalogic2.after_trigger_delay.Text) > 65000 Then form_scanalogic2.after_trigger_delay.Text = 65000.ToString
    End Sub

    ''' <summary>
    ''' Same digits-plus-Backspace filter as after_trigger_delay_KeyPress.
    ''' </summary>
    Private Sub text_baud_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
        If Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Then e.Handled = False '0 - 9
        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 

    End Sub

    Private Sub text_baud_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Blocks any character outside codes 46 to 57, that is '.', '/' and the digits. Backspace is
    ''' then let through again.
    ''' </summary>
    Private Sub carrier_freq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then e.Handled = True

        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 

    End Sub

    ''' <summary>
    ''' Same filter as carrier_freq_KeyPress.
    ''' </summary>
    Private Sub env_freq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then e.Handled = True

        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 

    End Sub

    Private Sub env_freq_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same filter as carrier_freq_KeyPress.
    ''' </summary>
    Private Sub fm_elvelope_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then e.Handled = True

        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 
    End Sub

    Private Sub fm_elvelope_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Same filter as carrier_freq_KeyPress.
    ''' </summary>
    Private Sub fm_carrier_duty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then e.Handled = True

        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 
    End Sub

    Private Sub fm_carrier_duty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same filter as carrier_freq_KeyPress.
    ''' </summary>
    Private Sub fm_carrier_min_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then e.Handled = True

        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 
    End Sub

    Private Sub fm_carrier_min_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same filter as carrier_freq_KeyPress.
    ''' </summary>
    Private Sub fm_carrier_max_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then e.Handled = True

        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 
    End Sub

    Private Sub fm_carrier_max_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Same filter as carrier_freq_KeyPress.
    ''' </summary>
    Private Sub fm_lag_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) < 46 Or Asc(e.KeyChar) > 57 Then e.Handled = True

        If Asc(e.KeyChar) = 8 Then e.Handled = False ' BACKSPACE 
    End Sub

    Private Sub fm_lag_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub
    'EXPORT CSV
    Public Sub csv_export(ByVal start_sample As Integer, ByVal end_sample As Integer)

        'Safety check
        On Error GoTo error_handling
        ' On Error sends any later runtime error to error_handling. This jump skips the handler on
        ' the normal path, so the message only shows after a failure, such as the file being
        ' locked.
        GoTo after_error_handling
error_handling:
        MsgBox("Error while writing to file" & vbCrLf & "Please make sure the file is not already open in another application.", , "SCANALOGIC 2")
        Exit Sub 'do not pursuit further
after_error_handling:
        ' A range whose ends differ by less than 2 is refused. For example, 0 to 1 is refused,
        ' while 0 to 2 writes three rows.
        If end_sample - start_sample < 2 Then
            MsgBox("Cannot export: no data found." & vbCrLf & "Please capture some data first.", , "SCANALOGIC 2")
            Exit Sub
        End If

        Dim i_sample As Integer
        Dim file_export_csv As String
        SaveFileDialog1.Filter = "Comma-separated values (*.csv)|*.csv|All Files (*.*)|*.*"
        SaveFileDialog1.FilterIndex = 1
        ' The file name is cleared before the dialog opens, so a cancelled dialog leaves it empty
        ' and the export stops. The dialog result itself is not checked.
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.ShowDialog()
        file_export_csv = SaveFileDialog1.FileName
        If file_export_csv = "" Then Exit Sub 'do not save file

        ' False makes the writer overwrite any existing file instead of appending.
        Using outputFile As New System.IO.StreamWriter(file_export_csv, False)
            ' Header row: a time column followed by the four channel legends, each wrapped in
            ' double quotes.
            outputFile.WriteLine("""T [ms]""," & """" & setting_legend(0) & """,""" & setting_legend(1) & """,""" & setting_legend(2) & """,""" & setting_legend(3) & """")

            For i_sample = start_sample To end_sample
                ' Time is counted from sample 0, not from start_sample. With a period of 0.001 ms,
                ' sample 2500 is written as 2.5. ToString uses the current culture, so the decimal
                ' separator may be a comma, and quoting keeps that value a single field.
                outputFile.WriteLine("""" & ((i_sample) * sample_period_ms_to_be_saved).ToString & """,""" & Plot(0, i_sample).ToString & """,""" _
                & Plot(1, i_sample).ToString & """,""" & Plot(2, i_sample).ToString & """,""" & Plot(3, i_sample).ToString & """")
            Next i_sample
            outputFile.Close()
        End Using
        ' The count includes both ends: exporting 40 to 100 reports 61 samples.
        MsgBox(((end_sample - start_sample + 1).ToString) & " samples exported successfully", , "SCANALOGIC 2")
    End Sub
    ''' <summary>
    ''' Writes firmware that replays one channel's levels between two samples. type 0 gives AVR GCC
    ''' C and type 1 gives Bascom. Any other type keeps the previous dialog filter and creates an
    ''' empty file.
    ''' </summary>
    Public Sub source_export(ByVal start_sample As Integer, ByVal end_sample As Integer, ByVal type As Integer, ByVal ch As Integer)
        'Safety check
        On Error GoTo error_handling
        GoTo after_error_handling
error_handling:
        MsgBox("Error while writing to file" & vbCrLf & "Please make sure the file is not already open in another application.", , "SCANALOGIC 2")
        Exit Sub 'do not pursuit further
after_error_handling:
        ' Same minimum-range rule as csv_export.
        If end_sample - start_sample < 2 Then
            MsgBox("Cannot export: no data found." & vbCrLf & "Please capture some data first.", , "SCANALOGIC 2")
            Exit Sub
        End If

        Dim file_export_csv As String
        Dim cur_state As Integer
        Dim new_state As Integer
        Dim delta_t As Double
        Dim delta_t_ms As Integer
        Dim output_text As String
        Dim delta_t_ms_full As Integer
        Select Case type
            Case 0
                SaveFileDialog1.Filter = "C file (*.c)|*.c|All Files (*.*)|*.*"
            Case 1
                SaveFileDialog1.Filter = "Basic file (*.bas)|*.bas|All Files (*.*)|*.*"
            Case Else
        End Select
        'Save dialog
        SaveFileDialog1.FilterIndex = 1
        ' Cleared so that cancelling the dialog yields an empty name and exits before any file is
        ' created.
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.ShowDialog()
        file_export_csv = SaveFileDialog1.FileName
        If file_export_csv = "" Then Exit Sub

        Using outputFile As New System.IO.StreamWriter(file_export_csv, False)
            Select Case type
                Case 0 'gcc avr
                    outputFile.WriteLine("// Scanalogic-2 Generated AVR GCC source code for time block on CH" & (ch + 1).ToString)
                    outputFile.WriteLine("// This source code tries to emulate a bit stream sequence as it was ")
                    outputFile.WriteLine("// shown on the SCANALOGIC-2 graph viewer, using the AVR GCC delay library. ")
                    outputFile.WriteLine("// This method is not recommended for timings under 1µs.")
                    outputFile.WriteLine(" ")
                    outputFile.WriteLine("// ---- Add this part in your header ")
                    outputFile.WriteLine("#include <util/delay.h>")
                    outputFile.WriteLine("#include <avr/io.h>")
                    outputFile.WriteLine("#define GEN_PORT PORTC //change this to suit your needs")
                    outputFile.WriteLine("#define GEN_DDR DDRC //change this to suit your needs")
                    outputFile.WriteLine("#define GEN_PIN 2 //change this to suit your needs")
                    outputFile.WriteLine(" ")
                    outputFile.WriteLine("//Define some macros to make coding easier:")
                    outputFile.WriteLine("#define CH" & (ch + 1).ToString & "_ON  GEN_PORT |= (1<<GEN_PIN); ")
                    outputFile.WriteLine("#define CH" & (ch + 1).ToString & "_OFF GEN_PORT &= ~(1<<GEN_PIN); ")
                    outputFile.WriteLine(" ")

                    outputFile.WriteLine("//Function prototype")
                    outputFile.WriteLine("void scanalogic_ch" & (ch + 1).ToString & "gen(void);")
                    outputFile.WriteLine(" ")
                    outputFile.WriteLine(" ")
                    outputFile.WriteLine("// ---- Function to generate the bit sequence")
                    outputFile.WriteLine("void scanalogic_ch" & (ch + 1).ToString & "gen(void)")
                    outputFile.WriteLine("{")
                    outputFile.WriteLine("   GEN_DDR |= (1<<GEN_PIN); //Set pin as output")
                    outputFile.WriteLine(" ")
                    ' The start level is emitted only when it is 0 or 1. Any other value writes no
                    ' level line.
                    Select Case Plot(ch, start_sample)
                        Case 0
                            outputFile.WriteLine("   CH" & (ch + 1).ToString & "_OFF ")
                        Case 1
                            outputFile.WriteLine("   CH" & (ch + 1).ToString & "_ON ")
                    End Select
                    ' Despite its name, cur_state holds the sample index of the last level change.
                    ' new_state holds the current level.
                    cur_state = start_sample
                    new_state = Plot(ch, start_sample)
                    delta_t = 0
                    ' Emits one delay and one level switch per transition. The run from the last
                    ' transition to end_sample gets no trailing delay, so the generated function
                    ' returns right after the final switch.
                    For i_sample As Integer = start_sample To end_sample
                        If new_state <> Plot(ch, i_sample) Then

                            ' Run length in ms. For example, 50 samples at 0.00025 ms give 0.0125
                            ' ms.
                            delta_t = Math.Abs(i_sample - cur_state) * sample_period_ms_to_be_saved ' in ms

                            If delta_t < 1 Then 'Use _delay_us
                                ' Under 1 ms the delay is rounded to whole microseconds: 0.0125 ms
                                ' gives Floor(12.5 + 0.5) = 13, written as _delay_us(13).
                                outputFile.WriteLine("   _delay_us(" & (Math.Floor(delta_t * 1000 + 0.5)).ToString & ");")
                            ElseIf delta_t >= 65535 * 0.1 Then ' We have to use _delay_ms
                                ' From 6553.5 ms upward, the delay is rounded to whole ms and
                                ' emitted as 6553.5 ms chunks followed by the remainder.
                                delta_t_ms_full = Math.Round(delta_t)
                                Do While delta_t_ms_full > 0
                                    If delta_t_ms_full > 65535 * 0.1 Then
                                        outputFile.WriteLine("   _delay_ms(6553.5);")
                                    Else
                                        outputFile.WriteLine("   _delay_ms(" & (delta_t_ms_full).ToString & ");")
                                        Exit Do
                                    End If
                                    ' delta_t_ms_full is an Integer, so the subtraction is rounded
                                    ' half to even. 10000 becomes 3446.5, stored as 3446, which
                                    ' gives _delay_ms(6553.5) then _delay_ms(3446).
                                    delta_t_ms_full = delta_t_ms_full - 6553.5
                                Loop

                            Else 'Able to use _delay_ms and _delay_us
                                ' Between 1 and 6553.5 ms the delay is split into whole ms plus
                                ' rounded µs. For example, 2.3456 ms gives _delay_ms(2) then
                                ' _delay_us(346).
                                delta_t_ms = Math.Floor(delta_t)
                                outputFile.WriteLine("   _delay_ms(" & (Math.Floor(delta_t)).ToString & ");")
                                If (delta_t - delta_t_ms > 0) Then outputFile.WriteLine("   _delay_us(" & (Math.Floor((delta_t - delta_t_ms) * 1000 + 0.5)).ToString & ");")
                            End If

                            new_state = Plot(ch, i_sample)

                            Select Case new_state
                                Case 0
                                    outputFile.WriteLine("   CH" & (ch + 1).ToString & "_OFF ")
                                Case 1
                                    outputFile.WriteLine("   CH" & (ch + 1).ToString & "_ON ")
                            End Select
                            ' Records where this run began, so the next delay is measured from
                            ' here.
                            cur_state = i_sample
                        End If
                    Next i_sample
                    outputFile.WriteLine("}")
                ' Bascom output builds one line per level: the level assignment, then the wait
                ' that follows it, all joined with ':'.
                Case 1 'bascom
                    outputFile.WriteLine("' Scanalogic-2 Generated Bascom AVR source code for time block on CH" & (ch + 1).ToString)
                    outputFile.WriteLine("' This source code tries to emulate a bit stream sequence as it was ")
                    outputFile.WriteLine("' shown on the SCANALOGIC-2 graph viewer, using waitus and waitms. ")
                    outputFile.WriteLine("' The precision of the generated code depends on the crystal frequency. Crystal")
                    outputFile.WriteLine("' values under 4MHz are not recommended. Use nop for resolution better then 1us.")
                    outputFile.WriteLine("'-----------------------------------")
                    outputFile.WriteLine("' Add this part in your header !!   ")
                    outputFile.WriteLine("'-----------------------------------")
                    outputFile.WriteLine("' Set the used lines as outputs")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("Config Pind.0 = Output    ' Change This To Suit Your Needs")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("'Declare the aliases for Ch" & (ch + 1).ToString)
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("Ch" & (ch + 1).ToString & " Alias Portd.0  ' Change This To Suit Your Needs")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("'Declare a variable for better precision delays")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("Dim Scanalogic_d As Word       ' declare variable used")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("Do")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("Gosub Scanalogic_ch" & (ch + 1).ToString & "gen        ' This will generate the Bit Sequence for channel " & (ch + 1).ToString)
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("Loop")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("' ")
                    outputFile.WriteLine("'**************************************")
                    outputFile.WriteLine("'******* Scanalogic_ch" & (ch + 1).ToString & "gen ************  Bit sequence for channel " & (ch + 1).ToString)
                    outputFile.WriteLine("'**************************************")
                    outputFile.WriteLine("Scanalogic_ch" & (ch + 1).ToString & "gen:")
                    outputFile.WriteLine("'")
                    output_text = ""
                    ' The line is started with the level at start_sample. Its wait is appended
                    ' once the first change is found.
                    output_text = "    Ch" & (ch + 1).ToString & " = " & Plot(ch, start_sample).ToString
                    cur_state = start_sample
                    new_state = Plot(ch, start_sample)
                    delta_t = 0
                    For i_sample As Integer = start_sample To end_sample
                        If new_state <> Plot(ch, i_sample) Then

                            delta_t = Math.Abs(i_sample - cur_state) * sample_period_ms_to_be_saved ' in ms

                            ' Waits use the Word variable Scanalogic_d, so no single wait may
                            ' exceed 65535. Under 1 ms the wait is in µs, rounded the same way as
                            ' in the C branch.
                            If delta_t < 1 Then 'Use waitus
                                output_text = output_text & " : Scanalogic_d = " & (Math.Floor(delta_t * 1000 + 0.5)).ToString & " : Waitus Scanalogic_d"
                            ElseIf delta_t >= 65535 Then 'Use waitms exclusively
                                delta_t_ms_full = Math.Round(delta_t)
                                Do While delta_t_ms_full > 0
                                    If delta_t_ms_full > 65535 Then
                                        output_text = output_text & " : Scanalogic_d = 65535 : Waitms Scanalogic_d"
                                    Else
                                        output_text = output_text & " : Scanalogic_d = " & (delta_t_ms_full).ToString & " : Waitms Scanalogic_d"
                                        Exit Do
                                    End If
                                    delta_t_ms_full = delta_t_ms_full - 65535
                                Loop

                            Else 'Able to use waitms and waitus
                                ' Between 1 and 65535 ms the wait is whole ms, plus a rounded µs
                                ' wait when a fraction is left over.
                                delta_t_ms = Math.Floor(delta_t)
                                output_text = output_text & " : Scanalogic_d = " & (Math.Floor(delta_t)).ToString & " : Waitms Scanalogic_d"
                                If (delta_t - delta_t_ms > 0) Then output_text = output_text & " : Scanalogic_d = " & (Math.Floor((delta_t - delta_t_ms) * 1000 + 0.5)).ToString & " : Waitus Scanalogic_d"
                            End If

                            ' The finished line is written only when the next change is found. A
                            ' new line is then begun with the new level.
                            outputFile.WriteLine(output_text)
                            output_text = ""
                            output_text = "    Ch" & (ch + 1).ToString & " = " & Plot(ch, i_sample).ToString
                            cur_state = i_sample
                            new_state = Plot(ch, i_sample)
                        End If
                    Next
                    ' Writes the last level. Its line has no wait, because no later change closes
                    ' it.
                    outputFile.WriteLine(output_text)

                    outputFile.WriteLine("Return")

            End Select
            outputFile.Close()
        End Using


        ' This count is end_sample - start_sample, one less than csv_export reports for the same
        ' range. Markers 40 and 100 report 60.
        MsgBox(((end_sample - start_sample).ToString) & " samples exported successfully", , "SCANALOGIC 2")
    End Sub

    Private Sub ExportWaveformsAsCvsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportWaveformsAsCvsToolStripMenuItem.Click
        ' This exports the whole capture, from sample 0 to n_samples_v2 - 1 inclusive.
        csv_export(0, n_samples_v2 - 1)

    End Sub

    ''' <summary>
    ''' CSV export of the inclusive range between the two markers, covering all four channels.
    ''' </summary>
    Private Sub ExportTimeBlockAsCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportTimeBlockAsCSVToolStripMenuItem.Click
        Dim marker_lower As Integer
        Dim marker_higher As Integer
        ' Same marker ordering as in the block copy.
        If (markers(dt1(hl_delta_t)) < markers(dt2(hl_delta_t))) Then
            marker_lower = markers(dt1(hl_delta_t))
            marker_higher = markers(dt2(hl_delta_t))
        Else
            marker_higher = markers(dt1(hl_delta_t))
            marker_lower = markers(dt2(hl_delta_t))

        End If
        csv_export(marker_lower, marker_higher)
    End Sub

    Private Sub Label37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Display options only change rendering, so the handler only raises the redraw flags.
    ''' </summary>
    Private Sub dream_cast_info_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        redraw_frontbuffer = True
        drawing_changed = True
    End Sub

    ''' <summary>
    ''' Same redraw-only handling as dream_cast_info_CheckedChanged.
    ''' </summary>
    Private Sub maple_extended_dec_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
        redraw_frontbuffer = True

    End Sub

    ''' <summary>
    ''' Same redraw-only handling as dream_cast_info_CheckedChanged.
    ''' </summary>
    Private Sub show_maple_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
        redraw_frontbuffer = True
    End Sub

    ''' <summary>
    ''' AVR GCC export of the marker range, on the same channel the block copy uses,
    ''' dt_level(hl_delta_t).
    ''' </summary>
    Private Sub AVRGCCSourceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AVRGCCSourceToolStripMenuItem.Click
        Dim marker_lower As Integer
        Dim marker_higher As Integer
        If (markers(dt1(hl_delta_t)) < markers(dt2(hl_delta_t))) Then
            marker_lower = markers(dt1(hl_delta_t))
            marker_higher = markers(dt2(hl_delta_t))
        Else
            marker_higher = markers(dt1(hl_delta_t))
            marker_lower = markers(dt2(hl_delta_t))

        End If
        source_export(marker_lower, marker_higher, 0, dt_level(hl_delta_t))
    End Sub

    ''' <summary>
    ''' Bascom export of the marker range, on the same channel as the AVR GCC export.
    ''' </summary>
    Private Sub BascomAVRSourceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BascomAVRSourceToolStripMenuItem.Click
        Dim marker_lower As Integer
        Dim marker_higher As Integer
        If (markers(dt1(hl_delta_t)) < markers(dt2(hl_delta_t))) Then
            marker_lower = markers(dt1(hl_delta_t))
            marker_higher = markers(dt2(hl_delta_t))
        Else
            marker_higher = markers(dt1(hl_delta_t))
            marker_lower = markers(dt2(hl_delta_t))

        End If
        source_export(marker_lower, marker_higher, 1, dt_level(hl_delta_t))

    End Sub

    Private Sub t_render_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label64_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

   
    ''' <summary>
    ''' Only sets extend_tab; the tab is not changed here.
    ''' </summary>
    Private Sub recall_label_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        extend_tab = True

    End Sub

    Private Sub TabControl1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub timer_animate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    
    ''' <summary>
    ''' Linear search over the first n_highligh_bytes entries of highlight_bytes, returning on the
    ''' first match. A count of zero or less always returns False.
    ''' </summary>
    Function does_byte_need_highligh(ByVal data As Integer) As Boolean
        If (n_highligh_bytes > 0) Then
            For i_tmp = 0 To (n_highligh_bytes - 1)
                If (highlight_bytes(i_tmp) = data) Then Return True
            Next i_tmp
        End If
        Return False
    End Function

    ''' <summary>
    ''' Opens the decoding report window without regenerating dec_report.htm.
    ''' </summary>
    Private Sub ToolStripSplitButton3_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton3.ButtonClick
        Form_report.Show()
    End Sub

    ''' <summary>
    ''' Same action as the toolbar split button.
    ''' </summary>
    Private Sub DisplayDecodingReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayDecodingReportToolStripMenuItem.Click
        ToolStripSplitButton3_ButtonClick(sender, e)
    End Sub

    ''' <summary>
    ''' Writes dec_report.htm, the page of the decoding report window: each active decoder's name
    ''' and channels, then each of its entries' time and text. While "Always display" is checked,
    ''' the window then shows it.
    ''' </summary>
    Public Sub write_decoding_report()
        Dim i, j, ch As Integer
        Dim text As String
        ' Rewrites the whole file in the application's base directory on every call. Earlier
        ' reports are not kept.
        Using report As New System.IO.StreamWriter(AppDomain.CurrentDomain.BaseDirectory & "dec_report.htm", False)
            report.WriteLine("<html><head><title>Decoding report</title></head><body>")
            ' Eight decoder slots are scanned, and a slot whose id is empty is skipped.
            For i = 0 To 7
                If active_decoders(i).id <> "" Then
                    text = ""
                    For ch = 0 To 7
                        ' The heading lists only the channels whose channels_used flag is set,
                        ' such as " CH1 CH3".
                        If active_decoders(i).channels_used(ch) Then text &= " CH" & (ch + 1).ToString
                    Next
                    report.WriteLine("<h2>" & dec_name(active_decoders(i).id) & " on" & text & "</h2><table>")
                    j = 0
                    ' Entries are read until the first one whose start_sample equals its
                    ' stop_sample. That entry and any after it are not written.
                    While active_decoders(i).std_bytes(j).start_sample <> active_decoders(i).std_bytes(j).stop_sample
                        With active_decoders(i).std_bytes(j).dec_text(0)
                            ' Hex text is used only when the hex option is checked and the entry
                            ' has hex text. Otherwise the decimal text is used. Only dec_text(0)
                            ' of each entry appears in the report.
                            text = .pre_txt & If(dec_show_in_hex.Checked And .txt_hex <> "", .txt_hex, .txt_decimal) & .post_text ' as the view shows it
                        End With
                        ' The time uses sample_period_ms, not sample_period_ms_to_be_saved as the
                        ' exports do. HtmlEncode turns characters such as '<' in the decoded text
                        ' into entities, so they cannot alter the table markup.
                        report.WriteLine("<tr><td>" & get_formated_time2(active_decoders(i).std_bytes(j).start_sample * sample_period_ms) & "</td><td>" & System.Net.WebUtility.HtmlEncode(text) & "</td></tr>")
                        j += 1
                    End While
                    report.WriteLine("</table>")
                End If
            Next
            report.WriteLine("</body></html>")
        End Using
        ' The page is written every time, but it is shown only while the option is checked.
        If AlwaysDisplaToolStripMenuItem.Checked Then
            Form_report.Show()
            Form_report.WebBrowser1.Navigate(AppDomain.CurrentDomain.BaseDirectory & "dec_report.htm")
        End If
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        MsgBox("un implemented tool strip 9")
    End Sub

    ''' <summary>
    ''' Delegates to Button15_Click with the same arguments.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        Button15_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The split button's main part opens the same colour dialog as its menu entry.
    ''' </summary>
    Private Sub ToolStripSplitButton4_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton4.ButtonClick
        CustomizeColorsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub StandardColoursToolStripMenuItem_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardColoursToolStripMenuItem.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Selects colour profile 0 and keeps the config combo in step. The background and comment
    ''' colours are copied from the settings arrays for that profile.
    ''' </summary>
    Private Sub StandardColoursToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardColoursToolStripMenuItem.Click
        current_profile = 0
        form_config.selected_coolour_profile.SelectedIndex = current_profile
        form_main.PictureBox1.BackColor = setting_c_bg(current_profile)
        form_main.main_user_comments.BackColor = setting_c_bg(current_profile)
        form_main.main_user_comments.ForeColor = setting_c_cur(current_profile)
        Update_ch_colors()
        drawing_changed = True
        redraw_frontbuffer = True

        ' The four profile items act as radio buttons: exactly one is checked after this handler.
        StandardColoursToolStripMenuItem.Checked = True
        PrinterFriendlyColoursToolStripMenuItem.Checked = False
        CustomColours1ToolStripMenuItem.Checked = False
        CustomColours2ToolStripMenuItem.Checked = False
        ' Rebuilt last, after the profile and channel colours have been updated.
        build_waveform_gl_lists()
    End Sub

    ''' <summary>
    ''' Same sequence as the standard profile, but for profile 1, the printer-friendly one.
    ''' </summary>
    Private Sub PrinterFriendlyColoursToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterFriendlyColoursToolStripMenuItem.Click
        current_profile = 1
        form_config.selected_coolour_profile.SelectedIndex = current_profile
        form_main.PictureBox1.BackColor = setting_c_bg(current_profile)
        form_main.main_user_comments.BackColor = setting_c_bg(current_profile)
        form_main.main_user_comments.ForeColor = setting_c_cur(current_profile)

        Update_ch_colors()
        drawing_changed = True
        redraw_frontbuffer = True

        StandardColoursToolStripMenuItem.Checked = False
        PrinterFriendlyColoursToolStripMenuItem.Checked = True
        CustomColours1ToolStripMenuItem.Checked = False
        CustomColours2ToolStripMenuItem.Checked = False
        build_waveform_gl_lists()

    End Sub


End Class
