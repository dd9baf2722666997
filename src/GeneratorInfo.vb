' Carries the settings for one generation run and is serialized with XmlSerializer. It also sizes
' the bitmap. Each subset gets its own band of rows, at most 500 cells wide, and wraps onto extra
' rows when it has more characters.
Imports System.Drawing
Imports System.Xml.Serialization

<Reflection.Obfuscation(Exclude:=True, Feature:="renaming", StripAfterObfuscation:=True)>
Public Class GeneratorInfo

    <XmlIgnore()> Public Const MaximumCharactersPerLine As Integer = 500

    Public CellSize As Size
    Public NominalCharWidth As Integer
    <XmlAttribute()> Public DrawUnmanagedChars As Boolean
    Public FntInfo As New FontInfo
    Public Proportional As Boolean
    Public EmbeddedMap As Boolean
    Public ManualVertAlign As Boolean
    Public VertMargin As Integer

    <XmlArray("SubsetsCollection"), XmlArrayItem("Subset")> Public SelectedSubsets As New SubsetCollection

    ''' <summary>
    ''' The subset bands are stacked vertically, so the total width is the widest band and the total
    ''' height is the sum of the band heights. An empty subset adds nothing.
    ''' </summary>
    Public Function GetBitmapSize() As Size
        Dim temp As Size
        Dim sz As Size

        For GroupIndex = 0 To SelectedSubsets.Count - 1
            temp = GetBitmapSize(GroupIndex)
            If sz.Width < temp.Width Then sz.Width = temp.Width
            sz.Height += temp.Height
        Next

        Return sz
    End Function

    Public Function GetBitmapSize(subsetIndex As Integer) As Size

        Dim charCount As Integer = SelectedSubsets.GetRangeCharCount(subsetIndex, DrawUnmanagedChars)
        If charCount = 0 Then
            ' BitmapSplitter treats this empty size as an error and stops splitting.
            Return Size.Empty
        End If

        'verifica dimensioni bitmap
        Dim requiredLines As Integer = 1
        Dim actualCharPerLine As Integer = charCount

        ' Example: 1200 characters in 8x16 cells gives Ceiling(2.4) = 3 rows and 500 cells per
        ' row. The result is 4000 x 48 pixels.
        If charCount > MaximumCharactersPerLine Then
            'se i caratteri per linea eccedono CharsPerLine esegue una divisione a linee virtuali
            actualCharPerLine = MaximumCharactersPerLine
            requiredLines += Math.Ceiling(charCount / MaximumCharactersPerLine) - 1
        End If

        Return New Size With {
            .Width = CellSize.Width * actualCharPerLine,
            .Height = CellSize.Height * requiredLines
        }

    End Function

End Class
