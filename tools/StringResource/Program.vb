''' <summary>
''' Writes a .res file that holds the bytes of a text file as the Win32 resource that ASP.NET's
''' ReadStringResource reads: name 101, type 0xEBB, neutral language.
''' Arguments: the text file, the .res file to write.
''' </summary>
Module Program
    Sub Main(ByVal args As String())
        Dim data As Byte() = IO.File.ReadAllBytes(args(0))
        Using w As New IO.BinaryWriter(IO.File.Create(args(1)))
            ' The empty entry that opens every .res file: DataSize 0, HeaderSize 32, type and name 0.
            w.Write(0)
            w.Write(32)
            w.Write(New Byte() {&HFF, &HFF, 0, 0, &HFF, &HFF, 0, 0})
            w.Write(New Byte(15) {})
            ' The resource: DataSize, HeaderSize, type 0xEBB, name 101, DataVersion, MemoryFlags,
            ' LanguageId, Version, Characteristics, then the data padded to a multiple of 4.
            w.Write(data.Length)
            w.Write(32)
            w.Write(New Byte() {&HFF, &HFF, &HBB, &HE, &HFF, &HFF, &H65, 0})
            w.Write(0)
            w.Write(CShort(&H30))
            w.Write(CShort(0))
            w.Write(0)
            w.Write(0)
            w.Write(data)
            w.Write(New Byte((4 - data.Length Mod 4) Mod 4 - 1) {})
        End Using
    End Sub
End Module
