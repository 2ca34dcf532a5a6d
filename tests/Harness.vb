<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the main window as the program's start does, and plays the user at the dialogs and the
''' device at the serial stand-in's device end (stubs/serial-device.sh).
''' </summary>
Friend Module Harness
    Private Const NonPublic As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    Friend Function StartForm() As MaxiTesterExar
        Dim Application As New My.MyApplication
        Application.GetType().GetMethod("OnCreateMainForm", NonPublic).Invoke(Application, Nothing)
        Dim Form As MaxiTesterExar = Application.GetType().GetProperty("MainForm", NonPublic).GetValue(Application)
        Form.Show()
        Return Form
    End Function

    ''' <summary>Runs Test on a newly started window, then closes it, answering Yes to its question.</summary>
    Friend Sub WithForm(Test As Action(Of MaxiTesterExar))
        Dim Form = StartForm()
        Try
            Test(Form)
        Finally
            If Not Form.IsDisposed Then Answering(Sub() Form.Close(), DialogResult.Yes)
        End Try
    End Sub

    Friend Function HiddenMember(Of T)(Target As Object, Name As String) As T
        Return Target.GetType().GetProperty(Name, NonPublic).GetValue(Target)
    End Function

    ''' <summary>
    ''' Mono never raises the port's DataReceived and PinChanged events: the tests call the
    ''' form's handlers as the port would, on another thread, once the device's bytes have arrived.
    ''' </summary>
    Friend Sub DataReceived(Form As MaxiTesterExar, Count As Integer)
        Dim Port = HiddenMember(Of IO.Ports.SerialPort)(Form, "COMPort")
        Dim Waited = Stopwatch.StartNew()
        Do While Port.BytesToRead < Count AndAlso Waited.ElapsedMilliseconds < 2000
            Threading.Thread.Sleep(10)
        Loop
        OnPortThread(Sub() GetType(MaxiTesterExar).GetMethod("ExarReceive", NonPublic).Invoke(Form, {Port, Nothing}))
    End Sub

    Friend Sub PinChanged(Form As MaxiTesterExar, Change As IO.Ports.SerialPinChange)
        Dim Args = Activator.CreateInstance(GetType(IO.Ports.SerialPinChangedEventArgs), NonPublic, Nothing, {Change}, Nothing)
        OnPortThread(Sub() GetType(MaxiTesterExar).GetMethod("LampsAndReceive", NonPublic).Invoke(Form, {Form, Args}))
    End Sub

    ''' <summary>
    ''' Runs Handler on a pool thread, where the port raises its events, while this thread serves
    ''' the form's Invoke calls; a control touched from the pool thread throws.
    ''' </summary>
    Private Sub OnPortThread(Handler As Action)
        Control.CheckForIllegalCrossThreadCalls = True
        Dim Running = Threading.Tasks.Task.Run(Handler)
        Dim Waited = Stopwatch.StartNew()
        Do Until Running.IsCompleted OrElse Waited.ElapsedMilliseconds > 5000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Control.CheckForIllegalCrossThreadCalls = False
        Assert.True(Running.IsCompleted, "The port's event handler did not return")
        Running.Wait()
    End Sub

    ''' <summary>
    ''' Runs Action while a timer answers each message box that it opens with Answer, and fills
    ''' a file dialog with FileName. Returns the message boxes' texts.
    ''' </summary>
    Friend Function Answering(Action As Action, Optional Answer As DialogResult = DialogResult.OK, Optional FileName As String = Nothing) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Seen As New HashSet(Of Form)
        Using Timer As New Timer With {.Interval = 100}
            AddHandler Timer.Tick,
                Sub()
                    For Each Open As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If Seen.Contains(Open) Then Continue For
                        Dim MessageText = Open.GetType().GetField("msgbox_text", NonPublic)
                        If MessageText IsNot Nothing Then
                            Seen.Add(Open)
                            Texts.Add(MessageText.GetValue(Open))
                            Click(Open, Answer.ToString())
                        ElseIf Open.GetType().Name = "DialogForm" Then
                            Seen.Add(Open)
                            AllControls(Open).OfType(Of ComboBox).First(Function(B) B.GetType() = GetType(ComboBox) AndAlso B.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                            Click(Open, "Save")
                        End If
                    Next
                End Sub
            Timer.Start()
            Action()
        End Using
        Return Texts
    End Function

    ''' <summary>Clicks after the timer's tick returns, so that a dialog the click opens is answered too.</summary>
    Private Sub Click(Dialog As Form, Text As String)
        Dim Button = AllControls(Dialog).OfType(Of Button).First(Function(B) B.Text = Text)
        Dialog.BeginInvoke(New MethodInvoker(AddressOf Button.PerformClick))
    End Sub

    Private Function AllControls(Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) AllControls(C).Prepend(C))
    End Function

    ''' <summary>Moves a bar as the user's scroll does.</summary>
    Friend Sub ScrollTo(Bar As TrackBar, Value As Integer)
        Bar.Value = Value
        GetType(TrackBar).GetMethod("OnScroll", NonPublic).Invoke(Bar, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' The device end of the serial stand-in, opened raw. Its RTS and DTR, held here, are the
    ''' port's CTS and DSR while it is open.
    ''' </summary>
    Friend Function OpenDevice() As IO.Ports.SerialPort
        Dim Device As New IO.Ports.SerialPort(Environment.GetEnvironmentVariable("SERIAL_DEVICE")) With {.ReadTimeout = 2000, .RtsEnable = True, .DtrEnable = True}
        Device.Open()
        Device.DiscardInBuffer()
        Return Device
    End Function

    ''' <summary>Reads what the program sent to the device end within a short while.</summary>
    Friend Function ReadDevice(Device As IO.Ports.SerialPort) As String
        Threading.Thread.Sleep(300)
        Dim Bytes(Device.BytesToRead - 1) As Byte
        Device.Read(Bytes, 0, Bytes.Length)
        Return String.Join(" ", Bytes.Select(Function(B) B.ToString("X2")))
    End Function

    ''' <summary>Selects the stand-in's port in UART mode, as a user would.</summary>
    Friend Sub SelectPort(Form As MaxiTesterExar)
        Form.UARTSelected.Checked = True
        Form.COMPortsBox.SelectedItem = "/dev/ttyUSB0"
    End Sub
End Module
