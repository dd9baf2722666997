Imports System.Reflection
Imports System.Xml.Serialization

' A run of Unicode code points
<Obfuscation(Exclude:=True, Feature:="renaming", StripAfterObfuscation:=True)>
Public Structure Range
    <XmlAttribute> Public low As UInt16
    ''' <summary>
    ''' Inclusive bounds: high equals low plus count minus one.
    ''' </summary>
    <XmlAttribute> Public high As UInt16
    <XmlAttribute> Public count As UInt16
End Structure
