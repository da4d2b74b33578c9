Imports System.Text

''' <summary>
''' Writes UCI files byte by byte, in the layout that UCI.New reads. Its pack "Menu" of type 0001
''' is the one that Images.txt names.
''' </summary>
Friend Module UCIFile
    Public Const Author As String = "An author", Comments As String = "Some comments", Tags As String = "some, tags"
    ' Offsets in a built file: the XL size field, and from the end of the XL area the CRC and
    ' the first byte that the CRC covers.
    Public Const XLSizeAt As Integer = 28, CRCAt As Integer = 10, CRCFrom As Integer = 62

    Public Class Img
        Public Width, Height As Short, Format As Integer, Data() As Byte
        Public Sub New(ByVal Width As Short, ByVal Height As Short, ByVal Format As Integer, ByVal Data() As Byte)
            Me.Width = Width : Me.Height = Height : Me.Format = Format : Me.Data = Data
        End Sub
    End Class

    ''' <summary>
    ''' Data of the 24-bit codec: runs of a colour and its count, the last colour without one.
    ''' </summary>
    Public Function Runs24(ByVal ParamArray Runs() As Object) As Byte()
        Dim ms As New MemoryStream, bw As New BinaryWriter(ms)
        For Each Item As Object In Runs
            If TypeOf Item Is Color Then
                Dim c As Color = Item
                bw.Write(New Byte() {c.B, c.G, c.R})
            Else
                bw.Write(CUShort(Item))
            End If
        Next
        Return ms.ToArray()
    End Function

    ''' <summary>
    ''' The four images of the "Menu" pack that Images.txt names 000 to 003: a 4x2 image of red
    ''' then blue, and three uniform 2x2 images.
    ''' </summary>
    Public Function MenuImages() As Img()
        Return New Img() {New Img(4, 2, 3, Runs24(Color.Red, 3, Color.Blue)),
                          New Img(2, 2, 3, Runs24(Color.Lime)),
                          New Img(2, 2, 3, Runs24(Color.White)),
                          New Img(2, 2, 3, Runs24(Color.Black))}
    End Function

    Public Function Pack(Optional ByVal Type As Integer = 1, Optional ByVal Images() As Img = Nothing) As Byte()
        If IsNothing(Images) Then Images = MenuImages()
        Dim ms As New MemoryStream, bw As New BinaryWriter(ms)
        bw.Write(Type)
        bw.Write(Padded("Menu", 32))
        bw.Write(Padded("V0.01", 8))
        Dim Colors() As Short = {&HF800S, &H7E0S, &H1F}
        bw.Write(Colors.Length * 2)
        For Each c As Short In Colors
            bw.Write(c)
        Next
        bw.Write(0)
        bw.Write(Images.Length)
        Dim Pos As Integer = 0
        For Each i As Img In Images
            Pos += i.Data.Length
        Next
        bw.Write(Pos)
        Pos = 0
        For Each i As Img In Images
            bw.Write(0) : bw.Write(i.Width) : bw.Write(i.Height) : bw.Write(i.Format) : bw.Write(Pos)
            Pos += i.Data.Length
        Next
        For Each i As Img In Images
            bw.Write(i.Data)
        Next
        Return ms.ToArray()
    End Function

    Public Function Build(Optional ByVal Packs()() As Byte = Nothing, Optional ByVal Author As String = Author,
                          Optional ByVal Comments As String = Comments, Optional ByVal Tags As String = Tags,
                          Optional ByVal Cover As Boolean = True) As Byte()
        If IsNothing(Packs) Then Packs = {Pack()}
        Dim ms As New MemoryStream, bw As New BinaryWriter(ms)
        bw.Write(Encoding.ASCII.GetBytes("EUCI"))
        bw.Write(New Byte() {1, 2, 3, 4})
        bw.Write(1262304000L) 'Created 2010-01-01
        bw.Write(1293840000L) 'Modified 2011-01-01
        bw.Write(0)
        bw.Write(0) 'XL size, patched below
        bw.Write(Padded("YP-P2", 32))
        bw.Write(Padded("Skin ID", 32))
        Dim Jpeg As New MemoryStream
        Dim Bmp As New Bitmap(8, 6)
        Bmp.Save(Jpeg, Imaging.ImageFormat.Jpeg)
        'A frame is left out where Cover is False or its text is Nothing
        If Cover Then Frame(bw, "APIC", Jpeg.ToArray())
        If Not IsNothing(Author) Then Frame(bw, "TAUT", Encoding.Unicode.GetBytes(Author))
        If Not IsNothing(Comments) Then Frame(bw, "TCOM", Encoding.Unicode.GetBytes(Comments))
        If Not IsNothing(Tags) Then Frame(bw, "TTAG", Encoding.Unicode.GetBytes(Tags))
        Dim XL As Integer = ms.Position
        'SU header: signature, version, CRC, length, header size, data size, 32 zero bytes
        bw.Write(201413971) : bw.Write(1) : bw.Write(CShort(0)) : bw.Write(0L) : bw.Write(0) : bw.Write(62)
        bw.Write(0) 'SU data size, patched below
        bw.Write(New Byte(31) {})
        bw.Write(Padded("UCI V0.2", 32))
        bw.Write(Padded("YP-P2", 32))
        bw.Write(0) 'UCI data size, patched below
        bw.Write(0)
        bw.Write(Packs.Length)
        Dim Address As Integer = 138 + 4 * Packs.Length
        For Each p() As Byte In Packs
            bw.Write(Address)
            Address += p.Length
        Next
        For Each p() As Byte In Packs
            bw.Write(p)
        Next
        bw.Write(201545043) : bw.Write(1)
        Dim Length As Integer = ms.Length
        ms.Position = XLSizeAt : bw.Write(XL)
        ms.Position = XL + 26 : bw.Write(Length - XL - 8)
        ms.Position = XL + 62 + 64 : bw.Write(Length - XL - 62 - 8)
        Return Seal(ms.ToArray())
    End Function

    ''' <summary>
    ''' Writes the CRC of the bytes after the SU header into it.
    ''' </summary>
    Public Function Seal(ByVal Bytes() As Byte) As Byte()
        Dim XL As Integer = BitConverter.ToInt32(Bytes, XLSizeAt)
        Dim CRC As UInteger = UCILib.CRC.CalculateCRC(New MemoryStream(Bytes, XL + CRCFrom, Bytes.Length - XL - CRCFrom))
        BitConverter.GetBytes(CLng(CRC)).CopyTo(Bytes, XL + CRCAt)
        Return Bytes
    End Function

    ''' <summary>
    ''' A new file name, in a folder of its own: a file dialog there lists no images (Mono's dialog
    ''' can deadlock when it is closed while making their thumbnails).
    ''' </summary>
    Public Function TempName(ByVal Extension As String) As String
        Return Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName, "file" & Extension)
    End Function

    Public Function WriteFile(ByVal Bytes() As Byte) As String
        Dim Filename As String = TempName(".UCI")
        File.WriteAllBytes(Filename, Bytes)
        Return Filename
    End Function

    Private Sub Frame(ByVal bw As BinaryWriter, ByVal ID As String, ByVal Data() As Byte)
        bw.Write(Encoding.ASCII.GetBytes(ID))
        bw.Write(Data.Length)
        bw.Write(CShort(0))
        bw.Write(Data)
    End Sub

    Private Function Padded(ByVal Text As String, ByVal Length As Integer) As Byte()
        Dim Bytes(Length - 1) As Byte
        Encoding.UTF8.GetBytes(Text).CopyTo(Bytes, 0)
        Return Bytes
    End Function
End Module
