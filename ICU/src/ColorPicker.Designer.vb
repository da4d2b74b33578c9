<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorPicker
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents LumBar As System.Windows.Forms.TrackBar
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents SatBar As System.Windows.Forms.TrackBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents HueBar As System.Windows.Forms.TrackBar
    Friend WithEvents ColorView As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.LumBar = New System.Windows.Forms.TrackBar()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.SatBar = New System.Windows.Forms.TrackBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.HueBar = New System.Windows.Forms.TrackBar()
        Me.ColorView = New System.Windows.Forms.Panel()
        Me.Panel3.SuspendLayout()
        CType(Me.LumBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SatBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HueBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Controls.Add(Me.LumBar)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.SatBar)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.HueBar)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(96, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(192, 264)
        Me.Panel3.TabIndex = 4
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Location = New System.Drawing.Point(20, 128)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(152, 16)
        Me.Panel5.TabIndex = 5
        '
        'LumBar
        '
        Me.LumBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.LumBar.LargeChange = 10
        Me.LumBar.Location = New System.Drawing.Point(8, 104)
        Me.LumBar.Maximum = 100
        Me.LumBar.Name = "LumBar"
        Me.LumBar.Size = New System.Drawing.Size(176, 45)
        Me.LumBar.TabIndex = 4
        Me.LumBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Location = New System.Drawing.Point(20, 80)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(152, 16)
        Me.Panel4.TabIndex = 3
        '
        'SatBar
        '
        Me.SatBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SatBar.LargeChange = 10
        Me.SatBar.Location = New System.Drawing.Point(8, 56)
        Me.SatBar.Maximum = 100
        Me.SatBar.Name = "SatBar"
        Me.SatBar.Size = New System.Drawing.Size(176, 45)
        Me.SatBar.TabIndex = 2
        Me.SatBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Location = New System.Drawing.Point(20, 32)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(152, 16)
        Me.Panel1.TabIndex = 1
        '
        'HueBar
        '
        Me.HueBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HueBar.LargeChange = 30
        Me.HueBar.Location = New System.Drawing.Point(8, 8)
        Me.HueBar.Maximum = 360
        Me.HueBar.Name = "HueBar"
        Me.HueBar.Size = New System.Drawing.Size(176, 45)
        Me.HueBar.TabIndex = 0
        Me.HueBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'ColorView
        '
        Me.ColorView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ColorView.Dock = System.Windows.Forms.DockStyle.Left
        Me.ColorView.Location = New System.Drawing.Point(0, 0)
        Me.ColorView.Name = "ColorView"
        Me.ColorView.Size = New System.Drawing.Size(96, 264)
        Me.ColorView.TabIndex = 6
        '
        'ColorPicker
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(288, 264)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.ColorView)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ColorPicker"
        Me.Text = "ColorPicker"
        Me.Panel3.ResumeLayout(False)
        CType(Me.LumBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SatBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HueBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
