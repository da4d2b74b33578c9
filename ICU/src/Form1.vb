''' <summary>
''' Main window of an editor for UCI files, which keeps one loaded UCI object in MyUCI and binds its
''' metadata, preview image and image packs to controls. LoadUCI builds a tree in which pack nodes
''' carry an ImagePack in Tag and image leaves carry an ImageContainer. Each node's kind is stored
''' in its ImageIndex as a NodeType value, and every selection and edit handler branches on it. Text
''' edits, imported images, colours and codec changes are written straight into MyUCI, and reach
''' disk only through Save or Save As. LoadUCI must run before the editor is shown, because the
''' handlers dereference MyUCI.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Set by LoadUCI before any text box is filled, so the TextChanged handlers that write back
    ''' into it find it assigned.
    ''' </summary>
    Private MyUCI As UCI
    ''' <summary>
    ''' Path used by Save, and replaced by Save As.
    ''' </summary>
    Private Filename As String

    ''' <summary>
    ''' Shared 16x16 swatch. Each pack colour is drawn by clearing it to that colour and then
    ''' storing a copy in ColorImg, as an image list may keep the bitmap it is given.
    ''' </summary>
    Dim Swatch As New Bitmap(16, 16)
    ''' <summary>
    ''' Bound to Swatch for the life of the form, so one Clear call repaints the whole 16x16 swatch.
    ''' </summary>
    Dim SwatchGraphics As Graphics = Graphics.FromImage(Swatch)

    ''' <summary>
    ''' Entry point. It routes unhandled UI-thread exceptions to a ThreadExceptionDialog: choosing
    ''' Abort exits the application, while any other choice keeps it running.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        AddHandler Application.ThreadException, Sub(sender, e) If New ThreadExceptionDialog(e.Exception).ShowDialog() = DialogResult.Abort Then Application.Exit()
        Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub


#Region " Form Events "

    Public Const AppName As String = "More Stable UCI Editor"
    Public Const Version As String = "0.0.3"

    ''' <summary>
    ''' Items are added only for non-Nothing entries of UCI.Formats, so combo positions need not
    ''' match Formats indices; RefreshImage therefore selects by item rather than by index.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = AppName & " Version " & Version

        For Each Format As Object In UCI.Formats
            If Not IsNothing(Format) Then ImageFormat.Items.Add(Format)
        Next
    End Sub

#End Region

