Imports System.Drawing.Drawing2D

'questa classe si occupa del rendering del font selezionato, della generazione della griglia e delle marginature.
'esporta una bitmap contenente la rappresentazione grafica del font convertita in bitmap.


Partial Public Class FontRenderer

	Public Delegate Sub RenderCompletedDelegate(result As Bitmap)
	Private _rect As RectangleF
	Private _bmp As Bitmap
	Private _genInfo As GeneratorInfo
	Private _callback As RenderCompletedDelegate

	''' <summary>
	''' The Using disposes the caller's StringFormat once all subsets are drawn. Subset order
	''' here must match BitmapParser.ParseBitmap, which reads the cells back in the same
	''' sequence.
	''' </summary>
	Private Sub DrawSubsets(ByRef g As Graphics, ByRef measure As CCharMeasure, ByRef drawingFmt As StringFormat)
		Using drawingFmt

			For SubsetIndex = 0 To _genInfo.SelectedSubsets.Count - 1
				With _genInfo.SelectedSubsets(SubsetIndex)

					If _genInfo.DrawUnmanagedChars Then
						DrawChars(g, SubsetIndex, .LowestCell, .HighestCell, measure, drawingFmt)
					Else
						For charrange = 0 To .CharSet.Count - 1
							DrawChars(g, SubsetIndex, .CharSet(charrange).low, .CharSet(charrange).high, measure, drawingFmt)
						Next
					End If
					_rect.X = 0.0F
					_rect.Y += _genInfo.CellSize.Height
				End With
			Next
		End Using
	End Sub

	''' <summary>
	''' Single-bit grid-fit text leaves no anti-aliased pixels, so glyph pixels are exactly
	''' black, as the parser's test requires.
	''' </summary>
	Private Sub SetupGraphics(g As Graphics)
		g.InterpolationMode = InterpolationMode.HighQualityBicubic
		g.PixelOffsetMode = PixelOffsetMode.None
		g.SmoothingMode = SmoothingMode.None
		g.TextRenderingHint = Drawing.Text.TextRenderingHint.SingleBitPerPixelGridFit
		g.PageUnit = GraphicsUnit.Pixel
	End Sub

	''' <summary>
	''' Backgrounds mark problems: yellow means no measurable size, tomato means wider than a
	''' cell, and orange means taller than a cell under automatic vertical alignment. Otherwise
	''' gray and white alternate by column and subset parity. None of these is black, so the
	''' parser reads them as 0.
	''' </summary>
	Private Sub DrawChars(ByRef g As Graphics, SubsetIndex As Integer, lowCell As Integer, highCell As Integer, ByRef measure As CCharMeasure, ByRef drawingFormat As StringFormat)
		Dim chars As Char() = GetChars(lowCell, highCell) 'carattere in formato stringa
		Dim charbmp As Bitmap = New Bitmap(_genInfo.CellSize.Width, _genInfo.CellSize.Height) 'immagine per il singolo carattere
		Dim graph As Graphics = Graphics.FromImage(charbmp) 'oggetto graphics per il singolo carattere
		Dim r As Rectangle 'rettangolo per il disegno del carattere

		Dim charDimension As Size
		Using graph
			SetupGraphics(graph)
			' When highCell < lowCell, GetChars returns Nothing and this loop runs zero times.
			For i As Integer = 0 To highCell - lowCell

				charDimension = measure.GetCharSize(chars(i))
				r = New Rectangle(0, 0, _genInfo.CellSize.Width, _genInfo.CellSize.Height)
				If charDimension.IsEmpty Then
					graph.FillRectangle(Brushes.Yellow, r)
				ElseIf charDimension.Width > _rect.Width Then
					graph.FillRectangle(Brushes.Tomato, r)
				ElseIf Not _genInfo.ManualVertAlign And charDimension.Height > r.Height Then
					graph.FillRectangle(Brushes.Orange, r)
				ElseIf ((_rect.X / _rect.Width Mod 2) = (SubsetIndex Mod 2)) Then
					graph.FillRectangle(Brushes.Gainsboro, r)
				Else
					graph.FillRectangle(Brushes.White, r)
				End If

				'imposta il margine (disegno del carattere)
				r.Y += _genInfo.VertMargin
				'disegna il carattere nell'immagine del singolo carattere
				graph.DrawString(chars(i), _genInfo.FntInfo.Font, Brushes.Black, r, drawingFormat)

				' The wrap is tested before drawing, as in ParseSubset, so both place each
				' character in the same cell.
				If _rect.X >= _bmp.Width Then  'sborda dal bordo laterale
					_rect.Y += _rect.Height
					_rect.X = 0.0F
				End If


				g.DrawImage(charbmp, _rect.X, _rect.Y)
				_rect.X += _rect.Width

			Next i
		End Using
		charbmp.Dispose()

	End Sub

	Private Function GetChars(lowCell As Integer, highCell As Integer) As Char()
		If highCell < lowCell Then
			Return Nothing
		End If

		Dim tempArray(highCell - lowCell) As Char
		For i = 0 To highCell - lowCell
			tempArray(i) = ChrW(lowCell + i)
		Next
		Return tempArray
	End Function


	''' <summary>
	''' The job is kept in fields, so one instance renders one font at a time. The callback runs
	''' on the new thread.
	''' </summary>
	Public Function RenderFontAsync(genInfo As GeneratorInfo, callback As RenderCompletedDelegate) As Threading.Thread
		_callback = callback
		_genInfo = genInfo
		'creaiamo un nuovo thread per la funzione di rendering
		Dim t As Threading.Thread = New Threading.Thread(AddressOf RenderFontInternal)
		t.Start()
		Return t
	End Function

	Private Sub RenderFontInternal()
		RenderFont()
		If _callback IsNot Nothing Then
			_callback(_bmp)
			_callback = Nothing

		End If
	End Sub

End Class
