Imports System.Reflection

Public Class ColorPickerTests
    ''' <summary>
    ''' The bars hold hue, saturation and luminance as integers, so the colour rebuilt from them may
    ''' be off by a few units. ColorView shows the exact colour that was set.
    ''' </summary>
    <Theory>
    <InlineData(200, 40, 90)>
    <InlineData(128, 128, 128)>
    Public Sub ColorSetIsReadBackWithinTheBarsRounding(ByVal R As Integer, ByVal G As Integer, ByVal B As Integer)
        Using Picker As New ColorPicker()
            Picker.Color = Color.FromArgb(R, G, B)
            Dim Back As Color = Picker.Color
            Assert.InRange(Back.R, R - 3, R + 3)
            Assert.InRange(Back.G, G - 3, G + 3)
            Assert.InRange(Back.B, B - 3, B + 3)
            Assert.Equal(Color.FromArgb(R, G, B).ToArgb(), Picker.ColorView.BackColor.ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub MovingABarChangesColorAndColorView()
        Using Picker As New ColorPicker()
            Picker.Color = Color.FromArgb(255, 0, 0)
            ' Pure red is hue 0, saturation 100, luminance 50.
            Assert.Equal({0, 100, 50}, {Picker.HueBar.Value, Picker.SatBar.Value, Picker.LumBar.Value})
            Picker.HueBar.Value = 120
            ' Setting Value does not raise Scroll, so OnScroll is invoked as a drag would. Hue 120
            ' at saturation 100 and luminance 50 is pure green.
            GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Picker.HueBar, {EventArgs.Empty})
            Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), Picker.Color.ToArgb())
            Assert.Equal(Color.FromArgb(0, 255, 0).ToArgb(), Picker.ColorView.BackColor.ToArgb())
        End Using
    End Sub
End Class
