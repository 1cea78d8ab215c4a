Imports System.IO
Imports Microsoft.Build.Framework

''' <summary>Wraps a page's static markup into a Win32 .res file holding one resource, ID 101 of type 0xEBB:
''' the string resource that a compiled ASP.NET page reads its literal HTML from.</summary>
Public Class WriteStringResource
    Inherits Microsoft.Build.Utilities.Task

    <Required> Public Property Source As String
    <Required> Public Property Target As String

    Public Overrides Function Execute() As Boolean
        Dim data As Byte() = File.ReadAllBytes(Source)
        Using w As New BinaryWriter(File.Create(Target))
            ' the empty entry that opens every .res file
            w.Write(0) : w.Write(32) : w.Write(&HFFFF) : w.Write(&HFFFF) : w.Write(New Byte(15) {})
            ' DataSize, HeaderSize, type 0xEBB, name 101, DataVersion, MemoryFlags, LanguageId, Version, Characteristics
            w.Write(data.Length) : w.Write(32) : w.Write(&HEBBFFFF) : w.Write(&H65FFFF)
            w.Write(0) : w.Write(CShort(&H30)) : w.Write(CShort(0)) : w.Write(0) : w.Write(0)
            w.Write(data)
            w.Write(New Byte((4 - data.Length Mod 4) Mod 4 - 1) {})
        End Using
        Return True
    End Function
End Class
