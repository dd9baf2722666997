Imports System.Text.RegularExpressions
Imports IECFontDesigner

''' <summary>
''' The preview and the IEC text from it, through the program's own classes in the
''' order MainForm joins them.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Color.Black.ToArgb() gives this value for opaque black. CountBlack and the rule tests
    ''' compare pixels with it exactly, so grey anti-aliased edge pixels are not counted as ink.
    ''' </summary>
    Friend Const Black As Integer = -16777216

    ''' <summary>Settings as MainForm builds them for a font and the named subsets.</summary>
    Friend Shared Function Settings(family As String, proportional As Boolean, embeddedMap As Boolean, ParamArray subsets As String()) As GeneratorInfo
        Dim gi As New GeneratorInfo
        ' The size is in pixels and equals the 16-pixel cell height used below, so a glyph's em
        ' box matches the cell row.
        gi.FntInfo.Font = New Font(family, 16, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim fontSubsets As SubsetCollection = gi.FntInfo.Subsets
        ' Subsets are taken in the font's own order, not in the order of the ParamArray. A name
        ' the font does not report is skipped without an error.
        For Each s As UnicodeSubset In fontSubsets
            If Array.IndexOf(subsets, s.Description) >= 0 Then gi.SelectedSubsets.Add(s)
        Next
        Dim measure As New CCharMeasure(gi.FntInfo.Font)
        ' The cell starts as wide as the digit zero. For a fixed-pitch font this width is the cell
        ' width, and the tests below call it w.
        gi.NominalCharWidth = measure.GetCharSize("0"c).Width
        gi.CellSize = New Size(gi.NominalCharWidth, 16)
        gi.Proportional = proportional
        gi.EmbeddedMap = embeddedMap
        ' Proportional settings widen the cell to the widest printable ASCII character, codes 32
        ' to 126, so none of those glyphs is cut.
        If proportional Then
            For c = 32 To 126
                gi.CellSize.Width = Math.Max(gi.CellSize.Width, measure.GetCharSize(ChrW(c)).Width)
            Next
        End If
        Return gi
    End Function

    Friend Shared Function Render(gi As GeneratorInfo) As Bitmap
        Dim result As Bitmap = Nothing
        ' The callback stores the bitmap. Join waits for the returned thread to end, so result is
        ' read only after the callback has run, and it stays Nothing if the callback is never
        ' called.
        Call New FontRenderer().RenderFontAsync(gi, Sub(b) result = b).Join()
        Return result
    End Function

    Friend Shared Function Parse(bmp As Bitmap, gi As GeneratorInfo) As String
        Dim result As String = Nothing
        Call New BitmapParser().ParseBitmapAsync(bmp, gi, Sub(t) result = t).Join()
        Return result
    End Function

    ''' <summary>The array's elements, comments left out.</summary>
    Friend Shared Function Bytes(iec As String) As List(Of Integer)
        ' Parsing starts at VAR_GLOBAL, so hex values in the leading header comment are skipped.
        ' Comments inside the block are then removed. The match is non-greedy and Singleline, so
        ' comments that span several lines also go.
        Dim body As String = Regex.Replace(iec.Substring(iec.IndexOf("VAR_GLOBAL")), "\(\*.*?\*\)", "", RegexOptions.Singleline)
        Dim values As New List(Of Integer)
        ' Only two-digit upper-case 16# literals are counted, one element each.
        For Each m As Match In Regex.Matches(body, "16#([0-9A-F]{2})")
            values.Add(Convert.ToInt32(m.Groups(1).Value, 16))
        Next
        Return values
    End Function

    Friend Shared Function ArrayBound(iec As String) As Integer
        ' This reads the upper bound of the declared array. If the declaration is missing, CInt
        ' gets an empty string and throws.
        Return CInt(Regex.Match(iec, "ARRAY\[ 0\.\.(\d+) \]").Groups(1).Value)
    End Function

    Private Shared Function CountBlack(bmp As Bitmap, area As Rectangle) As Integer
        CountBlack = 0
        ' Right and Bottom lie outside the rectangle, hence the minus one.
        For x = area.Left To area.Right - 1
            For y = area.Top To area.Bottom - 1
                If bmp.GetPixel(x, y).ToArgb() = Black Then CountBlack += 1
            Next
        Next
    End Function

    <Fact>
    Public Sub PreviewDrawsOneRowOfCellsPerSubsetWithBlackGlyphs()
        Dim gi = Settings("DejaVu Sans Mono", False, False, "Basic Latin", "Latin-1 Supplement")
        Dim bmp = Render(gi)

        ' The width is the widest row, 96 cells. The height is one 16-pixel row for each selected
        ' subset.
        Assert.Equal(New Size(96 * gi.CellSize.Width, 2 * 16), bmp.Size)
        ' "A" (cell 33 of Basic Latin) has ink, the space (cell 0) has none.
        Assert.True(CountBlack(bmp, New Rectangle(33 * gi.CellSize.Width, 0, gi.CellSize.Width, 16)) > 10)
        Assert.Equal(0, CountBlack(bmp, New Rectangle(0, 0, gi.CellSize.Width, 16)))

        gi.SelectedSubsets.Clear()
        ' With the selection emptied, RenderFont returns before making a bitmap, so the callback
        ' gets Nothing.
        Assert.Null(Render(gi))
    End Sub

    <Fact>
    Public Sub GeneratorTextHoldsHeaderCodesAndGlyphBytes()
        Dim gi = Settings("DejaVu Sans Mono", False, False, "Basic Latin")
        Dim iec = Parse(Render(gi), gi)
        Dim values = Bytes(iec)
        Dim w = gi.CellSize.Width

        Assert.StartsWith("(*" & Environment.NewLine & "Name = ""DejaVu Sans Mono""", iec)
        Assert.Contains("DejaVuSansMono_" & w & "x16 : ARRAY[ 0..", iec)
        Assert.EndsWith("END_VAR" & Environment.NewLine, iec)
        ' Flags, width, height, count high and low, bands; then the codes, high byte first.
        Assert.Equal({0, w, 16, 0, 95, 2, 0, 32, 0, 33}, values.GetRange(0, 10))
        ' Each glyph takes a two-byte code plus two bands of w column bytes. For example, with w =
        ' 10 the total is 6 + 22 × 95 = 2096 values.
        Assert.Equal(6 + (2 + 2 * w) * 95, values.Count)
        Assert.Equal(values.Count - 1, ArrayBound(iec))
        ' Every glyph byte but the space's is somewhere non-zero; the space's are all zero.
        Dim glyphs = values.GetRange(6 + 2 * 95, 2 * w * 95)
        Assert.All(glyphs.GetRange(0, 2 * w), Sub(b) Assert.Equal(0, b))
        Assert.True(glyphs.GetRange(2 * w * 33, 2 * w).Exists(Function(b) b <> 0))
    End Sub

End Class
