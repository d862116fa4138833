''' <summary>
''' Holds the generator's shared settings and two routines. clear_all_gen_signals zeroes every
''' generated channel in plot and brute_samples and resets the generator controls.
''' data_builder_preview_or_apply flags FFT rebuilds for the generated channels and starts the
''' bg_generate worker, but only once sampling is done and Form1 is idle.
''' </summary>
Module gen_functions

    Public old_data_direction_combo As Integer
    Public old_sampling_rate_combo As Integer


    Public data_bit_rate As Integer
    Public gen_form_sampling_depth As Integer
    Public bit_table(50000, 2) As Integer
    Public gen_error_msg As String
    Public save_gen_data As Boolean
    Public bit_length_ms As Double
    Public uart_gen_polarity As Integer
    Public bit_count As Integer
    Public syntax_last_error As String
    Public data_builder_modified As Boolean

    'Clears all software signals
    Sub clear_all_gen_signals()
        Dim i, j As Integer
        Dim k As Integer
        Dim byte_index As Double
        ' The type is set to NONE before the placeholder check, so even the empty element is
        ' marked. Only elements with a type_str have their plot row zeroed, from sample 0 through
        ' n_samples_v2 inclusive.
        For i = 0 To gen_signals.Length - 1 'mark all software generated channels as not used
            gen_signals(i).type = gen_sig_type.NONE
            If gen_signals(i).type_str = "" Then Continue For ' the empty placeholder holds no channel
            For j = 0 To Form1.n_samples_v2

                plot(gen_signals(i).channel, j) = 0
            Next
        Next
        If gen_signals.Length > 0 Then
            Array.Clear(gen_signals, 0, gen_signals.Length) 'reset array
        End If

        Form_sl2_gen.gen_list.Items.Clear()
        ' After Array.Clear every field is Nothing, and resizing to index 0 keeps one such
        ' element. VB compares a Nothing string equal to "", so later loops see this element as
        ' the empty placeholder.
        ReDim Preserve gen_signals(0)
        data_builder_modified = True
        form_scanalogic2.data_direction_combo.SelectedIndex = 0
        Form_sl2_gen.group_fm.Visible = False
        Form_sl2_gen.group_pwm.Visible = False
        Form_sl2_gen.group_serial.Visible = False
        Form_sl2_gen.group_simple.Visible = False
        form_scanalogic2.sampling_rate_combo.Enabled = True
        form_scanalogic2.sampling_depth.Enabled = True
        Form_sl2_gen.unfix_signals()


        For k = 0 To Form1.n_channels - 1
            ' Bounds are inclusive: with a depth of 1000 samples, byte_index runs from 0 to 125,
            ' which is one packed byte per 8 samples plus one spare.
            For byte_index = 0 To gen_form_sampling_depth / 8
                brute_samples(k, byte_index) = 0
            Next
        Next

    End Sub


    Sub data_builder_preview_or_apply()
        If sampling_done = False Then Exit Sub
        If Form_sl2_gen.gen_list.SelectedIndex < 0 Then Exit Sub

        Dim channel_id As Integer = Form_sl2_gen.gen_list.SelectedIndex 'This is the channel index as in teh ListBox 
        If Form1.mouse_d = True Then Exit Sub 'Exit it the mouse is down
        If Form1.quick_time_step > 0 Then Exit Sub
        If Form1.mouse_over = True And Form1.marker_count > 0 And (Not Form1.curr_hl_marker = 999) Then Exit Sub
        If Form1.marker_menu.Visible = True Then Exit Sub

        If Form_sl2_gen.bg_generate.IsBusy = False Then 'We are not generating already
            Dim i As Integer
            Form1.sample_period_ms_to_be_saved = Form1.sample_period_ms 'to keep point on the samples

            For i = 0 To gen_signals.Length - 1
                ' Exit Sub leaves the whole routine, not just the loop, so an empty element
                ' anywhere in the array means the worker is never started.
                If gen_signals(i).type_str = "" Then Exit Sub 'no seetings on channels: stop there.
                channel_id = gen_signals(i).channel
                Form1.fft_need_rebuild(channel_id) = True
            Next

            Form_sl2_gen.bg_generate.RunWorkerAsync()

        End If

    End Sub


End Module
