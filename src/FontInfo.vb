' Holds a font along with its name, size and style, which are stored as XML attributes. Setting
' Font copies those three values and rebuilds Subsets. The rebuild keeps only the Unicode blocks
' where the font has glyphs, and each block holds the clipped code ranges. Font and Subsets carry
' XmlIgnore, so deserializing restores only the name, size and style. Font and Subsets stay
' Nothing until Font is assigned again.
Imports System.Drawing
Imports System.Xml.Serialization

<Reflection.Obfuscation(Exclude:=True, Feature:="renaming", StripAfterObfuscation:=True)>
Public Class FontInfo

    ''' <summary>
    ''' Built once when the type is first used, and shared by every instance as the block list to
    ''' intersect.
    ''' </summary>
    Private Shared _unicodeSubsetsCollection As UnicodeSubsetsCollection = UnicodeSubsetsCollection.GetSubsetCollection()

    Private _font As Font
    Private _subsets As SubsetCollection
    Private _fontname As String
    Private _fontsize As String
    Private _fontstyle As FontStyle

    <XmlIgnore()> Public Property Font As Font
        Get
            Return _font
        End Get
        Set
            _font = Value
            ' With a Nothing font, the name, size and style keep their previous values. Subsets
            ' still becomes Nothing, because CreateSubsetsCollection returns Nothing for a missing
            ' font.
            If Not Value Is Nothing Then
                Me.Fontname = Value.Name
                ' Font.Size is a Single, and it is stored here through an implicit conversion to
                ' String.
                Me.FontSize = Value.Size
                Me.FontStyle = Value.Style
            End If
            Subsets = CreateSubsetsCollection()

        End Set
    End Property

    <XmlIgnore()> Public Property Subsets As Object
        Get
            Return _subsets
        End Get
        Set(value As Object)
            ' Clear empties the old collection object itself, so any other holder of that same
            ' reference sees it empty as well.
            If _subsets IsNot Nothing Then
                _subsets.Clear()
                _subsets = Nothing
            End If
            ' DirectCast accepts Nothing, but any object that is not a SubsetCollection throws
            ' InvalidCastException.
            _subsets = DirectCast(value, SubsetCollection)
        End Set
    End Property

    <XmlAttribute("name")> Public Property Fontname As String
        Get
            Return _fontname
        End Get
        Set(value As String)
            _fontname = value
        End Set
    End Property
    <XmlAttribute("size")> Public Property FontSize As String
        Get
            Return _fontsize
        End Get
        Set(value As String)
            _fontsize = value
        End Set
    End Property

    <XmlAttribute("style")> Public Property FontStyle As FontStyle
        Get
            Return _fontstyle
        End Get
        Set(value As FontStyle)
            _fontstyle = value
        End Set
    End Property


    Private Function CreateSubsetsCollection() As SubsetCollection
        Return CreateSubsetsCollection(_unicodeSubsetsCollection, _font)
    End Function


    ''' <summary>
    ''' Intersects each Unicode block with the font's glyph ranges in one forward sweep.
    ''' rangeIndex is never reset between blocks, so both lists must be in ascending order. Blocks
    ''' with no overlap are left out. Example: block 32–127 with glyph ranges 32–126 and 160–255
    ''' yields 32–126 (count 95), and 160–255 waits for a later block.
    ''' </summary>
    Private Shared Function CreateSubsetsCollection(unicodeSubsetsCollection As SubsetCollection, f As Font) As SubsetCollection


        If (unicodeSubsetsCollection Is Nothing OrElse f Is Nothing) Then
            Return Nothing
        End If

        Dim glyphSet = UnicodeSubset.GetGlyphsetForFont(f)

        Dim rangeIndex = 0
        Dim result As New SubsetCollection
        Dim r As Range
        Dim newsubset As UnicodeSubset

        Dim block As UnicodeSubset

        For Each block In unicodeSubsetsCollection

            newsubset = New UnicodeSubset()
            newsubset.Description = block.Description
            newsubset.HighestCell = block.HighestCell
            newsubset.LowestCell = block.LowestCell

            While rangeIndex < glyphSet.ranges.Length

                ' The current glyph range starts at or before the block's first cell.
                If glyphSet.ranges(rangeIndex).low <= block.LowestCell Then
                    If glyphSet.ranges(rangeIndex).high <= block.HighestCell Then
                        ' The range ends before the block starts, so it cannot overlap this block
                        ' or any later one. It is skipped.
                        If glyphSet.ranges(rangeIndex).high < block.LowestCell Then
                            rangeIndex += 1
                            Continue While
                        End If

                        ' The range ends inside the block, so only its low end is clipped to the
                        ' block start.
                        r.high = glyphSet.ranges(rangeIndex).high
                        r.low = block.LowestCell
                        r.count = r.high - r.low + 1
                        newsubset.CharSet.Add(r)

                        rangeIndex += 1
                        Continue While
                    Else
                        ' The range covers the whole block. rangeIndex is not advanced, so the
                        ' rest of the range can still feed the next block.
                        r.high = block.HighestCell
                        r.low = block.LowestCell
                        r.count = r.high - r.low + 1
                        newsubset.CharSet.Add(r)
                        Exit While
                    End If
                Else
                    ' The range lies wholly inside the block and is added unchanged.
                    If glyphSet.ranges(rangeIndex).high <= block.HighestCell Then
                        r = glyphSet.ranges(rangeIndex)
                        newsubset.CharSet.Add(r)
                        rangeIndex += 1
                    Else
                        If glyphSet.ranges(rangeIndex).high >= block.LowestCell Then
                            ' A range starting after the block's last cell is left for the next
                            ' block.
                            If glyphSet.ranges(rangeIndex).low > block.HighestCell Then
                                Exit While
                            End If
                            ' The range runs past the block end, so its high end is clipped and
                            ' rangeIndex stays put. Example: range 100–200 with blocks 32–127 and
                            ' 128–255 gives 100–127 here. The next block then gets 128–200 through
                            ' the earlier branch.
                            r.high = block.HighestCell
                            r.low = glyphSet.ranges(rangeIndex).low
                            r.count = r.high - r.low + 1
                            newsubset.CharSet.Add(r)
                            Exit While
                        End If
                    End If
                End If
            End While
            ' Blocks with no glyphs are dropped, so positions in result do not line up with
            ' positions in the full block list.
            If newsubset.CharSet.Count > 0 Then
                result.Add(newsubset)
            End If

        Next

        Return result

    End Function

End Class
