Option Strict On
Option Explicit On


''' <summary>
''' <para>(Internal class)</para>
''' 
''' <para>CCharMeasure allows querying the actual size of a specified character given the font and other text information.</para>
''' 
''' </summary>
''' <remarks></remarks>
Public Class CCharMeasure
    Private m_rect As RectangleF
    Private m_measuringFmt As StringFormat
    Private m_g As Graphics
    Private m_Font As Font

    ''' <summary>
    ''' Measures in pixels on a small bitmap, with one measurable character range for the single
    ''' character that GetCharSize passes.
    ''' </summary>
    Public Sub New(ByVal font As Font)
        m_Font = font
        m_g = Graphics.FromImage(New Bitmap(1, 1))
        m_g.PageUnit = GraphicsUnit.Pixel
        m_rect = New RectangleF(0, 0, 1000, 1000)
        m_measuringFmt = New StringFormat()
        m_measuringFmt.SetMeasurableCharacterRanges(New CharacterRange() {New CharacterRange(0, 1)})
    End Sub

    ''' <summary>
    ''' GetCharSize method allows measuring font characters and returns the recquired character size
    ''' </summary>
    ''' <param name="c">The character to be measured</param>
    ''' <returns>A size object representing the character size</returns>
    ''' <remarks></remarks>
    Public Function GetCharSize(ByVal c As Char) As Drawing.Size
        ' Only the character ranges set on the format are measured; with none set the array comes
        ' back empty.
        Dim ranges() As Region = m_g.MeasureCharacterRanges(c, m_Font, m_rect, m_measuringFmt)
        Dim size As Drawing.Size
        If ranges.Length > 0 Then
            'Char range should be 1 anyway
            Dim rectF As RectangleF
            rectF = ranges(0).GetBounds(m_g)
            ' Round up so a fractional glyph still fits, e.g. a width of 7.2 becomes 8.
            size.Width = CInt(Math.Ceiling(rectF.Width))
            size.Height = CInt(Math.Ceiling(rectF.Height))
        End If

        ' No region, or empty bounds such as for a space, falls back to the whole string size,
        ' which includes layout padding.
        If size.IsEmpty Then

            Dim sizeF As SizeF
            sizeF = m_g.MeasureString(c, m_Font, 1000, StringFormat.GenericDefault)
            size.Height = CInt(Math.Ceiling(sizeF.Height))
            size.Width = CInt(Math.Ceiling(sizeF.Width))
        End If
        Return size
    End Function

End Class
