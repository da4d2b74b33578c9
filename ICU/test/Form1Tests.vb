Imports System.Reflection
Imports System.Drawing.Imaging

''' <summary>
''' Drives Form1 through its private event handlers on files that UCIFile builds. The tests then
''' check the controls, the tree and the bytes saved to disk.
''' </summary>
Public Class Form1Tests
    ''' <summary>
    ''' Calls one of Form1's private methods.
    ''' </summary>
    Private Shared Function Run(ByVal Form As Form1, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        ' Only non-public instance methods are found this way. An exception thrown by the handler
        ' arrives wrapped in TargetInvocationException.
        Return GetType(Form1).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, Args)
    End Function

    Private Shared Sub Click(ByVal Form As Form1, ByVal Handler As String)
        ' Passes the form itself as sender, matching the (sender, e) signature of the handlers.
        Run(Form, Handler, Form, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Clicks a button whose handler shows a dialog, and answers it as a user would: Choose
    ''' runs while it shows, then its accept button (or OK) closes it. Returns the dialogs' titles.
    ''' </summary>
    Private Shared Function Answered(ByVal Form As Form1, ByVal Handler As String, Optional ByVal Choose As Action = Nothing) As List(Of String)
        ' Seen makes sure each dialog is recorded, and Choose is run, only once, even when later
        ' ticks find it again before it closes.
        Dim Titles As New List(Of String), Seen As New List(Of Form)
        ' A Windows Forms timer ticks from the message loop that ShowDialog runs, so it fires
        ' while Click is blocked inside the handler's dialog.
        Using Timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler Timer.Tick, Sub()
                                       ' Works on a copy because closing a dialog changes
                                       ' OpenForms during the loop.
                                       For Each Dialog As Form In New ArrayList(Application.OpenForms)
                                           ' Skips the main form, which is not modal, and any
                                           ' dialog that is already hiding.
                                           If Not Dialog.Modal OrElse Not Dialog.Visible Then Continue For
                                           If Not Seen.Contains(Dialog) Then
                                               Seen.Add(Dialog)
                                               Titles.Add(Dialog.Text)
                                               If Not IsNothing(Choose) Then Choose()
                                           End If
                                           ' A click on the accept button runs its handler.
                                           ' Otherwise, setting DialogResult closes the modal form
                                           ' as OK. A dialog that stays open is answered again on
                                           ' the next tick.
                                           If IsNothing(Dialog.AcceptButton) Then Dialog.DialogResult = DialogResult.OK Else CType(Dialog.AcceptButton, Button).PerformClick()
                                       Next
                                   End Sub
            Timer.Start()
            Click(Form, Handler)
        End Using
        ' Titles are in the order the dialogs first showed, and the list is empty when the handler
        ' showed none.
        Return Titles
    End Function

    ''' <summary>
    ''' Opens the file with Edit UCI, on the Images tab.
    ''' </summary>
    Private Shared Function Opened(ByVal Filename As String) As Form1
        Dim Form As New Form1()
        Form.Show()
        ' The open dialog is answered with OK, so the handler reads this preset name.
        Form.OpenFile.FileName = Filename
        Answered(Form, "EditUCI_Click")
        ' Selects the Images tab so that the inspectors on it can report Visible as true.
        Form.Editor.SelectedTab = Form.UCIImagesTab
        Return Form
    End Function

    Private Shared Function Describe(ByVal Node As TreeNode) As String
        Dim Children As New List(Of String)
        For Each Child As TreeNode In Node.Nodes
            Children.Add(Describe(Child))
        Next
        ' Gives the text, the ImageIndex, then the children in parentheses. For example, "Menu"
        ' with index 0 and one child "Background" with index 3 gives "Menu0(Background3)".
        Return Node.Text & Node.ImageIndex & If(Children.Count = 0, "", "(" & String.Join(" ", Children) & ")")
    End Function

    Private Shared Function Pixels(ByVal Image As Image, ByVal ParamArray XY() As Integer) As Integer()
        ' Reads XY as (x, y) pairs: Pixels(img, 0, 0, 3, 0) gives the ARGB values at (0,0) and
        ' (3,0). The image must be a Bitmap.
        Return Enumerable.Range(0, XY.Length \ 2).Select(Function(i) CType(Image, Bitmap).GetPixel(XY(2 * i), XY(2 * i + 1)).ToArgb()).ToArray()
    End Function

    Private Shared Function Argb(ByVal ParamArray Colors() As Color) As Integer()
        ' Converts to ARGB integers so comparisons ignore whether a Color is named; Color.Red and
        ' FromArgb(255,0,0) are not Equal as Color values.
        Return Array.ConvertAll(Colors, Function(c) c.ToArgb())
    End Function

    Private Shared Function ImageFile(ByVal Width As Integer, ByVal Height As Integer, ByVal Fill As Color) As String
        Dim Image As New Bitmap(Width, Height)
        Graphics.FromImage(Image).Clear(Fill)
        Dim Filename As String = TempName(".dat")
        ' The contents are PNG whatever the extension, and each file sits in a folder of its own
        ' made by TempName.
        Image.Save(Filename, ImageFormat.Png)
        Return Filename
    End Function

    <Fact>
    Public Sub StartsOnTheFrontPageWithTheThreeFormats()
        Using Form As New Form1()
            Form.Show()
            Assert.Equal("More Stable UCI Editor Version 0.0.3", Form.Text)
            Assert.False(Form.Editor.Visible)
            ' Before a file is open, the editor panel is hidden and only Edit UCI is enabled.
            Assert.Equal({True, False, False}, {Form.EditUCI.Enabled, Form.NewSkin.Enabled, Form.LoadSkin.Enabled})
            Assert.Equal({"16 bit RGB (RLE 16)", "24 bit RGB (RLE 16)", "8 bit indexed (RLE 8)"},
                         Form.ImageFormat.Items.Cast(Of Object).Select(Function(Item) Form.ImageFormat.GetItemText(Item)))
        End Using
    End Sub

    <Fact>
    Public Sub EditUCIOpensAFileAndCloseGoesBackToTheFrontPage()
        Using Form As Form1 = Opened(WriteFile(Build()))
            Assert.True(Form.Editor.Visible)
            ' Build writes the version bytes 1, 2, 3, 4, the creation and modification times, and
            ' an 8x6 JPEG cover.
            Assert.Equal({"1.2.3.4", "Model: YP-P2", "ID: Skin ID", Author, Comments, Tags},
                         {Form.VersionBox.Text, Form.ModelBox.Text, Form.IDBox.Text, Form.AuthorBox.Text, Form.CommentsBox.Text, Form.TagsBox.Text})
            Assert.Equal({"Created: " & New Date(2010, 1, 1).ToLongDateString(), "Modified: " & New Date(2011, 1, 1).ToLongDateString()},
                         {Form.DateCreated.Text, Form.DateModified.Text})
            Assert.Equal(New Size(8, 6), Form.PreviewBox.Image.Size)
            Dim Pack As TreeNode = Assert.Single(Form.ImageTree.Nodes.Cast(Of TreeNode))
            ' Index 0 marks a pack, 1 a folder, 2 a set and 3 an image. The four images of
            ' MenuImages become Background, Music, Normal and Selected.
            Assert.Equal("Menu0(Background3 Icons1(Music3 Settings2(Normal3 Selected3)))", Describe(Pack))
            ' The Selected leaf holds the pack's own ImageContainer, not a copy, so edits made
            ' through the tree reach the pack that is saved.
            Assert.Same(CType(Pack.Tag, UCI.ImagePack).Images(3), Pack.Nodes(1).Nodes(1).Nodes(1).Tag)
            Click(Form, "CloseBtn_Click")
            Assert.False(Form.Editor.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub EditedTextsAreSavedAndSavedAs()
        Dim Filename As String = WriteFile(Build())
        Using Form As Form1 = Opened(Filename)
            Form.AuthorBox.Text = "New author" : Form.CommentsBox.Text = "New comments" : Form.TagsBox.Text = "new"
            Click(Form, "SaveBtn_Click")
            ' The whole file is compared, so Save must recompute the frame sizes, every size field
            ' and the CRC exactly as Build does.
            Dim Expected() As Byte = Build(Author:="New author", Comments:="New comments", Tags:="new")
            Assert.Equal(Expected, File.ReadAllBytes(Filename))
            Form.SaveFile.FileName = TempName(".UCI")
            ' Save As writes the same bytes to the name chosen in the save dialog.
            Answered(Form, "SaveAsBtn_Click")
            Assert.Equal(Expected, File.ReadAllBytes(Form.SaveFile.FileName))
        End Using
    End Sub

    <Fact>
    Public Sub AFailedSaveShowsAMessageAndWritesErrorTxt()
        Using Form As Form1 = Opened(WriteFile(Build()))
            ' Points the private Filename at a folder, so writing the file fails.
            GetType(Form1).GetField("Filename", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Form, Path.GetTempPath())
            ' The failure shows exactly one dialog, titled ERROR.
            Assert.Equal({"ERROR"}, Answered(Form, "SaveBtn_Click"))
            ' Error.txt is read from the current directory. It holds an "Exception: " line, a
            ' blank line, a stack header, and a stack that passes through UCI.Save.
            Dim Lines() As String = File.ReadAllLines("Error.txt")
            Assert.StartsWith("Exception: ", Lines(0))
            Assert.Equal({"", "=== Stack ==="}, {Lines(1), Lines(2)})
            Assert.Contains(Lines, Function(Line) Line.Contains("ICU.UCI.Save"))
        End Using
    End Sub

    <Fact>
    Public Sub TheCoverIsExportedAndImportedAsJpeg()
        Dim Filename As String = WriteFile(Build())
        Using Form As Form1 = Opened(Filename)
            Form.SaveImage.FileName = TempName(".png")
            Answered(Form, "ExportPrevBtn_Click")
            Assert.Equal(New Size(8, 6), Image.FromFile(Form.SaveImage.FileName).Size)
            Form.OpenImage.FileName = ImageFile(5, 3, Color.Red)
            ' A 5x3 image replaces the cover. When the file is saved and read back, the cover is
            ' stored as JPEG, even though the source was PNG.
            Answered(Form, "ImportPrevBtn_Click")
            Assert.Equal(New Size(5, 3), Form.PreviewBox.Image.Size)
            Click(Form, "SaveBtn_Click")
            Dim Cover As Image = New UCI(Filename).PreviewImage
            Assert.Equal(New Size(5, 3), Cover.Size)
            Assert.Equal(ImageFormat.Jpeg.Guid, Cover.RawFormat.Guid)
        End Using
        ' The same import on a file that has no APIC frame must give the saved file a cover.
        Filename = WriteFile(Build(Cover:=False))
        Using Form As Form1 = Opened(Filename)
            Form.OpenImage.FileName = ImageFile(5, 3, Color.Red)
            Answered(Form, "ImportPrevBtn_Click")
            Click(Form, "SaveBtn_Click")
            Assert.Equal(New Size(5, 3), New UCI(Filename).PreviewImage.Size)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAPackShowsItsDetailsAndNamedColours()
        Using Form As Form1 = Opened(WriteFile(Build()))
            Form.ImageTree.SelectedNode = Form.ImageTree.Nodes(0)
            Assert.True(Form.PackInspector.Visible)
            ' The pack type 1 shows as 0001, and the count is that of MenuImages.
            Assert.Equal({"Name: Menu (0001)", "Images contained: 4"}, {Form.PackName.Text, Form.PackImageNum.Text})
            Assert.Matches("^Total decoding time: \d+ ms$", Form.PackTime.Text)
            Assert.Equal({"Text", "Selected text", "Background"}, Form.PackColors.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text))
            ' Pack writes the colour words &HF800, &H7E0 and &H1F. As RGB565 these are red, green
            ' and blue, and each swatch is sampled at (8, 8).
            Assert.Equal(Argb(Color.Red, Color.Lime, Color.Blue),
                         Enumerable.Range(0, 3).Select(Function(i) Pixels(Form.ColorImg.Images(Form.PackColors.Items(i).ImageIndex), 8, 8)(0)))
        End Using
    End Sub

    <Fact>
    Public Sub EditingAPackColourChangesItsSwatchAndIsSaved()
        Dim Filename As String = WriteFile(Build())
        Using Form As Form1 = Opened(Filename)
            Form.ImageTree.SelectedNode = Form.ImageTree.Nodes(0)
            ' Edits item 1 and then item 0. While the colour dialog shows, Choose sets it to (200,
            ' 100, 50) for item 1 and (200, 100, 0) for item 0.
            For Each Item As Integer In {1, 0}
                Form.PackColors.Items(Item).Selected = True
                Answered(Form, "PackColors_ItemActivate", Sub() Form.ColorDialog.Color = Color.FromArgb(200, 100, 50 * Item))
            Next
            ' The colour is stored as RGB565 and widened again. 200>>3=25 and 25<<3 Or 25>>2=206;
            ' 100>>2=25 and 25<<2 Or 25>>4=101; 50>>3=6 and 6<<3 Or 6>>2=49. Item 0 becomes (206,
            ' 101, 0), and item 2 stays blue.
            Dim Stored As Color = Color.FromArgb(206, 101, 49)
            Assert.Equal(Argb(Color.FromArgb(206, 101, 0), Stored, Color.Blue), Enumerable.Range(0, 3).Select(Function(i) Pixels(Form.ColorImg.Images(i), 8, 8)(0)))
            Click(Form, "SaveBtn_Click")
            Assert.Equal(Stored.ToArgb(), New UCI(Filename).ImagePacks(0).ColorData(1).Color.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAnImageShowsItsFormatSizeAndPictureScaledToFit()
        Using Form As Form1 = Opened(WriteFile(Build()))
            ' The first child of the pack is Background, which is image 0: 4x2 pixels, three red
            ' and then blue.
            Form.ImageTree.SelectedNode = Form.ImageTree.Nodes(0).Nodes(0)
            Assert.True(Form.ImageInspector.Visible)
            Assert.Same(UCI.Formats(3), Form.ImageFormat.SelectedItem)
            ' Runs24(Red, 3, Blue) takes 3 colour bytes, a 2-byte count and 3 more colour bytes, 8
            ' bytes in all.
            Assert.Equal("Size: 4 x 2 (8 bytes)", Form.ImageSize.Text)
            Assert.Equal(Argb(Color.Red, Color.Blue), Pixels(Form.ImageBox.Image, 0, 0, 3, 0))
        End Using
        ' An image of 400x200 is wider than the box, so it is shrunk to the box width less 4 with
        ' its 2:1 ratio kept.
        Using Form As Form1 = Opened(WriteFile(Build({Pack(Images:={New Img(400, 200, 3, Runs24(Color.Red))})})))
            Form.ImageTree.SelectedNode = Form.ImageTree.Nodes(0).Nodes(0)
            Assert.Equal(New Size(Form.ImageBox.Width - 4, (Form.ImageBox.Width - 4) \ 2), Form.ImageBox.Image.Size)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingASetOrAFolderShowsItsImagesSideBySide()
        Using Form As Form1 = Opened(WriteFile(Build()))
            Dim Icons As TreeNode = Form.ImageTree.Nodes(0).Nodes(1)
            ' Settings is a set of Normal (white) and Selected (black), each 2 px wide, so x=1
            ' falls in the first image and x=3 in the second.
            Form.ImageTree.SelectedNode = Icons.Nodes(1)
            Assert.Equal("Image set", Form.SetInspector.Text)
            Assert.Equal(Argb(Color.White, Color.Black), Pixels(Form.SetImage.Image, 1, 1, 3, 1))
            Form.ImageTree.SelectedNode = Icons
            Assert.Equal("Folder", Form.SetInspector.Text)
            ' The folder Icons reads as Music (lime) and then white, which is the first image of
            ' Settings.
            Assert.Equal(Argb(Color.Lime, Color.White), Pixels(Form.SetImage.Image, 1, 1, 3, 1))
        End Using
    End Sub

    <Fact>
    Public Sub AnImageIsExportedToPngAndImportedLetterboxedIntoItsSlot()
        Dim Filename As String = WriteFile(Build())
        Using Form As Form1 = Opened(Filename)
            Form.ImageTree.SelectedNode = Form.ImageTree.Nodes(0).Nodes(0)
            Form.SaveImage.FileName = TempName(".png")
            Answered(Form, "ExportImage_Click")
            Using Exported As New Bitmap(Form.SaveImage.FileName)
                Assert.Equal(ImageFormat.Png.Guid, Exported.RawFormat.Guid)
                Assert.Equal(Argb(Color.Red, Color.Blue), Pixels(Exported, 0, 0, 3, 0))
            End Using
            Form.OpenImage.FileName = ImageFile(2, 2, Color.Lime)
            Answered(Form, "ImportImage_Click")
            ' The 2x2 lime image is centred in the 4x2 slot, and columns 0 and 3 are filled with
            ' magenta. The saved file must keep the same pixels.
            Dim Letterboxed() As Integer = Argb(Color.Magenta, Color.Lime, Color.Lime, Color.Magenta)
            Assert.Equal(Letterboxed, Pixels(Form.ImageBox.Image, 0, 1, 1, 1, 2, 1, 3, 1))
            Click(Form, "SaveBtn_Click")
            Assert.Equal(Letterboxed, Pixels(New UCI(Filename).ImagePacks(0).Images(0).Image, 0, 1, 1, 1, 2, 1, 3, 1))
        End Using
    End Sub

    <Fact>
    Public Sub ChangingAnImagesFormatReencodesItAndIsSaved()
        Dim Filename As String = WriteFile(Build())
        Using Form As Form1 = Opened(Filename)
            Form.ImageTree.SelectedNode = Form.ImageTree.Nodes(0).Nodes(0)
            ' Choosing a format re-encodes at once. The size label changes before saving, and the
            ' saved image keeps format 5 and its pixels.
            Form.ImageFormat.SelectedItem = UCI.Formats(5)
            Assert.Equal("Size: 4 x 2 (515 bytes)", Form.ImageSize.Text)
            Click(Form, "SaveBtn_Click")
            Dim Saved As UCI.ImageContainer = New UCI(Filename).ImagePacks(0).Images(0)
            Assert.Equal(5, Saved.Format)
            Assert.Equal(Argb(Color.Red, Color.Blue), Pixels(Saved.Image, 0, 0, 3, 0))
        End Using
    End Sub

    ''' <summary>
    ''' Runs the editor's Main on a thread of its own and clicks Edit UCI, as a user does, by
    ''' posting the mouse's messages to the button; the file it opens is refused.
    ''' </summary>
    <Fact>
    Public Sub MainShowsARefusedFileInTheExceptionDialogAndGoesOn()
        Dim Bytes() As Byte = Build()
        ' Flips one bit among the last pack bytes, which the CRC covers, without sealing again, so
        ' the file is refused with "Invalid CRC!".
        Bytes(Bytes.Length - 12) = Bytes(Bytes.Length - 12) Xor 1
        Dim Filename As String = WriteFile(Bytes), Shown As New List(Of String)
        ' Msg and XplatUI are internal types of Mono's Windows Forms. Posting goes through the
        ' queue of Main's message loop, so the handler runs from that loop, and an exception it
        ' throws reaches the thread-exception dialog.
        Dim Msg As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.Msg")
        Dim Post As MethodInfo = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, {GetType(IntPtr), Msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        ' The editor needs an STA thread and runs its own message loop there.
        Dim Editor As New Threading.Thread(
            Sub()
                ' The timer is made on the editor thread before Main, so it ticks inside Main's
                ' loop.
                Using Timer As New System.Windows.Forms.Timer With {.Interval = 50}
                    AddHandler Timer.Tick,
                        Sub()
                            Dim Form As Form1 = Application.OpenForms.OfType(Of Form1).Single()
                            Dim Dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                            ' Records the text of every control in the dialog, then chooses Ignore
                            ' so the application goes on.
                            If TypeOf Dialog Is ThreadExceptionDialog Then
                                Shown.AddRange(Dialog.Controls.Cast(Of Control).Select(Function(c) c.Text))
                                Dialog.DialogResult = DialogResult.Ignore
                            ElseIf Not IsNothing(Dialog) Then
                                CType(Dialog.AcceptButton, Button).PerformClick()
                            ElseIf Shown.Count > 0 Then
                                Form.Close()
                            ElseIf Form.Visible AndAlso Form.OpenFile.FileName <> Filename Then
                                Form.OpenFile.FileName = Filename
                                For Each Message As Integer In {&H201, &H202} 'Left button down and up, at (5, 5)
                                    ' wParam 1 marks the left button as held. lParam keeps y in
                                    ' the high word and x in the low word.
                                    Post.Invoke(Nothing, {Form.EditUCI.Handle, [Enum].ToObject(Msg, Message), New IntPtr(1), New IntPtr(&H50005)})
                                Next
                            End If
                        End Sub
                    Timer.Start()
                    Form1.Main()
                End Using
            End Sub)
        Editor.SetApartmentState(Threading.ApartmentState.STA)
        Editor.Start()
        ' The thread must end within 30 seconds.
        Assert.True(Editor.Join(30000))
        Assert.Contains("Invalid CRC!", Shown)
    End Sub

    <Fact>
    Public Sub RealizePathMakesFoldersThenSetsThenImages()
        Using Form As New Form1()
            Dim Root As New TreeNode()
            ' Text before the last backslash makes folders, and a colon then splits a set from an
            ' image. Folders and sets that already exist are reused, so "A\B:D" joins "A\B:C"
            ' under the same A and B. The folder part "A:B" keeps its colon. "S:a:b" yields only
            ' set S with image a, and the two "X" entries give two separate images.
            For Each Item As String In {"A\B:C", "A\B:D", "A:B\C", "S:a:b", "X", "X"}
                Run(Form, "RealizePath", Root, Item)
            Next
            Assert.Equal("-1(A1(B2(C3 D3)) A:B1(C3) S2(a3) X3 X3)", Describe(Root))
        End Using
    End Sub
End Class
