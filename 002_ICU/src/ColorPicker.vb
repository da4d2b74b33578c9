''' <summary>
''' Borderless form; hue slider spans 0-360, saturation and lightness 0-100.
''' </summary>
Public Class ColorPicker

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    Public Property Color() As System.Drawing.Color
        Get
        End Get
        Set(ByVal Value As System.Drawing.Color)
        End Set
    End Property
End Class
