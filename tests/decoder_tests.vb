Imports ScanaStudio.general_functions

' The protocol decoders run as the wizard runs them, on captures the tests write.
Public Class decoder_tests
    Private Shared Function wizard() As ScanaStudio.form_dec
        Return ScanaStudio.My.MyProject.Forms.form_dec
    End Function

    ' A capture at 1 MHz (9920 samples) whose channels hold the given levels, opened as a file.
    Private Shared Sub load(ByVal levels As Integer(,))
        ' Writes the levels to bus.scl through ui.write_scl and opens that file. The lambda is
        ' asked for a channel and a sample index, and any index past 9919 repeats that channel's
        ' last sample, so the writer can ask for more samples than the array holds without going
        ' out of bounds.
        ui.open(ui.write_scl("bus.scl", 0.001, Function(ch, k) If(k < 9920, levels(ch, k), levels(ch, 9919))))
    End Sub

    ''' <summary>
    ''' Builds the idle capture, a 4 by 9920 array (indices 0 to 3 and 0 to 9919), with every sample
    ''' of channel ch set to high(ch), so high needs at least four elements; the signal helpers then
    ''' draw over it.
    ''' </summary>
    Private Shared Function idle(ByVal high As Integer()) As Integer(,)
        Dim levels(3, 9919) As Integer
        For ch As Integer = 0 To 3
            For k As Integer = 0 To 9919
                levels(ch, k) = high(ch)
            Next
        Next
        Return levels
    End Function

    ''' <summary>
    ''' Sets count samples of one channel to value, starting at from. The end is clipped to 9919, so
    ''' callers may pass a count that runs past the capture, such as 10000 - at: from 9900 with a
    ''' count of 200 writes only 9900 to 9919. A count of zero or less writes nothing.
    ''' </summary>
    Private Shared Sub level(ByVal levels As Integer(,), ByVal ch As Integer, ByVal from As Integer, ByVal count As Integer, ByVal value As Integer)
        For k As Integer = from To Math.Min(from + count - 1, 9919)
            levels(ch, k) = value
        Next
    End Sub

    ' UART frames at 100 samples a bit: start, 8 bits LSB first, stop.
    Private Shared Sub uart(ByVal levels As Integer(,), ByVal ch As Integer, ByVal at As Integer, ByVal text As String)
        ' Each character takes 1100 samples: the start bit at at, data bit b at at + 100 * (b +
        ' 1), and a 200-sample stop level from at + 900.
        For Each c As Char In text
            level(levels, ch, at, 100, 0)
            For b As Integer = 0 To 7
                ' Only the low 8 bits of AscW are sent, LSB first; "H" (0x48) goes out as
                ' 0,0,0,1,0,0,1,0.
                level(levels, ch, at + 100 * (b + 1), 100, (AscW(c) >> b) And 1)
            Next
            level(levels, ch, at + 900, 200, 1)
            at += 1100
        Next
    End Sub

    ' The entries of a decoder slot: "start-stop text", text as the view shows it in hex.
    Private Shared Function entries(ByVal slot As Integer) As List(Of String)
        ' Walks std_bytes from index 0 and stops at the first entry whose start and stop samples
        ' are equal, which the loop takes as the end of the decoded entries.
        Dim result As New List(Of String)
        Dim i As Integer = 0
        While active_decoders(slot).std_bytes(i).start_sample <> active_decoders(slot).std_bytes(i).stop_sample
            With active_decoders(slot).std_bytes(i)
                ' Each string is start-stop and a space, then the pre text, hex text and post text
                ' of dec_text(0), then dec_text(3).pre_txt and the character equivalent, each
                ' after a bar; a UART byte reads "633-1433 0x48||[H]".
                result.Add(.start_sample & "-" & .stop_sample & " " & .dec_text(0).pre_txt & .dec_text(0).txt_hex & .dec_text(0).post_text & "|" & .dec_text(3).pre_txt & "|" & .dec_text(0).asci_chr_equiv)
            End With
            i += 1
        End While
        Return result
    End Function

    Private Shared Function decode(ByVal id As String) As Boolean
        ' Resets dec_to_edit to -1, so a value of 1 left by an editing case does not carry into
        ' this call.
        ScanaStudio.general_functions.dec_to_edit = -1
        ' CallByName calls the wizard method named "decode_" plus id, late bound, with the
        ' arguments False, 0, False, and its result is returned as the Boolean the tests assert
        ' on.
        Return CallByName(wizard(), "decode_" & id, CallType.Method, False, 0, False)
    End Function

    Private Shared Sub clear()
        ' Clears every decoder on the main form, so each test finds its first decoder in slot 0.
        ui.main().clear_all_decoders()
    End Sub

    ' SPI mode 0 bytes, MSB first, 100 samples a clock: CS (active low) on CH4, clock on CH3,
    ' MOSI on CH1, MISO on CH2.
    Private Shared Sub spi(ByVal levels As Integer(,), ByVal at As Integer, ByVal mosi As Integer, ByVal miso As Integer)
        ' Index 3 (CH4) is held low for 1000 samples from at, covering the eight 100-sample bits
        ' that begin 100 samples later.
        level(levels, 3, at, 1000, 0)
        For b As Integer = 0 To 7
            ' Bit b of each byte, MSB first, sits on MOSI and MISO over samples at + 100 + 100 *
            ' b; for 0xA5, MOSI carries 1,0,1,0,0,1,0,1.
            level(levels, 0, at + 100 + 100 * b, 100, (mosi >> (7 - b)) And 1)
            level(levels, 1, at + 100 + 100 * b, 100, (miso >> (7 - b)) And 1)
            ' The clock is high only in the second half of each bit, so its rising edge falls in
            ' the middle of a stable data bit. This needs the clock channel to idle low, which is
            ' why the SPI test passes {1, 1, 0, 1} to idle.
            level(levels, 2, at + 150 + 100 * b, 50, 1)
        Next
    End Sub

    ' An I2C transfer on SDA CH1 and SCL CH2: start, each byte MSB first with an ACK, stop.
    Private Shared Sub i2c(ByVal levels As Integer(,), ByVal at As Integer, ByVal bytes As Integer())
        ' SDA falls at at and SCL 50 samples later, both held low to the end of the capture, so
        ' SDA drops while SCL is still high, which is the start condition.
        level(levels, 0, at, 10000 - at, 0)
        level(levels, 1, at + 50, 10000 - at - 50, 0)
        Dim t As Integer = at + 100
        For Each value As Integer In bytes
            ' Nine clocks per byte: b from 0 to 7 sends the byte MSB first, and b = 8 drives SDA
            ' low as the acknowledge. SCL is high for the last 50 samples of each 100-sample bit.
            ' For 0xA0, the clocks give 1010000 and then a 0, so the I2C test expects address 0x50
            ' with a write.
            For b As Integer = 0 To 8
                level(levels, 0, t, 100, If(b < 8, (value >> (7 - b)) And 1, 0))
                level(levels, 1, t + 50, 50, 1)
                t += 100
            Next
        Next
        ' SDA is held low, SCL rises at t + 50 and stays high, and then SDA rises at t + 80 while
        ' SCL is high, which is the stop condition. These counts reach past sample 9919 and are
        ' clipped by level.
        level(levels, 0, t, 100, 0)
        level(levels, 1, t + 50, 10000 - t - 50, 1)
        level(levels, 0, t + 80, 10000 - t - 80, 1)
    End Sub

    ' Manchester bits, 100 samples a bit: a 1 rises in the middle of its bit, a 0 falls.
    Private Shared Sub manchester(ByVal levels As Integer(,), ByVal ch As Integer, ByVal at As Integer, ByVal bits As Integer())
        For Each b As Integer In bits
            ' The first half of each bit is 1 - b and the second half is b, so a 1 is 50 samples
            ' low then 50 high, and a 0 is the reverse.
            level(levels, ch, at, 50, 1 - b)
            level(levels, ch, at + 50, 50, b)
            at += 100
        Next
    End Sub

    ' A CAN data frame (standard id) at 100 samples a bit, with its CRC, stuffing and an ACK; a
    ' remote frame when it asks for a length.
    Private Shared Sub can(ByVal levels As Integer(,), ByVal ch As Integer, ByVal at As Integer, ByVal id As Integer, ByVal data As Integer(), Optional ByVal remote_length As Integer = -1)
        ' The bit list before stuffing starts with the start-of-frame 0, followed by the 11 id
        ' bits, MSB first.
        Dim bits As New List(Of Integer) From {0}
        For b As Integer = 10 To 0 Step -1
            bits.Add((id >> b) And 1)
        Next
        ' RTR is 1 only when remote_length is given, and it is followed by two 0 bits (IDE and
        ' r0).
        bits.AddRange({If(remote_length < 0, 0, 1), 0, 0})
        For b As Integer = 3 To 0 Step -1
            ' The 4-bit length is data.Length, or remote_length for a remote frame; a remote
            ' frame's data array is empty, so no data bits follow.
            bits.Add((If(remote_length < 0, data.Length, remote_length) >> b) And 1)
        Next
        For Each value As Integer In data
            For b As Integer = 7 To 0 Step -1
                bits.Add((value >> b) And 1)
            Next
        Next
        ' CRC-15 runs over every bit so far. Each bit is XORed with bit 14 of crc, crc is shifted
        ' left and masked to 15 bits, and when that XOR is 1 the polynomial 0x4599 is applied.
        Dim crc As Integer = 0
        For Each b As Integer In bits
            Dim top As Integer = ((crc >> 14) And 1) Xor b
            crc = (crc << 1) And &H7FFF
            If top = 1 Then crc = crc Xor &H4599
        Next
        ' The 15 CRC bits, MSB first, join the list before stuffing, so they are stuffed too and a
        ' stuff bit can follow the CRC's last bit.
        For b As Integer = 14 To 0 Step -1
            bits.Add((crc >> b) And 1)
        Next
        Dim stuffed As New List(Of Integer)
        Dim run As Integer = 0
        For Each b As Integer In bits
            ' run counts the equal bits at the end of stuffed. After five equal bits their
            ' complement is inserted and run restarts at 1, because the inserted bit begins the
            ' next run; so 0,0,0,0,0,0 becomes 0,0,0,0,0,1,0.
            If stuffed.Count > 0 AndAlso stuffed(stuffed.Count - 1) = b Then run += 1 Else run = 1
            stuffed.Add(b)
            If run = 5 Then
                stuffed.Add(1 - b)
                run = 1
            End If
        Next
        ' This tail is not stuffed: the CRC delimiter 1, the ACK slot 0, the ACK delimiter 1 and
        ' seven recessive end-of-frame bits.
        stuffed.AddRange({1, 0, 1, 1, 1, 1, 1, 1, 1, 1})
        For Each b As Integer In stuffed
            level(levels, ch, at, 100, b)
            at += 100
        Next
    End Sub

    ' A LIN frame at 100 samples a bit: break, delimiter, then sync, id and data as UART frames.
    Private Shared Sub lin(ByVal levels As Integer(,), ByVal ch As Integer, ByVal at As Integer, ByVal bytes As Integer())
        ' The break is 1400 samples low. Samples at + 1400 to at + 1499 keep the idle level as the
        ' delimiter, and the bytes start at at + 1500 as UART characters, so a list starting with
        ' 0x55 supplies the sync field.
        level(levels, ch, at, 1400, 0)
        ' ChrW turns each byte into a character so that uart can send it, and uart sends only its
        ' low 8 bits.
        uart(levels, ch, at + 1500, String.Concat(bytes.Select(Function(b) ChrW(b))))
    End Sub

    ' 1-Wire: a reset and presence, then each byte LSB first in 70-sample slots.
    Private Shared Sub onewire(ByVal levels As Integer(,), ByVal ch As Integer, ByVal at As Integer, ByVal bytes As Integer())
        ' The reset is 500 samples low, then the line is released for 30 samples, then a
        ' 120-sample low from at + 530 forms the presence pulse; the bytes begin at at + 1000.
        level(levels, ch, at, 500, 0)
        level(levels, ch, at + 530, 120, 0)
        at += 1000
        For Each value As Integer In bytes
            For b As Integer = 0 To 7
                ' Each bit slot is 70 samples: a 1 pulls the line low for 6 samples, a 0 for 60,
                ' and the rest stays at idle high. The nonzero result of (value >> b) And 1 counts
                ' as true, and 0x33 goes out LSB first as 1,1,0,0,1,1,0,0.
                level(levels, ch, at, If((value >> b) And 1, 6, 60), 0)
                at += 70
            Next
        Next
    End Sub

    ' A Maple frame on SDCKA CH1 and SDCKB CH2: a header of four SDCKB pulses while SDCKA is
    ' low, bit pairs (SDCKB read as SDCKA falls, SDCKA read as SDCKB falls), then the end.
    Private Shared Sub maple(ByVal levels As Integer(,), ByVal at As Integer, ByVal bytes As Integer())
        Dim t As Integer = at
        Dim a As Integer = 1, b As Integer = 1
        Dim steps As New List(Of Integer())
        ' put drives both lines from t to the end of the capture and moves t on by 20, so each
        ' call is a 20-sample step that the next call overwrites from its own start.
        Dim put = Sub(na As Integer, nb As Integer)
                      level(levels, 0, t, 10000 - t, na)
                      level(levels, 1, t, 10000 - t, nb)
                      t += 20
                  End Sub
        ' The header is SDCKA low, then four SDCKB low-high pulses, then both lines high.
        put(0, 1)
        For p As Integer = 1 To 4
            put(0, 0)
            put(0, 1)
        Next
        put(1, 1)
        For Each value As Integer In bytes
            ' Each pair is six steps (120 samples), so a byte takes 480 samples. B takes b1 while
            ' A is high, A falls with B stable, B returns high, A takes b2, B falls with A stable,
            ' and A returns high. 0x41 = 01000001 gives the pairs (0,1), (0,0), (0,0), (0,1).
            For pair As Integer = 0 To 3
                Dim b1 As Integer = (value >> (7 - 2 * pair)) And 1
                Dim b2 As Integer = (value >> (6 - 2 * pair)) And 1
                put(1, b1)
                put(0, b1)
                put(0, 1)
                put(b2, 1)
                put(b2, 0)
                put(1, 0)
            Next
        Next
        ' The end is both lines low, then A high, then both high.
        put(0, 0)
        put(1, 0)
        put(1, 1)
    End Sub

    <Fact>
    Public Sub uart_decodes_its_bytes()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   uart(levels, 0, 500, "Hi")
                   load(levels)
                   wizard().uart_ch.SelectedIndex = 0
                   ' At the capture's 1 MHz, 10000 baud is 100 samples a bit, matching the uart
                   ' helper.
                   wizard().text_baud.Text = "10000"
                   wizard().bits_per_transfer.SelectedIndex = 3
                   wizard().parity_check.Checked = False
                   wizard().inversed_logic.Checked = False
                   wizard().baud_rate_incorrect_warning.Checked = False
                   Assert.True(decode("uart"))
                   ' Each character gives two entries: START over the start bit, then the byte
                   ' with its character in brackets.
                   Assert.Equal({"500-600 START||", "633-1433 0x48||[H]", "1600-1700 START||", "1733-2533 0x69||[i]"}, entries(0).ToArray())
                   ' a wrong baud rate with the warning on: Yes decodes at the detected one
                   wizard().text_baud.Text = "4800" : wizard().baud_rate_incorrect_warning.Checked = True
                   ' ui.answer is the reply the ui helper gives to the program's prompts. It is
                   ' set back to OK right after, so later prompts are not answered Yes.
                   ui.answer = DialogResult.Yes
                   Assert.True(decode("uart"))
                   ui.answer = DialogResult.OK
                   ' The accepted rate is written back into text_baud.
                   Assert.Equal("9600", wizard().text_baud.Text)
                   ' Keeps only the byte entries and takes the text between the first space and
                   ' the first bar, so the check ignores the sample spans decoded at the new rate.
                   Assert.Equal({"0x48", "0x69"}, entries(0).Where(Function(e) e.Contains("0x")).Select(Function(e) e.Split(" "c)(1).Split("|"c)(0)).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub spi_decodes_both_lines()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 0, 1})
                   spi(levels, 500, &HA5, &H3C)
                   load(levels)
                   wizard().spi_mosi.SelectedIndex = 0 : wizard().spi_miso.SelectedIndex = 1 : wizard().spi_clk.SelectedIndex = 2 : wizard().spi_cs.SelectedIndex = 3
                   wizard().chk_miso.Checked = True : wizard().chk_mosi.Checked = True : wizard().spi_mode.SelectedIndex = 0 : wizard().spi_bits_per_trans.SelectedIndex = 3
                   wizard().LSB_first_spi.Checked = False : wizard().cs_active_low.Checked = True
                   Assert.True(decode("spi"))
                   ' The two bytes are only searched for in the joined entries, not at fixed
                   ' positions.
                   Dim texts As String = String.Join(" / ", entries(0))
                   Assert.Contains("0xA5", texts)
                   Assert.Contains("0x3C", texts)
               End Sub)
    End Sub

    <Fact>
    Public Sub i2c_decodes_address_data_and_acknowledges()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   i2c(levels, 500, {&HA0, &H42})
                   load(levels)
                   ' With decode_add_8 cleared, the expected address is the 7-bit 0x50 rather than
                   ' the 0xA0 byte that was drawn.
                   wizard().sda_combo.SelectedIndex = 0 : wizard().scl_combo.SelectedIndex = 1 : wizard().decode_add_8.Checked = False
                   Assert.True(decode("i2c"))
                   Assert.Equal({"449-549 START|S|", "599-1399 Write to slave: 0x50|W|", "1399-1499 ACKNOWLEDGE FROM SLAVE|A|", "1499-2299 0x42||[B]", "2299-2399 ACKNOWLEDGE FROM SLAVE|A|", "2429-2529 STOP|P|"}, entries(0).ToArray())
                   ' std_bytes(2) is the first acknowledge entry, and its dec_text(2).pre_txt
                   ' holds "ACK".
                   Assert.Equal("ACK", active_decoders(0).std_bytes(2).dec_text(2).pre_txt)
               End Sub)
    End Sub

    <Fact>
    Public Sub manchester_decodes_its_bits_with_the_stored_edge_convention()
        ui.run(Sub()
                   clear()
                   Dim bits As Integer() = {0, 0, 1, 0, 1, 1, 0, 0, 1, 1, 1, 0}
                   Dim levels = idle({0, 0, 0, 0})
                   manchester(levels, 2, 500, bits)
                   load(levels)
                   wizard().manchester_ch.SelectedIndex = 2
                   wizard().manchester_transistion01.Checked = True
                   Assert.True(decode("manchester"))
                   ' Takes the first character after the space in each entry, so each entry's text
                   ' must begin with its bit.
                   Assert.Equal(String.Join("", bits), String.Concat(entries(0).Select(Function(e) e.Split(" "c)(1)(0))))
                   ' re-run from its stored settings after the wizard showed the other convention
                   wizard().manchester_transistion10.Checked = True
                   ' The rerun must use the convention stored with the decoder; if it read the
                   ' checkbox just changed, every bit would come out inverted and the strings
                   ' would differ.
                   ui.main().refresh_decoders()
                   Assert.Equal(String.Join("", bits), String.Concat(entries(0).Select(Function(e) e.Split(" "c)(1)(0))))
               End Sub)
    End Sub

    <Fact>
    Public Sub can_decodes_a_frame_in_a_slot_of_its_own()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   can(levels, 1, 500, &H123, {&H11, &H22})
                   can(levels, 2, 500, &H45, {&H33})
                   load(levels)
                   ' Snapshot of the used flags of lin_decoders, compared after the CAN decodes to
                   ' show that they claim no LIN slot.
                   Dim lin_used As Boolean() = lin_decoders.Select(Function(l) l.used).ToArray()
                   wizard().can_baud_text.Text = "10000" : wizard().can_baud_rate_incorrect_warning.Checked = False
                   wizard().can_ch_combo.SelectedIndex = 1
                   ' an empty baud rate is refused and takes no slot
                   wizard().can_baud_text.Text = ""
                   Assert.False(decode("can"))
                   Assert.True(active_decoders.All(Function(d) d.id = ""))
                   wizard().can_baud_text.Text = "10000"
                   Assert.True(decode("can"))
                   wizard().can_ch_combo.SelectedIndex = 2
                   ' The second CAN decoder, on another channel, gets its own slot and its own
                   ' can_decoders index n; the channel stored at each index is checked below.
                   Assert.True(decode("can"))
                   ' 0x11 is expected as ChrW(17), and 0x22 as the double-quote character, written
                   ' "" inside the literal; the length entry shows no number in the view.
                   Assert.Equal({"500-600 START OF FRAME|S|", "601-1799 NORMAL ID: 0x123||", "1800-2500 Data length code:  Bytes||", "2500-3300 Data: 0x11||[" & ChrW(17) & "]", "3300-4100 Data: 0x22||[""]", "4100-5700 CRC CHECK : 0x4B7 OK||", "5800-5900 Acknowledge|A|", "6000-6700 End Of Frame|E|"}, entries(0).ToArray())
                   Assert.NotEqual(active_decoders(0).n, active_decoders(1).n)
                   Assert.Equal(1, can_decoders(active_decoders(0).n).channel)
                   Assert.Equal(2, can_decoders(active_decoders(1).n).channel)
                   Assert.Equal(lin_used, lin_decoders.Select(Function(l) l.used).ToArray())
                   ' the report gives in decimal what has no hexadecimal form, as the view does
                   ui.main().dec_show_in_hex.Checked = True
                   ui.main().write_decoding_report()
                   ' The report is read from dec_report.htm in the application's base directory.
                   Dim report As String = File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "dec_report.htm")
                   Assert.Contains("Data length code: 2 Bytes", report)
                   Assert.Contains("Data: 0x11", report)
                   ' a stuff bit after the CRC's last bit, and a remote frame asking for 2 bytes
                   levels = idle({1, 1, 1, 1})
                   ' A 0x100 frame carrying 0x0F on index 0, and a remote frame for 0x123 on index
                   ' 3 asking for 2 bytes with no data.
                   can(levels, 0, 500, &H100, {&HF})
                   can(levels, 3, 500, &H123, {}, 2)
                   load(levels)
                   wizard().can_ch_combo.SelectedIndex = 0
                   Assert.True(decode("can"))
                   wizard().can_ch_combo.SelectedIndex = 3
                   Assert.True(decode("can"))
                   ' Skip(4) passes the start, id, length and single data entries to reach the CRC
                   ' entry of the first frame.
                   Assert.Equal({"3400-5000 CRC CHECK : 0x6CA0 OK||", "5200-5300 Acknowledge|A|", "5400-6100 End Of Frame|E|"}, entries(0).Skip(4).ToArray())
                   ' Skip(2).Take(3) gives the remote frame's length, CRC and acknowledge entries;
                   ' its length also shows no number.
                   Assert.Equal({"1700-2400 Data length code:  Bytes||", "2400-3900 CRC CHECK : 0x5536 OK||", "4000-4100 Acknowledge|A|"}, entries(1).Skip(2).Take(3).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub lin_decodes_a_frame_and_ends_with_it()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   ' 0x55 is the sync byte, followed by the id 0x92 and two more bytes.
                   lin(levels, 3, 500, {&H55, &H92, &H34, &HCB})
                   load(levels)
                   wizard().show_spi_decoding.Checked = False
                   wizard().lin_ch.SelectedIndex = 3 : wizard().lin2.Checked = False
                   Assert.True(decode("lin"))
                   Dim found As List(Of String) = entries(0)
                   Assert.Equal("500-1900 BREAK|B|", found(0))
                   Assert.Contains(found, Function(e) e.Contains("0x34"))
                   Assert.EndsWith("|C|", found(found.Count - 1))
                   ' The LIN decode leaves show_spi_decoding cleared.
                   Assert.False(wizard().show_spi_decoding.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub onewire_and_maple_decode_their_bytes()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   onewire(levels, 0, 500, {&H33, &HCC})
                   load(levels)
                   wizard().onewire_ch.SelectedIndex = 0
                   Assert.True(decode("onewire"))
                   ' 0xCC gets no character in brackets, unlike 0x33.
                   Assert.Equal({"500-1000 RESET||", "1030-1150 PRESENCE||", "1500-2050 0x33||[3]", "2060-2556 0xCC||"}, entries(0).ToArray())
                   clear()
                   levels = idle({1, 1, 1, 1})
                   ' The last byte, 0x40, is the XOR of 0x41, 0x42 and 0x43, and the end entry
                   ' below reports the checksum OK.
                   maple(levels, 500, {&H41, &H42, &H43, &H40})
                   load(levels)
                   wizard().sdcka_combo.SelectedIndex = 0 : wizard().sdckb_combo.SelectedIndex = 1
                   Assert.True(decode("maple"))
                   Assert.Equal({"500-680 HEADER|H|", "720-1140 0x41||[A]", "1200-1620 0x42||[B]", "1680-2100 0x43||[C]", "2160-2580 0x40||[@]", "2620-2660 END (checksum OK)|E|"}, entries(0).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub decoders_rerun_on_new_samples_and_write_the_report()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   uart(levels, 0, 500, "Hi")
                   load(levels)
                   wizard().uart_ch.SelectedIndex = 0 : wizard().text_baud.Text = "10000" : wizard().bits_per_transfer.SelectedIndex = 3
                   wizard().baud_rate_incorrect_warning.Checked = True
                   ' With the warning on, the reply No still lets the decode return True.
                   ui.answer = DialogResult.No
                   Assert.True(decode("uart"))
                   ' new samples, as a capture or the generator leaves them, then the re-run they call
                   levels = idle({1, 1, 1, 1})
                   uart(levels, 0, 500, "Yo")
                   ' Writes straight into the shared plot array for channel 0 without opening a
                   ' file, so only refresh_decoders can bring the entries up to date.
                   For k As Integer = 0 To 9919
                       plot(0, k) = levels(0, k)
                   Next
                   ui.messages.Clear()
                   ui.main().refresh_decoders()
                   Assert.Empty(ui.messages)
                   ' entries(0)(1) is the byte entry for "Y" (0x59), since entry 0 is START.
                   Assert.Contains("0x59||[Y]", entries(0)(1))
                   ' The refresh also rewrote the report, whose heading names the decoder and
                   ' channel and which holds the second byte 0x6F ("o").
                   Dim report As String = File.ReadAllText(AppDomain.CurrentDomain.BaseDirectory & "dec_report.htm")
                   Assert.Contains("<h2>UART on CH1</h2>", report)
                   Assert.Contains("0x6F", report)
                   ' "Always display" shows the report window after a decode
                   ui.main().AlwaysDisplaToolStripMenuItem.Checked = True
                   ui.main().refresh_decoders()
                   Assert.True(ScanaStudio.My.MyProject.Forms.Form_report.Visible)
                   ScanaStudio.My.MyProject.Forms.Form_report.Hide()
                   ui.main().AlwaysDisplaToolStripMenuItem.Checked = False
                   ' a new entry over an old one shows no stale character
                   clear_previous_dec_text(0)
                   ' clear_previous_dec_text(0) must empty the character equivalent of slot 0's
                   ' entries, checked here on the second entry.
                   Assert.Equal("", active_decoders(0).std_bytes(1).dec_text(0).asci_chr_equiv)
                   ui.answer = DialogResult.OK
               End Sub)
    End Sub

    <Fact>
    Public Sub removing_a_decoder_keeps_the_other_slots_apart()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   uart(levels, 0, 500, "Hi")
                   uart(levels, 3, 500, "Yo")
                   load(levels)
                   wizard().text_baud.Text = "10000" : wizard().baud_rate_incorrect_warning.Checked = False
                   wizard().uart_ch.SelectedIndex = 0
                   Assert.True(decode("uart"))
                   wizard().uart_ch.SelectedIndex = 3
                   Assert.True(decode("uart"))
                   ' Removing slot 0 moves the CH4 UART decoder down to slot 0 with its own
                   ' entries (0x59 from "Yo") and leaves slot 1 empty.
                   wizard().remove_decoder_active_list(0)
                   Assert.Equal("uart", active_decoders(0).id)
                   Assert.Contains("0x59", entries(0)(1))
                   Assert.Equal("", active_decoders(1).id)
                   ' Slots 6 and 7 must still hold different std_bytes arrays, so an entry written
                   ' to one does not appear in the other.
                   Assert.NotSame(active_decoders(6).std_bytes, active_decoders(7).std_bytes)
                   ' a decoder edited onto the channel of an earlier slot stays one decoder
                   wizard().onewire_ch.SelectedIndex = 1
                   ' The new onewire decoder on index 1 takes slot 1.
                   Assert.True(decode("onewire"))
                   ScanaStudio.general_functions.dec_to_edit = 1
                   wizard().onewire_ch.SelectedIndex = 3
                   ' Yes answers the prompt about the channel that slot 0 already uses, so the
                   ' edited onewire decoder ends in slot 0 in place of the UART decoder. ui.answer
                   ' stays Yes until it is reset further down.
                   ui.answer = DialogResult.Yes
                   Assert.True(wizard().decode_onewire(False, 0, True))
                   Assert.Equal({"onewire", ""}, {active_decoders(0).id, active_decoders(1).id})
                   ' two decoders on the channel a new one takes are both cleared
                   clear()
                   wizard().sda_combo.SelectedIndex = 0 : wizard().scl_combo.SelectedIndex = 1
                   Assert.True(decode("i2c"))
                   wizard().sda_combo.SelectedIndex = 2 : wizard().scl_combo.SelectedIndex = 3
                   Assert.True(decode("i2c"))
                   ScanaStudio.general_functions.dec_to_edit = 1
                   wizard().scl_combo.SelectedIndex = 1
                   ' After this edit, slot 1's I2C decoder shares SCL index 1 with slot 0.
                   Assert.True(wizard().decode_i2c(False, 0, True))
                   wizard().onewire_ch.SelectedIndex = 1
                   ' The new onewire decoder on index 1 meets both I2C decoders; with the reply
                   ' still Yes, both are removed and the onewire decoder lands in slot 0.
                   Assert.True(decode("onewire"))
                   ui.answer = DialogResult.OK
                   Assert.Equal({"onewire", ""}, {active_decoders(0).id, active_decoders(1).id})
               End Sub)
    End Sub

    <Fact>
    Public Sub wrong_settings_give_the_programs_messages()
        ui.run(Sub()
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   uart(levels, 0, 500, "Hi")
                   load(levels)
                   ui.messages.Clear()
                   wizard().uart_ch.SelectedIndex = 0 : wizard().baud_rate_incorrect_warning.Checked = True
                   wizard().text_baud.Text = ""
                   ' An empty rate gives "Please define a BAUD rate first".
                   Assert.False(decode("uart"))
                   wizard().text_baud.Text = "200000"
                   ' 200000 baud is 5 samples a bit at 1 MHz, which gives "Sampling frequency too
                   ' low"; both decodes return False.
                   Assert.False(decode("uart"))
                   Assert.Contains(ui.messages, Function(m) m.Contains("Please define a BAUD rate first"))
                   Assert.Contains(ui.messages, Function(m) m.Contains("Sampling frequency too low"))
               End Sub)
    End Sub

    <Fact>
    Public Sub a_byte_typed_into_the_watch_list_is_kept_and_watched()
        ui.run(Sub()
                   Dim panel As ScanaStudio.form_dec_main = ScanaStudio.My.MyProject.Forms.form_dec_main
                   ui.open_panel(ui.main().tsbutton_show_decoder_main, panel)
                   panel.Button15.PerformClick()
                   Dim grid As DataGridView = panel.DataGridView1
                   For Each typed As String In {"3C", "0x41"}
                       ' Each value is typed into column 1 of the new row; "3C" and "0x41" are
                       ' both read as hexadecimal, as the expected 0x3C and 65 show.
                       grid.CurrentCell = grid.Item(1, grid.NewRowIndex)
                       grid.BeginEdit(True)
                       grid.EditingControl.Text = typed
                       grid.EndEdit()
                       ui.pump(100)
                   Next
                   ' Row 0 gets all three columns filled from the hex value: decimal 60, 0x3C and
                   ' "<".
                   Assert.Equal({"60", "0x3C", "<"}, {CStr(grid.Item(0, 0).Value), CStr(grid.Item(1, 0).Value), CStr(grid.Item(2, 0).Value)})
                   Assert.Equal(2, ui.main().n_highligh_bytes)
                   ' Each kept byte becomes a highlight byte in order: 0x3C = 60 and 0x41 = 65.
                   Assert.Equal({60, 65}, ui.main().highlight_bytes.Take(2).ToArray())
                   ' a decimal above a byte is held to 255
                   grid.CurrentCell = grid.Item(0, grid.NewRowIndex)
                   grid.BeginEdit(True)
                   grid.EditingControl.Text = "300"
                   grid.EndEdit()
                   ui.pump(100)
                   Assert.Equal({"255", "0xFF"}, {CStr(grid.Item(0, 2).Value), CStr(grid.Item(1, 2).Value)})
                   panel.Button15.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub the_wizard_opens_fresh_each_time()
        ui.run(Sub()
                   ui.open_panel(ui.main().tsbutton_show_decoder_main, ScanaStudio.My.MyProject.Forms.form_dec_main)
                   ScanaStudio.My.MyProject.Forms.form_dec_main.but_add_dec.PerformClick()
                   wizard().tree_dec.SelectedNode = wizard().tree_dec.Nodes.Item("lin")
                   ' With the lin node selected, Next moves the wizard to step 1.
                   wizard().but_next.PerformClick()
                   Assert.Equal(1, wizard().add_dec_selected_step)
                   wizard().text_baud.Text = "1234"
                   wizard().Close()
                   ' Closing the wizard and clearing both the tree selection and
                   ' last_chosed_protocol means the next opening starts at step 0 with the default
                   ' 9600, and the 1234 typed here is gone.
                   wizard().tree_dec.SelectedNode = Nothing
                   ScanaStudio.general_functions.last_chosed_protocol = ""
                   ScanaStudio.My.MyProject.Forms.form_dec_main.but_add_dec.PerformClick()
                   Assert.Equal(0, wizard().add_dec_selected_step)
                   Assert.Equal("9600", wizard().text_baud.Text)
                   ' Next with no protocol selected stays at step 0.
                   wizard().but_next.PerformClick()
                   Assert.Equal(0, wizard().add_dec_selected_step)
                   wizard().Close()
                   ' editing a decoder: Previous and No to its removal stay on the settings, whose
                   ' Finish decodes
                   clear()
                   Dim levels = idle({1, 1, 1, 1})
                   uart(levels, 0, 500, "Hi")
                   load(levels)
                   wizard().uart_ch.SelectedIndex = 0 : wizard().text_baud.Text = "10000" : wizard().baud_rate_incorrect_warning.Checked = False
                   Assert.True(decode("uart"))
                   ' The active list is reorganised before item 0 of the panel's checklist is
                   ' selected and edited.
                   ui.main().reorganise_active_enc_list()
                   ScanaStudio.My.MyProject.Forms.form_dec_main.current_dec_checklist.SelectedIndex = 0
                   ScanaStudio.My.MyProject.Forms.form_dec_main.EditDecoderToolStripMenuItem.PerformClick()
                   ui.answer = DialogResult.No
                   wizard().but_prev.PerformClick()
                   ' The reply goes back to OK right away, so no later prompt is refused.
                   ui.answer = DialogResult.OK
                   Assert.Equal(1, wizard().add_dec_selected_step)
                   ' On the settings step, Next finishes: the wizard is hidden, and slot 0 still
                   ' holds the uart decoder.
                   wizard().but_next.PerformClick()
                   Assert.False(wizard().Visible)
                   Assert.Equal("uart", active_decoders(0).id)
               End Sub)
    End Sub
End Class
