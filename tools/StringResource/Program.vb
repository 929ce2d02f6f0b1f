Imports System.IO

''' <summary>
''' Build step of App.vbproj: writes the page's markup text (first argument) as a .res file (second
''' argument) holding one Win32 resource of type &amp;HEBB and name 101, which ReadStringResource returns.
''' </summary>
Module Program
    Sub Main(args As String())
        Dim data As Byte() = File.ReadAllBytes(args(0))
        Using w As New BinaryWriter(File.Create(args(1)))
            ' An empty entry opens every .res file; the page's text follows.
            For Each entry In {({0, 0, 0}), ({data.Length, &HEBB, 101})}
                w.Write(entry(0)) : w.Write(32) : w.Write(&HFFFFUS) : w.Write(CUShort(entry(1)))
                w.Write(&HFFFFUS) : w.Write(CUShort(entry(2))) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0)
            Next
            w.Write(data)
            w.Write(New Byte((4 - data.Length Mod 4) Mod 4 - 1) {})
        End Using
    End Sub
End Module
