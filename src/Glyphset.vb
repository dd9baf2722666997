Imports System.Reflection

' Managed form of the GDI GLYPHSET structure
<Obfuscation(Exclude:=True, Feature:="renaming", StripAfterObfuscation:=True)>
Public Structure Glyphset
    Public cbThis As UInt32
    Public flAccel As UInt32
    Public cGlyphsSupported As UInt32
    Public cRanges As UInt32
    ''' <summary>
    ''' Filled by GetGlyphsetForFont with exactly cRanges entries.
    ''' </summary>
    Public ranges As Range()
End Structure
