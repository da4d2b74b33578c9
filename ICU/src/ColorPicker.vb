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
            ' HSL to RGB: each channel n is L - A * clamp(min(k - 3, 9 - k), -1, 1), where
            ' k = (n + hue / 30) mod 12 and A = S * min(L, 1 - L).
            Dim L As Double = LumBar.Value / 100
            Dim A As Double = SatBar.Value / 100 * Math.Min(L, 1 - L)
            Dim Channel = Function(n As Integer) As Integer
                              Dim k As Double = (n + HueBar.Value / 30) Mod 12
                              Return Math.Round(255 * (L - A * Math.Max(-1, Math.Min(Math.Min(k - 3, 9 - k), 1))))
                          End Function
            Return System.Drawing.Color.FromArgb(Channel(0), Channel(8), Channel(4))
        End Get
        Set(ByVal Value As System.Drawing.Color)
            HueBar.Value = Math.Round(Value.GetHue())
            SatBar.Value = Math.Round(Value.GetSaturation() * 100)
            LumBar.Value = Math.Round(Value.GetBrightness() * 100)
            ColorView.BackColor = Value
        End Set
    End Property

    Private Sub Bar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles HueBar.Scroll, SatBar.Scroll, LumBar.Scroll
        ColorView.BackColor = Color
    End Sub
End Class
