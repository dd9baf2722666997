' Holds the bitmaps in subset order, together with the generator settings they were cut from.
Imports System.Collections.ObjectModel

Public Class FrameCollection
    Inherits Collection(Of Bitmap)
    Public _genInfo As GeneratorInfo
    Public Sub New()
        MyBase.New()
        _genInfo = New GeneratorInfo()
    End Sub

    Public Sub New(genInfo As GeneratorInfo)
        _genInfo = genInfo
    End Sub



End Class
