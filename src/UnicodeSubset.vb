Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization

' Class used to represent Unicode Sub-sets.  A Unicode Sub-set describes a contiguous run of Unicode Glyphs.  However
' individual cells/characters may have restrictions on them (such as not supported for that font).  If an application
' assumes that every value in a sub-set is valid, then this feature should not be used.

<Obfuscation(Exclude:=True, Feature:="renaming", StripAfterObfuscation:=True)>
Public Class UnicodeSubset

    <XmlAttribute> Public Description As String
    <XmlAttribute> Public HighestCell As Integer
    <XmlAttribute> Public LowestCell As Integer

    Public CharSet As Collection(Of Range)

    ''' <summary>
    ''' XmlSerializer needs a parameterless constructor. Description and CharSet start non-null.
    ''' </summary>
    Public Sub New()
        Description = String.Empty
        CharSet = New Collection(Of Range)
    End Sub

    ''' <summary>
    ''' Passes no ranges, so CharSet ends up empty rather than Nothing.
    ''' </summary>
    Public Sub New(desc As String, min As Integer, max As Integer)
        Me.New(desc, min, max, Nothing)
    End Sub

    Public Sub New(desc As String, lowestCell As Integer, highestCell As Integer, ranges As Range())
        Me.Description = desc
        Me.LowestCell = lowestCell
        Me.HighestCell = highestCell

        If CharSet Is Nothing Then
            CharSet = New Collection(Of Range)
        Else
            CharSet.Clear()
        End If

        ' A null ranges array leaves CharSet empty.
        If ranges IsNot Nothing Then
            For Each r As Range In ranges
                CharSet.Add(r)
            Next
        End If
    End Sub

    Public Declare Function GetFontUnicodeRanges Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal lpGlyphset As IntPtr) As UInt32

    Public Declare Function SelectObject Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal hObject As IntPtr) As IntPtr

    Public Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Integer

    ' Gets a list of the glyphs supported by the font
    Public Shared Function GetGlyphsetForFont(ByVal font As Font) As Glyphset
        Dim totalBytes As UInt32
        Dim glyphsetBuffer As Byte()

        ' A screen device context from the null window handle; the font must be selected into
        ' it before GetFontUnicodeRanges reports on that font.
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
        Dim hdc As IntPtr = g.GetHdc()
        Dim hFont As IntPtr = font.ToHfont()

        Dim glyphsetPointer As IntPtr
        ' The previous object is kept so it can be selected back before the context is
        ' released and hFont is deleted.
        Dim hOldObject As IntPtr = SelectObject(hdc, hFont)

        ' How much memory do we need for this font?
        Dim cbBufferSize As UInt32 = GetFontUnicodeRanges(hdc, IntPtr.Zero)

        ' Allocate just enough memory to store the results in
        glyphsetPointer = Marshal.AllocHGlobal(CInt(cbBufferSize))

        ' Retrieve all of the ranges supported by this font
        totalBytes = GetFontUnicodeRanges(hdc, glyphsetPointer)
        ' The buffer is sized from the second call's result, the number of bytes actually
        ' written.
        ReDim glyphsetBuffer(0 To CInt(totalBytes) - 1)
        Marshal.Copy(glyphsetPointer, glyphsetBuffer, 0, glyphsetBuffer.Length)

        ' hFont is deselected first because a GDI object should not be deleted while still
        ' selected.
        SelectObject(hdc, hOldObject)

        Marshal.FreeHGlobal(glyphsetPointer)
        g.ReleaseHdc(hdc)
        g.Dispose()
        DeleteObject(hFont)

        ' Unpack the results into a Glyphset structure
        ' Glyphset structure is defined as follows:
        '
        ' typedef struct tagGLYPHSET {
        '  DWORD   cbThis;
        '  DWORD   flAccel;
        '  DWORD   cGlyphsSupported;
        '  DWORD   cRanges;
        '  WCRANGE     ranges[1];
        '} GLYPHSET, *PGLYPHSET, *LPGLYPHSET;
        '     
        Dim result = New Glyphset
        ' The header is four 4-byte DWORDs, so the range array starts at byte 16.
        result.cbThis = BitConverter.ToUInt32(glyphsetBuffer, 0)
        result.flAccel = BitConverter.ToUInt32(glyphsetBuffer, 4)
        result.cGlyphsSupported = BitConverter.ToUInt32(glyphsetBuffer, 8)
        result.cRanges = BitConverter.ToUInt32(glyphsetBuffer, 12)

        Array.Resize(result.ranges, CInt(result.cRanges))

        For i As Integer = 0 To result.ranges.Length - 1
            ' Each WCRANGE is 4 bytes: a 16-bit first code point, then a 16-bit glyph count.
            result.ranges(i).low = BitConverter.ToUInt16(glyphsetBuffer, 16 + (i * 4))
            result.ranges(i).count = BitConverter.ToUInt16(glyphsetBuffer, 18 + (i * 4))
            ' high is inclusive. For example, low 32 and count 95 give high 126.
            result.ranges(i).high = CUShort(result.ranges(i).low + result.ranges(i).count - 1)
        Next

        Return result
    End Function

    Public Overrides Function ToString() As String
        Return Description
    End Function

End Class
