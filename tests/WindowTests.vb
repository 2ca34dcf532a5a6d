''' <summary>
''' Starts the window and checks its lists and defaults, then what Clear, Save As and Close do with
''' the received text, a saved file and the open port. The harness's timer answers every dialog
''' these open.
''' </summary>
Public Class WindowTests
    <Fact>
    Public Sub StartOpensTheWindowWithItsListsFilled()
        WithForm(
            Sub(Form)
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
                ' Data starts as the current date and time, in a form Date.Parse reads back.
                Assert.Equal(Date.Today, Date.Parse(Form.Data.Text).Date)
            End Sub)
    End Sub

    <Fact>
    Public Sub ClearEmptiesReceivedAndRestartsTheGrouping()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Form.EXAR21B.Checked = True
                Using Device = OpenDevice()
                    Device.Write({&H41, 0, &H42, 0, &H43, 0}, 0, 6)
                    DataReceived(Form, 6)
                    Form.ClearButton.PerformClick()
                    ' Clear empties the text box only: the three pairs received before it still
                    ' head the line written when 00 06 ends the telegram.
                    Assert.Equal("", Form.Received.Text)
                    Device.Write({&H44, 0, 0, 6}, 0, 4)
                    DataReceived(Form, 4)
                    Assert.Equal("41 42 43 44 " & vbCrLf, Form.Received.Text)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SaveAsWritesReceivedOverAnExistingFile()
        WithForm(
            Sub(Form)
                Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "maxitester-received.txt")
                ' The longer existing text checks that saving replaces the file instead of writing
                ' over its start.
                IO.File.WriteAllText(File, "an older and longer text")
                Form.Received.Text = "41 42 " & vbCrLf
                Answering(Sub() Form.SaveAs.PerformClick(), FileName:=File)
                Assert.Equal("41 42 " & vbCrLf, IO.File.ReadAllText(File))
            End Sub)
    End Sub

    <Fact>
    Public Sub CloseAsksFirstAndClosesThePort()
        WithForm(
            Sub(Form)
                SelectPort(Form)
                Dim Port = HiddenMember(Of IO.Ports.SerialPort)(Form, "COMPort")
                ' Answering No keeps the window shown and the port open; Yes disposes the form.
                Assert.Equal({"Do you want to close the window"}, Answering(Sub() Form.Close(), DialogResult.No))
                Assert.True(Form.Visible And Port.IsOpen)
                Answering(Sub() Form.Close(), DialogResult.Yes)
                Assert.True(Form.IsDisposed)
                ' The port may close after Close returns, so it is polled for up to two seconds.
                Dim Waited = Stopwatch.StartNew()
                Do While Port.IsOpen AndAlso Waited.ElapsedMilliseconds < 2000
                    Threading.Thread.Sleep(10)
                Loop
                Assert.False(Port.IsOpen)
            End Sub)
    End Sub
End Class
