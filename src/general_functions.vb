Imports System.Media
Imports Tao.OpenGl
Imports System.ComponentModel
Imports System.Text
Module general_functions

    Public Const max_samples = 200000
    Public gen_signals(0) As gen_signal
    Public main_form_loaded As Boolean = False
    Public sampling_done As Boolean 'Set to true when sampling is completed and no software generating is on going
    ''' <summary>
    ''' VB upper bounds are inclusive: channels 0 to 3, sample index 0 to max_samples * 2.
    ''' </summary>
    Public brute_samples(3, max_samples * 2) As Integer 'Stores the incoming samples. Directly copied from hardware and not modified
    ''' <summary>
    ''' Holds one sample per element, while brute_samples holds eight per element.
    ''' </summary>
    Public plot(3, max_samples * 4) As Integer 'used to store the analysed plot for the current instance
    Public pen_ch(10) As Pen
    Public redraw_frontbuffer As Boolean 'Set to start an immediate redraw of the front buffer on next timer event (1ms)
    Public channel_drawing(8) As channel_drawing_structure
    Public grid_zoom_levels(10) As grid_zoom_level
    Public temp_pen As Pen
    ''' <summary>
    ''' Each decoder array has indices 0 to 8, which is nine slots.
    ''' </summary>
    Public active_decoders(8) As active_decoder
    Public active_dec_counter As Integer
    Public uart_decoders(8) As uart_decoder
    Public uart_dec_counter As Integer
    Public spi_decoders(8) As spi_decoder
    Public dec_to_edit As Integer
    Public i2c_decoders(8) As i2c_decoder
    Public onewire_decoders(8) As onewire_decoder
    Public maple_decoders(8) As maple_decoder
    '-------------------------------------------------------------------
    'General decoder identifications
    Public Const uart_id = "uart"
    Public Const onewire_id = "onewire"
    Public Const spi_id = "spi"
    Public Const i2c_id = "i2c"
    Public Const maple_id = "maple"
    Public Const lin_id = "lin"
    Public Const can_id = "can"
    Public Const manchester_id = "manchester"
    Public Const modbus_id = "modbus"
    Public Const none_id = ""

    Public lin_decoders(8) As lin_decoder
    Public can_decoders(8) As can_decoder
    Public manchester_decoders(8) As manchester_decoder
    Public last_chosed_protocol As String
    'Used to return the decoder name to be used in the Options Windows 7-bar
    Public Function dec_name(ByVal dec_id) As String
        Select Case dec_id
            Case uart_id
                Return "UART"
            Case spi_id
                Return "SPI"
            Case i2c_id
                Return "I2C"
            Case maple_id
                Return "Maple"
            Case lin_id
                Return "LIN"
            Case can_id
                Return "CAN"
            Case onewire_id
                Return "1-WIRE"
            Case manchester_id
                Return "Manchester"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' pol 0 passes the value through and any other pol inverts it. Expects value 0 or 1, as 1 -
    ''' value maps 0 to 1 and 1 to 0. There is no return type, so the result is an Object.
    ''' </summary>
    Public Function bit_polarity(ByVal pol As Integer, ByVal value As Integer)
        If pol = 0 Then
            Return value
        Else
            Return 1 - value
        End If
    End Function

    ''' <summary>
    ''' Packs eight plot samples per byte with the first sample in the top bit: samples
    ''' 1,0,1,1,0,0,0,0 give 176 (0xB0). Only channels 0 to 3 are rebuilt.
    ''' </summary>
    Sub rebuild_brute_samples()
        Dim bit_value As Integer
        Dim i As Integer
        Dim j As Double
        Dim current_byte As Byte
        Dim current_bit As Integer

        For i = 0 To 3 'All channels
            ' Inclusive bound on depth / 8: a depth of 1000 gives j from 0 to 125 and reads plot
            ' up to index 1007. Val returns 0 for a non-numeric item, so then only j = 0 is built.
            For j = 0 To Val(form_scanalogic2.sampling_depth.SelectedItem) / 8
                current_byte = 0
                For current_bit = 0 To 7
                    bit_value = plot(i, j * 8 + current_bit)
                    current_byte += bit_value * (2 ^ (7 - current_bit))
                Next
                brute_samples(i, j) = current_byte
            Next
        Next
    End Sub
    'Structure used to build an opengl series of data to be drawn on a channel

    Structure std_byte
        Dim ch As Integer 'Channel against which this byte is drawn
        Dim start_sample As Integer 'Start sample of this bytes frame
        Dim stop_sample As Integer 'End sample of this byte frame

        Dim dec_text() As decoder_text 'the decoded text to be displayed
        Dim comment As String 'Comment to be displayed, change each time the user edit it.
        Dim glx1, glx2, gly1, gly2 As Single 'Zonebox bounding

    End Structure



    'Returns a decoder_text structure
    Structure decoder_text
        Dim data As Integer 'the data value itself
        Dim txt_hex As String 'the data in hexadecimal
        Dim txt_decimal As String 'the data in decimal (unsigned)
        Dim asci_chr_equiv As String 'The data in ascii char with space representation
        Dim pre_txt As String
        Dim post_text As String
    End Structure

    ''' <summary>
    ''' Only the requested text fields are filled; the others stay Nothing.
    ''' </summary>
    Function generate_decoder_text_for_a_byte(ByVal data As Integer, ByVal gen_hex As Boolean, ByVal gen_dec As Boolean, ByVal gen_ascii As Boolean, Optional ByVal add_0x As Boolean = True) As decoder_text
        Dim asci_ch_equiv As String
        Dim temp_dec_txt As decoder_text = Nothing
        temp_dec_txt.data = data
        Dim hex_value_txt As String
        Dim ascii_ch_equiv_txt As String
        asci_ch_equiv = ""

        ' The "0x0" prefix pads values below 16 to two hex digits: 5 gives "0x05", 200 gives
        ' "0xC8".
        If data < 16 Then
            hex_value_txt = "0x0"
        Else : hex_value_txt = "0x"
        End If

        ' Without the prefix there is no padding either, so 5 gives "5".
        If add_0x = False Then
            hex_value_txt = ""
        End If
        ascii_ch_equiv_txt = "X"
        If gen_hex = True Then
            temp_dec_txt.txt_hex = (hex_value_txt) & data.ToString(ascii_ch_equiv_txt)
        End If
        ascii_ch_equiv_txt = "0"
        hex_value_txt = ""
        If gen_dec = True Then
            temp_dec_txt.txt_decimal = (hex_value_txt) & data.ToString(ascii_ch_equiv_txt)
        End If

        If gen_ascii = True Then


            ' The named control codes must be tested before the data < 15 test below, since 8, 9,
            ' 10 and 13 are all under 15.
            If data = 9 Then
                asci_ch_equiv = "[TAB]"
            Else
                If data = &HA Then
                    asci_ch_equiv = "[LF]"
                Else
                    If data = &HD Then
                        asci_ch_equiv = "[CR]"
                    Else
                        If data = 8 Then
                            asci_ch_equiv = "[BS]"
                        Else
                            If data = 27 Then
                                asci_ch_equiv = "[ESC]"
                            Else
                                If data = &H7F Then
                                    asci_ch_equiv = "[DEL]"
                                Else
                                    ' Remaining values below 15 show a NUL inside the brackets.
                                    ' Other values from 15 to 126, including 32, show their own
                                    ' character in brackets, and values from 128 up give an empty
                                    ' string.
                                    If data < 15 Then
                                        asci_ch_equiv = "[" & vbNullChar & "]"
                                    Else
                                        If data <= 126 Then
                                            asci_ch_equiv = "[" & Chr(data) & "]"
                                        Else
                                            asci_ch_equiv = ""
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            temp_dec_txt.asci_chr_equiv = asci_ch_equiv
        End If
        Return temp_dec_txt
    End Function

    Structure zone_text
        Dim text As String
        Dim gl_offset As Single
    End Structure
    'Clear previous text decoders (parameter) (all bytes)
    Sub clear_previous_dec_text(ByVal active_dec As Integer)
        Dim i, j As Integer
        For i = 0 To active_decoders(active_dec).std_bytes.Count - 1
            active_decoders(active_dec).std_bytes(i).stop_sample = 0
            active_decoders(active_dec).std_bytes(i).start_sample = 0
            For j = 0 To active_decoders(active_dec).std_bytes(i).dec_text.Count - 1
                active_decoders(active_dec).std_bytes(i).dec_text(j).data = 0
                active_decoders(active_dec).std_bytes(i).dec_text(j).pre_txt = ""
                active_decoders(active_dec).std_bytes(i).dec_text(j).post_text = ""
                active_decoders(active_dec).std_bytes(i).dec_text(j).txt_decimal = "" 'contains the value to display in decimal
                active_decoders(active_dec).std_bytes(i).dec_text(j).txt_hex = "" 'contains the value to display in hexadecimal format (X-SHORT)
                active_decoders(active_dec).std_bytes(i).dec_text(j).asci_chr_equiv = ""
            Next

        Next
    End Sub
    'Shows then hides a form so that it gets loaded in the background.
    Sub load_form_in_bg(ByVal target As Form)
        target.Show()
        target.Hide()

    End Sub

    ''' <summary>
    ''' Val reads only '.' as the decimal point, whatever the culture, and stops at the first
    ''' invalid character: "3,5" gives 3.5, "1,234.5" gives 1.234.
    ''' </summary>
    Public Function str_to_dbl(ByVal input As String) As Double
        Return Val(Replace(input, ",", "."))
    End Function

    ''' <summary>
    ''' Input is in kHz: 1500 gives "1.5000MHz", 2.5 gives "2.500KHz", 0.5 gives "500.00Hz". The
    ''' thresholds use the absolute value, so negatives scale the same way.
    ''' </summary>
    Public Function get_formated_freq2(ByVal freq As Single) As String
        Dim scaled_freq As Single
        If Math.Abs(freq) > 999 Then
            scaled_freq = freq / 1000
            Return scaled_freq.ToString("0.0000") & "MHz"
        ElseIf Math.Abs(freq) > 0.9 Then
            Return freq.ToString("0.000") & "KHz"
        Else
            scaled_freq = freq * 1000
            Return scaled_freq.ToString("0.00") & "Hz"
        End If
    End Function

    Structure fm_signal
        Dim carrier_freq_max As Double
        Dim carrier_freq_min As Double
        Dim env_freq As Double
        Dim duty As Double
        Dim wave_form_index As Integer
        Dim lag As Integer
    End Structure

    Structure pwm_signal
        Dim carrier_freq As Double
        Dim env_freq As Double
        Dim duty_min As Double
        Dim duty_max As Double
        Dim wave_form_index As Integer
        Dim lag As Integer
    End Structure
    Structure serial_signal
        Dim data_script As String

    End Structure

    'The structure that carries generating signals
    Enum gen_sig_type As Integer
        PWM
        FM
        SERIAL
        ''' <summary>
        ''' NONE is 99 rather than 0, so a zeroed gen_signal reads as PWM, not NONE.
        ''' </summary>
        NONE = 99
    End Enum
    Structure gen_signal
        Dim channel As Integer 'The channel that this generated signal comes out
        Dim type As gen_sig_type 'The type of the generated signal
        Dim type_str As String 'The type of the generated signal in string
        Dim pwm As pwm_signal
        Dim fm As fm_signal
        Dim serial As serial_signal
        Dim advanced_mode As Boolean 'to tell which mode this signal comes from
    End Structure


    Structure gl_color
        Dim r As Double
        Dim g As Double
        Dim b As Double
    End Structure

    Structure active_decoder
        Dim id As String
        ''' <summary>
        ''' In a new active_decoder, channels_used and std_bytes are Nothing and must be sized with
        ''' ReDim before use.
        ''' </summary>
        Dim n As Integer 'How many instance ?
        Dim channels_used() As Boolean
        Dim std_bytes() As std_byte
        Dim largest_box_gl As Single
        Dim name As String
        Dim show As Boolean
        Dim alpha_level As Integer
    End Structure
    Structure uart_decoder
        Dim channel As Integer
        Dim baud_txt As String
        Dim bits_per_trans_index As Integer
        Dim parity As Boolean
        Dim inversed_logic As Boolean
        Dim lsb As Boolean
        Dim used As Boolean
        Dim packetizer_script_path As String
        Dim packetizer_name As String
    End Structure
    Structure spi_decoder
        Dim mosi_ch As Integer
        Dim miso_ch As Integer
        Dim sck_ch As Integer
        Dim cs_ch As Integer
        Dim mode_index As Integer
        Dim bits_per_transfer_index As Integer
        Dim lsb As Boolean
        Dim cs_high As Boolean
        Dim chk_mosi As Boolean
        Dim chk_miso As Boolean
        Dim used As Boolean
        Dim decoded_spi_packets As Integer
    End Structure
    Structure i2c_decoder
        Dim scl_ch As Integer
        Dim sda_ch As Integer
        Dim decoded_packets As Integer
        Dim used As Boolean
        Dim add_8 As Boolean
    End Structure
    Structure onewire_decoder
        Dim channel As Integer
        Dim decoded_packets As Integer
        Dim used As Boolean
    End Structure
    Structure maple_decoder
        Dim sdcka_ch As Integer
        Dim sdckb_ch As Integer
        Dim add_packet_info As Boolean
        Dim decoded_packets As Integer
        Dim used As Boolean
        Dim bytes(,,) As Integer 'To store data for the bytewise view
    End Structure
    Structure lin_decoder
        Dim channel As Integer
        Dim v2 As Boolean
        Dim decoded_packets As Integer
        Dim used As Boolean
    End Structure
    Structure can_decoder
        Dim channel As Integer
        Dim baud_txt As String
        Dim decoded_packets As Integer
        Dim used As Boolean
    End Structure
    Structure manchester_decoder
        Dim channel As Integer
        Dim biphase As Boolean
        Dim logic10 As Boolean
        Dim decoded_packets As Integer
        Dim used As Boolean
    End Structure
    Structure time_grid_zone
        Dim start_sample As Integer
        Dim stop_sample As Integer
        Dim draw_id As Integer
        Dim start_offset As Single
        Dim offset_step As Single
        Dim n_start As Integer 'Grid start number
        Dim t_step As Single 'Time step between two n-grid
    End Structure


    Structure drawing_zone
        Dim start_sample As Integer
        Dim stop_sample As Integer
        Dim draw_id As Integer
    End Structure
    Structure zoom_level
        Dim used_scale As Single
        Dim zone() As drawing_zone 'Good zones for this scale level
    End Structure
    Structure channel_drawing_structure
        Dim zoom_level() As zoom_level
    End Structure
    Structure grid_zoom_level
        Dim scale_max As Single 'Zoom level for this grid level (similar to postscale)
        Dim offset_step As Single 'step for grid offset
        Dim t_step As Single 'step for grid in time
    End Structure
    Structure bg_progress_report
        Dim err As Boolean 'true if there are errors
        Dim txt As String 'placed in the form title !
    End Structure
    Structure scanastudio_version 'This structure that carries the program identifier and each update
        Dim build As Integer
        Dim verstion_str As String
        Dim description As String
    End Structure


End Module
