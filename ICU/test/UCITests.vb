''' <summary>
''' Checks how UCI reads and saves files that UCIFile builds. Damaged files must be refused with an
''' exact message. Files must save back byte for byte, with or without extra codecs, packs, cover
''' and texts. The damage cases patch one Int32 and then Seal, so the stored CRC matches and the
''' check aimed at is the one that fails. The last tests pin the RGB565 rounding of Color16, and
''' check that an encoding that fails leaves an ImageContainer's data, codec and image as they were.
''' </summary>
Public Class UCITests
    <Fact>
    Public Sub RefusesAFlippedByteAfterTheSUHeader()
        Dim Bytes() As Byte = Build()
        ' Assert.Throws demands exactly Exception, not a subclass.
        Bytes(Bytes.Length - 12) = Bytes(Bytes.Length - 12) Xor 1
        Assert.Equal("Invalid CRC!", Assert.Throws(Of Exception)(Function() New UCI(WriteFile(Bytes))).Message)
    End Sub

    ''' <summary>
    ''' Writes Value as an Int32 at Offset from the file's start, the end of its XL area or its
    ''' pack, seals the CRC again, and expects UCI.New to refuse the file with Message.
    ''' </summary>
    <Theory>
    <InlineData("File", 0, 0, "Not a valid UCI file!")>
    <InlineData("File", 24, 5, "Unexpected value 5 at position 24")>
    <InlineData("File", 96, 0, ": Unknown ID3 frame!")>
    <InlineData("File", 100, 100000, "APIC: Invalid ID3 frame size!")>
    <InlineData("XL", 0, 0, "Invalid SU data signature")>
    <InlineData("XL", 4, 2, "Unsupported SU data")>
    <InlineData("XL", 22, 60, "Invalid SU header size")>
    <InlineData("XL", 26, 0, "Invalid SU data size")>
    <InlineData("XL", 30, 1, "Junk in SU data trunk")>
    <InlineData("XL", 62, 0, "Unsupported UCI version!")>
    <InlineData("XL", 94, 0, "Model mismatch")>
    <InlineData("XL", 126, 0, "Invalid UCI data size")>
    <InlineData("XL", 130, 1, "Unsupported UCI data")>
    <InlineData("XL", 134, 100000, "Invalid image pack count")>
    <InlineData("XL", 138, -1, "Invalid image pack address")>
    <InlineData("Pack", 0, 2, "Image pack type mismatch!")>
    <InlineData("Pack", 40, 50, "Unsupported image pack version! (V0.02)")>
    <InlineData("Pack", 44, -2, "Invalid color data length!")>
    <InlineData("Pack", 54, 1, "Unsupported UCI data")>
    <InlineData("Pack", 58, 1000, "Invalid image count!")>
    <InlineData("Pack", 62, 100000, "Invalid image data size!")>
    <InlineData("Pack", 66, 1, "Unexpected value in image header!")>
    <InlineData("Pack", 78, 100, "Invalid image data position!")>
    Public Sub RefusesADamagedFile(ByVal From As String, ByVal Offset As Integer, ByVal Value As Integer, ByVal Message As String)
        Dim Bytes() As Byte = Build()
        Dim XL As Integer = BitConverter.ToInt32(Bytes, XLSizeAt)
        ' For one pack, the pack starts at XL + 138 + 4 = XL + 142. "Pack", 40 lands on byte 40 of
        ' the pack, inside the version text "V0.01"; writing 50, the ASCII code of '2', turns it
        ' into "V0.02".
        Offset += If(From = "XL", XL, If(From = "Pack", XL + 142, 0))
        BitConverter.GetBytes(Value).CopyTo(Bytes, Offset)
        ' ThrowsAny accepts subclasses such as UnexpectedValueException, but the message must
        ' match exactly.
        Assert.Equal(Message, Assert.ThrowsAny(Of Exception)(Function() New UCI(WriteFile(Seal(Bytes)))).Message)
    End Sub

    <Fact>
    Public Sub SavesTwoPacksWithEachCodecUnchanged()
        ' 513 bytes, since the upper bound 512 is inclusive.
        Dim Indexed(512) As Byte '256 black palette words, then index 0 for every pixel
        ' The first pack uses formats 1, 3 and 5. For format 1, the single word &HF800 fills the
        ' 2x2 image with red, and the second pack is the default Menu pack.
        Dim Bytes() As Byte = Build({Pack(Images:={New Img(2, 2, 1, BitConverter.GetBytes(&HF800US)),
                                                   New Img(2, 2, 3, Runs24(Color.Lime)),
                                                   New Img(2, 2, 5, Indexed)}), Pack()})
        Dim Skin As New UCI(WriteFile(Bytes))
        Assert.Equal({Color.Red.ToArgb(), Color.Lime.ToArgb(), Color.Black.ToArgb()},
                     Array.ConvertAll(Skin.ImagePacks(0).Images, Function(i) i.Image.GetPixel(1, 1).ToArgb()))
        Dim Saved As String = TempName(".UCI")
        Skin.Save(Saved)
        ' Identical bytes mean the pack addresses, the size fields and the CRC were all rewritten
        ' as Build writes them.
        Assert.Equal(Bytes, File.ReadAllBytes(Saved))
    End Sub

    <Fact>
    Public Sub SavesAFileWithoutCoverOrTextsUnchanged()
        ' The file has no frames, and Save must not add any.
        Dim Bytes() As Byte = Build(Author:=Nothing, Comments:=Nothing, Tags:=Nothing, Cover:=False)
        Dim Saved As String = TempName(".UCI")
        Dim Skin As New UCI(WriteFile(Bytes))
        Skin.Save(Saved)
        Assert.Equal(Bytes, File.ReadAllBytes(Saved))
    End Sub

    <Fact>
    Public Sub Color16IsRGB565BothWays()
        Dim C As New UCI.Color16(0)
        C.Color = Color.FromArgb(200, 100, 50)
        ' 200>>3=25, 100>>2=25 and 50>>3=6 give 51200+800+6=52006. As a Short that is
        ' 52006-65536=-13530.
        Assert.Equal(CShort((25 << 11 Or 25 << 5 Or 6) - 65536), C.Value)
        Assert.Equal(Color.FromArgb(206, 101, 49).ToArgb(), C.Color.ToArgb())
    End Sub

    <Fact>
    Public Sub AFailedEncodingLeavesTheImageItsDataAndCodec()
        Dim Image As UCI.ImageContainer = New UCI(WriteFile(Build())).ImagePacks(0).Images(0)
        Dim Before As New MemoryStream, After As New MemoryStream
        Image.Data.Position = 0 : Image.Data.CopyTo(Before)
        ' Both setters throw. Afterwards the data bytes, the codec and the decoded pixels must
        ' still be the old ones.
        Assert.ThrowsAny(Of Exception)(Sub() Image.Codec = Nothing)
        Assert.ThrowsAny(Of Exception)(Sub() Image.Image = Nothing)
        Image.Data.Position = 0 : Image.Data.CopyTo(After)
        Assert.Equal(Before.ToArray(), After.ToArray())
        Assert.Same(UCI.Formats(3), Image.Codec)
        Assert.Equal(Color.Blue.ToArgb(), Image.Image.GetPixel(3, 0).ToArgb())
    End Sub
End Class
