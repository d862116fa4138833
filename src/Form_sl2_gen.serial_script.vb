' Turns a line-based serial script into rows of the shared bit_table, one row per emitted bit,
' with the level in column 0, the current bit_period in column 1 and the current uart_bit_count in
' column 2, while bit_count marks the next free row. The text is first stripped of // comments and
' then consumed one vbLf-terminated line at a time. Each line is matched against keywords in a
' fixed order. Settings lines change only the rows emitted by later lines. Data lines either write
' raw levels or build full UART frames with start, data, optional parity and stop rows mapped
' through bit_polarity. The Boolean result is True when a line is rejected, with syntax_last_error
' naming the line or the problem; rows written before a rejection stay in bit_table.
Option Strict Off
Option Explicit On

Partial Public Class Form_sl2_gen
	Inherits Form

	''' <summary>
	''' bit_count is reset to zero once comments are removed, so callers must not rely on rows from
	''' a previous call. All parse state below (rate, polarity, parity, stop count, bit order) is
	''' local and restarts at its defaults on each call.
	''' </summary>
	Function process_serial_text(ByVal brute_serial_data As String) As Boolean
		
		Dim temporary_data_holder As String
		
		Dim num As Integer
		Dim numstr As String
		Dim temp As Integer
		Dim pos As Integer
		Dim i As Integer
		
		' Holds the figure written to column 1 of every row: the BAUD= value as given, or 1000
		' divided by the PERIOD= value, so BAUD=1000 and PERIOD=1 give the same 1000. It stays 0
		' until one of them is read.
		Dim bit_period As Integer
		' Starts at 0 and is used as the first index into bit_polarity for framed bits only; raw
		' b, b0=, b1=, B and B0x rows bypass it.
		Dim polarity As Integer
		
		Dim lsb_first As Boolean
		
		Dim new_line_pos As Integer
		Dim str_line As String
		
		Dim uart_parity As String 'must be uppercase
		' Holds the number of stop rows minus one. The default 1 yields two stop rows per frame,
		' because each frame's stop loop runs from 0 to this value; USTOP=n sets it to n - 1.
		Dim uart_bit_count As Integer
		' Counts the one bits of the current frame's data byte, only while parity is enabled, and
		' is reset before each frame.
		Dim uart_parity_cpt As Integer
		
		Dim message_bit_count As Integer
		Dim char_cursor As Integer
		Dim byte_str As String
		
		Dim discard As Boolean
		
		' A Nothing input leaves bit_table and bit_count untouched. Through Exit Function it
		' returns the Boolean default False, the same result as a successful parse.
		If brute_serial_data Is Nothing Then
			Exit Function
		End If
		
		uart_bit_count = 1
		uart_parity = "N" 'No parity by default
		
		lsb_first = True 'LSB First by default
		
		discard = False
		
		temporary_data_holder = brute_serial_data
		If Not temporary_data_holder.EndsWith(vbLf) Then temporary_data_holder &= vbLf ' the last line ends like the others
		
		If temporary_data_holder.Length = 0 Then
			Return discard
		End If
		
		' Removes each // comment up to, but not including, the vbLf that ends its line, so the
		' line structure survives; "B65 //x" followed by vbLf becomes "B65 " followed by vbLf. The
		' loop repeats until InStr finds no more "//", so any "//" anywhere cuts the rest of its
		' line.
		Do
			pos = InStr(1, temporary_data_holder, "//") 'search COMMENTS
			If pos <> 0 Then
				new_line_pos = InStr(pos, temporary_data_holder, vbLf)
				If new_line_pos = 0 Then
					new_line_pos = temporary_data_holder.Length
				End If
				temporary_data_holder = Microsoft.VisualBasic.Mid(temporary_data_holder, 1, pos - 1) & Microsoft.VisualBasic.Mid(temporary_data_holder, new_line_pos, temporary_data_holder.Length - new_line_pos + 1)
			End If
		Loop Until pos = 0
		
		
		' Resets the shared row counter only after the text is known to be non-Nothing, so every
		' call that gets this far rebuilds bit_table from row 0.
		bit_count = 0
		
		If temporary_data_holder.Length = 0 Then
			Return discard
		End If
		
		' Each pass consumes exactly one line from the front of temporary_data_holder, in script
		' order. Settings are applied as they are met, so the same data line gives different rows
		' depending on which settings lines come before it.
		Do
			'Before anything : find next /n and line separation !!
			new_line_pos = InStr(1, temporary_data_holder, vbLf)
			
			If new_line_pos = 0 Then
				new_line_pos = temporary_data_holder.Length
			End If
			
			' The slice keeps the vbLf and Trim removes only spaces, so str_line still ends with
			' that vbLf. Every value below is read with Mid(str_line, pos, Length - pos), which
			' stops one character short and drops the vbLf; for "BAUD=9600" plus vbLf, Length is
			' 10, pos becomes 6 and Mid returns "9600".
			str_line = Microsoft.VisualBasic.Mid(temporary_data_holder, 1, new_line_pos)
			str_line = Trim(str_line)
			If str_line.Length < 2 Then 'we do not engage any action for lines with ONE character only => do not engage any action for : empty lines (with one lf char), lines with one char only
			Else
				' The raw line is stored first so that a rejection without its own message reports
				' the line itself, and the unknown-command case appends to it.
				syntax_last_error = str_line
				
				' Keywords are matched case-sensitively with InStr anywhere in the line, and the
				' first match in this chain wins. The order keeps BAUD=, USTOP=, UCHR=, LSB_FIRST
				' and MSB_FIRST ahead of the single-letter B and U tests that would also match
				' them. The test pos And Not pos = 0 parses as pos And (Not (pos = 0)), a bitwise
				' And with -1, so it is true whenever pos is nonzero.
				pos = InStr(1, str_line, "BAUD=")
				If pos And Not pos = 0 Then
					If str_line.Length = "BAUD=".Length Then
						discard = True
						Return discard
					End If
					pos = pos + "BAUD=".Length
					numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
					' Val returns 0 for text with no leading number, so an empty or non-numeric
					' rate is rejected here.
					If Val(numstr) = 0 Then
						syntax_last_error = "Error in BAUD rate or no BAUD rate specified"
						discard = True
						Return discard
					End If
					
					' The rate may not exceed 1000 / gen_sample_period_ms; for example, a
					' gen_sample_period_ms of 0.01 allows up to 100000.
					If Val(numstr) > (1000 / gen_sample_period_ms) Then
						syntax_last_error = "Error in BAUD rate (cannot exceed Sampling rate)"
						discard = True
						Return discard
					End If
					'UART is based on fixed Baud Rate, not bit period , so Baud rate is directly set
					bit_period = Val(numstr)
				Else
					pos = InStr(1, str_line, "PERIOD=")
					If pos And Not pos = 0 Then
						If str_line.Length = "PERIOD=".Length Then
							discard = True
							Return discard
						End If
						pos = pos + "PERIOD=".Length
						numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
						If Val(numstr) = 0 Then
							syntax_last_error = "Error in period time or no period specified"
							discard = True
							Return discard
						End If
						
						' This rejects any period shorter than gen_sample_period_ms. With
						' gen_sample_period_ms = 0.01, PERIOD=0.005 gives 200000 against a limit
						' of 100000 and is refused.
						If 1000 / Val(numstr) > (1000 / gen_sample_period_ms) Then
							syntax_last_error = "Error in period time (cannot be smaller than sampling resolution)"
							discard = True
							Return discard
						End If
						
						' The assignment to an Integer rounds under Option Strict Off, so
						' PERIOD=0.104 stores 1000 / 0.104 = 9615.38 as 9615.
						bit_period = 1000 / Val(numstr)
					Else
						pos = InStr(1, str_line, "USTOP=")
						If pos And Not pos = 0 Then
							If str_line.Length = "USTOP=".Length Then
								discard = True
								Return discard
							End If
							pos = pos + "USTOP=".Length
							numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
							' USTOP=1 gives 0 and one stop row, and USTOP=2 gives 1 and two stop
							' rows. USTOP=0 or a non-numeric value gives -1, and the line is
							' rejected.
							uart_bit_count = Val(numstr) - 1
							If uart_bit_count < 0 Then
								discard = True
								Return discard
							End If
						Else
							pos = InStr(1, str_line, "POLARITY=")
							If pos And Not pos = 0 Then
								If str_line.Length = "POLARITY=".Length Then
									discard = True
									Return discard
								End If
								pos = pos + "POLARITY=".Length
								numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
								' Only 0 and 1 pass the check below. The value selects the first
								' index of bit_polarity for all later framed bits.
								polarity = Val(numstr)
								If (polarity > 1) Or (polarity < 0) Then
									discard = True
									Return discard
								End If
							Else
								pos = InStr(1, str_line, "PARITY=")
								If pos And Not pos = 0 Then
									If str_line.Length = "PARITY=".Length Then
										discard = True
										Return discard
									End If
									pos = pos + ("PARITY=").Length
									numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
									
									' N is taken only as the first letter, so NONE selects no
									' parity and EVEN even; E and O are then searched for anywhere
									' in the value, in that order.
									If InStr(1, numstr, "N") = 1 Then
										uart_parity = "N"
									ElseIf Not InStr(1, numstr, "E") = 0 Then
										uart_parity = "E"
									ElseIf Not InStr(1, numstr, "O") = 0 Then
										uart_parity = "O"
									Else
										discard = True
										Return discard
									End If
									
									If uart_bit_count < 0 Then
										discard = True
										Return discard
									End If
								Else
									pos = InStr(1, str_line, "UCHR=")
									If pos And Not pos = 0 Then
										If str_line.Length = "UCHR=".Length Then
											discard = True
											Return discard
										End If
										pos = pos + "UCHR=".Length
										' Every character of the value becomes its own UART frame,
										' in order. Trim removed only the outer spaces, so inner
										' spaces are sent as code 32.
										Dim chrstr As String = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
										For char_cursor = 0 To chrstr.Length - 1
											byte_str = Microsoft.VisualBasic.Mid(chrstr, char_cursor + 1, 1)
											If byte_str.Length = 0 Then
												discard = True
												Return discard
											End If
											' A code below 15 ends the whole UCHR= line by jumping
											' to next_line. Characters after it are not sent,
											' while the frames already emitted for earlier
											' characters remain.
											temp = Microsoft.VisualBasic.Asc(byte_str)
											
											If temp < 15 Then
												GoTo next_line
											End If
											
											numstr = ""
											num = temp
											
											' Builds the binary digits most significant first by
											' prepending num Mod 2 and halving, then pads the
											' result to eight digits. For A, code 65, this gives
											' 1000001 and then 01000001. A value of 0 still yields
											' one digit because the loop test is at the bottom.
											Do
												
												temp = num Mod 2
												numstr = temp & numstr
												num = num \ 2
												
											Loop Until num = 0
											
											Do While Len(numstr) < 8
												numstr = "0" & numstr
												
											Loop
											
											' Only the very first row of the table gets this
											' leading idle row. A frame that follows earlier rows
											' of any kind, even raw b rows, starts directly with
											' its start bit.
											If bit_count = 0 Then
												bit_table(bit_count, 0) = bit_polarity(polarity, 1) 'Iddle time, during which line is HIGH
												bit_table(bit_count, 1) = bit_period
												bit_table(bit_count, 2) = uart_bit_count
												bit_count = bit_count + 1
											End If
											
											
											uart_parity_cpt = 0

											' Start bit: level 0 mapped through bit_polarity, so
											' the chosen polarity decides the stored value.
											bit_table(bit_count, 0) = bit_polarity(polarity, 0)
											bit_table(bit_count, 1) = bit_period
											bit_table(bit_count, 2) = uart_bit_count
											bit_count = bit_count + 1

											' numstr holds the most significant digit first, so
											' LSB-first walks its positions from 8 down to 1 and
											' MSB-first from 1 up to 8. For 01000001, LSB-first
											' emits 1,0,0,0,0,0,1,0 before mapping.
											If lsb_first <> False Then
												For i = 7 To 0 Step -1
													bit_table(bit_count, 0) = bit_polarity(polarity, Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)))
													If uart_parity <> "N" Then
														If Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)) = 1 Then
															uart_parity_cpt = uart_parity_cpt + 1
														End If
													End If
													bit_table(bit_count, 1) = bit_period
													bit_table(bit_count, 2) = uart_bit_count
													bit_count = bit_count + 1
												Next i
											Else
												For i = 0 To 7
													If uart_parity <> "N" Then
														If Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)) = 1 Then
															uart_parity_cpt = uart_parity_cpt + 1
														End If
													End If
													bit_table(bit_count, 0) = bit_polarity(polarity, Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)))
													bit_table(bit_count, 1) = bit_period
													bit_table(bit_count, 2) = uart_bit_count
													bit_count = bit_count + 1
												Next i
											End If
											
											' Even parity adds a 0, before mapping, when the count
											' of ones is already even and a 1 otherwise, so the
											' total of ones including the parity bit is even. For
											' A, with two ones, even parity adds 0.
											If uart_parity = "E" Then
												If IsEven(uart_parity_cpt) Then
													bit_table(bit_count, 0) = bit_polarity(polarity, 0)
													bit_table(bit_count, 1) = bit_period
													bit_table(bit_count, 2) = uart_bit_count
													bit_count = bit_count + 1
													
												Else
													bit_table(bit_count, 0) = bit_polarity(polarity, 1)
													bit_table(bit_count, 1) = bit_period
													bit_table(bit_count, 2) = uart_bit_count
													bit_count = bit_count + 1
												End If
											End If
											
											' Odd parity is the inverse: a 1 when the count is
											' even and a 0 when it is odd, which leaves an odd
											' total. For A, odd parity adds 1.
											If uart_parity = "O" Then
												If IsEven(uart_parity_cpt) Then
													bit_table(bit_count, 0) = bit_polarity(polarity, 1)
													bit_table(bit_count, 1) = bit_period
													bit_table(bit_count, 2) = uart_bit_count
													bit_count = bit_count + 1
												Else
													bit_table(bit_count, 0) = bit_polarity(polarity, 0)
													bit_table(bit_count, 1) = bit_period
													bit_table(bit_count, 2) = uart_bit_count
													bit_count = bit_count + 1
													
												End If
											End If
											
											' Writes uart_bit_count + 1 stop rows at the idle
											' level. With the defaults (no parity, uart_bit_count
											' 1), each character takes 1 start + 8 data + 2 stop =
											' 11 rows, plus the idle row when the table was empty.
											For i = 0 To uart_bit_count
												
												bit_table(bit_count, 0) = bit_polarity(polarity, 1)
												bit_table(bit_count, 1) = bit_period
												bit_table(bit_count, 2) = uart_bit_count
												bit_count = bit_count + 1
												
											Next i
											
										Next char_cursor

									Else
										' LSB_FIRST and MSB_FIRST only set the bit order for later
										' B, B0x, U, U0x and UCHR= lines; the rest of the line is
										' ignored.
										pos = InStr(1, str_line, "LSB_FIRST")
										If pos And Not pos = 0 Then
											lsb_first = True
										Else
											pos = InStr(1, str_line, "MSB_FIRST")
											If pos And Not pos = 0 Then
												lsb_first = False
											Else
												' b1=N appends N rows at level 1, written directly
												' rather than through bit_polarity. A count of zero
												' or less appends nothing, and an empty value is
												' rejected.
												pos = InStr(1, str_line, "b1=")
												If pos And Not pos = 0 Then
													pos = pos + "b1=".Length
													numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
													If numstr.Length = 0 Then
														discard = True
														Return discard
													End If
													temp = Val(numstr)
													If temp > 0 Then
														For message_bit_count = 0 To temp - 1
															bit_table(bit_count, 0) = 1
															bit_table(bit_count, 1) = bit_period
															bit_table(bit_count, 2) = uart_bit_count
															bit_count = bit_count + 1
														Next message_bit_count
													End If
												Else
													' Works the same way as b1=, but writes level 0.
													pos = InStr(1, str_line, "b0=")
													If pos And Not pos = 0 Then
														pos = pos + "b0=".Length
														numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
														If numstr.Length = 0 Then
															discard = True
															Return discard
														End If
														temp = Val(numstr)
														If temp > 0 Then
															For message_bit_count = 0 To temp - 1
																bit_table(bit_count, 0) = 0
																bit_table(bit_count, 1) = bit_period
																bit_table(bit_count, 2) = uart_bit_count
																bit_count = bit_count + 1
															Next message_bit_count
														End If
													Else
														' Unlike the other keywords, b must be the first
														' character of the trimmed line. bN appends a single
														' row whose level is Val of the rest, such as 1 for
														' b1.
														pos = InStr(1, str_line, "b")
														If pos = 1 Then
															pos = pos + "b".Length
															numstr = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
															If numstr.Length = 0 Then
																discard = True
																Return discard
															End If
															temp = Val(numstr)
															bit_table(bit_count, 0) = temp
															bit_table(bit_count, 1) = bit_period
															bit_table(bit_count, 2) = uart_bit_count
															bit_count = bit_count + 1
														Else
															' B0x takes a hex byte, and the &H prefix lets Val
															' read it, so B0x41 gives 65. The eight data rows
															' are written as raw 0 or 1 in the current bit
															' order, with no start, parity or stop rows and no
															' bit_polarity mapping.
															pos = InStr(1, str_line, "B0x")
															If pos And Not pos = 0 Then
																If str_line.Length = "B0x".Length Then
																	discard = True
																	Return discard
																End If
																pos = pos + "B0x".Length
																byte_str = "&H" & Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
																If byte_str.Length = 0 Then
																	discard = True
																	Return discard
																End If
																temp = Val(byte_str)
																numstr = ""
																num = temp
																
																Do
																	
																	temp = num Mod 2
																	numstr = temp & numstr
																	num = num \ 2
																	
																Loop Until num = 0
																
																Do While Len(numstr) < 8
																	numstr = "0" & numstr
																	
																Loop
																If lsb_first Then
																	For i = 7 To 0 Step -1
																		bit_table(bit_count, 0) = Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1))
																		bit_table(bit_count, 1) = bit_period
																		bit_table(bit_count, 2) = uart_bit_count
																		bit_count = bit_count + 1
																	Next i
																Else
																	For i = 0 To 7
																		bit_table(bit_count, 0) = Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1))
																		bit_table(bit_count, 1) = bit_period
																		bit_table(bit_count, 2) = uart_bit_count
																		bit_count = bit_count + 1
																	Next i
																End If
																
																
															Else
																pos = InStr(1, str_line, "B")
																' B takes a decimal byte and is skipped when the
																' line contains 0x anywhere, so such lines fall
																' through to the U tests. B65 gives 01000001 and
																' eight raw data rows, just like B0x41.
																If (pos And Not pos = 0) And (InStr(1, str_line, "0x") = 0) Then
																	If str_line.Length = "B".Length Then
																		discard = True
																		Return discard
																	End If
																	pos = pos + "B".Length
																	byte_str = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
																	If byte_str.Length = 0 Then
																		discard = True
																		Return discard
																	End If
																	temp = Val(byte_str)
																	numstr = ""
																	num = temp
																	
																	Do
																		
																		temp = num Mod 2
																		numstr = temp & numstr
																		num = num \ 2
																		
																	Loop Until num = 0
																	
																	Do While Len(numstr) < 8
																		numstr = "0" & numstr
																		
																	Loop
																	If lsb_first Then
																		For i = 7 To 0 Step -1
																			bit_table(bit_count, 0) = Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1))
																			bit_table(bit_count, 1) = bit_period
																			bit_table(bit_count, 2) = uart_bit_count
																			bit_count = bit_count + 1
																		Next i
																	Else
																		For i = 0 To 7
																			bit_table(bit_count, 0) = Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1))
																			bit_table(bit_count, 1) = bit_period
																			bit_table(bit_count, 2) = uart_bit_count
																			bit_count = bit_count + 1
																		Next i
																	End If
																Else
																	' U0x sends one hex byte as a full UART frame, built
																	' the same way as each UCHR= character: an idle row
																	' if the table is empty, then start, eight data rows
																	' in the current order, optional parity and
																	' uart_bit_count + 1 stop rows, all through
																	' bit_polarity. Unlike UCHR=, no low code is
																	' skipped.
																	pos = InStr(1, str_line, "U0x")
																	If pos And Not pos = 0 Then
																		If str_line.Length = "U0x".Length Then
																			discard = True
																			Return discard
																		End If
																		pos = pos + "U0x".Length
																		byte_str = "&H" & Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
																		If byte_str.Length = 0 Then
																			discard = True
																			Return discard
																		End If
																		temp = Val(byte_str)
																		numstr = ""
																		num = temp
																		
																		Do
																			
																			temp = num Mod 2
																			numstr = temp & numstr
																			num = num \ 2
																			
																		Loop Until num = 0
																		
																		Do While Len(numstr) < 8
																			numstr = "0" & numstr
																			
																		Loop
																		If bit_count = 0 Then
																			bit_table(bit_count, 0) = bit_polarity(polarity, 1) 'Iddle time, during which line is HIGH
																			bit_table(bit_count, 1) = bit_period
																			bit_table(bit_count, 2) = uart_bit_count
																			bit_count = bit_count + 1
																		End If
																		
																		
																		uart_parity_cpt = 0

																		bit_table(bit_count, 0) = bit_polarity(polarity, 0)
																		bit_table(bit_count, 1) = bit_period
																		bit_table(bit_count, 2) = uart_bit_count
																		bit_count = bit_count + 1

																		If lsb_first Then
																			For i = 7 To 0 Step -1
																				bit_table(bit_count, 0) = bit_polarity(polarity, Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)))
																				If uart_parity <> "N" Then
																					If Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)) = 1 Then
																						uart_parity_cpt = uart_parity_cpt + 1
																					End If
																				End If
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1
																			Next i
																		Else
																			For i = 0 To 7
																				bit_table(bit_count, 0) = bit_polarity(polarity, Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)))
																				If uart_parity <> "N" Then
																					If Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)) = 1 Then
																						uart_parity_cpt = uart_parity_cpt + 1
																					End If
																				End If
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1
																			Next i
																		End If

																		If uart_parity = "E" Then
																			If IsEven(uart_parity_cpt) Then
																				bit_table(bit_count, 0) = bit_polarity(polarity, 0)
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1

																			Else
																				bit_table(bit_count, 0) = bit_polarity(polarity, 1)
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1
																			End If
																		End If

																		If uart_parity = "O" Then
																			If IsEven(uart_parity_cpt) Then
																				bit_table(bit_count, 0) = bit_polarity(polarity, 1)
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1
																			Else
																				bit_table(bit_count, 0) = bit_polarity(polarity, 0)
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1

																			End If
																		End If

																		For i = 0 To uart_bit_count

																			bit_table(bit_count, 0) = bit_polarity(polarity, 1)
																			bit_table(bit_count, 1) = bit_period
																			bit_table(bit_count, 2) = uart_bit_count
																			bit_count = bit_count + 1

																		Next i

																	Else
																		' U sends one decimal byte as the same UART frame,
																		' so U65 and U0x41 produce identical rows.
																		pos = InStr(1, str_line, "U")
																		If pos And Not pos = 0 Then
																			If str_line.Length = "U".Length Then
																				discard = True
																				Return discard
																			End If
																			pos = pos + "U".Length
																			byte_str = Trim(Microsoft.VisualBasic.Mid(str_line, pos, str_line.Length - pos))
																			If byte_str.Length = 0 Then
																				discard = True
																				Return discard
																			End If
																			temp = Val(byte_str)
																			numstr = ""
																			num = temp
																			
																			Do
																				
																				temp = num Mod 2
																				numstr = temp & numstr
																				num = num \ 2
																				
																			Loop Until num = 0
																			
																			Do While Len(numstr) < 8
																				numstr = "0" & numstr
																				
																			Loop
																			If bit_count = 0 Then
																				bit_table(bit_count, 0) = bit_polarity(polarity, 1) 'Iddle time, during which line is HIGH
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1
																			End If

																			uart_parity_cpt = 0

																			bit_table(bit_count, 0) = bit_polarity(polarity, 0)
																			bit_table(bit_count, 1) = bit_period
																			bit_table(bit_count, 2) = uart_bit_count
																			bit_count = bit_count + 1

																			If lsb_first Then
																				For i = 7 To 0 Step -1
																					bit_table(bit_count, 0) = bit_polarity(polarity, Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)))
																					If uart_parity <> "N" Then
																						If Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)) = 1 Then
																							uart_parity_cpt = uart_parity_cpt + 1
																						End If
																					End If
																					bit_table(bit_count, 1) = bit_period
																					bit_table(bit_count, 2) = uart_bit_count
																					bit_count = bit_count + 1
																				Next i
																			Else
																				For i = 0 To 7
																					bit_table(bit_count, 0) = bit_polarity(polarity, Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)))
																					If uart_parity <> "N" Then
																						If Val(Microsoft.VisualBasic.Mid(numstr, i + 1, 1)) = 1 Then
																							uart_parity_cpt = uart_parity_cpt + 1
																						End If
																					End If
																					bit_table(bit_count, 1) = bit_period
																					bit_table(bit_count, 2) = uart_bit_count
																					bit_count = bit_count + 1
																				Next i
																			End If

																			If uart_parity = "E" Then
																				If IsEven(uart_parity_cpt) Then
																					bit_table(bit_count, 0) = bit_polarity(polarity, 0)
																					bit_table(bit_count, 1) = bit_period
																					bit_table(bit_count, 2) = uart_bit_count
																					bit_count = bit_count + 1

																				Else
																					bit_table(bit_count, 0) = bit_polarity(polarity, 1)
																					bit_table(bit_count, 1) = bit_period
																					bit_table(bit_count, 2) = uart_bit_count
																					bit_count = bit_count + 1
																				End If
																			End If

																			If uart_parity = "O" Then
																				If IsEven(uart_parity_cpt) Then
																					bit_table(bit_count, 0) = bit_polarity(polarity, 1)
																					bit_table(bit_count, 1) = bit_period
																					bit_table(bit_count, 2) = uart_bit_count
																					bit_count = bit_count + 1
																				Else
																					bit_table(bit_count, 0) = bit_polarity(polarity, 0)
																					bit_table(bit_count, 1) = bit_period
																					bit_table(bit_count, 2) = uart_bit_count
																					bit_count = bit_count + 1

																				End If
																			End If

																			For i = 0 To uart_bit_count

																				bit_table(bit_count, 0) = bit_polarity(polarity, 1)
																				bit_table(bit_count, 1) = bit_period
																				bit_table(bit_count, 2) = uart_bit_count
																				bit_count = bit_count + 1

																			Next i

																		Else
																			' Reached only when no keyword matched. A line of
																			' three or more characters, counting its vbLf, is
																			' rejected as unknown. A single character plus vbLf
																			' passes, unless no BAUD= or PERIOD= has been read
																			' yet, in which case the missing rate is reported.
																			If str_line.Length > 2 Then
																				discard = True
																				syntax_last_error = syntax_last_error & " (Unknown command)"
																				Return discard
																			Else
																				If bit_period = 0 Then
																					discard = True
																					syntax_last_error = "Bit rate or period error, or undefined bit rate or period"
																					Return discard
																				End If
																			End If
																		End If
																	End If
																End If
															End If
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If
						End If
					End If
				End If
				
			End If
next_line:
			' Drops the line just handled, including its vbLf; the UCHR= early exit also lands
			' here, so the next line is still read. Comment removal keeps the final vbLf, so the
			' last line is consumed like the others and the loop ends once the text is used up.
			temporary_data_holder = Microsoft.VisualBasic.Mid(temporary_data_holder, new_line_pos + 1, temporary_data_holder.Length - new_line_pos)
			If temporary_data_holder.Length = 0 Then
				Exit Do
			End If
			
		Loop
		
		' Every path that sets discard to True returns at once, so only a complete pass over all
		' lines reaches here, with discard still False.
		Return discard
		
	End Function
End Class