#Region " Loading and Saving "

    ''' <summary>
    ''' Replaces the current UCI and repopulates every field, then rebuilds the tree. A pack whose
    ''' Images is Nothing gets a " (!)" suffix and no children.
    ''' </summary>
    Private Sub LoadUCI(ByVal Filename As String)
        MyUCI = New UCI(Filename)
        Me.Filename = Filename

        'Set the preview image.
        PreviewBox.Image = MyUCI.PreviewImage

        'Show metadata.
        VersionBox.Text = MyUCI.Version(0) & "." & MyUCI.Version(1) & "." & MyUCI.Version(2) & "." & MyUCI.Version(3)
        ModelBox.Text = "Model: " & MyUCI.Model
        IDBox.Text = "ID: " & MyUCI.ID
        DateCreated.Text = "Created: " & MyUCI.Created.ToLongDateString()
        DateModified.Text = "Modified: " & MyUCI.Modified.ToLongDateString()
        AuthorBox.Text = MyUCI.Author
        CommentsBox.Text = MyUCI.Comments
        TagsBox.Text = MyUCI.Tags

        'Fill image tree.
        ImageTree.Nodes.Clear()
        Dim Pack As UCI.ImagePack
        Dim TN As TreeNode
        For Each Pack In MyUCI.ImagePacks
            ' Selects the pack's section so the GetString lookups below read names for this pack.
            UCI.ImageDef.SeekSection(Pack.Name)
            TN = ImageTree.Nodes.Add(Pack.Name)
            ' ImageIndex doubles as the node-kind marker that AfterSelect and RefreshImage read
            ' back.
            TN.ImageIndex = NodeType.Pack
            TN.Tag = Pack
            If IsNothing(Pack.Images) Then
                TN.Text &= " (!)"
            Else
                For i As Integer = 0 To Pack.Images.Length - 1
                    Dim Img As UCI.ImageContainer = Pack.Images(i)
                    Dim ID As String = i.ToString("000")
                    ' The index is formatted to three digits, so image 7 becomes "007". If there
                    ' is no entry, the default "007" makes a plain leaf under the pack; an entry
                    ' such as "A\B:C" is split into folders and a set by RealizePath.
                    ID = UCI.ImageDef.GetString(ID, ID, "")
                    ' RealizePath returns the new leaf, which is tagged with its container for the
                    ' inspectors.
                    RealizePath(TN, ID).Tag = Img
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' On failure MyUCI is left untouched, so the user can retry; the exception is also passed to
    ''' UCI.ErrorDump.
    ''' </summary>
    Private Sub SaveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveBtn.Click
        Try
            MyUCI.Save(Filename)
        Catch ex As Exception
            MsgBox("Error saving UCI:" & vbCr & ex.Message & vbCr & _
                   "Try to determine the root of the problem...", MsgBoxStyle.Critical, _
                   "ERROR")
            UCI.ErrorDump(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only hides the editor; MyUCI stays loaded until the next LoadUCI replaces it.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        SetEditorMode(EditorMode.FrontPage)
    End Sub

    ''' <summary>
    ''' Fires on every keystroke and also when LoadUCI fills the box, which writes the same value
    ''' back.
    ''' </summary>
    Private Sub AuthorBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AuthorBox.TextChanged
        MyUCI.Author = AuthorBox.Text
    End Sub

    Private Sub CommentsBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommentsBox.TextChanged
        MyUCI.Comments = CommentsBox.Text
    End Sub

    Private Sub TagsBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TagsBox.TextChanged
        MyUCI.Tags = TagsBox.Text
    End Sub

    ''' <summary>
    ''' Filename is updated before saving, so even if this save fails, later Save clicks target the
    ''' new path.
    ''' </summary>
    Private Sub SaveAsBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsBtn.Click
        If SaveFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Filename = SaveFile.FileName
            Try
                MyUCI.Save(Filename)
            Catch ex As Exception
                MsgBox("Error saving UCI:" & vbCr & ex.Message & vbCr & _
                       "Try to determine the root of the problem...", MsgBoxStyle.Critical, _
                       "ERROR")
                UCI.ErrorDump(ex)
            End Try
        End If
    End Sub

#End Region


#Region " Image Tree and Inspector "

    Private Sub ExportPrevBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportPrevBtn.Click
        ' Saved without naming a format, so the extension chosen in the dialog does not select the
        ' encoding.
        If SaveImage.ShowDialog() = Windows.Forms.DialogResult.OK Then MyUCI.PreviewImage.Save(SaveImage.FileName)
    End Sub

    ''' <summary>
    ''' The displayed preview is disposed and the box cleared before MyUCI takes the new bitmap. The
    ''' loaded bitmap is disposed right after the hand-over, which also releases the file lock that
    ''' a Bitmap built from a file holds. The box then shows whatever MyUCI.PreviewImage returns.
    ''' </summary>
    Private Sub ImportPrevBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportPrevBtn.Click
        If OpenImage.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim NewImg As New Bitmap(OpenImage.FileName)
            If Not IsNothing(PreviewBox.Image) Then PreviewBox.Image.Dispose()
            PreviewBox.Image = Nothing
            MyUCI.PreviewImage = NewImg
            NewImg.Dispose()
            PreviewBox.Image = MyUCI.PreviewImage
        End If
    End Sub

    ''' <summary>
    ''' Values serve both as tree icon indices and as node-kind tags read back from ImageIndex, so
    ''' they must match the order of the tree's image list.
    ''' </summary>
    Private Enum NodeType
        Pack = 0
        Folder = 1
        ImageSet = 2
        Image = 3
    End Enum

    ''' <summary>
    ''' The backslash is checked before the colon, so "A\B:C" yields folder "A", then image set "B"
    ''' inside it, then leaf "C". Folder and set nodes are reused when an existing child has the
    ''' same Text, but leaves are always added, so duplicate names become sibling leaves.
    ''' </summary>
    Private Function RealizePath(ByVal Parent As TreeNode, ByVal Path As String) As TreeNode
        'Create a treenode in the specified path, and return the new node.
        Dim Ntype As NodeType
        Dim ThisNode As String
        Dim NextNodes As String
        If Path.IndexOf("\") <> -1 Then
            Ntype = NodeType.Folder
            ThisNode = Path.Split("\")(0)
            NextNodes = Path.Substring(Path.IndexOf("\") + 1)
        ElseIf Path.IndexOf(":") <> -1 Then
            Ntype = NodeType.ImageSet
            ThisNode = Path.Split(":")(0)
            NextNodes = Path.Split(":")(1)
        Else
            Ntype = NodeType.Image
            ThisNode = Path
        End If

        If Ntype = NodeType.Image Then
            Dim N As TreeNode = Parent.Nodes.Add(ThisNode)
            N.ImageIndex = Ntype
            N.SelectedImageIndex = Ntype
            Return N
        Else
            Dim N As TreeNode
            For Each N In Parent.Nodes
                ' The match is case-sensitive, and the first matching child wins.
                If N.Text = ThisNode Then Return RealizePath(N, NextNodes)
            Next
            N = Parent.Nodes.Add(ThisNode)
            N.ImageIndex = Ntype
            N.SelectedImageIndex = Ntype
            Return RealizePath(N, NextNodes)
        End If
    End Function

    ''' <summary>
    ''' The image is always written as PNG, whatever extension is chosen in the dialog.
    ''' </summary>
    Private Sub ExportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportImage.Click
        Dim SelectedNode As TreeNode = ImageTree.SelectedNode
        If IsNothing(SelectedNode) OrElse IsNothing(SelectedNode.Tag) Then Exit Sub

        If SaveImage.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                CType(SelectedNode.Tag, UCI.ImageContainer).Image.Save(SaveImage.FileName, System.Drawing.Imaging.ImageFormat.Png)
            Catch ex As Exception
                MsgBox("Error exporting image:" & vbCr & ex.Message, MsgBoxStyle.Critical, _
                       "ERROR")
                UCI.ErrorDump(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Replaces the selected container's image and disposes the loaded bitmap once it has been
    ''' handed over. RefreshImage then redraws the inspector from the container.
    ''' </summary>
    Private Sub ImportImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportImage.Click
        Dim SelectedNode As TreeNode
        If OpenImage.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                Dim NewImg As New Bitmap(OpenImage.FileName)
                SelectedNode = ImageTree.SelectedNode
                Dim Container As UCI.ImageContainer = SelectedNode.Tag
                Container.Image = NewImg
                NewImg.Dispose()
                RefreshImage()
            Catch ex As Exception
                MsgBox("Error importing image:" & vbCr & ex.Message, MsgBoxStyle.Critical, _
                       "ERROR")
                UCI.ErrorDump(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The list item index is used directly as the index into ColorData and ColorImg, which holds
    ''' because AfterSelect adds items, swatches and colours in the same order. On OK the colour is
    ''' stored back and the swatch at that index is replaced, so the item keeps its image index.
    ''' </summary>
    Private Sub PackColors_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles PackColors.ItemActivate
        Dim ColorIndex As Integer = PackColors.SelectedIndices(0)
        Dim ThePack As UCI.ImagePack = ImageTree.SelectedNode.Tag
        ColorDialog.Color = ThePack.ColorData(ColorIndex).Color
        If ColorDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ThePack.ColorData(ColorIndex).Color = ColorDialog.Color
            SwatchGraphics.Clear(ThePack.ColorData(ColorIndex).Color)
            ColorImg.Images(ColorIndex) = Swatch.Clone()

            'The below should act as a workaround for a .NET bug. 
            PackColors.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the node kind stored in ImageIndex and shows exactly one inspector panel.
    ''' </summary>
    Private Sub ImageTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ImageTree.AfterSelect
        Select Case e.Node.ImageIndex
            Case NodeType.Image
                RefreshImage()
            Case NodeType.ImageSet
                SetInspector.Text = "Image set"
                SetInspector.Show()
                ImageInspector.Hide()
                PackInspector.Hide()
                CreateSetImage(e.Node)
            Case NodeType.Folder
                SetInspector.Text = "Folder"
                SetInspector.Show()
                ImageInspector.Hide()
                PackInspector.Hide()
                CreateFolderImage(e.Node)
            Case NodeType.Pack
                PackInspector.Show()
                SetInspector.Hide()
                ImageInspector.Hide()

                ' The type is shown as four hex digits, so 26 becomes "001A". A pack with no
                ' Images reports 0.
                Dim ThePack As UCI.ImagePack = e.Node.Tag
                PackName.Text = "Name: " & ThePack.Name & " (" & ThePack.Type.ToString("X4") & ")"
                PackImageNum.Text = "Images contained: " & If(IsNothing(ThePack.Images), 0, ThePack.Images.Length).ToString()
                PackTime.Text = "Total decoding time: " & ThePack.ParseTime & " ms"
                PackColors.Items.Clear()
                ' Cleared together with the list so that item i and swatch i stay aligned.
                ColorImg.Images.Clear()
                For i As Integer = 0 To ThePack.ColorData.Length - 1
                    ' Keys run "color00", "color01" and so on; a missing entry falls back to the
                    ' key itself as the label.
                    Dim ID As String = "color" & i.ToString("00")
                    UCI.ImageDef.SeekSection(ThePack.Name)
                    ID = UCI.ImageDef.GetString(ID, ID, "")
                    SwatchGraphics.Clear(ThePack.ColorData(i).Color)
                    ColorImg.Images.Add(Swatch.Clone())
                    PackColors.Items.Add(ID, i)
                Next
            Case Else
                SetInspector.Hide()
                ImageInspector.Hide()
                PackInspector.Hide()
        End Select
    End Sub

    ''' <summary>
    ''' The last scaled copy that RefreshImage made, disposed when the next one replaces it.
    ''' </summary>
    Private Thumbnail As Image

    ''' <summary>
    ''' Acts only when an image node is selected; otherwise it clears ImageBox. Setting SelectedItem
    ''' raises ImageFormat_SelectedIndexChanged, which re-encodes only when the item differs from
    ''' the container's Codec.
    ''' </summary>
    Private Sub RefreshImage()
        Dim SelectedNode As TreeNode = ImageTree.SelectedNode
        If Not IsNothing(SelectedNode) AndAlso SelectedNode.ImageIndex = NodeType.Image Then
            Dim Image As UCI.ImageContainer = SelectedNode.Tag
            ImageInspector.Show()
            SetInspector.Hide()
            PackInspector.Hide()
            If Image.Format < UCI.Formats.Length AndAlso Not IsNothing(UCI.Formats(Image.Format)) Then
                ImageFormat.Enabled = True
                ImageFormat.SelectedItem = UCI.Formats(Image.Format)
            Else
                ImageFormat.Enabled = False
                ImageFormat.Text = "(Unknown)"
            End If
            ImageSize.Text = "Size: " & Image.Width & " x " & Image.Height & " (" & Image.Length & " bytes)"
            ' Scales only when the image exceeds the box, less a 4-pixel margin, in either
            ' dimension; smaller images are shown unscaled.
            If ImageBox.Width - 4 < Image.Width Or ImageBox.Height - 4 < Image.Height Then
                Dim Scale As Double
                Dim Width, Height As Integer
                Scale = Image.Width / Image.Height
                ' With a usable area of 200x100 (ratio 2.0) and a 400x100 image (Scale 4.0), the
                ' test fails, so Width is 200 and Height is 200/4 = 50. A 100x300 image (Scale
                ' 0.33) instead gets Height 100 and Width 33, since "/" yields a Double that is
                ' rounded on assignment to Integer.
                If (ImageBox.Width - 4) / (ImageBox.Height - 4) > Scale Then
                    'Use height as the scaling parameter.
                    Height = ImageBox.Height - 4
                    Width = Height * Scale
                Else
                    'Use width as the scaling parameter.
                    Width = ImageBox.Width - 4
                    Height = Width / Scale
                End If
                ' The previous thumbnail is disposed only when a new one replaces it; the unscaled
                ' branch leaves it alive.
                If Not IsNothing(Thumbnail) Then Thumbnail.Dispose()
                Thumbnail = Image.Image.GetThumbnailImage(Width, Height, Nothing, Nothing)
                ImageBox.Image = Thumbnail
            Else
                ImageBox.Image = Image.Image
            End If
        Else
            ImageBox.Image = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Tiles the set's child images left to right on a bitmap sized to the box less 4 pixels. A new
    ''' row starts when an image's height differs from the current row or would overflow the width,
    ''' and the row advances by the previous row's height. For heights 16, 16 and 24, the first two
    ''' share row 0 and the third starts at y = 16. Tag.Image is late-bound, so every child's Tag
    ''' must expose Image.
    ''' </summary>
    Private Sub CreateSetImage(ByVal TheSet As TreeNode)
        Dim MyBmp As New Bitmap(ImageSetBox.Width - 4, ImageSetBox.Height - 4)
        Dim MyG As Graphics = Graphics.FromImage(MyBmp)
        Dim Height, MaxX, MaxY As Integer

        For Each Node As TreeNode In TheSet.Nodes
            Dim Img As Image = Node.Tag.Image
            If Img.Size.Height <> Height Or MaxX + Img.Size.Width > MyBmp.Width Then
                MaxX = 0
                MaxY += Height
                Height = Img.Size.Height
            End If
            MyG.DrawImage(Img, MaxX, MaxY, Img.Size.Width, Height)
            MaxX += Img.Size.Width
        Next

        MyG.Dispose()
        ' The old composite is disposed before being replaced, so repeated selections do not
        ' accumulate bitmaps.
        If Not IsNothing(SetImage.Image) Then SetImage.Image.Dispose()
        SetImage.Image = MyBmp
    End Sub

    ''' <summary>
    ''' Uses the same layout as CreateSetImage, but each child is drawn as its first leaf, so a
    ''' subfolder or set appears as its first image.
    ''' </summary>
    Private Sub CreateFolderImage(ByVal TheFolder As TreeNode)
        Dim MyBmp As New Bitmap(ImageSetBox.Width - 4, ImageSetBox.Height - 4)
        Dim MyG As Graphics = Graphics.FromImage(MyBmp)
        Dim Height, MaxX, MaxY As Integer

        For Each Node As TreeNode In TheFolder.Nodes
            Dim Img As Image = GetRepresentative(Node).Tag.Image
            If Img.Size.Height <> Height Or MaxX + Img.Size.Width > MyBmp.Width Then
                MaxX = 0
                MaxY += Height
                Height = Img.Size.Height
            End If
            MyG.DrawImage(Img, MaxX, MaxY, Img.Size.Width, Height)
            MaxX += Img.Size.Width
        Next

        MyG.Dispose()
        If Not IsNothing(SetImage.Image) Then SetImage.Image.Dispose()
        SetImage.Image = MyBmp
    End Sub

    ''' <summary>
    ''' Follows FirstNode down to a leaf; a leaf returns itself.
    ''' </summary>
    Private Function GetRepresentative(ByVal Node As TreeNode) As TreeNode
        If IsNothing(Node.FirstNode) Then
            Return Node
        Else
            Return GetRepresentative(Node.FirstNode)
        End If
    End Function

#End Region

#Region " Window Management "

    ''' <summary>
    ''' SetEditorMode handles only FrontPage, UCI and Skin_Matrix; the other values leave the window
    ''' unchanged.
    ''' </summary>
    Private Enum EditorMode
        FrontPage
        Skin_Matrix
        Skin_MySkin
        Skin_Cosmos
        UCI
    End Enum

    ''' <summary>
    ''' If LoadUCI throws, the mode is not switched and the exception reaches the ThreadException
    ''' handler installed in Main.
    ''' </summary>
    Private Sub EditUCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditUCI.Click
        If OpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            LoadUCI(OpenFile.FileName)
            SetEditorMode(EditorMode.UCI)
        End If
    End Sub

    ''' <summary>
    ''' FrontPage only hides the editor and leaves the tab set as it was.
    ''' </summary>
    Private Sub SetEditorMode(ByVal Mode As EditorMode)
        Select Case Mode
            Case EditorMode.FrontPage
                Editor.Visible = False
            Case EditorMode.UCI
                SetEnabled(UCIImagesTab, True)
                SetEnabled(MainMenuTab, False)
                SetEnabled(ColorTab, False)
                Editor.Visible = True
            Case EditorMode.Skin_Matrix
                SetEnabled(UCIImagesTab, False)
                SetEnabled(MainMenuTab, True)
                SetEnabled(ColorTab, True)
                MainMenuTab.Text = "Matrix Menu"
        End Select
    End Sub

    ''' <summary>
    ''' Tabs are shown or hidden by adding or removing pages, and Add appends at the end, so the
    ''' order of SetEnabled calls fixes the tab order. The Contains checks make repeated calls
    ''' harmless.
    ''' </summary>
    Private Sub SetEnabled(ByVal Tab As TabPage, ByVal Enabled As Boolean)
        If Enabled Then
            If Not Editor.TabPages.Contains(Tab) Then Editor.TabPages.Add(Tab)
        Else
            If Editor.TabPages.Contains(Tab) Then Editor.TabPages.Remove(Tab)
        End If
    End Sub

    ''' <summary>
    ''' Compares by reference against items taken from UCI.Formats. The wait cursor covers the codec
    ''' change and the redraw.
    ''' </summary>
    Private Sub ImageFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageFormat.SelectedIndexChanged
        Dim SelectedNode As TreeNode = ImageTree.SelectedNode
        If Not IsNothing(SelectedNode) AndAlso SelectedNode.ImageIndex = NodeType.Image Then
            Dim Img As UCI.ImageContainer = SelectedNode.Tag
            If Img.Codec IsNot ImageFormat.SelectedItem Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Img.Codec = ImageFormat.SelectedItem
                RefreshImage()
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

#End Region


End Class
