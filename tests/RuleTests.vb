Imports IECFontDesigner

''' <summary>
''' The rules and branches that the jobs rest on: sizes and counts, the parser's bytes, the
''' renderer's cell backgrounds, the splitter's frames, the settings loader and the preview's drag.
''' </summary>
Public Class RuleTests

    Private Shared Function Subset(description As String, low As Integer, high As Integer, ParamArray ranges As Integer()) As UnicodeSubset
        ' The constructor's low and high set the subset's span. The ranges then add the drawn
        ' characters, read as pairs of low and high, each with an inclusive count. For example,
        ' &H43, &H44 gives a count of 2.
        Dim result As New UnicodeSubset(description, low, high)
        For i = 0 To ranges.Length - 1 Step 2
            result.CharSet.Add(New Range With {.low = CUShort(ranges(i)), .high = CUShort(ranges(i + 1)), .count = CUShort(ranges(i + 1) - ranges(i) + 1)})
        Next
        Return result
    End Function

    <Fact>
    Public Sub BitmapSizeWrapsAt500CellsAndStacksSubsets()
        Dim gi As New GeneratorInfo With {.CellSize = New Size(8, 16)}
        gi.SelectedSubsets.Add(Subset("wide", 0, 1199, 0, 1199))
        gi.SelectedSubsets.Add(Subset("gaps", &H41, &H44, &H41, &H41, &H43, &H44))
        gi.SelectedSubsets.Add(New UnicodeSubset("empty", 0, 0))

        ' 1200 characters wrap at 500 per row into rows of 500, 500 and 200. That is 500 × 8 =
        ' 4000 pixels wide and 3 × 16 = 48 pixels high.
        Assert.Equal(New Size(4000, 48), gi.GetBitmapSize(0))
        ' Only &H41, &H43 and &H44 are drawn, so the width is 3 × 8 = 24. The gap at &H42 takes no
        ' cell.
        Assert.Equal(New Size(24, 16), gi.GetBitmapSize(1))
        ' A subset with no ranges takes no space at all.
        Assert.Equal(Size.Empty, gi.GetBitmapSize(2))
        ' The whole bitmap takes the widest row and stacks the heights: 48 + 16 + 0 = 64.
        Assert.Equal(New Size(4000, 64), gi.GetBitmapSize())
        ' 1200 + 3 = 1203 drawn characters.
        Assert.Equal(1203, gi.SelectedSubsets.GetCharCount(False))
        ' Unmanaged chars count every cell of a subset, the gap and the empty one's cell too.
        gi.DrawUnmanagedChars = True
        ' All four cells from &H41 to &H44 are now drawn, so the width is 4 × 8 = 32.
        Assert.Equal(New Size(32, 16), gi.GetBitmapSize(1))
        ' 1200 + 4, plus the empty subset's single cell from 0 to 0, gives 1205.
        Assert.Equal(1205, gi.SelectedSubsets.GetCharCount(True))
    End Sub

    <Fact>
    Public Sub ParserPacksEightRowsPerByteTopBitFirstAndMapsEachGlyph()
        ' A 16-pixel cell makes two bands of eight rows for each column.
        Dim gi As New GeneratorInfo With {.CellSize = New Size(2, 16), .NominalCharWidth = 2, .EmbeddedMap = True}
        gi.FntInfo.Fontname = "Test Font"
        gi.SelectedSubsets.Add(Subset("t", &H41, &H43, &H41, &H41, &H43, &H43))
        ' The 4-pixel width holds two 2-pixel glyphs, A and C. B is not drawn, because unmanaged
        ' characters are off.
        Dim bmp As New Bitmap(4, 16)
        bmp.SetPixel(0, 0, Color.Black)
        bmp.SetPixel(0, 7, Color.Black)
        bmp.SetPixel(1, 8, Color.Black)
        bmp.SetPixel(3, 15, Color.Black)
        ' This pixel is one step off black in red and is expected to be read as background, not
        ' ink.
        bmp.SetPixel(2, 0, Color.FromArgb(255, 1, 0, 0))

        Dim iec = JobTests.Parse(bmp, gi)
        ' Spaces are dropped from the font name. The bound 25 means 26 values: 6 header, 4 code, 8
        ' map and 8 glyph bytes.
        Assert.Contains("TestFont_2x16 : ARRAY[ 0..25 ] OF USINT :=", iec)
        Assert.Equal({&HFE, 2, 16, 0, 2, 2,
                      0, &H41, 0, &H43,
                      0, 0, 0, 0, 0, 0, 0, 4,
                      &H81, 0, 0, 1,
                      0, 0, 0, &H80}, JobTests.Bytes(iec))
    End Sub

    <Fact>
    Public Sub ProportionalTextStartsEachGlyphWithItsWidth()
        Dim gi = JobTests.Settings("DejaVu Sans", True, True, "Basic Latin")
        gi.SelectedSubsets(0) = Subset("AB", &H41, &H42, &H41, &H42)
        Dim measure As New CCharMeasure(gi.FntInfo.Font)
        Dim wA = measure.GetCharSize("A"c).Width, wB = measure.GetCharSize("B"c).Width

        Dim iec = JobTests.Parse(JobTests.Render(gi), gi)
        Dim values = JobTests.Bytes(iec)
        ' The flags differ from the fixed, unmapped case. The width field holds the nominal width,
        ' not the cell width.
        Assert.Equal({&HFD, gi.NominalCharWidth, 16, 0, 2, 2}, values.GetRange(0, 6))
        ' Each proportional glyph is one width byte plus two band bytes per column. So B's map
        ' offset is 2 × wA + 1; for example, wA = 10 gives 21.
        Assert.Equal({0, 0, 0, 0, 0, 0, 0, 2 * wA + 1}, values.GetRange(10, 8))
        Assert.Equal(wA, values(18))
        Assert.Equal(wB, values(18 + 2 * wA + 1))
        Assert.Equal(18 + 2 * wA + 1 + 2 * wB + 1, values.Count)
        Assert.Equal(values.Count - 1, JobTests.ArrayBound(iec))

        ' A glyph wider than the cell is cut to it, and the offset of the next one counts the cut
        ' width, whether the subset's ranges or all its cells are drawn.
        gi.CellSize.Width = wA - 1
        For Each unmanaged In {False, True}
            gi.DrawUnmanagedChars = unmanaged
            values = JobTests.Bytes(JobTests.Parse(JobTests.Render(gi), gi))
            Assert.Equal(wA - 1, values(18))
            Assert.Equal(2 * (wA - 1) + 1, values(17))
            ' B keeps its own width if that is narrower than the cell.
            Assert.Equal(Math.Min(wB, wA - 1), values(18 + values(17)))
        Next
    End Sub

    <Fact>
    Public Sub AParseAbortedWhileReadingPixelsEndsWithoutAMessage()
        ' No subset is named here; every subset of the font is added below to make the parse long.
        Dim gi = JobTests.Settings("DejaVu Sans Mono", False, False)
        For Each s As UnicodeSubset In gi.FntInfo.Subsets
            gi.SelectedSubsets.Add(s)
        Next
        Dim bmp = JobTests.Render(gi)
        ' Aborts land anywhere in the parse; most of it is spent reading pixels.
        For delay = 5 To 75 Step 10
            ' No callback is passed, because no result is expected from an aborted parse.
            Dim parse = New BitmapParser().ParseBitmapAsync(bmp, gi, Nothing)
            Threading.Thread.Sleep(delay)
            parse.Abort()
            ' Join(3000) returns True only if the aborted thread has ended within three seconds.
            Assert.True(parse.Join(3000))
        Next
        ' An error box from a parse would show up as an open form.
        Assert.Empty(Application.OpenForms)
    End Sub

    <Fact>
    Public Sub CellBackgroundsMarkGlyphsThatDoNotFit()
        Dim gi = JobTests.Settings("DejaVu Sans Mono", False, False, "Basic Latin")
        ' A 24-pixel font is drawn into cells that are still 16 pixels high.
        gi.FntInfo.Font = New Font("DejaVu Sans Mono", 24, FontStyle.Regular, GraphicsUnit.Pixel)
        gi.SelectedSubsets(0) = Subset("HI", &H48, &H49, &H48, &H49)

        Dim bmp = JobTests.Render(gi)
        ' The first cell's background turns Tomato when the glyph does not fit.
        Assert.Equal(Color.Tomato.ToArgb(), bmp.GetPixel(0, 0).ToArgb())

        gi.CellSize.Width = 16
        bmp = JobTests.Render(gi)
        ' Once the cell is 16 pixels wide, the background turns Orange, and the glyph is still
        ' drawn in black inside the cell.
        Assert.Equal(Color.Orange.ToArgb(), bmp.GetPixel(0, 0).ToArgb())
        Assert.Contains(JobTests.Black, Enumerable.Range(0, 16 * 16).Select(Function(i) bmp.GetPixel(i Mod 16, i \ 16).ToArgb()))

        ' Placed by hand, a tall glyph is no fault; cells alternate Gainsboro and white.
        gi.ManualVertAlign = True
        bmp = JobTests.Render(gi)
        Assert.Equal(Color.Gainsboro.ToArgb(), bmp.GetPixel(0, 0).ToArgb())
        ' The second cell starts at x = 16, the new cell width.
        Assert.Equal(Color.White.ToArgb(), bmp.GetPixel(16, 0).ToArgb())
    End Sub

    <Fact>
    Public Sub SplitCutsFramesAtEachSubsetsOwnRows()
        Dim gi = JobTests.Settings("DejaVu Sans Mono", False, False, "Basic Latin")
        gi.SelectedSubsets.Insert(0, Subset("wide", &H4E00, &H4E00 + 599, &H4E00, &H4E00 + 599))
        Dim bmp = JobTests.Render(gi)
        ' The 600 characters inserted first wrap into rows of 500 and 100. That is why the first
        ' frame is two rows high.
        Dim frames = BitmapSplitter.Split(bmp, gi)

        Assert.Equal(New Size(500 * gi.CellSize.Width, 32), frames(0).Size)
        ' The second subset starts below the two rows of the first.
        For x = 0 To frames(1).Width - 1 Step 3
            For y = 0 To 15
                Assert.Equal(bmp.GetPixel(x, 32 + y), frames(1).GetPixel(x, y))
            Next
        Next
    End Sub

    <Fact>
    Public Sub SettingsOfAMissingFileLoadAsNothing()
        ' A missing file gives Nothing instead of an exception.
        Assert.Null(GenericXMLSerializer.LoadFromXML(Of GeneratorInfo)(Path.Combine(Path.GetTempPath(), "iecfd_none.xml"), Nothing))
    End Sub

    Private Class DrawnFontList
        Inherits FontComboBox
        Public Sub Draw(g As Graphics, index As Integer)
            ' The subclass reaches the protected OnDrawItem with a fixed 100 by 20 area.
            OnDrawItem(New DrawItemEventArgs(g, Font, New Rectangle(0, 0, 100, 20), index, DrawItemState.None))
        End Sub
    End Class

    <Fact>
    Public Sub FontListDrawsEachNameAndNothingForNoItem()
        Using list As New DrawnFontList, bmp As New Bitmap(100, 20)
            list.Items.Add("DejaVu Sans")
            Using g = Graphics.FromImage(bmp)
                list.Draw(g, -1)
                ' A new Bitmap starts with every pixel at ARGB 0, so this pixel being 0 shows that
                ' item -1 drew nothing.
                Assert.Equal(0, bmp.GetPixel(5, 10).ToArgb())
                list.Draw(g, 0)
            End Using
            ' Item 0 leaves at least one pixel in the window text colour.
            Assert.Contains(True, Enumerable.Range(0, 100 * 20).Select(Function(i) bmp.GetPixel(i Mod 100, i \ 100).ToArgb() = SystemColors.WindowText.ToArgb()))
        End Using
    End Sub

    Private Class DraggedBox
        Inherits ScrollablePictureBox
        Public Sub Mouse(down As Boolean, up As Boolean, x As Integer, y As Integer)
            ' The left button is reported only for presses and releases. Each call also sends a
            ' move.
            Dim e As New MouseEventArgs(If(down Or up, MouseButtons.Left, MouseButtons.None), 1, x, y, 0)
            If down Then OnMouseDown(e)
            OnMouseMove(e)
            If up Then OnMouseUp(e)
        End Sub
    End Class

    <Fact>
    Public Sub DraggingThePreviewLeftScrollsItRight()
        Using f As New Form With {.ClientSize = New Size(200, 200)}
            Dim box As New DraggedBox With {.Size = New Size(100, 100), .Image = New Bitmap(400, 400)}
            f.Controls.Add(box)
            f.Show()

            box.Mouse(False, False, 50, 50)
            box.Mouse(False, False, 10, 50)
            ' Moves with no button held do not scroll.
            Assert.Equal(Point.Empty, box.AutoScrollPosition)

            box.Mouse(True, False, 60, 50)
            box.Mouse(False, False, 20, 40)
            box.Mouse(False, True, 20, 40)
            ' Pressing at (60, 50) and releasing at (20, 40) drags 40 pixels left and 10 up.
            ' AutoScrollPosition holds the scroll offset as negative numbers, so it reads (-40,
            ' -10).
            Assert.Equal(New Point(-40, -10), box.AutoScrollPosition)
            box.Mouse(False, False, 0, 0)
            ' After the release, moves no longer scroll.
            Assert.Equal(New Point(-40, -10), box.AutoScrollPosition)
        End Using
    End Sub
End Class
