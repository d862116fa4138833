' Turns raw captured sample words into per-channel arrays of 0/1 logic levels, then computes
' frequency spectra from those levels. One unpacking layout stores four channels in the low four
' bits of each word and draws every word as two points. The other stores eight consecutive time
' points of one channel per byte, most significant bit first, and is decoded either by string
' conversion or by the table that build_int2bin_lut fills. The unpacked general_functions.plot is
' the input to fft, a radix-2 transform, and to two direct DFT loops. These write dft, fft_step,
' show_fft and drawing_changed for the drawing code. Marker clamping and drag-and-drop loading are
' also handled here.
Imports System.Resources
Imports System.Math
Imports System.Threading.Thread

Imports Tao.OpenGl
Imports Tao.Platform.Windows
Imports Tao.FreeGlut
Imports Tao.FreeGlut.Glut

Imports System.IO
Imports System.IO.TextReader
Imports System.IO.File
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '// Parsing samples from int to binary for the channels
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub IntToBin_Compare2()
        ' Decodes every row of sample_compare as the eight-points-per-byte layout, with the most
        ' significant bit coming first in time.
        Dim strs As String
        Dim tempints As Integer
        Dim temp As Integer

        ' The clear covers rows 0 to 3 up to index 400000, so points past the new data read as
        ' low.
        For i = 0 To 3
            For j = 0 To 2000 * 200
                plot_compare(i, j) = 0
            Next j
        Next i
        
        For c2 = 0 To 3
            ' j is a Double and the bound uses real division, so the loop stops at its integer
            ' part: with n_samples_v2 = 20 the bound is 2.5, j takes 0, 1 and 2, and points 0 to
            ' 23 are written.
            For j As Double = 0 To n_samples_v2 / 8
                strs = ""
                tempints = sample_compare(c2, j)

                ' Do...Loop While runs at least once, so a value of 0 still yields "0". Prepending
                ' each remainder builds the digits most significant first: 5 gives "101".
                Do
                    temp = tempints Mod 2
                    strs = CStr(temp) + strs
                    tempints = tempints \ 2

                Loop While (tempints <> 0)

                ' Left padding puts bit 7 at character 1, so 5 becomes "00000101". A value above
                ' 255 gives more than eight characters, and only the first eight (its highest
                ' bits) are read below.
                Do While Len(strs) < 8
                    strs = "0" + strs
                Loop

                For i = 0 To 7
                    ' Point j*8+i receives bit 7-i, so for 5 the points j*8+5 and j*8+7 are high.
                    plot_compare(c2, (j * 8) + i) = Val(Mid(strs, i + 1, 1))
                Next i

            Next j

        Next c2

        log("Samples parsing complete, loading waveform", True)
        ' display_changed tells the display code to redraw from the new arrays.
        display_changed = True

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '// Parsing samples from int to binary for the channels
    Private Sub IntToBin_compare()
        ' Decodes row 0 of sample_compare as the four-channel layout, where bit b of each word is
        ' channel b. Each word is written as two consecutive points, and a one-point glitch filter
        ' runs afterwards.
        Dim i As Integer
        Dim j As Integer
        Dim temp As Integer
        Dim tempints As Integer
        Dim strs As String
        Dim tempval As Integer
        Dim countval As Integer

        For c4 As Integer = 0 To 3
            For i = 0 To 2000 * 200
                plot_compare(c4, i) = 0
            Next i
        Next c4

        For j = 0 To n_samples_v2
            strs = ""
            tempints = sample_compare(0, j) ' a V1 file's samples, read into the first row

            Do
                temp = tempints Mod 2
                strs = CStr(temp) + strs
                tempints = tempints \ 2

            Loop While (tempints <> 0)

            Do While Len(strs) < 8
                strs = "0" + strs
            Loop

            i = j * 2

            ' The last character is bit 0. For 6 ("00000110"), channel 0 gets 0, channels 1 and 2
            ' get 1, and channel 3 gets 0 at point 2j.
            plot_compare(0, i) = (Val(Mid(strs, Len(strs), 1)))
            plot_compare(1, i) = (Val(Mid(strs, Len(strs) - 1, 1)))
            plot_compare(2, i) = (Val(Mid(strs, Len(strs) - 2, 1)))
            plot_compare(3, i) = (Val(Mid(strs, Len(strs) - 3, 1)))

            ' The same four bits are repeated at point 2j+1, so each sample spans two plot points.
            i = i + 1

            plot_compare(0, i) = (Val(Mid(strs, Len(strs), 1)))
            plot_compare(1, i) = (Val(Mid(strs, Len(strs) - 1, 1)))
            plot_compare(2, i) = (Val(Mid(strs, Len(strs) - 2, 1)))
            plot_compare(3, i) = (Val(Mid(strs, Len(strs) - 3, 1)))

        Next j

        log("Samples parsing complete, loading waveform", True)

        For i = 0 To 10000
        Next i

        ' For each channel, a point whose value differs from both the point before it and the
        ' point after it is overwritten with the value after it.
        For k As Integer = 0 To 3
            tempval = plot_compare(k, 0)

            countval = 0
            ' countval counts how many times in a row a point has equalled the one before it.
            ' tempval holds the unmodified value at m-1. For 0,1,0,0 the 1 at index 1 becomes 0;
            ' for 0,1,1,0 nothing changes.
            For m = 1 To 800 * 1000
                tempints = plot_compare(k, m)
                If (tempints = tempval) Then
                    countval = countval + 1
                Else
                    ' countval is 0 here only when point m-1 also differed from m-2, or when m =
                    ' 1. In those cases m-1 is a one-point run and takes the new level.
                    If (countval = 0) Then
                        plot_compare(k, m - 1) = tempints
                    End If
                    countval = 0
                End If
                tempval = plot_compare(k, m)
            Next m

        Next

    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '// Parsing samples from int to binary for the channels
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Function byte_to_bin(ByVal data As Integer)
        ' Returns the bits of data least significant first: returnbin(0) is bit 0 and returnbin(7)
        ' is bit 7. Element 8 stays 0. With no As clause, the array comes back as Object.
        Dim i As Integer
        Dim j As Integer
        Dim tempints As Integer
        Dim temp As Integer
        Dim strs As String
        Dim returnbin(0 To 8) As Integer

        strs = ""
        tempints = data

        Do
            temp = tempints Mod 2
            ' Appending rather than prepending leaves the string in ascending bit order: 6 gives
            ' "011".
            strs = strs + CStr(temp)
            tempints = tempints \ 2

        Loop While (tempints <> 0)

        Do While Len(strs) < 8
            ' Zeros go on the right to fill the high bits, so 6 becomes "01100000".
            strs = strs + "0"
        Loop

        For i = 0 To 7
            returnbin(i) = Val(Mid(strs, i + 1, 1))
        Next i

        Return returnbin
    End Function
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '// Parsing samples from int to binary for the channels
    Private Sub IntToBin()
        ' Uses the same four-channel, two-points-per-word decoding as IntToBin_compare, but reads
        ' sample and writes general_functions.plot. It has no glitch filter.
        Dim i As Integer
        Dim j As Integer
        Dim temp As Integer
        Dim tempints As Integer
        Dim strs As String

        For i = 0 To 3
            For j = 0 To 2000 * 200
                general_functions.plot(i, j) = 0
            Next j
        Next i

        For j = 0 To n_samples_v2
            strs = ""
            tempints = sample(j)

            Do
                temp = tempints Mod 2
                strs = CStr(temp) + strs
                tempints = tempints \ 2

            Loop While (tempints <> 0)

            Do While Len(strs) < 8
                strs = "0" + strs
            Loop

            ' Word j fills points 2j and 2j+1 of each of the four channels.
            i = j * 2
            general_functions.plot(0, i) = Val(Mid(strs, Len(strs), 1))
            general_functions.plot(1, i) = Val(Mid(strs, Len(strs) - 1, 1))
            general_functions.plot(2, i) = Val(Mid(strs, Len(strs) - 2, 1))
            general_functions.plot(3, i) = Val(Mid(strs, Len(strs) - 3, 1))

            i = i + 1
            general_functions.plot(0, i) = Val(Mid(strs, Len(strs), 1))
            general_functions.plot(1, i) = Val(Mid(strs, Len(strs) - 1, 1))
            general_functions.plot(2, i) = Val(Mid(strs, Len(strs) - 2, 1))
            general_functions.plot(3, i) = Val(Mid(strs, Len(strs) - 3, 1))

        Next j

        log("Samples parsing complete, loading waveform", True)

        For i = 0 To 10000
        Next i

        ' display_changed tells the display code to redraw from the new arrays.
        display_changed = True
    End Sub
    ''' <summary>
    ''' Fills int2bin_lut with one row per byte value 0 to 255, with column 0 the most significant
    ''' bit. Row 6 is 0,0,0,0,0,1,1,0. IntToBin2 reads this table, so it must be filled first.
    ''' </summary>
    Public Sub build_int2bin_lut()
        Dim i As Integer
        Dim j As Integer
        Dim temp As Integer
        Dim tempints As Integer
        Dim strs As String
        Dim bin_lut(0 To 7) As Integer

        ' Uses the same binary-string method as the other decoders, here run once per possible
        ' byte value.
        For i = 0 To 255
            strs = ""
            tempints = i
            Do
                temp = tempints Mod 2
                strs = CStr(temp) + strs
                tempints = tempints \ 2
            Loop While (tempints <> 0)

            Do While Len(strs) < 8
                strs = "0" + strs
            Loop

            For j = 0 To 7
                int2bin_lut(i, j) = Val(Mid(strs, j + 1, 1))
            Next j
        Next i

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '// Parsing samples from int to binary for the channels
    Public Sub IntToBin2()
        ' A table-based form of the eight-points-per-byte decoding for n_channels channels of
        ' general_functions.brute_samples. Each value is used directly as the int2bin_lut row, so
        ' it must lie in 0 to 255.
        Dim j As Integer
        Dim k As Integer
        Dim d As Double

        '//Cleaning the sample buffer
        array.Clear(general_functions.plot, 0, general_functions.plot.Length)

        For chu As Integer = 0 To n_channels - 1
            '//for each 8 bit information
            For d = 0 To n_samples_v2 / 8
                For k = 0 To 7
                    ' The bits land in time order, most significant first, so byte d of a channel
                    ' covers points 8d to 8d+7.
                    general_functions.plot(chu, (d * 8) + k) = int2bin_lut(general_functions.brute_samples(chu, d), k)
                Next k
            Next
            ' Progress moves from 50 to 70 percent across the channels: with 4 channels it reports
            ' 55, 60, 65 and 70.
            If (refresh_current_capture_is_auto_initiated = False) Then
                form_wait.busy_start(Me, "Loading waveform..." + vbNewLine + "Parsing logic signals", CSng((50) + (((chu + 1) * 20) / n_channels)))
            End If
        Next chu

    End Sub

    ''' <summary>
    ''' Gives the same output as IntToBin2 through string conversion instead of the table. It clears
    ''' only rows 0 to 3 up to index 400000.
    ''' </summary>
    Private Sub IntToBin2_bkup()
        Dim temp As Integer
        Dim tempints As Integer
        Dim strs As String
        Dim j As Integer
        Dim k As Integer
        Dim d As Double

        'cleaning the sample buffer
        For j = 0 To 3

            For k = 0 To 2000 * 200
                general_functions.plot(j, k) = 0
            Next k
        Next j

        For ch As Integer = 0 To n_channels - 1
            '//for each 8 bit information
            For d = 0 To n_samples_v2 / 8
                strs = ""
                tempints = general_functions.brute_samples(ch, d)

                '/////////////////////////¿?¿?¿?///////////////////////////////////
                'what it does is cut of up to 0 the states of the data
                Do
                    temp = tempints Mod 2
                    strs = CStr(temp) + strs
                    tempints = tempints \ 2

                Loop While (tempints <> 0)
                '//////////////////////////¿?¿?¿?/////////////////////////////////////

                'make a 0 the length of data, so can be read like byte
                Do While Len(strs) < 8
                    strs = "0" + strs
                Loop

                'now read the value of each data, from position 1 to 8
                For k = 0 To 7
                    ' Character k+1 of the padded string goes to point 8d+k, so the most
                    ' significant bit comes first.
                    general_functions.plot(ch, (d * 8) + k) = Val(Mid(strs, k + 1, 1))
                Next k
            Next d
            If (refresh_current_capture_is_auto_initiated = False) Then
                form_wait.busy_start(Me, "Loading waveform..." + vbNewLine + "Parsing logic signals", CSng((50) + (((ch + 1) * 20) / n_channels)))
            End If
        Next ch

    End Sub

    '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '// Calculates the frequency components using a fft algorithm
    Public Sub fft(ByVal ch As Integer)
        '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        Dim n, nm1, nv2, i, i1, j, k, i2, l, l1, l2 As Integer
        ' Computes the magnitude spectrum of one channel with an in-place radix-2
        ' decimation-in-time FFT. The result is stored in fft_plot, and a version scaled to the
        ' channel height is stored in dft.
        Dim c1, c2, tx, ty, t1, t2, u1, u2, z, pi_val As Double
        Dim samples_fft_real() As Object
        Dim samples_fft_img() As Object
        Dim samples_max_mag As Integer = 0

        ' Without a capture there is nothing to transform, so the method exits before touching any
        ' progress or plot state.
        If general_functions.sampling_done = False Then
            MsgBox("Cannot perform FFT analysis without data", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
            Exit Sub
        End If

        pi_val = 3.14159265
        '// Number of points
        n = n_samples_v2
        ' The time estimate scales linearly, 60 seconds per 257970 points: 128985 points are
        ' reported as 30 seconds.
        log("Starting frequency analysis using FFT... Estimated time needed: " & Str(CInt(60 * n_samples_v2 / 257970)) & " seconds", True)
        form_wait.busy_start(Me, "Performing FFT analysis on CH" & (ch + 1).ToString, 0)
        Me.Refresh()

        '////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        '// Calculating the real and img part
        tsprogress.Maximum = (CInt(System.Math.Log(n) / System.Math.Log(2)) + 1) * 4
        ' The progress bar advances one step per stage and is set to its maximum at the end.
        tsprogress.Value = 0
        ' Bins are cleared up to the original sample count before n shrinks, so bins past the
        ' power-of-two size stay 0 when dft is filled later.
        For i = 0 To n
            fft_plot(ch, i) = 0
        Next i
        ' The reordering and the stages below need a power of two: the largest one of the samples.
        n = 2 ^ Int(System.Math.Log(n) / System.Math.Log(2))

        If 1 = 1 Then
            log("Starting FFT for channel " + (ch + 1).ToString + ".", True)
            ' Int truncates the exponent: 1000 points become 512. Only elements 0 to n-1 take part
            ' in the transform. Elements are Object, so the arithmetic below is late-bound.
            ReDim samples_fft_real(0 To n * 2)
            ReDim samples_fft_img(0 To n * 2)
            ' We prepare the samples in the real array. And 0 in the img array
            For i = 0 To n
                samples_fft_img(i) = 0
                ' Logic levels 0/1 form the real part; the imaginary part starts at zero.
                samples_fft_real(i) = general_functions.plot(ch, i)
            Next i

            '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            nm1 = n - 1
            '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            'Decimation in time - re-order data
            '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            nv2 = n / 2
            ' n is a power of two here, so l is the exact stage count: 10 for 1024.
            l = (System.Math.Log(n) / System.Math.Log(2))
            ' j tracks the bit-reversed index of i, starting at n/2, the reverse of 1.
            j = nv2

            For i = 1 To n - 2
                ' Swapping only when i < j exchanges each pair once. For n = 8 the swaps are (1,4)
                ' and (3,6), that is 001 with 100 and 011 with 110.
                If (i < j) Then
                    t1 = samples_fft_real(j)
                    t2 = samples_fft_img(j)
                    samples_fft_real(j) = samples_fft_real(i)
                    samples_fft_img(j) = samples_fft_img(i)
                    samples_fft_real(i) = t1
                    samples_fft_img(i) = t2
                End If
                ' Adds 1 to j counting from the top bit: it clears set bits from the top down
                ' until it finds a clear bit, then sets that bit.
                k = nv2
                While (k <= j)
                    j = j - k
                    k = k / 2
                End While
                j = j + k
            Next i
            '///////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            log("Bit reversal done.", True)
            '// Loop for each stage
            '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            For l1 = 1 To l
                ' //The number of element in each group
                form_wait.busy_start(Me, "Performing FFT analysis on CH" & (ch + 1).ToString, l1 * 99 / l)
                tsprogress.Value = tsprogress.Value + 1
                ' l2 is the size of each butterfly group in this stage and i1 is the distance
                ' between paired elements. Stage 1 pairs (0,1), (2,3) and so on, and the last
                ' stage pairs i with i+n/2.
                l2 = (2 ^ l1)
                ' // Number of element between the pairs of DFT
                i1 = (l2 \ 2)

                ' //first iteration has no multiplication
                u1 = 1
                u2 = 0

                ' // c1 and c2 = are the real and img parts of the rotating complex
                c1 = System.Math.Cos(pi_val / i1)
                ' The negative sine makes each twiddle factor e^(-iθ), which gives the forward
                ' transform.
                c2 = System.Math.Sin(pi_val / i1) * -1

                ' For position j in a group, u holds e^(-iπ(j-1)/i1). In stage 2 that is 1, then
                ' -i.
                For j = 1 To i1
                    '    //Loop for each group
                    For i = j - 1 To nm1 Step l2
                        ''    // i2 = index of the second element of the buttery
                        ''    // Calculate the buterfly (on each elements of the groups)
                        i2 = i + i1

                        ''    // calculation of the buterfly
                        t1 = samples_fft_real(i2) * u1 - samples_fft_img(i2) * u2
                        t2 = samples_fft_real(i2) * u2 + samples_fft_img(i2) * u1
                        ' Both updates read the old value at i before it changes, so the
                        ' difference must be written first.
                        samples_fft_real(i2) = samples_fft_real(i) - t1
                        samples_fft_img(i2) = samples_fft_img(i) - t2
                        samples_fft_real(i) = samples_fft_real(i) + t1
                        samples_fft_img(i) = samples_fft_img(i) + t2
                    Next i
                    z = u1
                    ' z keeps the old u1, so u2 is computed from the unrotated value when u is
                    ' multiplied by (c1 + i·c2).
                    u1 = z * c1 - u2 * c2
                    u2 = z * c2 + u2 * c1
                Next j
            Next l1


            '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            '// Converting the Real and img parts into magnitude
            '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
            log("Generating FFT plot information", True)
            For i = 0 To n
                ' CInt rounds the magnitude to the nearest integer.
                fft_plot(ch, i) = CInt(System.Math.Sqrt(samples_fft_img(i) * samples_fft_img(i) + samples_fft_real(i) * samples_fft_real(i)))
                ' The peak is searched only strictly inside 20% to 80% of n, which skips the DC
                ' and low bins and their mirror. For n = 1024 those are bins 206 to 818.
                If ((i > CInt(n * 0.2)) And (i < CInt(n - n * 0.2))) Then

                    If (fft_plot(ch, i) > samples_max_mag) Then
                        samples_max_mag = fft_plot(ch, i)
                    End If

                End If
            Next i

            '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        End If


        ' A zero peak is replaced by 1 so the division below cannot fail. Bin 0 of all four
        ' channels is then set to 1.
        If (samples_max_mag = 0) Then
            samples_max_mag = 1
            For ch2 As Integer = 0 To 3
                fft_plot(ch2, 0) = 1
            Next
        End If


        ' Bins outside the peak window can exceed channel_height. With a peak of 500, bin
        ' magnitude 250 and height 100, dft gets 50.
        For i = 0 To n_samples_v2
            ' Scale so the peak fills a channel's height, as the background FFT does.
            dft(ch, i) = CInt((fft_plot(ch, i) / CDbl(samples_max_mag)) * channel_height)
        Next i

        ' Width of one frequency bin in kHz is 1 / (period in ms * point count). A period of
        ' 0.001 ms with 1024 points gives about 0.977 kHz per bin.
        fft_step = 1 / (sample_period_ms * n)
        ' show_fft and drawing_changed have the drawing code show the spectrum.
        show_fft = True
        drawing_changed = True

        tsprogress.Value = tsprogress.Maximum
        log("Frequency analysis using FFT complete!", True)
        form_wait.busy_end()
        ' Marks this channel's FFT as done and makes its menu item and the results item checked
        ' and clickable.
        fft_state(ch) = 2
        Select Case ch
            Case 0
                fftch1.CheckOnClick = True
                fftch1.Checked = True
            Case 1
                fftch2.CheckOnClick = True
                fftch2.Checked = True
            Case 2
                fftch3.CheckOnClick = True
                fftch3.Checked = True
            Case 3
                fftch4.CheckOnClick = True
                fftch4.Checked = True
        End Select
        ShowFFTresults.CheckOnClick = True
        ShowFFTresults.Checked = True
        ShowFFTresults.Enabled = True
    End Sub

    'freq_analysis (DFT - Discrete Fourier Transform)
    Private Sub freq_analysis()
        ' Computes the full DFT of channels 0 to 3 directly, using N+1 points with the angle
        ' divided by N = n_samples_v2. The cost grows with N²: 10000 points need about 4×10^8 sine
        ' and cosine products.
        Dim realpart(0 To n_samples_v2) As Double
        Dim imgpart(0 To n_samples_v2) As Double

        Dim n As Integer '// Number of points to use for the transform
        Dim x As Double '//Samples for each point in time
        Dim rotate As Double
        Dim opp1 As Double
        Dim opp2 As Double

        Dim k As Integer
        Dim l As Integer
        Dim i As Integer
        Dim j As Integer

        log("Starting frequency analysis using FFT...", True)
        set_devices_status_label(1, "Performing FFT analysis")

        '//for each 8 bit information
        tsprogress.Maximum = (n_samples_v2 + 1) * 4
        ' One progress step per output bin per channel matches the maximum of (N+1)*4.
        tsprogress.Value = 0

        For i = 0 To n_samples_v2
        Next i
        Me.Refresh()
        For ch As Integer = 0 To 3

            For k = 0 To n_samples_v2 '// For each X sample/point in time (Amplitude of the wave)

                tsprogress.Value = tsprogress.Value + 1
                imgpart(k) = 0
                realpart(k) = 0

                For n = 0 To n_samples_v2 ''// For each sample point we loops for n=[0..n_samples_v2]
                    ' Bin k sums each sample weighted by the cosine, and below by the sine, of
                    ' 2πkn/N.
                    realpart(k) += general_functions.plot(ch, n) * Cos(2 * PI * k * n / n_samples_v2)
                    ''//
                    imgpart(k) += general_functions.plot(ch, n) * Sin(2 * PI * k * n / n_samples_v2)
                Next n
            Next k

            For k = 0 To n_samples_v2
                ' Magnitudes are stored unscaled, unlike in fft.
                dft(ch, k) = System.Math.Sqrt((CDbl(realpart(k)) * (realpart(k))) + (imgpart(k) * imgpart(k)))
            Next k

        Next ch

        ' Dividing the period by 1000 gives seconds, so fft_step here is in Hz: 0.001 ms and 1000
        ' points give 1000 Hz per bin.
        fft_step = 1 / ((sample_period_ms / 1000) * n_samples_v2)
        show_fft = True
        drawing_changed = True
        log("Frequency analysis using FFT complete!", True)
    End Sub
    ''' <summary>
    ''' Performs the same direct DFT, progress counting and fft_step calculation as freq_analysis.
    ''' </summary>
    Private Sub fft_analysis()
        Dim realpart(0 To n_samples_v2) As Double
        Dim imgpart(0 To n_samples_v2) As Double

        Dim n As Integer '// Number of points to use for the transform
        Dim x As Double '//Samples for each point in time
        Dim rotate As Double
        Dim opp1 As Double
        Dim opp2 As Double

        Dim k As Integer
        Dim l As Integer
        Dim i As Integer
        Dim j As Integer

        log("Starting frequency analysis using FFT...", True)
        set_devices_status_label(1, "Performing FFT analysis")

        '//for each 8 bit information
        tsprogress.Maximum = (n_samples_v2 + 1) * 4
        tsprogress.Value = 0
        Me.Refresh()
        For ch As Integer = 0 To 3
            For k = 0 To n_samples_v2 ' // For each X sample/point in time (Amplitude of the wave) 
                tsprogress.Value = tsprogress.Value + 1
                realpart(k) = 0
                imgpart(k) = 0

                For n = 0 To n_samples_v2 ''// For each sample point we loops for n=[0..n_samples_v2]
                    realpart(k) += general_functions.plot(ch, n) * Cos(2 * PI * k * n / n_samples_v2)
                    ''//
                    imgpart(k) += general_functions.plot(ch, n) * Sin(2 * PI * k * n / n_samples_v2)
                Next n
            Next k

            For k = 0 To n_samples_v2
                dft(ch, k) = System.Math.Sqrt((realpart(k) * realpart(k)) + (imgpart(k) * imgpart(k)))
            Next k

        Next ch

        fft_step = 1 / ((sample_period_ms / 1000) * n_samples_v2)
        show_fft = True
        drawing_changed = True
        log("Frequency analysis using FFT complete!", True)
    End Sub

    ''' <summary>
    ''' Takes the first dropped file's path into drag_path and hands off to the load-data-stream
    ''' handler with the same arguments.
    ''' </summary>
    Private Sub PictureBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim file As String()
        Try
            ' Data without a file list, or any error raised while loading, ends up in the message
            ' box below.
            drag_path = CType(e.Data.GetData(DataFormats.FileDrop), Array).GetValue(0).ToString()
            LoadDataStreamToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            MsgBox("Error Doing Drag/Drop", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
        End Try
    End Sub

    ''' <summary>
    ''' Clamps the position of the marker being moved to 0 to n_samples_v2: with 5000 samples, 5100
    ''' becomes 5000 and -3 becomes 0.
    ''' </summary>
    Public Sub fix_moving_marker()
        If markers(moving_marker) < 0 Then
            markers(moving_marker) = 0
        ElseIf markers(moving_marker) > n_samples_v2 Then
            markers(moving_marker) = n_samples_v2
        End If

        ' The index is set to 999 after clamping, so it no longer names the marker that was just
        ' placed.
        moving_marker = 999
    End Sub
End Class
