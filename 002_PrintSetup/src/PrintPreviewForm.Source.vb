' Turns a block of source text into line-numbered, font-styled output in the print preview form's
' source code render area. RenderSource builds a new S1RenderSourceCode on the main render area
' and sets up its line numbering. It then reads each next piece of the text with
' PrintGlobals.TrimQuotes(source) and sends it to a branch by comparing it with fixed string
' values. Each branch picks a font with ApplyFontStyle and passes text to LoadRenderObject, and
' several branches leave the piece that stopped them in line for the next pass of the outer loop.
' PrintGlobals.PageCount serves as the running line number given to SetStartLineNumber, and it is
' shared with later calls.
Imports S1PrintPreviewControl

Partial Friend NotInheritable Class PrintPreviewForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Renders sourceText into _controls.RenderSourceCode one line at a time, picking a font per kind
	''' of line. When resetPageCount is False, numbering carries on from the current PageCount
	''' instead of restarting at 1. Any exception is logged and ends rendering early.
	''' </summary>
	Friend Sub RenderSource(ByVal sourceText As String, Optional ByVal resetPageCount As Boolean = True)
		' line holds the piece being sorted; a branch that stops on a piece it does not own leaves
		' that piece here instead of reading past it.
		Dim line As String
		Dim position As Long
		Dim source As String
		Dim block As String
		Dim lineNumberStyle As C1.C1Preview.Style
		' blockIndex starts at zero and is raised before it is used, so the first write into
		' blocks goes to index 1; a write past the end of blocks throws and reaches the Catch.
		Dim blockIndex As Long
		Dim blocks() As String
		Dim indentCount As Long
		Dim code As S1RenderSourceCode
		Dim renderObject As C1.C1Preview.RenderObject
		' Read before the Try so the Catch can pass it to LogError even when the first statement
		' inside the Try fails.
		Dim errorSource As String = LanguageRegistry.DecodeString(757235931, 2)

		Try
			' The entry is logged before the cancellation check, so a call made after cancelling
			' still leaves a record.
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209005, 0), ObjectPrintPreview.DecodeResourceString(676699184, 4), LanguageRegistry.DecodeString(757235928, 1))

			block = LanguageRegistry.DecodeString(757235931, 2)
			' blocks is filled here and written again only in the last keyword branch, which
			' stores the current block at blockIndex.
			blocks = SQLServerPrint.clsMessages.SplitString(LanguageRegistry.DecodeString(757235930, 3), New Char() {ChrW(0)}, 717, 652)

			' Once the output is cancelled, the method returns before PageCount is reset or the source area
			' is replaced, so nothing is rendered.
			If PrintGlobals.IsOutputCancelled Then Exit Sub

			' PageCount is the value given to SetStartLineNumber for each new line, so without a
			' reset a call starts from whatever value the previous call left in it.
			If resetPageCount Then
				PrintGlobals.PageCount = 1
			End If

			' Set up the source code area with line numbering
			_controls.RenderSourceCode = New S1RenderSourceCode(ObjectAccessors.GetPrintDocument(_controls.RenderAreaMain, 321, 268))

			code = _controls.RenderSourceCode
			' The line-number font comes from the TOKEN_Line_Number entry of the main print
			' document and becomes both the parent and the ambient parent of the line-number
			' style.
			lineNumberStyle = PrintPreviewPane.GetFontStyle(_controls.PrintDocumentMain, enFonts.TOKEN_Line_Number, 809, 895)
			ApplicationRolePrinter.SetOutputLineNumbers(code, True, 236, 236)
			' The increment is read from the user's printing options on every render, so a changed
			' option takes effect on the next call.
			ReportPreviewBuilder.SetLineNumberIncrement(code, PrintGlobals.UserOptions.Printing.LineNumberIncrement, 544, 568)
			ReportWriter.SetParentStyle(LanguageRegistry.GetLineNumberStyle(code, 979, 942), lineNumberStyle, 218, 225)
			EncodedStrings.SetAmbientParent(LanguageRegistry.GetLineNumberStyle(code, 230, 155), lineNumberStyle, 455, 421)
			' Connecting lines are switched off and also get zero thickness, so none are drawn
			' whatever theme color is set on the next line.
			PrintPreviewBuilder.SetDrawConnectingLines(code, False, 362, 352)
			UserPrintReport.SetConnectingLinesColor(code, ObjectAccessors.GetThemeColor(825, 866), 495, 470)
			TraceLogger.SetConnectingLinesThickness(code, 0L, 648, 675)
			' The indent level starts at 0; indentation in the text is produced later by rendering
			' padding strings, not by this level.
			ObjectDetailsPrinter.SetIndentLevel(code, 0, 766, 733)
			RolePrinter.SetResetLineNumber(code, True, 209, 255)
			' From here on the calls go through _controls.RenderSourceCode; this local was only a
			' short alias for the setup.
			code = Nothing

			' The replacement value is the same string that the loop's first branch tests as a
			' line break, so every match of the search string in sourceText becomes that break
			' before the text is split up.
			source = ObjectDetailsPrinter.ReplaceText(sourceText, PrintPreviewBuilder2.DecodeString(1710164571, 2), ObjectPrintPreview.DecodeString(273805158, 0), 1, -1, CompareMethod.Binary, 748, 766)

			' Nothing below assigns source directly. The outer loop ends only through
			' IsOutputCancelled or through the calls that take source moving it toward the end
			' value.
			line = PrintGlobals.TrimQuotes(source)
			' ErrorCount is reset to 1 here and at each new line; inside a line, only the
			' leading-character count below changes it.
			PrintGlobals.ErrorCount = 1
			' The first line is numbered with PageCount, which is 1 after a reset and the
			' carried-over value otherwise.
			TypeResolver.SetStartLineNumber(_controls.RenderSourceCode, PrintGlobals.PageCount, 959, 1006)

			' It also stops when the text runs out: the end value compared here is hidden, and at the
			' end TrimQuotes gives the line-break token, which would add lines forever.
			While source <> LanguageRegistry.DecodeString(757235929, 0) And Len(source) > 0
				' DoEvents keeps the form responsive on each pass, and the cancel check right
				' after it stops the loop at once; the finishing calls after the loop still run.
				PrintGlobals.DoEvents()
				If PrintGlobals.IsOutputCancelled Then Exit While

				' The line-break branch ends the current rendered line, raises PageCount and uses
				' it as the number of the new line.
				If PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273805158, 0), False, 381, 326) = 0 Then
					ReportPreviewBuilder.AppendNewLine(_controls.RenderSourceCode, 794, 862)
					PrintGlobals.PageCount += 1
					TypeResolver.SetStartLineNumber(_controls.RenderSourceCode, PrintGlobals.PageCount, 599, 518)
					PrintGlobals.ErrorCount = 1
					' Counts how far a run of one repeated character reaches at the front of
					' source. ErrorCount is raised before each check, so a mismatch leaves it at
					' matches + 2: two matches and then a mismatch give 2, 3, 4, stopping at 4. If
					' the loop bound is 0, it stays 1.
					For position = 1 To RolePrinter.ToIntegerOrLength(source, 955, 926)
						PrintGlobals.ErrorCount += 1
						If PrintPreviewBuilder2.CompareStrings(ImageResources.GetSubstring(source, CInt(position), 1, 459, 418), LanguageRegistry.DecodeString(757235800, 0), False, 512, 571) <> 0 Then
							Exit For
						End If
					Next
					line = PrintGlobals.TrimQuotes(source)

				ElseIf PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555218126, 5), False, 236, 215) = 0 Then
					' Whether this opener starts a multi-piece comment or is a single identifier
					' depends on the rest of source, not on line.
					If PrintPreviewBuilder2.CompareStrings(PrintGlobals.ReplaceTokens(source), ObjectPrintPreview.DecodeResourceString(676699184, 8), False, 311, 268) = 0 Then
						Me.ApplyFontStyle(enFonts.TOKEN_Comment, False)
						renderObject = LoadRenderObject(line)
						' The run lasts until source itself equals the closing value; breaks
						' inside it start new rendered lines that reuse the current PageCount,
						' because it is not raised here.
						While PrintPreviewBuilder2.CompareStrings(source, LanguageRegistry.DecodeString(757235928, 1), False, 967, 1020) <> 0
							line = PrintGlobals.TrimQuotes(source)
							' When source equals this marker, a fixed text is rendered in place of
							' the marker, and three more pieces are read and dropped before the
							' run ends.
							If PrintGlobals.EqualsText(source, EncodedStrings.LookupString(1149210060, 2)) Then
								renderObject = LoadRenderObject(EncodedStrings.LookupString(1149210057, 7))
								line = PrintGlobals.TrimQuotes(source)
								line = PrintGlobals.TrimQuotes(source)
								line = PrintGlobals.TrimQuotes(source)
								Exit While
							ElseIf PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273805159, 1), False, 914, 937) = 0 Then
								' A break inside the comment run ends the rendered line, and the
								' comment font is set again for the next line.
								ReportPreviewBuilder.AppendNewLine(_controls.RenderSourceCode, 183, 243)
								TypeResolver.SetStartLineNumber(_controls.RenderSourceCode, PrintGlobals.PageCount, 48, 97)
								Me.ApplyFontStyle(enFonts.TOKEN_Comment, False)
							Else
								renderObject = LoadRenderObject(line)
							End If
						End While
					Else
						Me.ApplyFontStyle(enFonts.TOKEN_Identifier, False)
						renderObject = LoadRenderObject(line)
						line = PrintGlobals.TrimQuotes(source)
					End If

				ElseIf PrintPreviewBuilder2.CompareStrings(line, LanguageRegistry.DecodeString(757235792, 8), False, 719, 756) = 0 Then
					indentCount = 0
					' The current line is tested first, so the count includes this piece. It
					' counts consecutive pieces equal to the first value and unequal to the
					' second, and the piece that stops the count stays in line. For example, three
					' such pieces give indentCount 3, and the padding is built from that count.
					While PrintPreviewBuilder2.CompareStrings(line, LanguageRegistry.DecodeString(757235801, 1), False, 563, 520) = 0 And PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273805152, 6), False, 811, 784) <> 0
						line = PrintGlobals.TrimQuotes(source)
						indentCount += 1
					End While
					renderObject = LoadRenderObject(SQLServerPrint.clsMessages.PadLeftString(LanguageRegistry.DecodeString(757235800, 0), CInt(indentCount), 928, 965))

				ElseIf PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeResourceString(676699169, 5), False, 266, 305) = 0 _
					OrElse (PrintPreviewBuilder2.CompareStrings(line, PrintPreviewBuilder2.DecodeString(1710164320, 6), False, 538, 545) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273804044, 4), False, 458, 497) <= 0) _
					OrElse (PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273804042, 6), False, 45, 22) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeResourceString(676699174, 6), False, 166, 157) <= 0) _
					OrElse PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149209573, 4), False, 200, 243) = 0 Then
					' The word branch starts block with this piece and joins on each following
					' piece that falls in the listed ranges or equals one of the listed values.
					' The piece that ends the run is not rendered here; it stays in line for the
					' next outer pass.
					block = line
					While True
						line = PrintGlobals.TrimQuotes(source)
						If (PrintPreviewBuilder2.CompareStrings(line, PrintPreviewBuilder2.DecodeString(1710164326, 0), False, 134, 189) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273804040, 0), False, 522, 561) <= 0) _
							OrElse (PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273804043, 7), False, 720, 747) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeResourceString(676699168, 0), False, 588, 631) <= 0) _
							OrElse (PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555217561, 0), False, 900, 959) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149210058, 3), False, 399, 436) <= 0) _
							OrElse PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149209572, 5), False, 375, 332) = 0 _
							OrElse PrintPreviewBuilder2.CompareStrings(line, PrintPreviewBuilder2.DecodeString(1710164815, 7), False, 206, 245) = 0 _
							OrElse PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149210067, 6), False, 202, 241) = 0 Then
							block = PrintPreviewBuilder3.ConcatStrings(block, line, 475, 428)
						Else
							Exit While
						End If
					End While
					' The joined block picks the font: the keyword font if CheckLanguageSupport
					' accepts it for SQL, otherwise the identifier font, and it is rendered as one
					' object.
					If PrintGlobals.Settings.CheckLanguageSupport(block, PrintGlobals.enSupportedLanguages.SQL) Then
						Me.ApplyFontStyle(enFonts.TOKEN_Keyword, False)
					Else
						Me.ApplyFontStyle(enFonts.TOKEN_Identifier, False)
					End If
					renderObject = LoadRenderObject(block)

				ElseIf (PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555217553, 8), False, 121, 66) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149210063, 6), False, 511, 452) <= 0) _
					OrElse PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149210068, 1), False, 411, 416) = 0 _
					OrElse PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeResourceString(676699828, 6), False, 980, 1007) = 0 _
					OrElse PrintPreviewBuilder2.CompareStrings(line, PrintPreviewBuilder2.DecodeString(1710164088, 8), False, 851, 872) = 0 Then
					' When the rest of source equals the value checked here, the piece starts a
					' comment that runs to the next line break. The break is left in line, so the
					' outer loop's first branch ends the line and raises the number.
					If PrintPreviewBuilder2.CompareStrings(PrintGlobals.ReplaceTokens(source), ObjectPrintPreview.DecodeResourceString(676699828, 6), False, 425, 402) = 0 Then
						Me.ApplyFontStyle(enFonts.TOKEN_Comment, False)
						renderObject = LoadRenderObject(line)
						While True
							line = PrintGlobals.TrimQuotes(source)
							If PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273805159, 1), False, 257, 314) = 0 Then
								Exit While
							Else
								renderObject = LoadRenderObject(line)
							End If
						End While
					Else
						' Otherwise this piece and the following pieces in the listed ranges are
						' joined and rendered as one object in the text font; the piece that stops
						' the run is kept for the next pass.
						block = line
						While True
							line = PrintGlobals.TrimQuotes(source)
							If (PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555217561, 0), False, 832, 891) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149210063, 6), False, 573, 518) <= 0) _
								OrElse (PrintPreviewBuilder2.CompareStrings(line, PrintPreviewBuilder2.DecodeString(1710164325, 3), False, 949, 910) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, LanguageRegistry.DecodeString(757236861, 1), False, 653, 694) <= 0) _
								OrElse (PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273804046, 2), False, 796, 807) >= 0 AndAlso PrintPreviewBuilder2.CompareStrings(line, EncodedStrings.LookupString(1149210071, 6), False, 169, 146) <= 0) _
								OrElse PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeResourceString(676699830, 4), False, 286, 293) = 0 Then
								block = PrintPreviewBuilder3.ConcatStrings(block, line, 760, 655)
							Else
								Exit While
							End If
						End While
						Me.ApplyFontStyle(enFonts.TOKEN_Text, False)
						renderObject = LoadRenderObject(block)
					End If

				ElseIf PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555218408, 2), False, 823, 780) = 0 Then
					' In this quoted run, pieces are rendered in the string font until the closing
					' value appears. After a closer, the next piece is read; if it equals the
					' second checked value, it is rendered and the run goes on, and if not, it is
					' kept for the outer loop.
					Me.ApplyFontStyle(enFonts.TOKEN_String, False)
					renderObject = LoadRenderObject(line)
					While True
						line = PrintGlobals.TrimQuotes(source)
						If PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555218411, 1), False, 14, 53) = 0 Then
							renderObject = LoadRenderObject(line)
							line = PrintGlobals.TrimQuotes(source)
							If PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555218415, 5), False, 591, 628) <> 0 Then
								Exit While
							End If
							renderObject = LoadRenderObject(line)
						ElseIf PrintPreviewBuilder2.CompareStrings(line, ObjectPrintPreview.DecodeString(273805158, 0), False, 382, 325) = 0 _
							OrElse PrintPreviewBuilder2.CompareStrings(line, LanguageRegistry.DecodeString(757235931, 2), False, 228, 223) = 0 Then
							Exit While
						Else
							renderObject = LoadRenderObject(line)
						End If
					End While

				ElseIf PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555218398, 8), False, 774, 829) = 0 Then
					' In this second quoted form, the closer is rendered and the piece after it is
					' read before the run ends, which leaves that piece for the outer loop. The
					' two values in the next check stop the run without being rendered.
					Me.ApplyFontStyle(enFonts.TOKEN_String, False)
					renderObject = LoadRenderObject(line)
					While True
						line = PrintGlobals.TrimQuotes(source)
						If PrintPreviewBuilder2.CompareStrings(line, ViewPrinter.ResolveText(1555218386, 4), False, 703, 644) = 0 Then
							renderObject = LoadRenderObject(line)
							line = PrintGlobals.TrimQuotes(source)
							Exit While
						ElseIf line = ObjectPrintPreview.DecodeString(273805154, 4) OrElse line = LanguageRegistry.DecodeString(757235935, 6) Then
							Exit While
						Else
							renderObject = LoadRenderObject(line)
						End If
					End While

				ElseIf line = EncodedStrings.LookupString(1149210070, 3) Then
					' This identifier run ends on either of two closers, which are rendered, or on
					' a break or the end value, which are not.
					Me.ApplyFontStyle(enFonts.TOKEN_Identifier, False)
					renderObject = LoadRenderObject(line)
					While True
						line = PrintGlobals.TrimQuotes(source)
						Select Case line
							Case LanguageRegistry.DecodeString(757235807, 7), PrintPreviewBuilder2.DecodeString(1710164866, 2)
								renderObject = LoadRenderObject(line)
								line = PrintGlobals.TrimQuotes(source)
								Exit While
							Case ObjectPrintPreview.DecodeString(273805159, 1), LanguageRegistry.DecodeString(757235931, 2)
								Exit While
							Case Else
								renderObject = LoadRenderObject(line)
						End Select
					End While
					' The block stored here is whatever the word branch joined last, or the
					' starting value if that branch has not run yet.
					blockIndex += 1
					blocks(CInt(blockIndex)) = block

				Else
					' Any other piece is rendered on its own in the identifier font, and the next
					' piece is read.
					Me.ApplyFontStyle(enFonts.TOKEN_Identifier, False)
					renderObject = LoadRenderObject(line)
					line = PrintGlobals.TrimQuotes(source)
				End If
			End While

			' These calls run after the loop ends normally or through a cancel; an exception skips
			' them.
			_controls.RenderSourceCode.NewLine()
			_controls.RenderSourceCode.FinaliseSourceCodeLines()
		Catch ex As Exception
			' The error is logged with the label read before the Try, and the area already
			' assigned to _controls.RenderSourceCode stays in place.
			PrintGlobals.LogError(ex, errorSource)
		End Try
	End Sub
End Class
