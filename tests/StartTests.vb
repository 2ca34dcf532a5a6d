Public Class StartTests
    <Fact>
    Public Sub StartOpensTheWindowWithItsListsFilled()
        Dim Form = StartForm()
        Try
            Assert.True(Form.Visible)
            Assert.Contains("/dev/ttyUSB0", Form.COMPortsBox.Items.Cast(Of String))
            Assert.Equal(13, Form.BaudRateBox.Items.Count)
            Assert.Equal("9600", Form.BaudRateBox.Text)
            Assert.Equal({"8"}, Form.BitsBox.Items.Cast(Of String))
            Assert.Equal({"None"}, Form.ParityBox.Items.Cast(Of String))
            Assert.Equal({"None", "RequestToSend"}, Form.FlowControlBox.Items.Cast(Of String))
            Assert.Equal(15, Form.DataType.Items.Count)
            Assert.Equal("O255", Form.PNSID.Text)
            Assert.Equal(29, Form.PNSID.Items.Count)
            Assert.Equal("63", Form.AttBase.Text)
            Assert.Equal(16, Form.MinimumVal.Items.Count)
            Assert.Equal(16, Form.MaximumVal.Items.Count)
            Assert.Contains("Select a UART mode and then select a COM Port", Form.Received.Text)
            Assert.True(Form.GlobalAttSelect.Checked)
            Assert.Equal("Time0", Form.Attribute.Text)
            Assert.Equal(Date.Today, Date.Parse(Form.Data.Text).Date)
        Finally
            Finish(Form)
        End Try
    End Sub
End Class
