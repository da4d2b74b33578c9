<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DetailsTab As System.Windows.Forms.TabPage
    Friend WithEvents IDBox As System.Windows.Forms.TextBox
    Friend WithEvents VersionBox As System.Windows.Forms.Label
    Friend WithEvents PreviewBox As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AuthorBox As System.Windows.Forms.TextBox
    Friend WithEvents CommentsBox As System.Windows.Forms.TextBox
    Friend WithEvents TagsBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ImageTree As System.Windows.Forms.TreeView
    Friend WithEvents ImageBox As System.Windows.Forms.PictureBox
    Friend WithEvents ModelBox As System.Windows.Forms.Label
    Friend WithEvents Inspector As System.Windows.Forms.Panel
    Friend WithEvents ImageSize As System.Windows.Forms.Label
    Friend WithEvents OpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Icons As System.Windows.Forms.ImageList
    Friend WithEvents ExportImage As System.Windows.Forms.Button
    Friend WithEvents SaveImage As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MatrixView As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MenuBack As System.Windows.Forms.Button
    Friend WithEvents DefaultIcons As System.Windows.Forms.RadioButton
    Friend WithEvents RhapsodyIcons As System.Windows.Forms.RadioButton
    Friend WithEvents DefaultBG As System.Windows.Forms.RadioButton
    Friend WithEvents UserBG As System.Windows.Forms.RadioButton
    Friend WithEvents MenuForward As System.Windows.Forms.Button
    Friend WithEvents ImageInspector As System.Windows.Forms.GroupBox
    Friend WithEvents DateCreated As System.Windows.Forms.Label
    Friend WithEvents DateModified As System.Windows.Forms.Label
    Friend WithEvents SetInspector As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SetImage As System.Windows.Forms.PictureBox
    Friend WithEvents ImageSetBox As System.Windows.Forms.Panel
    Friend WithEvents PackInspector As System.Windows.Forms.GroupBox
    Friend WithEvents PackName As System.Windows.Forms.Label
    Friend WithEvents PackImageNum As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PackColors As System.Windows.Forms.ListView
    Friend WithEvents ColorImg As System.Windows.Forms.ImageList
    Friend WithEvents BackgroundBtn As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents SelectedGlowAmount As System.Windows.Forms.NumericUpDown
    Friend WithEvents SelectedGlow As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ClockBox As System.Windows.Forms.PictureBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents ClockGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ItemLayoutGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents LayoutDensityGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ImageFormat As System.Windows.Forms.ComboBox
    Friend WithEvents ImageFormatLbl As System.Windows.Forms.Label
    Friend WithEvents PackRemoveBtn As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ExportPrevBtn As System.Windows.Forms.Button
    Friend WithEvents ImportPrevBtn As System.Windows.Forms.Button
    Friend WithEvents SaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CloseBtn As System.Windows.Forms.Button
    Friend WithEvents SaveAsBtn As System.Windows.Forms.Button
    Friend WithEvents SaveBtn As System.Windows.Forms.Button
    Friend WithEvents UCIImagesTab As System.Windows.Forms.TabPage
    Friend WithEvents Editor As System.Windows.Forms.TabControl
    Friend WithEvents MainMenuTab As System.Windows.Forms.TabPage
    Friend WithEvents EditUCI As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NewSkin As System.Windows.Forms.Button
    Friend WithEvents LoadSkin As System.Windows.Forms.Button
    Friend WithEvents LayoutShapeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TasksPanel As System.Windows.Forms.Panel
    Friend WithEvents MenuGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LayoutAlignGroup As System.Windows.Forms.GroupBox
    Friend WithEvents OutlinesGroup As System.Windows.Forms.GroupBox
    Friend WithEvents IconTrayGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ItemTextGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SelectedIconsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PackTime As System.Windows.Forms.Label
    Friend WithEvents ViewGroup As System.Windows.Forms.GroupBox
    Friend WithEvents BackgroundModeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents IconSetGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents TasksGroup As System.Windows.Forms.GroupBox
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents LinearLayout As System.Windows.Forms.RadioButton
    Friend WithEvents CurvedLayout As System.Windows.Forms.RadioButton
    Friend WithEvents AngularLayout As System.Windows.Forms.RadioButton
    Friend WithEvents OpenImage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ColorTab As System.Windows.Forms.TabPage
    Friend WithEvents ImportImage As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Button9 As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.Editor = New System.Windows.Forms.TabControl()
        Me.DetailsTab = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ExportPrevBtn = New System.Windows.Forms.Button()
        Me.ImportPrevBtn = New System.Windows.Forms.Button()
        Me.CloseBtn = New System.Windows.Forms.Button()
        Me.SaveAsBtn = New System.Windows.Forms.Button()
        Me.SaveBtn = New System.Windows.Forms.Button()
        Me.DateModified = New System.Windows.Forms.Label()
        Me.DateCreated = New System.Windows.Forms.Label()
        Me.TagsBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.AuthorBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.IDBox = New System.Windows.Forms.TextBox()
        Me.ModelBox = New System.Windows.Forms.Label()
        Me.VersionBox = New System.Windows.Forms.Label()
        Me.CommentsBox = New System.Windows.Forms.TextBox()
        Me.PreviewBox = New System.Windows.Forms.PictureBox()
        Me.MainMenuTab = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.ClockGroup = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ClockBox = New System.Windows.Forms.PictureBox()
        Me.MenuGroup = New System.Windows.Forms.GroupBox()
        Me.ItemLayoutGroup = New System.Windows.Forms.GroupBox()
        Me.LayoutDensityGroup = New System.Windows.Forms.GroupBox()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.LayoutShapeGroup = New System.Windows.Forms.GroupBox()
        Me.AngularLayout = New System.Windows.Forms.RadioButton()
        Me.CurvedLayout = New System.Windows.Forms.RadioButton()
        Me.LinearLayout = New System.Windows.Forms.RadioButton()
        Me.LayoutAlignGroup = New System.Windows.Forms.GroupBox()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.IconTrayGroup = New System.Windows.Forms.GroupBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.ItemTextGroup = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.OutlinesGroup = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SelectedIconsGroup = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SelectedGlowAmount = New System.Windows.Forms.NumericUpDown()
        Me.SelectedGlow = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ViewGroup = New System.Windows.Forms.GroupBox()
        Me.MenuForward = New System.Windows.Forms.Button()
        Me.BackgroundModeGroup = New System.Windows.Forms.GroupBox()
        Me.BackgroundBtn = New System.Windows.Forms.Button()
        Me.UserBG = New System.Windows.Forms.RadioButton()
        Me.DefaultBG = New System.Windows.Forms.RadioButton()
        Me.MenuBack = New System.Windows.Forms.Button()
        Me.IconSetGroup = New System.Windows.Forms.GroupBox()
        Me.RhapsodyIcons = New System.Windows.Forms.RadioButton()
        Me.DefaultIcons = New System.Windows.Forms.RadioButton()
        Me.MatrixView = New System.Windows.Forms.PictureBox()
        Me.UCIImagesTab = New System.Windows.Forms.TabPage()
        Me.ImageTree = New System.Windows.Forms.TreeView()
        Me.Icons = New System.Windows.Forms.ImageList(Me.components)
        Me.Inspector = New System.Windows.Forms.Panel()
        Me.ImageInspector = New System.Windows.Forms.GroupBox()
        Me.ImageFormat = New System.Windows.Forms.ComboBox()
        Me.ImportImage = New System.Windows.Forms.Button()
        Me.ExportImage = New System.Windows.Forms.Button()
        Me.ImageSize = New System.Windows.Forms.Label()
        Me.ImageFormatLbl = New System.Windows.Forms.Label()
        Me.ImageBox = New System.Windows.Forms.PictureBox()
        Me.PackInspector = New System.Windows.Forms.GroupBox()
        Me.PackRemoveBtn = New System.Windows.Forms.Button()
        Me.PackTime = New System.Windows.Forms.Label()
        Me.PackColors = New System.Windows.Forms.ListView()
        Me.ColorImg = New System.Windows.Forms.ImageList(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PackImageNum = New System.Windows.Forms.Label()
        Me.PackName = New System.Windows.Forms.Label()
        Me.SetInspector = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ImageSetBox = New System.Windows.Forms.Panel()
        Me.SetImage = New System.Windows.Forms.PictureBox()
        Me.OpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.SaveImage = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.OpenImage = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.TasksPanel = New System.Windows.Forms.Panel()
        Me.TasksGroup = New System.Windows.Forms.GroupBox()
        Me.EditUCI = New System.Windows.Forms.Button()
        Me.NewSkin = New System.Windows.Forms.Button()
        Me.LoadSkin = New System.Windows.Forms.Button()
        Me.SaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.ColorTab = New System.Windows.Forms.TabPage()
        Me.Editor.SuspendLayout()
        Me.DetailsTab.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.MainMenuTab.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ClockGroup.SuspendLayout()
        Me.MenuGroup.SuspendLayout()
        Me.ItemLayoutGroup.SuspendLayout()
        Me.LayoutDensityGroup.SuspendLayout()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutShapeGroup.SuspendLayout()
        Me.LayoutAlignGroup.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.IconTrayGroup.SuspendLayout()
        Me.ItemTextGroup.SuspendLayout()
        Me.OutlinesGroup.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectedIconsGroup.SuspendLayout()
        CType(Me.SelectedGlowAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ViewGroup.SuspendLayout()
        Me.BackgroundModeGroup.SuspendLayout()
        Me.IconSetGroup.SuspendLayout()
        Me.UCIImagesTab.SuspendLayout()
        Me.Inspector.SuspendLayout()
        Me.ImageInspector.SuspendLayout()
        Me.PackInspector.SuspendLayout()
        Me.SetInspector.SuspendLayout()
        Me.ImageSetBox.SuspendLayout()
        Me.TasksPanel.SuspendLayout()
        Me.TasksGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Editor
        '
        Me.Editor.Controls.Add(Me.DetailsTab)
        Me.Editor.Controls.Add(Me.MainMenuTab)
        Me.Editor.Controls.Add(Me.ColorTab)
        Me.Editor.Controls.Add(Me.UCIImagesTab)
        Me.Editor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Editor.Location = New System.Drawing.Point(0, 0)
        Me.Editor.Name = "Editor"
        Me.Editor.SelectedIndex = 0
        Me.Editor.Size = New System.Drawing.Size(576, 522)
        Me.Editor.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.Editor.TabIndex = 0
        Me.Editor.Visible = False
        '
        'DetailsTab
        '
        Me.DetailsTab.BackColor = System.Drawing.SystemColors.Control
        Me.DetailsTab.Controls.Add(Me.Panel2)
        Me.DetailsTab.Controls.Add(Me.PreviewBox)
        Me.DetailsTab.DockPadding.All = 8
        Me.DetailsTab.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTab.Name = "DetailsTab"
        Me.DetailsTab.Size = New System.Drawing.Size(568, 496)
        Me.DetailsTab.TabIndex = 0
        Me.DetailsTab.Text = "Details"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.ExportPrevBtn)
        Me.Panel2.Controls.Add(Me.ImportPrevBtn)
        Me.Panel2.Controls.Add(Me.CloseBtn)
        Me.Panel2.Controls.Add(Me.SaveAsBtn)
        Me.Panel2.Controls.Add(Me.SaveBtn)
        Me.Panel2.Controls.Add(Me.DateModified)
        Me.Panel2.Controls.Add(Me.DateCreated)
        Me.Panel2.Controls.Add(Me.TagsBox)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.AuthorBox)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.IDBox)
        Me.Panel2.Controls.Add(Me.ModelBox)
        Me.Panel2.Controls.Add(Me.VersionBox)
        Me.Panel2.Controls.Add(Me.CommentsBox)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(280, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(280, 480)
        Me.Panel2.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 352)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 24)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Preview image"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ExportPrevBtn
        '
        Me.ExportPrevBtn.Location = New System.Drawing.Point(160, 352)
        Me.ExportPrevBtn.Name = "ExportPrevBtn"
        Me.ExportPrevBtn.Size = New System.Drawing.Size(64, 24)
        Me.ExportPrevBtn.TabIndex = 19
        Me.ExportPrevBtn.Text = "Export"
        '
        'ImportPrevBtn
        '
        Me.ImportPrevBtn.Location = New System.Drawing.Point(88, 352)
        Me.ImportPrevBtn.Name = "ImportPrevBtn"
        Me.ImportPrevBtn.Size = New System.Drawing.Size(64, 24)
        Me.ImportPrevBtn.TabIndex = 18
        Me.ImportPrevBtn.Text = "Import"
        '
        'CloseBtn
        '
        Me.CloseBtn.Location = New System.Drawing.Point(192, 440)
        Me.CloseBtn.Name = "CloseBtn"
        Me.CloseBtn.Size = New System.Drawing.Size(80, 32)
        Me.CloseBtn.TabIndex = 17
        Me.CloseBtn.Text = "Close"
        '
        'SaveAsBtn
        '
        Me.SaveAsBtn.Location = New System.Drawing.Point(104, 440)
        Me.SaveAsBtn.Name = "SaveAsBtn"
        Me.SaveAsBtn.Size = New System.Drawing.Size(80, 32)
        Me.SaveAsBtn.TabIndex = 16
        Me.SaveAsBtn.Text = "Save As..."
        '
        'SaveBtn
        '
        Me.SaveBtn.Location = New System.Drawing.Point(8, 440)
        Me.SaveBtn.Name = "SaveBtn"
        Me.SaveBtn.Size = New System.Drawing.Size(88, 32)
        Me.SaveBtn.TabIndex = 15
        Me.SaveBtn.Text = "Save"
        '
        'DateModified
        '
        Me.DateModified.AutoSize = True
        Me.DateModified.Location = New System.Drawing.Point(8, 104)
        Me.DateModified.Name = "DateModified"
        Me.DateModified.Size = New System.Drawing.Size(50, 16)
        Me.DateModified.TabIndex = 14
        Me.DateModified.Text = "Modified:"
        '
        'DateCreated
        '
        Me.DateCreated.AutoSize = True
        Me.DateCreated.Location = New System.Drawing.Point(8, 88)
        Me.DateCreated.Name = "DateCreated"
        Me.DateCreated.Size = New System.Drawing.Size(48, 16)
        Me.DateCreated.TabIndex = 13
        Me.DateCreated.Text = "Created:"
        '
        'TagsBox
        '
        Me.TagsBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TagsBox.Location = New System.Drawing.Point(8, 256)
        Me.TagsBox.Multiline = True
        Me.TagsBox.Name = "TagsBox"
        Me.TagsBox.Size = New System.Drawing.Size(272, 88)
        Me.TagsBox.TabIndex = 11
        Me.TagsBox.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 240)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Tags"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Comments"
        '
        'AuthorBox
        '
        Me.AuthorBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AuthorBox.Location = New System.Drawing.Point(48, 56)
        Me.AuthorBox.Name = "AuthorBox"
        Me.AuthorBox.Size = New System.Drawing.Size(232, 20)
        Me.AuthorBox.TabIndex = 8
        Me.AuthorBox.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Author"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IDBox
        '
        Me.IDBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.IDBox.Location = New System.Drawing.Point(8, 16)
        Me.IDBox.Name = "IDBox"
        Me.IDBox.ReadOnly = True
        Me.IDBox.Size = New System.Drawing.Size(272, 13)
        Me.IDBox.TabIndex = 4
        Me.IDBox.Text = "ID:"
        '
        'ModelBox
        '
        Me.ModelBox.AutoSize = True
        Me.ModelBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ModelBox.Location = New System.Drawing.Point(96, 0)
        Me.ModelBox.Name = "ModelBox"
        Me.ModelBox.Size = New System.Drawing.Size(38, 16)
        Me.ModelBox.TabIndex = 5
        Me.ModelBox.Text = "Model:"
        '
        'VersionBox
        '
        Me.VersionBox.AutoSize = True
        Me.VersionBox.Location = New System.Drawing.Point(8, 0)
        Me.VersionBox.Name = "VersionBox"
        Me.VersionBox.Size = New System.Drawing.Size(89, 16)
        Me.VersionBox.TabIndex = 2
        Me.VersionBox.Text = "255.255.255.255"
        '
        'CommentsBox
        '
        Me.CommentsBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CommentsBox.Location = New System.Drawing.Point(8, 144)
        Me.CommentsBox.Multiline = True
        Me.CommentsBox.Name = "CommentsBox"
        Me.CommentsBox.Size = New System.Drawing.Size(272, 88)
        Me.CommentsBox.TabIndex = 9
        Me.CommentsBox.Text = ""
        '
        'PreviewBox
        '
        Me.PreviewBox.BackColor = System.Drawing.Color.Black
        Me.PreviewBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.PreviewBox.Location = New System.Drawing.Point(8, 8)
        Me.PreviewBox.Name = "PreviewBox"
        Me.PreviewBox.Size = New System.Drawing.Size(272, 480)
        Me.PreviewBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PreviewBox.TabIndex = 1
        Me.PreviewBox.TabStop = False
        '
        'MainMenuTab
        '
        Me.MainMenuTab.Controls.Add(Me.Panel1)
        Me.MainMenuTab.Controls.Add(Me.MatrixView)
        Me.MainMenuTab.DockPadding.All = 8
        Me.MainMenuTab.Location = New System.Drawing.Point(4, 22)
        Me.MainMenuTab.Name = "MainMenuTab"
        Me.MainMenuTab.Size = New System.Drawing.Size(568, 496)
        Me.MainMenuTab.TabIndex = 2
        Me.MainMenuTab.Text = "MySkin Menu"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.MenuGroup)
        Me.Panel1.Controls.Add(Me.GroupBox11)
        Me.Panel1.Controls.Add(Me.ClockGroup)
        Me.Panel1.Controls.Add(Me.ViewGroup)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(280, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(280, 480)
        Me.Panel1.TabIndex = 1
        '
        'GroupBox11
        '
        Me.GroupBox11.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(272, 296)
        Me.GroupBox11.TabIndex = 4
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "GroupBox11"
        '
        'ClockGroup
        '
        Me.ClockGroup.Controls.Add(Me.Button5)
        Me.ClockGroup.Controls.Add(Me.Button3)
        Me.ClockGroup.Controls.Add(Me.Button4)
        Me.ClockGroup.Controls.Add(Me.ClockBox)
        Me.ClockGroup.Location = New System.Drawing.Point(8, 304)
        Me.ClockGroup.Name = "ClockGroup"
        Me.ClockGroup.Size = New System.Drawing.Size(272, 56)
        Me.ClockGroup.TabIndex = 3
        Me.ClockGroup.TabStop = False
        Me.ClockGroup.Text = "Clock"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(216, 20)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(48, 24)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "Color"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(160, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(48, 24)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Export"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(104, 20)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(48, 24)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "Import"
        '
        'ClockBox
        '
        Me.ClockBox.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ClockBox.Image = CType(resources.GetObject("ClockBox.Image"), System.Drawing.Image)
        Me.ClockBox.Location = New System.Drawing.Point(8, 17)
        Me.ClockBox.Name = "ClockBox"
        Me.ClockBox.Size = New System.Drawing.Size(88, 30)
        Me.ClockBox.TabIndex = 2
        Me.ClockBox.TabStop = False
        '
        'MenuGroup
        '
        Me.MenuGroup.Controls.Add(Me.OutlinesGroup)
        Me.MenuGroup.Controls.Add(Me.ItemTextGroup)
        Me.MenuGroup.Controls.Add(Me.ItemLayoutGroup)
        Me.MenuGroup.Controls.Add(Me.IconTrayGroup)
        Me.MenuGroup.Controls.Add(Me.SelectedIconsGroup)
        Me.MenuGroup.Location = New System.Drawing.Point(8, 0)
        Me.MenuGroup.Name = "MenuGroup"
        Me.MenuGroup.Size = New System.Drawing.Size(272, 296)
        Me.MenuGroup.TabIndex = 1
        Me.MenuGroup.TabStop = False
        Me.MenuGroup.Text = "MySkin Menu"
        '
        'ItemLayoutGroup
        '
        Me.ItemLayoutGroup.Controls.Add(Me.LayoutDensityGroup)
        Me.ItemLayoutGroup.Controls.Add(Me.LayoutShapeGroup)
        Me.ItemLayoutGroup.Controls.Add(Me.LayoutAlignGroup)
        Me.ItemLayoutGroup.Location = New System.Drawing.Point(8, 144)
        Me.ItemLayoutGroup.Name = "ItemLayoutGroup"
        Me.ItemLayoutGroup.Size = New System.Drawing.Size(256, 144)
        Me.ItemLayoutGroup.TabIndex = 4
        Me.ItemLayoutGroup.TabStop = False
        Me.ItemLayoutGroup.Text = "Item layout"
        '
        'LayoutDensityGroup
        '
        Me.LayoutDensityGroup.Controls.Add(Me.TrackBar2)
        Me.LayoutDensityGroup.Location = New System.Drawing.Point(124, 16)
        Me.LayoutDensityGroup.Name = "LayoutDensityGroup"
        Me.LayoutDensityGroup.Size = New System.Drawing.Size(60, 120)
        Me.LayoutDensityGroup.TabIndex = 2
        Me.LayoutDensityGroup.TabStop = False
        Me.LayoutDensityGroup.Text = "Density"
        '
        'TrackBar2
        '
        Me.TrackBar2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.TrackBar2.Location = New System.Drawing.Point(12, 16)
        Me.TrackBar2.Maximum = 2
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar2.Size = New System.Drawing.Size(45, 96)
        Me.TrackBar2.TabIndex = 0
        '
        'LayoutShapeGroup
        '
        Me.LayoutShapeGroup.Controls.Add(Me.AngularLayout)
        Me.LayoutShapeGroup.Controls.Add(Me.CurvedLayout)
        Me.LayoutShapeGroup.Controls.Add(Me.LinearLayout)
        Me.LayoutShapeGroup.Location = New System.Drawing.Point(8, 16)
        Me.LayoutShapeGroup.Name = "LayoutShapeGroup"
        Me.LayoutShapeGroup.Size = New System.Drawing.Size(108, 120)
        Me.LayoutShapeGroup.TabIndex = 1
        Me.LayoutShapeGroup.TabStop = False
        Me.LayoutShapeGroup.Text = "Shape"
        '
        'AngularLayout
        '
        Me.AngularLayout.Image = CType(resources.GetObject("AngularLayout.Image"), System.Drawing.Image)
        Me.AngularLayout.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.AngularLayout.Location = New System.Drawing.Point(8, 80)
        Me.AngularLayout.Name = "AngularLayout"
        Me.AngularLayout.Size = New System.Drawing.Size(92, 32)
        Me.AngularLayout.TabIndex = 2
        '
        'CurvedLayout
        '
        Me.CurvedLayout.Image = CType(resources.GetObject("CurvedLayout.Image"), System.Drawing.Image)
        Me.CurvedLayout.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CurvedLayout.Location = New System.Drawing.Point(8, 48)
        Me.CurvedLayout.Name = "CurvedLayout"
        Me.CurvedLayout.Size = New System.Drawing.Size(92, 32)
        Me.CurvedLayout.TabIndex = 1
        '
        'LinearLayout
        '
        Me.LinearLayout.Checked = True
        Me.LinearLayout.Image = CType(resources.GetObject("LinearLayout.Image"), System.Drawing.Image)
        Me.LinearLayout.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinearLayout.Location = New System.Drawing.Point(8, 16)
        Me.LinearLayout.Name = "LinearLayout"
        Me.LinearLayout.Size = New System.Drawing.Size(92, 32)
        Me.LinearLayout.TabIndex = 0
        Me.LinearLayout.TabStop = True
        '
        'LayoutAlignGroup
        '
        Me.LayoutAlignGroup.Controls.Add(Me.TrackBar1)
        Me.LayoutAlignGroup.Location = New System.Drawing.Point(192, 16)
        Me.LayoutAlignGroup.Name = "LayoutAlignGroup"
        Me.LayoutAlignGroup.Size = New System.Drawing.Size(56, 120)
        Me.LayoutAlignGroup.TabIndex = 0
        Me.LayoutAlignGroup.TabStop = False
        Me.LayoutAlignGroup.Text = "Align"
        '
        'TrackBar1
        '
        Me.TrackBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.TrackBar1.Location = New System.Drawing.Point(6, 16)
        Me.TrackBar1.Maximum = 1
        Me.TrackBar1.Minimum = -1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar1.Size = New System.Drawing.Size(45, 96)
        Me.TrackBar1.TabIndex = 0
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'IconTrayGroup
        '
        Me.IconTrayGroup.Controls.Add(Me.Button9)
        Me.IconTrayGroup.Controls.Add(Me.RadioButton3)
        Me.IconTrayGroup.Controls.Add(Me.Button8)
        Me.IconTrayGroup.Controls.Add(Me.RadioButton2)
        Me.IconTrayGroup.Controls.Add(Me.RadioButton1)
        Me.IconTrayGroup.Location = New System.Drawing.Point(136, 16)
        Me.IconTrayGroup.Name = "IconTrayGroup"
        Me.IconTrayGroup.Size = New System.Drawing.Size(128, 120)
        Me.IconTrayGroup.TabIndex = 3
        Me.IconTrayGroup.TabStop = False
        Me.IconTrayGroup.Text = "Icon tray"
        '
        'Button9
        '
        Me.Button9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button9.Location = New System.Drawing.Point(36, 88)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(56, 24)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Apply"
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(8, 64)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(104, 20)
        Me.RadioButton3.TabIndex = 3
        Me.RadioButton3.Text = "Transparent"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(96, 40)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(24, 20)
        Me.Button8.TabIndex = 2
        Me.Button8.Text = "..."
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(112, 20)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "From file"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(112, 20)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "From background"
        '
        'ItemTextGroup
        '
        Me.ItemTextGroup.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemTextGroup.Controls.Add(Me.Label9)
        Me.ItemTextGroup.Controls.Add(Me.Button7)
        Me.ItemTextGroup.Controls.Add(Me.Button6)
        Me.ItemTextGroup.Location = New System.Drawing.Point(8, 144)
        Me.ItemTextGroup.Name = "ItemTextGroup"
        Me.ItemTextGroup.Size = New System.Drawing.Size(256, 144)
        Me.ItemTextGroup.TabIndex = 2
        Me.ItemTextGroup.TabStop = False
        Me.ItemTextGroup.Text = "Item Text"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(8, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(240, 88)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Rhapsody Channels"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(192, 112)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(56, 24)
        Me.Button7.TabIndex = 3
        Me.Button7.Text = "Apply All"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(8, 112)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(176, 24)
        Me.Button6.TabIndex = 2
        Me.Button6.Text = "Change font..."
        '
        'OutlinesGroup
        '
        Me.OutlinesGroup.Controls.Add(Me.Button2)
        Me.OutlinesGroup.Controls.Add(Me.NumericUpDown2)
        Me.OutlinesGroup.Controls.Add(Me.Label8)
        Me.OutlinesGroup.Controls.Add(Me.Panel5)
        Me.OutlinesGroup.Controls.Add(Me.Label7)
        Me.OutlinesGroup.Location = New System.Drawing.Point(136, 16)
        Me.OutlinesGroup.Name = "OutlinesGroup"
        Me.OutlinesGroup.Size = New System.Drawing.Size(128, 120)
        Me.OutlinesGroup.TabIndex = 1
        Me.OutlinesGroup.TabStop = False
        Me.OutlinesGroup.Text = "Item outlines"
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button2.Location = New System.Drawing.Point(36, 88)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(56, 24)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Apply All"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown2.Location = New System.Drawing.Point(80, 40)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown2.TabIndex = 6
        Me.NumericUpDown2.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(8, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 20)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Thickness"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Location = New System.Drawing.Point(100, 16)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(20, 20)
        Me.Panel5.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.Location = New System.Drawing.Point(8, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Color"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectedIconsGroup
        '
        Me.SelectedIconsGroup.Controls.Add(Me.Button1)
        Me.SelectedIconsGroup.Controls.Add(Me.SelectedGlowAmount)
        Me.SelectedIconsGroup.Controls.Add(Me.SelectedGlow)
        Me.SelectedIconsGroup.Controls.Add(Me.NumericUpDown1)
        Me.SelectedIconsGroup.Controls.Add(Me.CheckBox1)
        Me.SelectedIconsGroup.Controls.Add(Me.Panel3)
        Me.SelectedIconsGroup.Controls.Add(Me.Label6)
        Me.SelectedIconsGroup.Location = New System.Drawing.Point(8, 16)
        Me.SelectedIconsGroup.Name = "SelectedIconsGroup"
        Me.SelectedIconsGroup.Size = New System.Drawing.Size(120, 120)
        Me.SelectedIconsGroup.TabIndex = 0
        Me.SelectedIconsGroup.TabStop = False
        Me.SelectedIconsGroup.Text = "Selected icons"
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.Location = New System.Drawing.Point(32, 88)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(56, 24)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Apply All"
        '
        'SelectedGlowAmount
        '
        Me.SelectedGlowAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectedGlowAmount.Location = New System.Drawing.Point(64, 64)
        Me.SelectedGlowAmount.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.SelectedGlowAmount.Name = "SelectedGlowAmount"
        Me.SelectedGlowAmount.Size = New System.Drawing.Size(48, 20)
        Me.SelectedGlowAmount.TabIndex = 5
        Me.SelectedGlowAmount.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'SelectedGlow
        '
        Me.SelectedGlow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectedGlow.Location = New System.Drawing.Point(8, 64)
        Me.SelectedGlow.Name = "SelectedGlow"
        Me.SelectedGlow.Size = New System.Drawing.Size(72, 20)
        Me.SelectedGlow.TabIndex = 6
        Me.SelectedGlow.Text = "Glow"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown1.Location = New System.Drawing.Point(64, 40)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(48, 20)
        Me.NumericUpDown1.TabIndex = 3
        Me.NumericUpDown1.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'CheckBox1
        '
        Me.CheckBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox1.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(72, 20)
        Me.CheckBox1.TabIndex = 4
        Me.CheckBox1.Text = "Tint"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Location = New System.Drawing.Point(92, 16)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(20, 20)
        Me.Panel3.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(8, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Color"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ViewGroup
        '
        Me.ViewGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ViewGroup.Controls.Add(Me.MenuForward)
        Me.ViewGroup.Controls.Add(Me.BackgroundModeGroup)
        Me.ViewGroup.Controls.Add(Me.MenuBack)
        Me.ViewGroup.Controls.Add(Me.IconSetGroup)
        Me.ViewGroup.Location = New System.Drawing.Point(8, 368)
        Me.ViewGroup.Name = "ViewGroup"
        Me.ViewGroup.Size = New System.Drawing.Size(272, 112)
        Me.ViewGroup.TabIndex = 0
        Me.ViewGroup.TabStop = False
        Me.ViewGroup.Text = "View"
        '
        'MenuForward
        '
        Me.MenuForward.Location = New System.Drawing.Point(64, 80)
        Me.MenuForward.Name = "MenuForward"
        Me.MenuForward.Size = New System.Drawing.Size(56, 24)
        Me.MenuForward.TabIndex = 3
        Me.MenuForward.Text = ">"
        '
        'BackgroundModeGroup
        '
        Me.BackgroundModeGroup.Controls.Add(Me.BackgroundBtn)
        Me.BackgroundModeGroup.Controls.Add(Me.UserBG)
        Me.BackgroundModeGroup.Controls.Add(Me.DefaultBG)
        Me.BackgroundModeGroup.Location = New System.Drawing.Point(128, 16)
        Me.BackgroundModeGroup.Name = "BackgroundModeGroup"
        Me.BackgroundModeGroup.Size = New System.Drawing.Size(136, 88)
        Me.BackgroundModeGroup.TabIndex = 2
        Me.BackgroundModeGroup.TabStop = False
        Me.BackgroundModeGroup.Text = "Background mode"
        '
        'BackgroundBtn
        '
        Me.BackgroundBtn.Location = New System.Drawing.Point(24, 32)
        Me.BackgroundBtn.Name = "BackgroundBtn"
        Me.BackgroundBtn.Size = New System.Drawing.Size(104, 24)
        Me.BackgroundBtn.TabIndex = 2
        Me.BackgroundBtn.Text = "Background..."
        '
        'UserBG
        '
        Me.UserBG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserBG.Location = New System.Drawing.Point(8, 64)
        Me.UserBG.Name = "UserBG"
        Me.UserBG.Size = New System.Drawing.Size(120, 16)
        Me.UserBG.TabIndex = 1
        Me.UserBG.Text = "User defined"
        '
        'DefaultBG
        '
        Me.DefaultBG.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DefaultBG.Checked = True
        Me.DefaultBG.Location = New System.Drawing.Point(8, 16)
        Me.DefaultBG.Name = "DefaultBG"
        Me.DefaultBG.Size = New System.Drawing.Size(120, 16)
        Me.DefaultBG.TabIndex = 0
        Me.DefaultBG.TabStop = True
        Me.DefaultBG.Text = "Skin default"
        '
        'MenuBack
        '
        Me.MenuBack.Location = New System.Drawing.Point(8, 80)
        Me.MenuBack.Name = "MenuBack"
        Me.MenuBack.Size = New System.Drawing.Size(56, 24)
        Me.MenuBack.TabIndex = 1
        Me.MenuBack.Text = "<"
        '
        'IconSetGroup
        '
        Me.IconSetGroup.Controls.Add(Me.RhapsodyIcons)
        Me.IconSetGroup.Controls.Add(Me.DefaultIcons)
        Me.IconSetGroup.Location = New System.Drawing.Point(8, 16)
        Me.IconSetGroup.Name = "IconSetGroup"
        Me.IconSetGroup.Size = New System.Drawing.Size(112, 56)
        Me.IconSetGroup.TabIndex = 0
        Me.IconSetGroup.TabStop = False
        Me.IconSetGroup.Text = "Icon set"
        '
        'RhapsodyIcons
        '
        Me.RhapsodyIcons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RhapsodyIcons.Location = New System.Drawing.Point(8, 32)
        Me.RhapsodyIcons.Name = "RhapsodyIcons"
        Me.RhapsodyIcons.Size = New System.Drawing.Size(96, 16)
        Me.RhapsodyIcons.TabIndex = 1
        Me.RhapsodyIcons.Text = "Rhapsody"
        '
        'DefaultIcons
        '
        Me.DefaultIcons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DefaultIcons.Checked = True
        Me.DefaultIcons.Location = New System.Drawing.Point(8, 16)
        Me.DefaultIcons.Name = "DefaultIcons"
        Me.DefaultIcons.Size = New System.Drawing.Size(96, 16)
        Me.DefaultIcons.TabIndex = 0
        Me.DefaultIcons.TabStop = True
        Me.DefaultIcons.Text = "Default"
        '
        'MatrixView
        '
        Me.MatrixView.BackColor = System.Drawing.Color.Black
        Me.MatrixView.Dock = System.Windows.Forms.DockStyle.Left
        Me.MatrixView.Location = New System.Drawing.Point(8, 8)
        Me.MatrixView.Name = "MatrixView"
        Me.MatrixView.Size = New System.Drawing.Size(272, 480)
        Me.MatrixView.TabIndex = 0
        Me.MatrixView.TabStop = False
        '
        'UCIImagesTab
        '
        Me.UCIImagesTab.Controls.Add(Me.ImageTree)
        Me.UCIImagesTab.Controls.Add(Me.Inspector)
        Me.UCIImagesTab.DockPadding.All = 8
        Me.UCIImagesTab.Location = New System.Drawing.Point(4, 22)
        Me.UCIImagesTab.Name = "UCIImagesTab"
        Me.UCIImagesTab.Size = New System.Drawing.Size(568, 496)
        Me.UCIImagesTab.TabIndex = 1
        Me.UCIImagesTab.Text = "Images"
        '
        'ImageTree
        '
        Me.ImageTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageTree.HideSelection = False
        Me.ImageTree.ImageList = Me.Icons
        Me.ImageTree.Location = New System.Drawing.Point(8, 8)
        Me.ImageTree.Name = "ImageTree"
        Me.ImageTree.Size = New System.Drawing.Size(320, 480)
        Me.ImageTree.Sorted = True
        Me.ImageTree.TabIndex = 0
        '
        'Icons
        '
        Me.Icons.ImageSize = New System.Drawing.Size(16, 16)
        Me.Icons.ImageStream = CType(resources.GetObject("Icons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Icons.TransparentColor = System.Drawing.Color.Transparent
        '
        'Inspector
        '
        Me.Inspector.Controls.Add(Me.ImageInspector)
        Me.Inspector.Controls.Add(Me.PackInspector)
        Me.Inspector.Controls.Add(Me.SetInspector)
        Me.Inspector.Dock = System.Windows.Forms.DockStyle.Right
        Me.Inspector.Location = New System.Drawing.Point(328, 8)
        Me.Inspector.Name = "Inspector"
        Me.Inspector.Size = New System.Drawing.Size(232, 480)
        Me.Inspector.TabIndex = 3
        '
        'ImageInspector
        '
        Me.ImageInspector.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageInspector.Controls.Add(Me.ImageFormat)
        Me.ImageInspector.Controls.Add(Me.ImportImage)
        Me.ImageInspector.Controls.Add(Me.ExportImage)
        Me.ImageInspector.Controls.Add(Me.ImageSize)
        Me.ImageInspector.Controls.Add(Me.ImageFormatLbl)
        Me.ImageInspector.Controls.Add(Me.ImageBox)
        Me.ImageInspector.Location = New System.Drawing.Point(8, 0)
        Me.ImageInspector.Name = "ImageInspector"
        Me.ImageInspector.Size = New System.Drawing.Size(224, 480)
        Me.ImageInspector.TabIndex = 2
        Me.ImageInspector.TabStop = False
        Me.ImageInspector.Text = "Image"
        Me.ImageInspector.Visible = False
        '
        'ImageFormat
        '
        Me.ImageFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageFormat.DisplayMember = "Name"
        Me.ImageFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImageFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ImageFormat.Location = New System.Drawing.Point(48, 16)
        Me.ImageFormat.Name = "ImageFormat"
        Me.ImageFormat.Size = New System.Drawing.Size(168, 21)
        Me.ImageFormat.TabIndex = 7
        Me.ImageFormat.ValueMember = "Value"
        '
        'ImportImage
        '
        Me.ImportImage.Location = New System.Drawing.Point(8, 440)
        Me.ImportImage.Name = "ImportImage"
        Me.ImportImage.Size = New System.Drawing.Size(96, 32)
        Me.ImportImage.TabIndex = 6
        Me.ImportImage.Text = "Import"
        '
        'ExportImage
        '
        Me.ExportImage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExportImage.Location = New System.Drawing.Point(112, 440)
        Me.ExportImage.Name = "ExportImage"
        Me.ExportImage.Size = New System.Drawing.Size(104, 32)
        Me.ExportImage.TabIndex = 5
        Me.ExportImage.Text = "Export"
        '
        'ImageSize
        '
        Me.ImageSize.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageSize.AutoSize = True
        Me.ImageSize.Location = New System.Drawing.Point(8, 44)
        Me.ImageSize.Name = "ImageSize"
        Me.ImageSize.Size = New System.Drawing.Size(32, 16)
        Me.ImageSize.TabIndex = 3
        Me.ImageSize.Text = "Size: "
        '
        'ImageFormatLbl
        '
        Me.ImageFormatLbl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageFormatLbl.Location = New System.Drawing.Point(8, 16)
        Me.ImageFormatLbl.Name = "ImageFormatLbl"
        Me.ImageFormatLbl.Size = New System.Drawing.Size(48, 20)
        Me.ImageFormatLbl.TabIndex = 2
        Me.ImageFormatLbl.Text = "Format"
        Me.ImageFormatLbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImageBox
        '
        Me.ImageBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageBox.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ImageBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImageBox.Location = New System.Drawing.Point(8, 72)
        Me.ImageBox.Name = "ImageBox"
        Me.ImageBox.Size = New System.Drawing.Size(208, 364)
        Me.ImageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImageBox.TabIndex = 1
        Me.ImageBox.TabStop = False
        '
        'PackInspector
        '
        Me.PackInspector.Controls.Add(Me.PackRemoveBtn)
        Me.PackInspector.Controls.Add(Me.PackTime)
        Me.PackInspector.Controls.Add(Me.PackColors)
        Me.PackInspector.Controls.Add(Me.Label5)
        Me.PackInspector.Controls.Add(Me.PackImageNum)
        Me.PackInspector.Controls.Add(Me.PackName)
        Me.PackInspector.Location = New System.Drawing.Point(8, 0)
        Me.PackInspector.Name = "PackInspector"
        Me.PackInspector.Size = New System.Drawing.Size(224, 480)
        Me.PackInspector.TabIndex = 4
        Me.PackInspector.TabStop = False
        Me.PackInspector.Text = "Image pack"
        Me.PackInspector.Visible = False
        '
        'PackRemoveBtn
        '
        Me.PackRemoveBtn.Enabled = False
        Me.PackRemoveBtn.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PackRemoveBtn.Location = New System.Drawing.Point(8, 72)
        Me.PackRemoveBtn.Name = "PackRemoveBtn"
        Me.PackRemoveBtn.Size = New System.Drawing.Size(208, 32)
        Me.PackRemoveBtn.TabIndex = 5
        Me.PackRemoveBtn.Text = "Remove (!)"
        '
        'PackTime
        '
        Me.PackTime.AutoSize = True
        Me.PackTime.Location = New System.Drawing.Point(8, 48)
        Me.PackTime.Name = "PackTime"
        Me.PackTime.Size = New System.Drawing.Size(109, 16)
        Me.PackTime.TabIndex = 4
        Me.PackTime.Text = "Total decoding time: "
        '
        'PackColors
        '
        Me.PackColors.Alignment = System.Windows.Forms.ListViewAlignment.Left
        Me.PackColors.AutoArrange = False
        Me.PackColors.GridLines = True
        Me.PackColors.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.PackColors.HideSelection = False
        Me.PackColors.Location = New System.Drawing.Point(8, 128)
        Me.PackColors.MultiSelect = False
        Me.PackColors.Name = "PackColors"
        Me.PackColors.Size = New System.Drawing.Size(208, 344)
        Me.PackColors.SmallImageList = Me.ColorImg
        Me.PackColors.TabIndex = 3
        Me.PackColors.View = System.Windows.Forms.View.List
        '
        'ColorImg
        '
        Me.ColorImg.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ColorImg.ImageSize = New System.Drawing.Size(16, 16)
        Me.ColorImg.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(208, 16)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Color data:"
        '
        'PackImageNum
        '
        Me.PackImageNum.AutoSize = True
        Me.PackImageNum.Location = New System.Drawing.Point(8, 32)
        Me.PackImageNum.Name = "PackImageNum"
        Me.PackImageNum.TabIndex = 1
        Me.PackImageNum.Text = "Images contained: "
        '
        'PackName
        '
        Me.PackName.AutoSize = True
        Me.PackName.Location = New System.Drawing.Point(8, 16)
        Me.PackName.Name = "PackName"
        Me.PackName.Size = New System.Drawing.Size(41, 16)
        Me.PackName.TabIndex = 0
        Me.PackName.Text = "Name: "
        '
        'SetInspector
        '
        Me.SetInspector.Controls.Add(Me.Label2)
        Me.SetInspector.Controls.Add(Me.ImageSetBox)
        Me.SetInspector.Location = New System.Drawing.Point(8, 0)
        Me.SetInspector.Name = "SetInspector"
        Me.SetInspector.Size = New System.Drawing.Size(224, 480)
        Me.SetInspector.TabIndex = 3
        Me.SetInspector.TabStop = False
        Me.SetInspector.Text = "Image set"
        Me.SetInspector.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(208, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Expand node to view individual images."
        '
        'ImageSetBox
        '
        Me.ImageSetBox.AutoScroll = True
        Me.ImageSetBox.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ImageSetBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ImageSetBox.Controls.Add(Me.SetImage)
        Me.ImageSetBox.Location = New System.Drawing.Point(8, 32)
        Me.ImageSetBox.Name = "ImageSetBox"
        Me.ImageSetBox.Size = New System.Drawing.Size(208, 440)
        Me.ImageSetBox.TabIndex = 2
        '
        'SetImage
        '
        Me.SetImage.BackColor = System.Drawing.SystemColors.ControlDark
        Me.SetImage.Location = New System.Drawing.Point(0, 0)
        Me.SetImage.Name = "SetImage"
        Me.SetImage.Size = New System.Drawing.Size(128, 208)
        Me.SetImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.SetImage.TabIndex = 1
        Me.SetImage.TabStop = False
        '
        'OpenFile
        '
        Me.OpenFile.Filter = "UCI files|*.UCI"
        Me.OpenFile.RestoreDirectory = True
        '
        'SaveImage
        '
        Me.SaveImage.Filter = "Image file (*.png)|*.png"
        Me.SaveImage.RestoreDirectory = True
        '
        'FontDialog
        '
        Me.FontDialog.Color = System.Drawing.Color.White
        Me.FontDialog.ShowColor = True
        '
        'OpenImage
        '
        Me.OpenImage.Filter = "Supported image formats|*.bmp;*.emf;*.exif;*.jpg;*.png;*.tiff;*.wmf"
        Me.OpenImage.RestoreDirectory = True
        '
        'ColorDialog
        '
        Me.ColorDialog.AnyColor = True
        '
        'TasksPanel
        '
        Me.TasksPanel.Controls.Add(Me.TasksGroup)
        Me.TasksPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TasksPanel.Location = New System.Drawing.Point(0, 0)
        Me.TasksPanel.Name = "TasksPanel"
        Me.TasksPanel.Size = New System.Drawing.Size(576, 522)
        Me.TasksPanel.TabIndex = 15
        '
        'TasksGroup
        '
        Me.TasksGroup.Controls.Add(Me.EditUCI)
        Me.TasksGroup.Controls.Add(Me.NewSkin)
        Me.TasksGroup.Controls.Add(Me.LoadSkin)
        Me.TasksGroup.Location = New System.Drawing.Point(120, 169)
        Me.TasksGroup.Name = "TasksGroup"
        Me.TasksGroup.Size = New System.Drawing.Size(336, 184)
        Me.TasksGroup.TabIndex = 0
        Me.TasksGroup.TabStop = False
        Me.TasksGroup.Text = "Tasks"
        '
        'EditUCI
        '
        Me.EditUCI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditUCI.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EditUCI.Location = New System.Drawing.Point(8, 128)
        Me.EditUCI.Name = "EditUCI"
        Me.EditUCI.Size = New System.Drawing.Size(320, 48)
        Me.EditUCI.TabIndex = 2
        Me.EditUCI.Text = "Edit UCI"
        '
        'NewSkin
        '
        Me.NewSkin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewSkin.Enabled = False
        Me.NewSkin.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NewSkin.Location = New System.Drawing.Point(8, 16)
        Me.NewSkin.Name = "NewSkin"
        Me.NewSkin.Size = New System.Drawing.Size(320, 48)
        Me.NewSkin.TabIndex = 1
        Me.NewSkin.Text = "New skin"
        '
        'LoadSkin
        '
        Me.LoadSkin.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LoadSkin.Enabled = False
        Me.LoadSkin.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LoadSkin.Location = New System.Drawing.Point(8, 72)
        Me.LoadSkin.Name = "LoadSkin"
        Me.LoadSkin.Size = New System.Drawing.Size(320, 48)
        Me.LoadSkin.TabIndex = 0
        Me.LoadSkin.Text = "Load skin"
        '
        'SaveFile
        '
        Me.SaveFile.Filter = "UCI files|*.UCI"
        Me.SaveFile.RestoreDirectory = True
        Me.SaveFile.Title = "Save As..."
        '
        'ColorTab
        '
        Me.ColorTab.Location = New System.Drawing.Point(4, 22)
        Me.ColorTab.Name = "ColorTab"
        Me.ColorTab.Size = New System.Drawing.Size(568, 496)
        Me.ColorTab.TabIndex = 3
        Me.ColorTab.Text = "Colors"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(576, 522)
        Me.Controls.Add(Me.Editor)
        Me.Controls.Add(Me.TasksPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Your Ad Here"
        Me.Editor.ResumeLayout(False)
        Me.DetailsTab.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.MainMenuTab.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ClockGroup.ResumeLayout(False)
        Me.MenuGroup.ResumeLayout(False)
        Me.ItemLayoutGroup.ResumeLayout(False)
        Me.LayoutDensityGroup.ResumeLayout(False)
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutShapeGroup.ResumeLayout(False)
        Me.LayoutAlignGroup.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.IconTrayGroup.ResumeLayout(False)
        Me.ItemTextGroup.ResumeLayout(False)
        Me.OutlinesGroup.ResumeLayout(False)
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectedIconsGroup.ResumeLayout(False)
        CType(Me.SelectedGlowAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ViewGroup.ResumeLayout(False)
        Me.BackgroundModeGroup.ResumeLayout(False)
        Me.IconSetGroup.ResumeLayout(False)
        Me.UCIImagesTab.ResumeLayout(False)
        Me.Inspector.ResumeLayout(False)
        Me.ImageInspector.ResumeLayout(False)
        Me.PackInspector.ResumeLayout(False)
        Me.SetInspector.ResumeLayout(False)
        Me.ImageSetBox.ResumeLayout(False)
        Me.TasksPanel.ResumeLayout(False)
        Me.TasksGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
