''' <summary>
''' Rendering entry point of FontRenderer: one bitmap for all the selected subsets.
''' </summary>
Partial Public Class FontRenderer

	''' <summary>
	''' With no subset selected _bmp stays Nothing and the preview stays empty. The drawing
	''' format is a plain one: GenericTypographic limits lines, so a glyph taller than its cell
	''' would not be drawn at all instead of being clipped.
	''' </summary>
	Private Sub RenderFont()
		_bmp = Nothing
		Try
			If _genInfo.SelectedSubsets.Count = 0 Then Return

			Dim sz As Size = _genInfo.GetBitmapSize()
			_bmp = New Bitmap(sz.Width, sz.Height)
			_rect = New RectangleF(0.0F, 0.0F, _genInfo.CellSize.Width, _genInfo.CellSize.Height)

			Dim g As Graphics = Graphics.FromImage(_bmp)
			Using g
				SetupGraphics(g)
				DrawSubsets(g, New CCharMeasure(_genInfo.FntInfo.Font), New StringFormat())
			End Using

		Catch ex As Threading.ThreadAbortException
		Catch ex As Exception
			_bmp = Nothing
			MsgBox(ex.Message, MsgBoxStyle.Critical)
		End Try
	End Sub

End Class
