' Three WinForms controls: a combo box that draws each font name in its own typeface, a view that
' shows an image scaled by a whole-number zoom and pans it by left-button drag, and a checked list
' preset for click-to-check columns. In the image view, the Image setter sizes the scroll range,
' and the Zoom setter reuses it.
Imports System.ComponentModel
Imports System.ComponentModel.Design

<DesignerCategory("code")> _
Public Class FontComboBox
	Inherits ComboBox
	Public Sub New()
		MyBase.New()
	End Sub

	Private Sub FontComboBox_DrawItem(ByVal sender As System.Object, ByVal e As DrawItemEventArgs) Handles Me.DrawItem
		' With no item selected the edit portion is drawn with index -1, and there is no name to show.
		If e.Index < 0 Then Exit Sub
		Dim FontName As String = Items(e.Index).ToString
		Dim TestFont As FontFamily = New FontFamily(FontName)
		Dim ItemFont As Font
		Using TestFont
			' Families without a regular face are drawn in italic, since asking Font for an
			' unavailable style raises an error.
			If TestFont.IsStyleAvailable(FontStyle.Regular) Then
				' Font.Size is the combo box's own size, so every item is drawn at the same
				' height.
				ItemFont = New Font(FontName, Font.Size, FontStyle.Regular)
			Else
				ItemFont = New Font(FontName, Font.Size, FontStyle.Italic)
			End If
		End Using
		e.DrawBackground()
		Dim FrontBrush As Brush
		' State is a flag set, so Selected is masked out rather than compared directly.
		If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
			FrontBrush = SystemBrushes.HighlightText
		Else
			FrontBrush = SystemBrushes.WindowText
		End If
		Using ItemFont
			e.Graphics.DrawString(FontName, ItemFont, FrontBrush, CType(e.Bounds, RectangleF))
		End Using
		e.DrawFocusRectangle()
	End Sub

End Class


<DesignerCategory("code")> _
Public Class ScrollablePictureBox
	Inherits UserControl

	Public Sub New()
		MyBase.New()
		_img = Nothing
		_zoom = 1
		_dragging = False

		Me.AutoScroll = True

		' Double buffering keeps the repeated repaints during a drag from flickering.
		Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
	End Sub

	Private _img As Image
	Public Property Image As Image
		Get
			Return _img
		End Get
		Set(ByVal value As Image)
			_img = value
			If _img Is Nothing Then
				Me.AutoScroll = False
				Me.AutoScrollMinSize = Size.Empty
			Else
				Me.AutoScroll = True
				' A 400x300 image at zoom 2 needs a 800x600 scroll area.
				Me.AutoScrollMinSize = New Size(_img.Width * _zoom, _img.Height * _zoom)
			End If
			Me.Invalidate()
		End Set
	End Property

	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)
		Try
			If _img IsNot Nothing Then
				' AutoScrollPosition is zero or negative, so drawing there shifts the image up and
				' left by the amount scrolled.
				e.Graphics.DrawImage(Image, Me.AutoScrollPosition.X, Me.AutoScrollPosition.Y, _img.Width * _zoom, _img.Height * _zoom)
			End If
		Catch ex As Exception

		End Try
	End Sub

	Private _zoom As Integer
	Public Property Zoom As Integer
		Get
			Return _zoom
		End Get
		Set(ByVal value As Integer)
			_zoom = value
			' Reassigning the image reruns its setter, which resizes the scroll area and repaints.
			Image = _img
		End Set
	End Property

	Private _zoomStart As Point

	Private _dragging As Boolean

	Private Start As Point
	Private StartAutoscroll As Point

	Private Sub ScrollablePictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
		If e.Button <> Windows.Forms.MouseButtons.Left Then
			Exit Sub
		End If
		_dragging = True
		Start = e.Location
		' AutoScrollPosition reads back negative but is set positive, so the start is kept positive.
		StartAutoscroll = New Point(-Me.AutoScrollPosition.X, -Me.AutoScrollPosition.Y)
	End Sub

	Private Sub ScrollablePictureBox_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
		_zoomStart = Me.AutoScrollPosition
	End Sub

	Private Sub ScrollablePictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
		If _dragging Then
			Dim MovePosition As Point = e.Location
			Dim OldPosition As Point = StartAutoscroll '可以拖动到正数的位置
			' From a start scroll of (100,50), moving the mouse from (200,200) to (150,180) gives
			' (150,70): the content follows the pointer.
			OldPosition.Offset(Start.X - MovePosition.X, Start.Y - MovePosition.Y)
			Me.AutoScrollPosition = OldPosition
		End If
	End Sub

	Private Sub ScrollablePictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
		If e.Button <> Windows.Forms.MouseButtons.Left Then
			Exit Sub
		End If
		_dragging = False
	End Sub
End Class

<DesignerCategory("code")> _
Public Class CheckedSubsetListBox
	Inherits CheckedListBox

	Public Sub New()
		MyBase.New()
		' One click toggles a check, and items flow into columns 250 pixels wide.
		Me.CheckOnClick = True
		Me.MultiColumn = True
		Me.ColumnWidth = 250
	End Sub
End Class
