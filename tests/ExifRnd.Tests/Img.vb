''' <summary>
''' Small images for the tests, written to a temporary folder: a plain PNG, or a JPEG that carries
''' an Exif block with DateTime (0x132) in IFD0 and DateTimeOriginal / DateTimeDigitized (0x9003,
''' 0x9004) in the Exif IFD, all with the same "Y:M:D h:m:s" text.
''' </summary>
Module Img

    Function NewDir() As String
        Dim D As String = Path.Combine(Path.GetTempPath(), "exifrnd-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(D)
        Return D
    End Function

    Function Png(ByVal FileN As String) As String
        Using B As New Bitmap(32, 32)
            B.Save(FileN, Imaging.ImageFormat.Png)
        End Using
        Return FileN
    End Function

    ''' <summary>PNGs of the given names, all in one new folder.</summary>
    Function Pngs(ByVal ParamArray Names() As String) As String()
        Dim D As String = NewDir()
        Return Names.Select(Function(N) Png(Path.Combine(D, N))).ToArray
    End Function

    Function Jpeg(ByVal FileN As String, ByVal Stamp As String) As String
        Dim Ms As New MemoryStream
        Using B As New Bitmap(32, 32)
            B.Save(Ms, Imaging.ImageFormat.Jpeg)
        End Using
        Dim Jp() As Byte = Ms.ToArray
        Dim V() As Byte = Text.Encoding.ASCII.GetBytes(Stamp & Chr(0))
        ' Little-endian TIFF: header (8), IFD0 with two entries (2 + 24 + 4) at 8, the Exif IFD
        ' with two entries at 38, then the three 20-byte values from 68.
        Dim T As New MemoryStream
        Dim W As New BinaryWriter(T)
        W.Write(Text.Encoding.ASCII.GetBytes("II")) : W.Write(CShort(42)) : W.Write(8)
        W.Write(CShort(2))
        Entry(W, &H132, 2, V.Length, 68)
        Entry(W, &H8769, 4, 1, 38)
        W.Write(0)
        W.Write(CShort(2))
        Entry(W, &H9003, 2, V.Length, 68 + V.Length)
        Entry(W, &H9004, 2, V.Length, 68 + 2 * V.Length)
        W.Write(0)
        W.Write(V) : W.Write(V) : W.Write(V)
        Dim Tiff() As Byte = T.ToArray
        Dim App As New MemoryStream
        App.Write(New Byte() {&HFF, &HD8, &HFF, &HE1}, 0, 4)
        Dim L As Integer = Tiff.Length + 8
        App.WriteByte(CByte(L \ 256)) : App.WriteByte(CByte(L Mod 256))
        App.Write(Text.Encoding.ASCII.GetBytes("Exif" & Chr(0) & Chr(0)), 0, 6)
        App.Write(Tiff, 0, Tiff.Length)
        App.Write(Jp, 2, Jp.Length - 2)
        File.WriteAllBytes(FileN, App.ToArray)
        Return FileN
    End Function

    Private Sub Entry(ByVal W As BinaryWriter, ByVal Tag As Integer, ByVal Typ As Short, ByVal Count As Integer, ByVal Value As Integer)
        W.Write(CUShort(Tag)) : W.Write(Typ) : W.Write(Count) : W.Write(Value)
    End Sub
End Module
