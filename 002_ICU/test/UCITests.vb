Public Class UCITests
    <Fact>
    Public Sub OpensAFileWithItsFieldsPacksImagesAndColours()
        Dim Skin As New UCI(WriteFile(Build()))
        Assert.Equal(New Byte() {1, 2, 3, 4}, Skin.Version)
        Assert.Equal(New Date(2010, 1, 1), Skin.Created)
        Assert.Equal(New Date(2011, 1, 1), Skin.Modified)
        Assert.Equal({"YP-P2", "Skin ID", Author, Comments, Tags}, {Skin.Model, Skin.ID, Skin.Author, Skin.Comments, Skin.Tags})
        Assert.Equal(New Size(8, 6), Skin.PreviewImage.Size)
        Dim Pack As UCI.ImagePack = Assert.Single(Skin.ImagePacks)
        Assert.Equal({"Menu", "V0.01"}, {Pack.Name, Pack.Version})
        Assert.Equal(1, Pack.Type)
        Assert.Equal({Color.Red.ToArgb(), Color.Lime.ToArgb(), Color.Blue.ToArgb()},
                     Array.ConvertAll(Pack.ColorData, Function(c) c.Color.ToArgb()))
        Assert.Equal(4, Pack.Images.Length)
        Dim Image As Bitmap = Pack.Images(0).Image
        Assert.Equal(New Size(4, 2), Image.Size)
        Assert.Equal({Color.Red.ToArgb(), Color.Blue.ToArgb(), Color.Blue.ToArgb()},
                     {Image.GetPixel(2, 0).ToArgb(), Image.GetPixel(3, 0).ToArgb(), Image.GetPixel(0, 1).ToArgb()})
        Assert.Equal(Color.Lime.ToArgb(), Pack.Images(1).Image.GetPixel(1, 1).ToArgb())
    End Sub

    <Fact>
    Public Sub SavesEditedTextsAndNothingElseWithAValidCRC()
        Dim Skin As New UCI(WriteFile(Build()))
        Skin.Author = "New author" : Skin.Comments = "New comments" : Skin.Tags = "new"
        Dim Saved As String = WriteFile({})
        Skin.Save(Saved)
        Assert.Equal(Build(Author:="New author", Comments:="New comments", Tags:="new"), File.ReadAllBytes(Saved))
        Assert.Equal("New author", New UCI(Saved).Author)
    End Sub

    <Fact>
    Public Sub RefusesAFlippedByteAfterTheSUHeader()
        Dim Bytes() As Byte = Build()
        Bytes(Bytes.Length - 12) = Bytes(Bytes.Length - 12) Xor 1
        Assert.Equal("Invalid CRC!", Assert.Throws(Of Exception)(Function() New UCI(WriteFile(Bytes))).Message)
    End Sub

    <Fact>
    Public Sub RefusesAPackTypeThatImagesTxtDoesNotName()
        Dim Bytes() As Byte = Build({Pack(Type:=2)})
        Assert.Equal("Image pack type mismatch!", Assert.Throws(Of Exception)(Function() New UCI(WriteFile(Bytes))).Message)
    End Sub
End Class
