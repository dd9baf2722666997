Public Class BitmapSplitter

	Public Sub New()
	End Sub


	''' <summary>
	''' Cuts the rendered bitmap into one frame per subset. Each frame draws the source shifted up
	''' by the rows of the subsets before it, and the frame size clips the rest. Returns Nothing
	''' after any size error.
	''' </summary>
	Public Shared Function Split(bmp As Bitmap, genInfo As GeneratorInfo) As FrameCollection

		With genInfo

			'test bitmap
			If bmp.Height Mod .CellSize.Height <> 0 Then
				MsgBox(My.Resources.BitmapHeight, MsgBoxStyle.Critical)
				Return Nothing
			End If

			If bmp.Width Mod .CellSize.Width <> 0 Then
				MsgBox(My.Resources.BitmapWidth, MsgBoxStyle.Critical)
				Return Nothing
			End If

			Dim frames As New FrameCollection(genInfo)
			Dim bitmapSize As Size
			Dim g As Graphics

			Dim srcOffset As New Point(0, 0)
			For GroupIndex = 0 To .SelectedSubsets.Count - 1
				'determina le dimensioni dell'immagine
				bitmapSize = .GetBitmapSize(GroupIndex)
				If bitmapSize = Size.Empty Then
					MsgBox(My.Resources.ErrorBitmapSize, MsgBoxStyle.Critical)
					Return Nothing
				End If
				frames.Add(New Bitmap(bitmapSize.Width, bitmapSize.Height))
				g = Graphics.FromImage(frames(GroupIndex))
				Using g
					g.DrawImageUnscaled(bmp, srcOffset)
				End Using

				srcOffset.Y -= bitmapSize.Height
			Next
			Return frames

		End With
	End Function
End Class
