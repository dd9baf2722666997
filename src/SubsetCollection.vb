Option Strict On
Option Explicit On


Imports System.Collections.ObjectModel
Imports System.Reflection

<Obfuscation(feature:="renaming", Exclude:=True, StripAfterObfuscation:=True)> _
Public Class SubsetCollection
    Inherits Collection(Of UnicodeSubset)

    ''' <summary>
    ''' Get the total mnumber of chars in all char subsets
    ''' </summary>
    ''' <param name="includeUnmanagedChars">true if all chars (including the ones not in char set) between min and max of each subsets have to be counted</param>
    ''' <returns>number of chars</returns>
    ''' <remarks></remarks>
    Public Function GetCharCount(ByVal includeUnmanagedChars As Boolean) As Int32
        ' The function name holds the result, so an empty collection returns 0.
        GetCharCount = 0
        Dim i As Int32, j As Int32 = 0
        For i = 0 To Me.Items.Count - 1
            If includeUnmanagedChars Then
            ' The range is inclusive of both ends, and every code point in it is counted whether
            ' or not it is in CharSet. For example, Basic Latin 32 to 126 gives 126 - 32 + 1 = 95.
            GetCharCount += Me.Items(i).HighestCell - Me.Items(i).LowestCell + 1
            Else
                ' Only the entries of CharSet are counted here, summed by their count.
                For j = 0 To Me.Items(i).CharSet.Count - 1
                    GetCharCount += Me.Items(i).CharSet(j).count
                Next
            End If
        Next
    End Function

    ''' <summary>
    ''' Return the array of cumulativecharcount for each subset
    ''' </summary>
    ''' <param name="includeUnmanagedChars">true if all chars (including the ones not in char set) between min and max of each subsets have to be counted</param>
    ''' <returns>Number of chars</returns>
    ''' <remarks></remarks>
    Public Function GetRangeCharCount(ByVal includeUnmanagedChars As Boolean) As Int32()
        ' An empty collection returns Nothing, not an empty array, so callers must check for it.
        If Me.Items.Count = 0 Then
            Return Nothing
        Else
            Dim i As Int32 = 0

            ' The upper bound is Count - 1, so there is one slot per subset, in collection order.
            ' Slots start at 0, so the += below acts as a plain assignment.
            Dim counts As Int32() = New Int32 (Me.Items.Count - 1) {}

            For i = 0 To Me.Items.Count - 1
                ' Each slot holds that subset's own count, and no running sum is taken here.
                counts(i) += Me.GetRangeCharCount(i, includeUnmanagedChars)
            Next

            GetRangeCharCount = counts
        End If

    End Function

    ''' <summary>
    ''' Get the range chars count for a specific subset
    ''' </summary>
    ''' <param name="subsetIndex">index del subset nell'array</param>
    ''' <param name="includeUnmanagedChars">true if all chars (including the ones not in char set) between min and max of each subsets have to be counted</param>
    ''' <returns></returns>
    ''' <remarks>Number of chars</remarks>
    Public Function GetRangeCharCount(ByVal subsetIndex As Integer, ByVal includeUnmanagedChars As Boolean) As Int32
        ' subsetIndex must be from 0 to Count - 1, or the Items lookup throws
        ' ArgumentOutOfRangeException.
        Dim j As Int32 = 0

        If includeUnmanagedChars Then
            ' This is the same inclusive formula. For example, Latin-1 Supplement &HA0 to &HFF
            ' gives 96.
            GetRangeCharCount = Me.Items(subsetIndex).HighestCell - Me.Items(subsetIndex).LowestCell + 1
        Else
            For j = 0 To Me.Items(subsetIndex).CharSet.Count - 1
                ' The result starts at 0, so an empty CharSet yields 0.
                GetRangeCharCount += Me.Items(subsetIndex).CharSet(j).count
            Next
        End If

    End Function

End Class


''' <summary>
''' This is a single shared table of Unicode blocks. The private constructor leaves
''' GetSubsetCollection as the only way to get it.
''' </summary>
Public Class UnicodeSubsetsCollection
    Inherits SubsetCollection

    Private Shared m_Instance As UnicodeSubsetsCollection

    Private Sub New()

    End Sub


    ''' <summary>
    ''' The first call builds the list and later calls return the same instance. Any Add or Remove
    ''' made by a caller is therefore seen by every later caller.
    ''' </summary>
    Public Shared Function GetSubsetCollection() As UnicodeSubsetsCollection
        If m_Instance Is Nothing Then
            m_Instance = New UnicodeSubsetsCollection
            With m_Instance

                ' Blocks are added in ascending code point order without overlap, and indexes
                ' passed to GetRangeCharCount follow this order. Inserting a block shifts every
                ' later index. Gaps, such as 127 to &H9F and &H800 to &H8FF, belong to no subset.
                ' Basic Latin starts at 32, so control codes are left out.
                .Add(New UnicodeSubset("Basic Latin", 32, 126)) 'chars standard
                .Add(New UnicodeSubset("Latin-1 Supplement", &HA0, &HFF)) 'chars standard
                .Add(New UnicodeSubset("Latin Extended-A", &H100, &H17F)) 'chars standard
                .Add(New UnicodeSubset("Latin Extended-B", &H180, &H24F)) 'chars standard
                .Add(New UnicodeSubset("IPA Extensions", &H250, &H2AF)) 'chars standard
                .Add(New UnicodeSubset("Spacing Modifier Letters", &H2B0, &H2FF)) 'chars standard
                .Add(New UnicodeSubset("Combining Diacritical Marks", &H300, &H36F)) 'chars standard
                .Add(New UnicodeSubset("Greek and Coptic", &H370, &H3FF)) 'chars standard
                .Add(New UnicodeSubset("Cyrillic", &H400, &H4FF)) 'chars standard
                .Add(New UnicodeSubset("Cyrillic Supplement", &H500, &H52F)) 'chars standard
                .Add(New UnicodeSubset("Armenian", &H530, &H58F)) 'chars standard
                .Add(New UnicodeSubset("Hebrew", &H590, &H5FF)) 'chars standard
                .Add(New UnicodeSubset("Arabic", &H600, &H6FF)) 'chars standard
                .Add(New UnicodeSubset("Syriac", &H700, &H74F)) 'chars standard
                .Add(New UnicodeSubset("Arabic Supplement", &H750, &H77F)) 'chars standard
                .Add(New UnicodeSubset("Thaana", &H780, &H7BF)) 'chars standard
                .Add(New UnicodeSubset("N'Ko", &H7C0, &H7FF)) 'chars standard
                .Add(New UnicodeSubset("Devanagari", &H900, &H97F)) 'chars standard
                .Add(New UnicodeSubset("Bengali", &H980, &H9FF)) 'chars standard
                .Add(New UnicodeSubset("Gurmukhi", &HA00, &HA7F)) 'chars standard
                .Add(New UnicodeSubset("Gujarati", &HA80, &HAFF)) 'chars standard
                .Add(New UnicodeSubset("Oriya", &HB00, &HB7F)) 'chars standard
                .Add(New UnicodeSubset("Tamil", &HB80, &HBFF)) 'chars standard
                .Add(New UnicodeSubset("Telugu", &HC00, &HC7F)) 'chars standard
                .Add(New UnicodeSubset("Kannada", &HC80, &HCFF)) 'chars standard
                .Add(New UnicodeSubset("Malayalam", &HD00, &HD7F)) 'chars standard
                .Add(New UnicodeSubset("Sinhala", &HD80, &HDFF)) 'chars standard
                .Add(New UnicodeSubset("Thai", &HE00, &HE7F)) 'chars standard
                .Add(New UnicodeSubset("Lao", &HE80, &HEFF)) 'chars standard
                .Add(New UnicodeSubset("Tibetan", &HF00, &HFFF)) 'chars standard
                .Add(New UnicodeSubset("Myanmar", &H1000, &H109F)) 'chars standard
                .Add(New UnicodeSubset("Georgian", &H10A0, &H10FF)) 'chars standard
                .Add(New UnicodeSubset("Hangul Jamo", &H1100, &H11FF)) 'chars standard
                .Add(New UnicodeSubset("Ethiopic", &H1200, &H137F)) 'chars standard
                .Add(New UnicodeSubset("Cherokee", &H13A0, &H13FF)) 'chars standard
                .Add(New UnicodeSubset("Unified Canadian Aboriginal Syllabics", &H1400, &H167F)) 'chars standard
                .Add(New UnicodeSubset("Ogham", &H1680, &H169F)) 'chars standard
                .Add(New UnicodeSubset("Runic", &H16A0, &H16FF)) 'chars standard
                .Add(New UnicodeSubset("Tagalog", &H1700, &H171F)) 'chars standard
                .Add(New UnicodeSubset("Hanunoo", &H1720, &H173F)) 'chars standard
                .Add(New UnicodeSubset("Buhid", &H1740, &H175F)) 'chars standard
                .Add(New UnicodeSubset("Tagbanwa", &H1760, &H177F)) 'chars standard
                .Add(New UnicodeSubset("Khmer", &H1780, &H17FF)) 'chars standard
                .Add(New UnicodeSubset("Mongolian", &H1800, &H18AF)) 'chars standard
                .Add(New UnicodeSubset("Limbu", &H1900, &H194F)) 'chars standard
                .Add(New UnicodeSubset("Tai Le", &H1950, &H197F)) 'chars standard
                .Add(New UnicodeSubset("Khmer Symbols", &H19E0, &H19FF)) 'chars standard
                .Add(New UnicodeSubset("Phonetic Extensions", &H1D00, &H1D7F)) 'chars standard
                .Add(New UnicodeSubset("Latin Extended Additional", &H1E00, &H1EFF)) 'chars standard
                .Add(New UnicodeSubset("Greek Extended", &H1F00, &H1FFF)) 'chars standard
                .Add(New UnicodeSubset("General Punctuation", &H2000, &H206F)) 'chars standard
                .Add(New UnicodeSubset("Superscripts and Subscripts", &H2070, &H209F)) 'chars standard
                .Add(New UnicodeSubset("Currency Symbols", &H20A0, &H20CF)) 'chars standard
                .Add(New UnicodeSubset("Combining Diacritical Marks for Symbols", &H20D0, &H20FF)) 'chars standard
                .Add(New UnicodeSubset("Letterlike Symbols", &H2100, &H214F)) 'chars standard
                .Add(New UnicodeSubset("Number Forms", &H2150, &H218F)) 'chars standard
                .Add(New UnicodeSubset("Arrows", &H2190, &H21FF)) 'chars standard
                .Add(New UnicodeSubset("Mathematical Operators", &H2200, &H22FF)) 'chars standard
                .Add(New UnicodeSubset("Miscellaneous Technical", &H2300, &H23FF)) 'chars standard
                .Add(New UnicodeSubset("Control Pictures", &H2400, &H243F)) 'chars standard
                .Add(New UnicodeSubset("Optical Character Recognition", &H2440, &H245F)) 'chars standard
                .Add(New UnicodeSubset("Enclosed Alphanumerics", &H2460, &H24FF)) 'chars standard
                .Add(New UnicodeSubset("Box Drawing", &H2500, &H257F)) 'chars standard
                .Add(New UnicodeSubset("Block Elements", &H2580, &H259F)) 'chars standard
                .Add(New UnicodeSubset("Geometric Shapes", &H25A0, &H25FF)) 'chars standard
                .Add(New UnicodeSubset("Miscellaneous Symbols", &H2600, &H26FF)) 'chars standard
                .Add(New UnicodeSubset("Dingbats", &H2700, &H27BF)) 'chars standard
                .Add(New UnicodeSubset("Miscellaneous Mathematical Symbols-A", &H27C0, &H27EF)) 'chars standard
                .Add(New UnicodeSubset("Supplemental Arrows-A", &H27F0, &H27FF)) 'chars standard
                .Add(New UnicodeSubset("Braille Patterns", &H2800, &H28FF)) 'chars standard
                .Add(New UnicodeSubset("Supplemental Arrows-B", &H2900, &H297F)) 'chars standard
                .Add(New UnicodeSubset("Miscellaneous Mathematical Symbols-B", &H2980, &H29FF)) 'chars standard
                .Add(New UnicodeSubset("Supplemental Mathematical Operators", &H2A00, &H2AFF)) 'chars standard
                .Add(New UnicodeSubset("Miscellaneous Symbols and Arrows", &H2B00, &H2BFF)) 'chars standard
                .Add(New UnicodeSubset("CJK Radicals Supplement", &H2E80, &H2EFF)) 'chars standard
                .Add(New UnicodeSubset("Kangxi Radicals", &H2F00, &H2FDF)) 'chars standard
                .Add(New UnicodeSubset("Ideographic Description Characters", &H2FF0, &H2FFF)) 'chars standard
                .Add(New UnicodeSubset("CJK Symbols and Punctuation", &H3000, &H303F)) 'chars standard
                .Add(New UnicodeSubset("Hiragana", &H3040, &H309F)) 'chars standard
                .Add(New UnicodeSubset("Katakana", &H30A0, &H30FF)) 'chars standard
                .Add(New UnicodeSubset("Bopomofo", &H3100, &H312F)) 'chars standard
                .Add(New UnicodeSubset("Hangul Compatibility Jamo", &H3130, &H318F)) 'chars standard
                .Add(New UnicodeSubset("Kanbun", &H3190, &H319F)) 'chars standard
                .Add(New UnicodeSubset("Bopomofo Extended", &H31A0, &H31BF)) 'chars standard
                .Add(New UnicodeSubset("Katakana Phonetic Extensions", &H31F0, &H31FF)) 'chars standard
                .Add(New UnicodeSubset("Enclosed CJK Letters and Months", &H3200, &H32FF)) 'chars standard
                .Add(New UnicodeSubset("CJK Compatibility", &H3300, &H33FF)) 'chars standard
                .Add(New UnicodeSubset("CJK Unified Ideographs Extension A", &H3400, &H4DBF)) 'chars standard
                .Add(New UnicodeSubset("Yijing Hexagram Symbols", &H4DC0, &H4DFF)) 'chars standard
                ' This is the largest block, &H9FFF - &H4E00 + 1 = 20992 code points, so it
                ' dominates the total when unmanaged chars are included.
                .Add(New UnicodeSubset("CJK Unified Ideographs", &H4E00, &H9FFF)) 'chars standard
                .Add(New UnicodeSubset("Yi Syllables", &HA000, &HA48F)) 'chars standard
                .Add(New UnicodeSubset("Yi Radicals", &HA490, &HA4CF)) 'chars standard
                ' This block spans &HD7AF - &HAC00 + 1 = 11184 code points. The range &HA4D0 to
                ' &HABFF before it is not covered.
                .Add(New UnicodeSubset("Hangul Syllables", &HAC00, &HD7AF)) 'chars standard
                ' This and the next two blocks are UTF-16 surrogate code units. A lone one is not
                ' a complete character.
                .Add(New UnicodeSubset("High Surrogates", &HD800, &HDB7F)) 'chars standard
                .Add(New UnicodeSubset("High Private Use Surrogates", &HDB80, &HDBFF)) 'chars standard
                .Add(New UnicodeSubset("Low Surrogates", &HDC00, &HDFFF)) 'chars standard
                ' This block spans 6400 code points with no standard glyphs assigned.
                .Add(New UnicodeSubset("Private Use Area", &HE000, &HF8FF)) 'chars standard
                .Add(New UnicodeSubset("CJK Compatibility Ideographs", &HF900, &HFAFF)) 'chars standard
                .Add(New UnicodeSubset("Alphabetic Presentation Forms", &HFB00, &HFB4F)) 'chars standard
                .Add(New UnicodeSubset("Arabic Presentation Forms-A", &HFB50, &HFDFF)) 'chars standard
                .Add(New UnicodeSubset("Variation Selectors", &HFE00, &HFE0F)) 'chars standard
                .Add(New UnicodeSubset("Combining Half Marks", &HFE20, &HFE2F)) 'chars standard
                .Add(New UnicodeSubset("CJK Compatibility Forms", &HFE30, &HFE4F)) 'chars standard
                .Add(New UnicodeSubset("Small Form Variants", &HFE50, &HFE6F)) 'chars standard
                .Add(New UnicodeSubset("Arabic Presentation Forms-B", &HFE70, &HFEFF)) 'chars standard
                .Add(New UnicodeSubset("Halfwidth and Fullwidth Forms", &HFF00, &HFFEF)) 'chars standard
                ' &HFFFF is the highest value a single Char holds, so no block above the Basic
                ' Multilingual Plane is listed.
                .Add(New UnicodeSubset("Specials", &HFFF0, &HFFFF)) 'chars standard
            End With
        End If
        Return m_Instance
    End Function
End Class
