''' <summary>
''' Each scroll of a colour bar sends a break byte 00 and then the telegram, with every colour byte
''' scaled by the intensity bar; the minimum and maximum lists pull the intensity into their range.
''' </summary>
Public Class ColourTests
    <Fact>
    Public Sub BarsSendIntensityScaledColoursAfterABreak()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Using Device = OpenDevice()
                    Form.Broadcast36.Checked = True
                    Form.PNSID.SelectedItem = "Q5"
                    ScrollTo(Form.Intensity, 128)
                    Assert.Equal("00 00 2F 80 80 80 80 00 1D CA", ReadDevice(Device))
                    ScrollTo(Form.RedBar, 127)
                    Assert.Equal("7F FF FF FF", Form.SelectedColor.Text)
                    ' Red 7F at intensity 128 goes out as 40, just as FF went out as 80, so every
                    ' colour byte is roughly halved.
                    Assert.Equal("00 00 2F 40 80 80 80 00 1D CA", ReadDevice(Device))

                    Form.Broadcast20.Checked = True
                    ScrollTo(Form.WhiteBar, 0)
                    Assert.Equal("FF 00", Form.SelectedColor.Text)
                    Assert.Equal("00 00 2F 80 00 00 1D CA", ReadDevice(Device))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub MinimumAndMaximumClampIntensity()
        WithForm(
            Sub(Form)
                Form.Broadcast36.Checked = True
                Form.Intensity.Value = 128
                Form.MinimumVal.SelectedItem = "239"
                Assert.Equal(239, Form.Intensity.Value)
                ' With the minimum back at 0, the maximum of 15 lowers the intensity from 239.
                Form.MinimumVal.SelectedItem = "0"
                Form.MaximumVal.SelectedItem = "15"
                Assert.Equal(15, Form.Intensity.Value)
            End Sub)
    End Sub
End Class
