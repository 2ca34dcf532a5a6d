' A Windows Forms test panel that turns form settings into hex telegram text, sends that text as
' bytes after a break on a serial port, and shows what comes back as grouped hex. LoadData builds
' Transmitted.Text from the selected telegram kind, address, attribute and signature. Transmit
' parses that text into bytes, and SendBreak comes before it in every combined button handler. On
' receive, the PinChanged and DataReceived handlers hand work to the UI thread, where FillBuffer
' writes hex into RXArray and AppendTextBuffer flushes one block per telegram; RXPtr, SpaceCount
' and BreakDetected carry state between them. PortSelection must open the port and fetch
' PortHandle before WriteReg or ReadReg can reach the adapter through DeviceIoControl, using
' buffers that MaxiTesterLoad allocates and MaxiTesterClosing frees.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles

Public Class MaxiTesterExar
    ''' <summary>
    ''' Each value equals the digit at the end of its name (0 to 7). LoadData writes the number
    ''' after "00 0", so a value in this range gives one hex digit, for example "00 01" for
    ''' Password1.
    ''' </summary>
    Public Enum GlobalAtt
        Time0
        Password1
        Password2Speed
        Password3Speed
        Free4
        Free5
        Free6
        Free7
    End Enum

    ''' <summary>
    ''' Values 0 to 15 fill the low four bits of the local attribute number, which LoadData adds to
    ''' AttBase shifted left by 4. SetSignature splits them into three ranges: 0-3 use Password1,
    ''' 4-9 use Password2 and 10-15 use Password3.
    ''' </summary>
    Public Enum LocalAtt
        HourCounter0
        ProducedValue1
        ConsumedValue2
        ErrorWord3
        ValueID4
        ProSignature5
        ConsumerID6
        ConsumerSignature7
        Group8
        Hardware1Setup9
        Hardware2Setup10
        Hardware3Setup11
        IOObjectSetup12
        SerialNumber13
        VendorID14
        HardwareVersion15
    End Enum

    ''' <summary>
    ''' Counts the bytes on the current Received line, modulo 32. FillBuffer starts a new line when
    ''' it wraps to 0 and adds extra spacing every fourth byte. AppendTextBuffer and
    ''' ClearReceivedText reset it.
    ''' </summary>
    Private SpaceCount As Byte = 0
    Private AttBaseNumber As Integer
    Private Speed As Integer
    ''' <summary>
    ''' Maps a nibble 0-15 to its hex digit. Every hex string built in this class indexes it with a
    ''' value already masked to four bits.
    ''' </summary>
    Private LUT As String = "0123456789ABCDEF"
    Private RXByte, RXByte2 As Byte
    ''' <summary>
    ''' FillBuffer stops taking bytes once RXPtr reaches 2048. The room past that index holds the
    ''' text of the last byte and its separators.
    ''' </summary>
    Private RXArray(2052) As Char
    ''' <summary>
    ''' RXPtr is the next free slot in RXArray. OldRXPtr is where the text of the most recent byte
    ''' starts, so LampsAndReceive can drop that byte again.
    ''' </summary>
    Private RXPtr As Integer = 0
    Private OldRXPtr As Integer = 0
    ''' <summary>
    ''' Set by FillBuffer when it sees the pair 00 06, or by LampsAndReceive on a break pin event.
    ''' While it is set, FillBuffer reads nothing more. AppendTextBuffer clears it after flushing.
    ''' </summary>
    Private BreakDetected As Boolean = False
    ''' <summary>
    ''' Set by PortSelection in the non-UART modes through GetPortHandle. WriteReg and ReadReg use
    ''' it for every DeviceIoControl call.
    ''' </summary>
    Private PortHandle As SafeFileHandle
    ''' <summary>
    ''' Record which enum's names currently fill the Attribute list, so the select handlers rebuild
    ''' it only when switching between global and local.
    ''' </summary>
    Private GlobalAttr, LocalAttr As Boolean
    ''' <summary>
    ''' Passed as milliseconds to Thread.Sleep and as register data. BaudRateSelection sets it to
    ''' 11000 \ baud, which is the time of about 11 bit times: 1200 baud gives 9 and 9600 gives 1.
    ''' </summary>
    Private Waittime As Byte = 6     ' Break length in bit times
    ''' <summary>
    ''' Layout: register low byte, register high byte, data low byte, data high byte. ReadReg copies
    ''' only the first two returned bytes into ExarReadBuffer.
    ''' </summary>
    Private ExarWriteBuffer(3) As Byte
    Private ExarReadBuffer() As Byte = {0, 0, 0, 0}
    ''' <summary>
    ''' Unmanaged 4-byte buffers that DeviceIoControl reads and writes. They are allocated in
    ''' MaxiTesterLoad and freed in MaxiTesterClosing.
    ''' </summary>
    Private inPtr As IntPtr
    Private outPtr As IntPtr
    Private RedValue, GreenValue, BlueValue, WhiteValue As Byte
    Private Password As String
    Private Space As String = " "
    ''' <summary>
    ''' PasswordGen flips this for each set bit and never clears it, so SetSignature sets it to
    ''' False before calling PasswordGen.
    ''' </summary>
    Dim Parity As Boolean
    Private TXFIFOBytes As Byte

    ''' <summary>
    ''' Device type field for CTL_CODE; 34 is 0x22.
    ''' </summary>
    Private Const FILE_DEVICE_UNKNOWN As Integer = 34
    Private Const ExarPortIndex As Integer = 2053
    Private Const METHOD_BUFFERED As Integer = 0
    Private Const FILE_ANY_ACCESS As Integer = 0

    ''' <summary>
    ''' The Win32 call returns nonzero on success. WriteReg and ReadReg assign the result to a
    ''' Boolean, so 0 becomes False.
    ''' </summary>
    Public Declare Function DeviceIoControl Lib "kernel32.dll" (
                       ByVal hDevice As SafeFileHandle,
                       ByVal IoControlCode As Integer,
                       ByVal InBuffer As IntPtr,
                       ByVal InBufferSize As Integer,
                       ByVal OutBuffer As IntPtr,
                       ByVal OutBufferSize As Integer,
                       ByRef BytesReturned As Integer,
                       ByVal Overlapped As IntPtr) As Integer

    ''' <summary>
    ''' Worked value: CTL_CODE(34, 2069, 0, 0) = (34 &lt;&lt; 16) Or (2069 &lt;&lt; 2) = 0x220000 Or
    ''' 0x2054 = 0x222054. The write code with 2070 gives 0x222058.
    ''' </summary>
    Private ExarReadCode As Long = CTL_CODE(FILE_DEVICE_UNKNOWN, 2069, METHOD_BUFFERED, FILE_ANY_ACCESS)
    Private ExarWriteCode As Long = CTL_CODE(FILE_DEVICE_UNKNOWN, 2070, METHOD_BUFFERED, FILE_ANY_ACCESS)
    Private ReturnedBytes As Integer

    ''' <summary>
    ''' Packs the fields the way the Windows CTL_CODE macro does: device type from bit 16, access at
    ''' bits 14-15, function at bits 2-13 and method at bits 0-1.
    ''' </summary>
    Private Function CTL_CODE(ByVal lngDevFileSys As Long, ByVal lngFunction As Long, ByVal lngMethod As Long, ByVal lngAccess As Long) As Long
        Return (lngDevFileSys << 16) Or (lngAccess << 14) Or (lngFunction << 2) Or lngMethod
    End Function

    ' Allocate a SerialPort with events
    Private WithEvents COMPort As New IO.Ports.SerialPort

    ''' <summary>
    ''' Converts pending bytes to hex text in RXArray. In the Exar modes every character arrives as
    ''' a data byte plus a second byte. The pair 00 06 is taken as a break and ends the loop. Any
    ''' other nonzero second byte discards the input and restarts the buffer. This runs on the UI
    ''' thread only (LampsAndReceive and AppendTextBuffer).
    ''' </summary>
    Private Sub FillBuffer()
        ' Bytes still pending when the loop stops stay in the port. ExarReceive keeps calling
        ' AppendTextBuffer until the port is empty.
        Do While COMPort.BytesToRead > 0 And RXPtr < 2048 And BreakDetected = False      ' Keep taking characters until none are left in the serial port
            RXByte = COMPort.ReadByte                         ' Get the next character from the buffer
            ' In the non-UART modes the second byte of each pair is read at once, and ReadByte
            ' waits for it if it has not arrived yet.
            If UARTSelected.Checked = False Then
                RXByte2 = COMPort.ReadByte()
                If RXByte = 0 And RXByte2 = 6 Then
                    BreakDetected = True
                ElseIf RXByte2 <> 0 Then
                    ' After the reset, the current data byte is still written below as the first
                    ' entry of the restarted buffer.
                    COMPort.DiscardInBuffer()
                    MsgBox("Synchronization lost. Input buffer discarded")
                    RXPtr = 0
                End If
            End If

            If BreakDetected = False Then
                ' Saved before writing so that LampsAndReceive can move RXPtr back over this
                ' byte's text.
                OldRXPtr = RXPtr
                ' Example: byte 0x3C writes '3', 'C' and a space.
                RXArray(RXPtr) = LUT(RXByte >> 4)
                RXPtr += 1
                RXArray(RXPtr) = LUT(RXByte And &HF)
                RXPtr += 1
                RXArray(RXPtr) = " "c
                RXPtr += 1
                ' The count wraps at 32. On every 32nd byte a CrLf follows, and on every other
                ' fourth byte two extra spaces follow, which shows groups of four bytes, 32 to a
                ' line.
                SpaceCount = (SpaceCount + 1) And 31
                If SpaceCount = 0 Then
                    RXArray(RXPtr) = ControlChars.Cr
                    RXPtr += 1
                    RXArray(RXPtr) = ControlChars.Lf
                    RXPtr += 1
                ElseIf (SpaceCount And 3) = 0 Then
                    RXArray(RXPtr) = " "c
                    RXPtr += 1
                    RXArray(RXPtr) = " "c
                    RXPtr += 1
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' SerialPort raises PinChanged on a worker thread, so the handler calls itself again through
    ''' Invoke and does its work only on the UI thread.
    ''' </summary>
    Private Sub LampsAndReceive(ByVal sender As Object, ByVal e As IO.Ports.SerialPinChangedEventArgs) Handles COMPort.PinChanged
        If InvokeRequired Then          ' The lamps and the receive buffer belong to the UI thread
            Invoke(New IO.Ports.SerialPinChangedEventHandler(AddressOf LampsAndReceive), sender, e)
            Return
        End If
        UpdateLamps()
        ' Only in UART mode does a break pin event end a telegram. In the other modes the 00 06
        ' pair seen by FillBuffer does that.
        If UARTSelected.Checked Then
            If e.EventType = IO.Ports.SerialPinChange.Break Then
                FillBuffer()
                If RXByte = 0 Then
                    RXPtr = OldRXPtr            ' Remove Break from bufferas it overwrites last byte. It will be replaced by CrLf by AppendTextBuffer
                End If
                ' Forces AppendTextBuffer to flush even when FillBuffer found no bytes after the
                ' break.
                BreakDetected = True
                ' This already runs on the UI thread, which owns Received, so Invoke runs
                ' AppendTextBuffer at once.
                Invoke(New MethodInvoker(AddressOf AppendTextBuffer))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the DSR and CTS input lines and colours the lamps. Callers run it on the UI thread
    ''' because it touches controls.
    ''' </summary>
    Private Sub UpdateLamps()
        If COMPort.DsrHolding Then          ' Reset pin is low (active)
            DSRLamp.BackColor = Color.LightGreen
        Else
            DSRLamp.BackColor = Color.Gray
        End If
        If COMPort.CtsHolding Then
            CTSLamp.BackColor = Color.LightGreen
        Else
            CTSLamp.BackColor = Color.Gray
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Each Invoke runs AppendTextBuffer on the UI thread and waits for
    ''' it. The loop repeats because FillBuffer can stop at a break or a full buffer with bytes
    ''' still waiting.
    ''' </summary>
    Private Sub ExarReceive(ByVal sender As Object, ByVal e As IO.Ports.SerialDataReceivedEventArgs) Handles COMPort.DataReceived
        Do
            Invoke(New MethodInvoker(AddressOf AppendTextBuffer))
        Loop Until COMPort.BytesToRead = 0
    End Sub

    ''' <summary>
    ''' Text reaches Received only after a break, or when a long telegram fills RXArray, so each
    ''' telegram appears as one block ending in CrLf. SpaceCount is reset so the grouping restarts
    ''' with the next telegram.
    ''' </summary>
    Private Sub AppendTextBuffer()
        ' When neither a break nor a full buffer has been reached, the hex text stays in RXArray
        ' and later calls add to it.
        FillBuffer()
        If BreakDetected Or RXPtr >= 2048 Then
            RXArray(RXPtr) = ControlChars.Cr     ' remove break
            RXPtr += 1
            RXArray(RXPtr) = ControlChars.Lf
            RXPtr += 1
            ' After a flush, RXPtr returns to 0 and the next byte starts the next block at RXArray
            ' index 0.
            SpaceCount = 0
            Received.AppendText(New String(RXArray, 0, RXPtr))
            RXPtr = 0
            BreakDetected = False
        End If
    End Sub

    ''' <summary>
    ''' Parses Transmitted.Text into bytes. Pairs of hex digits become one byte, and spaces, CR and
    ''' LF are skipped. Text inside double quotes is sent as raw character codes, and a doubled
    ''' quote inside quotes sends one quote character. Example: 41 "Hi" 0D sends 41 48 69 0D. In the
    ''' non-UART modes every byte is followed by a 0 byte, matching the pairs FillBuffer expects. A
    ''' final unpaired hex digit is not sent.
    ''' </summary>
    Private Sub Transmit()
        Dim Ptr As Integer
        Dim Convert As Byte
        Dim Count As Integer
        Dim EndOfData(2047) As Byte  ' Should be enough for everyone
        Dim Literal As Boolean = False
        Dim TextStr As String
        Dim Quoted As Boolean = False
        Dim LastNybble As Byte = 0
        Dim HighNybbleHeld As Boolean
        Dim OldLiteral As Boolean

        Count = 0
        Literal = False
        Quoted = False
        HighNybbleHeld = False
        If COMPort.IsOpen Then
            TextStr = Transmitted.Text
            For Ptr = 0 To TextStr.Length - 1
                Convert = Asc(TextStr(Ptr))                         ' Get ASCII byte from keyboard

                ' Trace of the quote state: the first quote gives Quoted=True. The next ordinary
                ' character makes Literal=True. A closing quote gives Literal=True and
                ' Quoted=True, and the ordinary character after it turns Literal off again. A
                ' second quote right after a quote gives Quoted=False with Literal=True, so that
                ' quote character itself is sent.
                If Convert = 34 Then
                    OldLiteral = Literal
                    Literal = Literal Or Quoted
                    Quoted = Not (OldLiteral And Quoted)
                Else
                    Literal = Literal Xor Quoted
                    Quoted = False
                End If

                ' A quote character is never sent while Quoted is set. It stays pending until the
                ' next character decides whether it closed the literal or was doubled.
                If Not Quoted Then
                    If Literal Then
                        EndOfData(Count) = Convert
                        Count += 1
                        If UARTSelected.Checked = False Then
                            EndOfData(Count) = 0
                            Count += 1
                        End If
                    Else
                        If Not (Convert = 32 Or Convert = 10 Or Convert = 13) Then      ' else convert
                            ' Subtraction happens before And. '0'-'9' give 0-9. 'A' gives 17,
                            ' which the next step lowers to 10, and 'F' gives 15. Lower case works
                            ' too: 'a' is 97-48=49, and 49 And 31 = 17, which becomes 10.
                            Convert = Convert - 48 And &H1F               ' Change Ascii to Hexadecimal
                            If Convert > 16 Then
                                Convert = Convert - 7
                            End If
                            ' The first digit of a pair is held shifted into the high nibble. The
                            ' second is added to it, so "3C" gives 0x30 + 0x0C = 0x3C.
                            If HighNybbleHeld Then
                                EndOfData(Count) = LastNybble + Convert
                                HighNybbleHeld = False
                                Count += 1
                                If UARTSelected.Checked = False Then
                                    EndOfData(Count) = 0
                                    Count += 1
                                End If
                            Else
                                LastNybble = Convert << 4
                                HighNybbleHeld = True
                            End If
                        End If
                    End If
                End If
            Next

            ' WriteTimeout is set to 2000 ms in PortSelection. With RTS handshake and CTS not
            ' held, Write throws after that time and the message is shown instead of the exception
            ' rising further.
            Try
                COMPort.Write(EndOfData, 0, Count)              ' Send data to terminal
            Catch ex As Exception
                MsgBox(ex.Message & "  Check CTS signal or set Flow Control to None.")
            End Try

            ' Busy-waits on the UI thread. With RTS handshake it also waits, in every mode, until
            ' CTS is held.
            Do
            Loop While (UARTSelected.Checked = False AndAlso ReadReg(&HC81) > 0) Or (COMPort.Handshake = IO.Ports.Handshake.RequestToSend And Not COMPort.CtsHolding)       ' Wait until transmit FIFO is empty

        Else
            MsgBox("COM port is closed. Please select a COM port")      ' If no COM port is selected then pop up a window
        End If
    End Sub

    ''' <summary>
    ''' Closes any open port, then reopens the chosen one at 9600 baud with RTS handshake. The 200
    ''' ms pause after Close comes before the same port object is reopened.
    ''' </summary>
    Private Sub PortSelection(ByVal sender As Object, ByVal e As EventArgs) Handles COMPortsBox.SelectedIndexChanged
        RTSLamp.BackColor = Color.Gray
        DTRLamp.BackColor = Color.Gray
        If COMPort.IsOpen Then
            COMPort.RtsEnable = False
            COMPort.DtrEnable = False
            COMPort.Close()
            Application.DoEvents()
            Threading.Thread.Sleep(200)
        End If
        ' Settings are assigned while the port is closed, after the Close above or before the
        ' first Open.
        COMPort.PortName = COMPortsBox.Text
        COMPort.BaudRate = 9600
        COMPort.Handshake = IO.Ports.Handshake.RequestToSend
        COMPort.WriteTimeout = 2000
        Try
            COMPort.Open()                                          ' If COM port fails to open, alert the user
            If UARTSelected.Checked = False Then
                ' BaseStream exists only after Open, so the handle must be fetched here, before
                ' the register writes below. The register addresses and values are used as
                ' written.
                PortHandle = GetPortHandle(COMPort)
                If EXAR21B.Checked Then
                    WriteReg(&HC00, 0)
                    WriteReg(&HD02, 1)
                    WriteReg(&HC00, 3)
                End If
                If EXAR21V.Checked Then
                    WriteReg(3, 1)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' The boxes are refreshed even when Open failed, so they show the settings the port object
        ' holds.
        BaudRateBox.Text = COMPort.BaudRate.ToString            ' Initialize settings on the form
        BitsBox.Text = COMPort.DataBits.ToString
        ParityBox.Text = COMPort.Parity.ToString
        FlowControlBox.Text = COMPort.Handshake.ToString

        If COMPort.IsOpen = True Then
            If COMPort.Handshake <> IO.Ports.Handshake.RequestToSend Then     ' Trick to set RTS high at start of operation
                COMPort.RtsEnable = True
            End If
            UpdateLamps()
            RTSLamp.BackColor = Color.LightGreen
            COMPort.DtrEnable = True                            ' Select terminal is not ready
            DTRLamp.BackColor = Color.LightGreen
            ' Drops any bytes received before the port is used.
            COMPort.DiscardInBuffer()       ' Reset for next Exar attempt, USB-UART can be slow starting
        End If
    End Sub

    ''' <summary>
    ''' Fills the combo boxes and sets the default form state. It also allocates the unmanaged
    ''' buffers that WriteReg and ReadReg need. Worked start value: PasswordGen("0") inverts 20 bits
    ''' to 0xFFFFF, formatted as "F FF FF", which becomes the initial Signature.
    ''' </summary>
    Private Sub MaxiTesterLoad(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim COMPortName As String

        For Each COMPortName In My.Computer.Ports.SerialPortNames       ' Add all COM Ports to drop down selection box
            COMPortsBox.Items.Add(COMPortName)
        Next
        COMPortsBox.Sorted = True

        BaudRateBox.Text = "9600"                            ' Some initial settings for Baud rate, data bits, flow control etc.
        BaudRateBox.Items.Add("1200")
        BaudRateBox.Items.Add("2400")
        BaudRateBox.Items.Add("4800")
        BaudRateBox.Items.Add("9600")
        BaudRateBox.Items.Add("19200")
        BaudRateBox.Items.Add("38400")
        BaudRateBox.Items.Add("76800")
        BaudRateBox.Items.Add("125000")
        BaudRateBox.Items.Add("250000")
        BaudRateBox.Items.Add("500000")
        BaudRateBox.Items.Add("1000000")
        BaudRateBox.Items.Add("2000000")
        BaudRateBox.Items.Add("4000000")

        BitsBox.Items.Add("8")
        ParityBox.Items.Add("None")
        FlowControlBox.Items.Add("None")
        FlowControlBox.Items.Add("RequestToSend")

        Password1.Text = "0"
        Password2.Text = "0"
        Password3.Text = "0"

        ' The text is set before the items exist. CalculateSignature compares only the text, so
        ' "LAMPCTRL" selects code 0x1D80 from the start.
        DataType.Text = "LAMPCTRL"
        DataType.Items.Add("UFIX")
        DataType.Items.Add("SFIX")
        DataType.Items.Add("UFIXBCD")
        DataType.Items.Add("SFIXBCD")
        DataType.Items.Add("UBCD")
        DataType.Items.Add("SBCD")
        DataType.Items.Add("FLOAT")
        DataType.Items.Add("STRING8")
        DataType.Items.Add("STRING16")
        DataType.Items.Add("TIME")
        DataType.Items.Add("PATTERN")
        DataType.Items.Add("LAMPCTRL")
        DataType.Items.Add("PRAW")
        DataType.Items.Add("NRAW")
        DataType.Items.Add("UNDEF")

        PNSID.Items.Add("Q1")
        PNSID.Items.Add("Q2")
        PNSID.Items.Add("Q3")
        PNSID.Items.Add("Q4")
        PNSID.Items.Add("Q5")
        PNSID.Items.Add("Q6")
        PNSID.Items.Add("Q7")
        PNSID.Items.Add("Q8")
        PNSID.Items.Add("Q9")
        PNSID.Items.Add("Q10")
        PNSID.Items.Add("Q20")
        PNSID.Items.Add("Q30")
        PNSID.Items.Add("Q40")
        PNSID.Items.Add("Q50")
        PNSID.Items.Add("Q60")
        PNSID.Items.Add("Q70")
        PNSID.Items.Add("Q80")
        PNSID.Items.Add("Q90")
        PNSID.Items.Add("O0")
        PNSID.Items.Add("O1")
        PNSID.Items.Add("O2")
        PNSID.Items.Add("O3")
        PNSID.Items.Add("O4")
        PNSID.Items.Add("O5")
        PNSID.Items.Add("O6")
        PNSID.Items.Add("O7")
        PNSID.Items.Add("O8")
        PNSID.Items.Add("O9")
        PNSID.Items.Add("O255")
        PNSID.Text = "O255"

        ' AttBase text is read with Val in LoadData and shifted left by 4 to form the local
        ' attribute number.
        AttBase.Items.Add("63")
        AttBase.Items.Add("0")
        AttBase.Items.Add("1")
        AttBase.Items.Add("2")
        AttBase.Items.Add("3")
        AttBase.Items.Add("4")
        AttBase.Items.Add("5")
        AttBase.Items.Add("6")
        AttBase.Items.Add("7")
        AttBase.Items.Add("8")
        AttBase.Items.Add("9")
        AttBase.Text = "63"

        RTSLamp.BackColor = Color.Gray          ' Start by turning off all the lamps
        DTRLamp.BackColor = Color.Gray
        CTSLamp.BackColor = Color.Gray
        DSRLamp.BackColor = Color.Gray


        ' The values step by 16. Each minimum is 15 below the maximum at the same list index, and
        ' MinimumVal_Changed and MaximumVal_Changed clamp Intensity to whichever is chosen.
        MinimumVal.Items.Add("0")   ' Add values for color selection bars.
        MinimumVal.Items.Add("15")
        MinimumVal.Items.Add("31")
        MinimumVal.Items.Add("47")
        MinimumVal.Items.Add("63")
        MinimumVal.Items.Add("79")
        MinimumVal.Items.Add("95")
        MinimumVal.Items.Add("111")
        MinimumVal.Items.Add("127")
        MinimumVal.Items.Add("143")
        MinimumVal.Items.Add("159")
        MinimumVal.Items.Add("175")
        MinimumVal.Items.Add("191")
        MinimumVal.Items.Add("207")
        MinimumVal.Items.Add("223")
        MinimumVal.Items.Add("239")
        MaximumVal.Items.Add("15")
        MaximumVal.Items.Add("31")
        MaximumVal.Items.Add("47")
        MaximumVal.Items.Add("63")
        MaximumVal.Items.Add("79")
        MaximumVal.Items.Add("95")
        MaximumVal.Items.Add("111")
        MaximumVal.Items.Add("127")
        MaximumVal.Items.Add("143")
        MaximumVal.Items.Add("159")
        MaximumVal.Items.Add("175")
        MaximumVal.Items.Add("191")
        MaximumVal.Items.Add("207")
        MaximumVal.Items.Add("223")
        MaximumVal.Items.Add("239")
        MaximumVal.Items.Add("255")

        Received.AppendText(ControlChars.CrLf & "           Select a UART mode and then select a COM Port and flow control" & ControlChars.CrLf)

        ' These buffers live until MaxiTesterClosing frees them, so any register call must come
        ' between load and close.
        inPtr = Marshal.AllocHGlobal(4)                 ' Allocate buffers for USB-UART readback
        outPtr = Marshal.AllocHGlobal(4)
        AutoSignature.Checked = True
        PasswordGen(Password1.Text)
        Signature.Text = Password

    End Sub

    ''' <summary>
    ''' Runs on a separate thread started by MaxiTesterClosing, so the UI thread does not wait for
    ''' Close to return.
    ''' </summary>
    Private Sub ClosePort()
        If COMPort.IsOpen Then
            COMPort.Close()
        End If
    End Sub

    Private Sub MaxiTesterClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If MessageBox.Show("Do you want to close the window", "", MessageBoxButtons.YesNo) = DialogResult.No Then
            e.Cancel = True
        Else
            ' Freed only after the user confirms. A cancelled close keeps the buffers for later
            ' register calls.
            Marshal.FreeHGlobal(inPtr)
            Marshal.FreeHGlobal(outPtr)
            Dim newThread As New Threading.Thread(AddressOf ClosePort)
            newThread.Start()
        End If
    End Sub

    ''' <summary>
    ''' SpaceCount is reset so the next received byte starts a fresh line grouping. Text already
    ''' waiting in RXArray is kept.
    ''' </summary>
    Private Sub ClearReceivedText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        Received.Text = ""
        SpaceCount = 0
    End Sub

    ''' <summary>
    ''' Sends a break of Waittime milliseconds in the way the selected mode requires. With no open
    ''' port it only shows a message.
    ''' </summary>
    Private Sub SendBreak()
        If COMPort.IsOpen Then
            If UARTSelected.Checked Then
                ' In UART mode the break is produced by holding the TX line in break state for
                ' Waittime ms.
                COMPort.BreakState = True                       ' Generate BREAK of intended length
                Application.DoEvents()                          ' Let all events run
                Threading.Thread.Sleep(Waittime)                ' Wait for end of break
                COMPort.BreakState = False                      ' Release break
            End If

            ' With RTS handshake, blocks the UI thread until CTS is held, with no timeout.
            If EXAR21B.Checked Then
                ' Yields the rest of the time slice on each pass until CTS is held.
                Do While COMPort.CtsHolding = False And COMPort.Handshake = IO.Ports.Handshake.RequestToSend
                    Threading.Thread.Sleep(0)
                Loop
                ' Waittime is passed as the register data.
                WriteReg(&HC0A, Waittime)                 ' Send break
                Threading.Thread.Sleep(Waittime)            ' Wait during break
            End If

            If EXAR21V.Checked Then
                Do While COMPort.CtsHolding = False And COMPort.Handshake = IO.Ports.Handshake.RequestToSend
                    Threading.Thread.Sleep(0)
                Loop
                ' The register is written with Waittime, and after the sleep it is written again
                ' with 0.
                WriteReg(&H14, Waittime)                 ' Send break
                Threading.Thread.Sleep(Waittime)            ' Wait during break
                WriteReg(&H14, 0)                     ' Release break
            End If
        Else
            MsgBox("No COM Port Selected")                          ' Alert user that there is no COM port Selected
        End If
    End Sub

    ''' <summary>
    ''' Builds Transmitted.Text for the selected telegram kind. Each block below overwrites the
    ''' text, so when several selections are checked, the last block that applies wins.
    ''' Signature.Text begins with a single digit, and GenBits goes in front of it, so "9" &amp; "0
    ''' 0C 80" gives "90 0C 80".
    ''' </summary>
    Private Sub LoadData()
        Dim Conva, Convb, Convc, Convd, Conve, Convf As Char
        Dim GenValue As Integer = 0
        Dim GenBits As Char
        Dim Temp As UInteger
        Dim TempInt As Integer
        Dim TimeStamp As Date
        Dim TimeValue As UInt16
        Dim Display As UInt16

        ' Load additional bits sent as binary input from front panel
        If Bit0.Checked Then GenValue += 8
        If Bit1.Checked Then GenValue += 4
        If Bit2.Checked Then GenValue += 2
        If Bit3.Checked Then GenValue += 1
        ' Bit0 weighs 8 and Bit3 weighs 1, so Bit0 and Bit3 checked give 9, and LUT makes that
        ' "9".
        GenBits = LUT(GenValue)

        If GlobalAttSelect.Checked Then
            ' Enum.Parse also accepts a number as text. A value outside 0-7 reaches Case Else
            ' below, and text that is neither a name nor a number throws.
            Temp = [Enum].Parse(GetType(GlobalAtt), Attribute.Text)    ' A bit ugly, sorry
            Select Case Temp
                Case GlobalAtt.Time0
                    TimeStamp = Date.Parse(Data.Text)
                    ' Puts the day in bits 11-15, the hour in bits 6-10 and the minute in bits
                    ' 0-5. Example: day 15 at 10:30 gives 0x7800 + 0x280 + 0x1E = 0x7A9E. Day 31
                    ' at 23:59 is 65019, which still fits in 16 bits.
                    TimeValue = (TimeStamp.Day << 11) + (TimeStamp.Hour << 6) + TimeStamp.Minute           ' Prepare 16 bit time value
                    ' Each nibble plus 0x30 gives '0'-'9'. Results above 57 get 7 more, which
                    ' moves 10-15 to 'A'-'F'.
                    Display = (TimeValue >> 12) + &H30                                    ' Convert to ascii codes 0-9 and maybe A-F
                    If Display > 57 Then
                        Display += 7
                    End If
                    Conva = Chr(Display)
                    Display = ((TimeValue >> 8) And &HF) + &H30
                    If Display > 57 Then
                        Display += 7
                    End If
                    Convb = Chr(Display)
                    Display = ((TimeValue >> 4) And &HF) + &H30
                    If Display > 57 Then
                        Display += 7
                    End If
                    Convc = Chr(Display)
                    Display = (TimeValue And &HF) + &H30
                    If Display > 57 Then
                        Display += 7
                    End If
                    Convd = Chr(Display)

                    ' Seconds 0-59 shifted by 2 give 0-236, so two hex digits. Example: 45 s gives
                    ' 180 = 0xB4, shown as "B4".
                    TimeValue = TimeStamp.Second << 2            ' Prepare 16 bit seconds value
                    Display = (TimeValue >> 4) + &H30
                    If Display > 57 Then
                        Display += 7
                    End If
                    Conve = Chr(Display)
                    Display = (TimeValue And &HF) + &H30
                    If Display > 57 Then
                        Display += 7
                    End If
                    Convf = Chr(Display)
                    ' Example result for day 15, 10:30:45 with no bits set: "00 00 7A 9E B4 00 00
                    ' 0C 80". Date.Parse reads the text that SetSignature wrote with
                    ' Date.Now.ToString, in the same culture.
                    Transmitted.Text = "00 00 " & Conva & Convb & " " & Convc & Convd & " " & Conve & Convf & " 00 " & GenBits & "0 0C 80"
                Case GlobalAtt.Password1
                    PasswordGen(Password1.Text)
                    ' Temp is joined as a decimal number, so Password1 gives "00 01" before the
                    ' data bytes.
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & Password
                Case GlobalAtt.Password2Speed
                    PasswordGen(Password2.Text)
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & Password
                Case GlobalAtt.Password3Speed
                    PasswordGen(Password3.Text)
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & Password
                Case GlobalAtt.Free4
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & "0 0D ED"
                Case GlobalAtt.Free5
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & "0 0D A2"
                Case GlobalAtt.Free6
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & "0 0D 83"
                Case GlobalAtt.Free7
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & "0 0D CC"
                Case Else                                        ' !! When not a global attribute
                    Transmitted.Text = "00 0" & Temp & " " & Data.Text & " " & GenBits & "F FF FF"
            End Select
        End If


        If BroadcastBoolean.Checked Then
            TempInt = PNSConvert()
            If Local.Checked Then
                TempInt = TempInt Or &H8000
            End If

            ' Example: PNSID O255 gives 0x7DFF, and with Local checked bit 15 makes it 0xFDFF, so
            ' the text starts "FD FF".
            Transmitted.Text = LUT((TempInt >> 12) And &HF) & LUT((TempInt >> 8) And &HF) & " " & LUT(TempInt >> 4 And &HF) & LUT(TempInt And &HF) & " " & GenBits & Signature.Text
        End If

        ' Broadcast20 and Broadcast36 differ only in the length of Data.Text, which IntensitySend
        ' or the user supplies.
        If Broadcast20.Checked Or Broadcast36.Checked Then
            TempInt = PNSConvert()
            If Local.Checked Then
                TempInt = TempInt Or &H8000
            End If
            Transmitted.Text = LUT((TempInt >> 12) And &HF) & LUT((TempInt >> 8) And &HF) & " " & LUT(TempInt >> 4 And &HF) & LUT(TempInt And &HF) & " " & Data.Text & " " & GenBits & Signature.Text
        End If

        ' A poll carries only the two address bytes and a trailing space.
        If PollSelect.Checked Then
            TempInt = PNSConvert()
            If Local.Checked Then
                TempInt = TempInt Or &H8000
            End If
            Transmitted.Text = LUT((TempInt >> 12) And &HF) & LUT((TempInt >> 8) And &HF) & " " & LUT(TempInt >> 4 And &HF) & LUT(TempInt And &HF) & " "
        End If

        If LocalAttPollSelect.Checked Then
            Temp = [Enum].Parse(GetType(LocalAtt), Attribute.Text)    ' Calculate local attribute
            ' + is applied before Or. Example: AttBase 63 and HourCounter0 give 0x3F0 Or 0xFC00 =
            ' 0xFFF0, and shifting left 15 gives 0x7FF80000. Adding PNSConvert for O255 (0x7DFF)
            ' gives 0x7FF87DFF.
            TempInt = ((Val(AttBase.Text) << 4) + Temp Or &HFC00) << 15
            TempInt += PNSConvert()
            ' Seven nibbles follow the leading "F". The example 0x7FF87DFF becomes "FF F8 7D FF ".
            ' Bit 27 and above are not printed.
            Transmitted.Text = "F" & LUT((TempInt >> 24) And &HF) & " " & LUT(TempInt >> 20 And &HF) & LUT(TempInt >> 16 And &HF) & " " & LUT(TempInt >> 12 And &HF) & LUT(TempInt >> 8 And &HF) & " " & LUT(TempInt >> 4 And &HF) & LUT(TempInt And &HF) & " "
        End If

        If LocalAttWriteSelect.Checked Then
            Temp = [Enum].Parse(GetType(LocalAtt), Attribute.Text)    ' Calculate local attribute
            TempInt = ((Val(AttBase.Text) << 4) + Temp Or &HFC00) << 15
            TempInt += PNSConvert()
            ' Same as the local poll, except the first nibble is 7 instead of F, matching Code
            ' text "0111 111" against "1111 111". Data and signature follow.
            Transmitted.Text = "7" & LUT((TempInt >> 24) And &HF) & " " & LUT(TempInt >> 20 And &HF) & LUT(TempInt >> 16 And &HF) & " " & LUT(TempInt >> 12 And &HF) & LUT(TempInt >> 8 And &HF) & " " & LUT(TempInt >> 4 And &HF) & LUT(TempInt And &HF) & " " & Data.Text & " " & GenBits & Signature.Text
        End If

    End Sub

    Private Sub Break(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BreakButton.Click
        SendBreak()
    End Sub

    Private Sub BreakLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BreakLoadButton.Click
        SendBreak()
        LoadData()
    End Sub

    Private Sub Send(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendButton.Click
        Transmit()

    End Sub

    Private Sub BreakSend(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BreakSendButton.Click
        SendBreak()
        Transmit()
    End Sub


    ''' <summary>
    ''' LoadData must run after SendBreak and before Transmit, so that Transmit sends the freshly
    ''' built text.
    ''' </summary>
    Private Sub BreakLoadSend(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BreakLoadSendButton.Click
        SendBreak()
        LoadData()
        Transmit()
    End Sub

    ''' <summary>
    ''' Speed is also read by SetSignature for Password2Speed. Changing the rate applies at once,
    ''' even to an open port.
    ''' </summary>
    Private Sub BaudRateSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaudRateBox.SelectedIndexChanged
        Speed = BaudRateBox.Text
        COMPort.BaudRate = Speed
        ' Example: 11000 \ 1200 = 9 ms, and 11000 \ 9600 = 1. Rates above 11000 give 0, which is
        ' raised to 1 ms because Waittime is passed to Thread.Sleep.
        Waittime = 11000 \ COMPort.BaudRate
        If Waittime = 0 Then
            Waittime = 1
        End If
    End Sub

    Private Sub DataBitsSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles BitsBox.SelectedIndexChanged
        COMPort.DataBits = BitsBox.Text
    End Sub

    Private Sub ParitySelection(ByVal sender As Object, ByVal e As EventArgs) Handles ParityBox.SelectedIndexChanged
        ' The box text must match an IO.Ports.Parity name, or Enum.Parse throws.
        COMPort.Parity = [Enum].Parse(GetType(IO.Ports.Parity), ParityBox.Text)
    End Sub

    Private Sub FlowControlSelection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlowControlBox.SelectedIndexChanged
        COMPort.Handshake = [Enum].Parse(GetType(IO.Ports.Handshake), FlowControlBox.Text)
    End Sub

    Private Sub SaveText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAs.Click

        Dim FolderWindow As New SaveFileDialog()

        FolderWindow.Filter = "Text Files (*.txt)|*.txt"
        FolderWindow.Title = "Save Received As"

        ' WriteAllText with append False replaces any existing file.
        If FolderWindow.ShowDialog() = DialogResult.OK And FolderWindow.FileName.Length > 0 Then    ' Check that the user selected a file and pressed OK
            My.Computer.FileSystem.WriteAllText(FolderWindow.FileName, Received.Text, False)    ' Faster for small text
        End If

    End Sub

    Private Sub GlobalAttNoChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Attribute.TextChanged
        SetSignature()
    End Sub

    ''' <summary>
    ''' Fills Data and Signature to suit the chosen attribute. Every password case goes through
    ''' PasswordGen, which sets Password and flips Parity.
    ''' </summary>
    Private Sub SetSignature()
        Dim Temp As Object
        Parity = False
        If GlobalAttSelect.Checked Then
            Temp = [Enum].Parse(GetType(GlobalAtt), Attribute.Text)    ' A bit ugly, sorry
            If Temp = GlobalAtt.Time0 Then
                Data.Text = Date.Now.ToString
                Signature.Text = "0 0C 80"
            ElseIf Temp = GlobalAtt.Password1 Then
                ' Worked case: Password1 "0" inverts to 0xFFFFF, which has 20 set bits, so Parity
                ' ends False and Data becomes "FF FF FF FF".
                PasswordGen(Password1.Text)
                If Parity Then
                    Data.Text = "7" & Password & " FF"
                Else
                    Data.Text = "F" & Password & " FF"
                End If
                Signature.Text = Password
            ElseIf Temp = GlobalAtt.Password2Speed Then
                ' Speedbit starts at 15 and drops by one for each significant bit of Speed \ 1200.
                ' Example: 9600 \ 1200 = 8 has four bits, giving 11. Speed 0 gives 15, and 4000000
                ' gives 3333, which has 12 bits, so 3.
                Dim Speedbit As Byte = 15
                Dim ConvSpeed As Integer = Speed \ 1200
                Do While ConvSpeed > 0
                    ConvSpeed = ConvSpeed >> 1
                    Speedbit -= 1
                Loop
                Dim ParityTable1 As String = "F77F7FF77FF7F77F"
                Dim ParityTable2 As String = "7FF7F77FF77F7FF7"
                Dim Convert As Char
                PasswordGen(Password2.Text)
                If Parity Then
                    ' Speedbit is only an index into the table strings here. Parity chooses which
                    ' table is used.
                    Convert = ParityTable2.Chars(Speedbit)
                Else
                    Convert = ParityTable1.Chars(Speedbit)
                End If
                ' Example: 11 + 0x30 = 59, which is above 57, so 7 more gives 66, the letter 'B',
                ' and Data ends " FB".
                Speedbit += &H30
                If Speedbit > 57 Then
                    Speedbit += 7
                End If
                Data.Text = Convert & Password & " F" & Chr(Speedbit)
                Signature.Text = Password
            ElseIf Temp = GlobalAtt.Password3Speed Then
                ' The digit choice here is the reverse of Password1: F when Parity is set, 7 when
                ' it is not.
                PasswordGen(Password3.Text)
                If Parity Then
                    Data.Text = "F" & Password & " FB"
                Else
                    Data.Text = "7" & Password & " FB"
                End If
                Signature.Text = Password
            ElseIf Temp = GlobalAtt.Free4 Then
                Data.Text = "FF FF FF FF"
                Signature.Text = "0 0D ED"
            ElseIf Temp = GlobalAtt.Free5 Then
                Data.Text = "FF FF FF FF"
                Signature.Text = "0 0D A2"
            ElseIf Temp = GlobalAtt.Free6 Then
                Data.Text = "FF FF FF FF"
                Signature.Text = "0 0D 83"
            ElseIf Temp = GlobalAtt.Free7 Then
                Data.Text = "FF FF FF FF"
                Signature.Text = "0 0D CC"
            Else                                        ' !! When not a global attribute
                Data.Text = "FF FF FF FF"
                Signature.Text = "F FF FF"
            End If

        Else
            ' A numeric Attribute text outside 0-15 matches no range, so PasswordGen is not called
            ' and Signature keeps the Password from the previous call.
            Temp = [Enum].Parse(GetType(LocalAtt), Attribute.Text)
            If Temp >= LocalAtt.HourCounter0 AndAlso Temp <= LocalAtt.ErrorWord3 Then
                PasswordGen(Password1.Text)
            ElseIf Temp >= LocalAtt.ValueID4 AndAlso Temp <= LocalAtt.Hardware1Setup9 Then
                PasswordGen(Password2.Text)
            ElseIf Temp >= LocalAtt.Hardware2Setup10 AndAlso Temp <= LocalAtt.HardwareVersion15 Then
                PasswordGen(Password3.Text)
            End If
            Signature.Text = Password
        End If

    End Sub

    ''' <summary>
    ''' Setting Attribute.Text raises TextChanged, which runs SetSignature. The Data and Signature
    ''' values written after that replace what SetSignature wrote.
    ''' </summary>
    Private Sub GlobalAttSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlobalAttSelect.CheckedChanged
        Transmitted.Text = ""
        If GlobalAttSelect.Checked Then
            Code.Text = "0000 0000 0000 0"
            Code.Visible = True
            AttBase.Visible = False
            ' GlobalAttr and LocalAttr are shared with the local-attribute handlers. Each handler
            ' that rebuilds the list sets its own flag and clears the other.
            If GlobalAttr = False Then              ' Update selection of attributes if changed between global and local
                Attribute.Items.Clear()
                For Each AttName As String In [Enum].GetNames(GetType(GlobalAtt))
                    Attribute.Items.Add(AttName)
                Next
                Attribute.Text = "Time0"
                GlobalAttr = True       ' Don't redo list as long as it's the same
                LocalAttr = False
            End If
            Attribute.Visible = True
            Local.Visible = False
            PNSID.Visible = False
            Data.Text = Date.Now.ToString
            Data.Visible = True
            Bit0.Visible = True
            Bit1.Visible = True
            Bit2.Visible = True
            Bit3.Visible = True
            Signature.Text = "0 0C 80"
            Signature.Visible = True
            AutoSignature.Visible = False
            IntensityHide()
        End If
    End Sub

    ''' <summary>
    ''' The signature is computed from PNSID and DataType rather than from a password.
    ''' </summary>
    Private Sub BroadcastBooleanSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BroadcastBoolean.CheckedChanged
        Transmitted.Text = ""
        If BroadcastBoolean.Checked Then
            Code.Visible = False
            AttBase.Visible = False
            Attribute.Visible = False
            Local.Visible = True
            PNSID.Visible = True
            Data.Visible = False
            Bit0.Visible = True
            Bit1.Visible = True
            Bit2.Visible = True
            Bit3.Visible = True
            Signature.Visible = True
            AutoSignature.Visible = True
            IntensityHide()
            CalculateSignature()
        End If
    End Sub

    ''' <summary>
    ''' Broadcast20 carries two data bytes, driven by the blue and white bars only. Broadcast36
    ''' carries four, from all four bars.
    ''' </summary>
    Private Sub Broadcast20Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Broadcast20.CheckedChanged
        Transmitted.Text = ""
        If Broadcast20.Checked Then
            Code.Visible = False
            AttBase.Visible = False
            Attribute.Visible = False
            Local.Visible = True
            PNSID.Visible = True
            ' Two bytes of placeholder data, which IntensitySend replaces when a bar moves.
            Data.Text = "00 00"
            Data.Visible = True
            Bit0.Visible = True
            Bit1.Visible = True
            Bit2.Visible = True
            Bit3.Visible = True
            Signature.Visible = True
            AutoSignature.Visible = True
            RedBar.Visible = False
            GreenBar.Visible = False
            BlueBar.Visible = True
            WhiteBar.Visible = True
            MinimumVal.Visible = True
            MaximumVal.Visible = True
            Intensity.Visible = True
            SelectedColor.Visible = True
            ColorChanged()
            CalculateSignature()
        End If
    End Sub

    Private Sub Broadcast36Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Broadcast36.CheckedChanged
        Transmitted.Text = ""
        If Broadcast36.Checked Then
            Code.Visible = False
            AttBase.Visible = False
            Attribute.Visible = False
            Local.Visible = True
            PNSID.Visible = True
            ' Four bytes of placeholder data, in the order red, green, blue, white as
            ' IntensitySend writes them.
            Data.Text = "00 00 00 00"
            Data.Visible = True
            Bit0.Visible = True
            Bit1.Visible = True
            Bit2.Visible = True
            Bit3.Visible = True
            Signature.Visible = True
            AutoSignature.Visible = True
            RedBar.Visible = True
            GreenBar.Visible = True
            BlueBar.Visible = True
            WhiteBar.Visible = True
            MinimumVal.Visible = True
            MaximumVal.Visible = True
            Intensity.Visible = True
            SelectedColor.Visible = True
            ColorChanged()
            CalculateSignature()
        End If
    End Sub

    Private Sub PollSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PollSelect.CheckedChanged
        Transmitted.Text = ""
        If PollSelect.Checked Then
            Code.Visible = False
            AttBase.Visible = False
            Attribute.Visible = False
            Local.Visible = True
            PNSID.Visible = True
            Data.Visible = False
            Bit0.Visible = False
            Bit1.Visible = False
            Bit2.Visible = False
            Bit3.Visible = False
            Signature.Visible = False
            AutoSignature.Visible = False
            IntensityHide()
        End If
    End Sub

    ''' <summary>
    ''' Code shows the fixed top bits that LoadData prints as the leading F of a local poll.
    ''' </summary>
    Private Sub LocalAttPollSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalAttPollSelect.CheckedChanged
        Transmitted.Text = ""
        If LocalAttPollSelect.Checked Then
            Code.Text = "1111 111"
            Code.Visible = True
            AttBase.Visible = True
            If LocalAttr = False Then        ' Update selection of attributes if changed between global and local
                Attribute.Items.Clear()
                For Each AttName As String In [Enum].GetNames(GetType(LocalAtt))
                    Attribute.Items.Add(AttName)
                Next
                Attribute.Text = "HourCounter0"
                LocalAttr = True
                GlobalAttr = False
            End If
            Attribute.Visible = True
            Local.Visible = False
            PNSID.Visible = True
            Data.Visible = False
            Bit0.Visible = False
            Bit1.Visible = False
            Bit2.Visible = False
            Bit3.Visible = False
            Signature.Visible = False
            AutoSignature.Visible = False
            IntensityHide()
        End If
    End Sub

    Private Sub LocalAttWriteSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalAttWriteSelect.CheckedChanged
        Transmitted.Text = ""
        If LocalAttWriteSelect.Checked Then
            Code.Text = "0111 111"
            Code.Visible = True
            AttBase.Visible = True
            If LocalAttr = False Then        ' Update selection of attributes if changed between global and local
                Attribute.Items.Clear()
                For Each AttName As String In [Enum].GetNames(GetType(LocalAtt))
                    Attribute.Items.Add(AttName)
                Next
                Attribute.Text = "HourCounter0"
                LocalAttr = True
                GlobalAttr = False
            End If
            Attribute.Visible = True
            Local.Visible = False
            PNSID.Visible = True
            ' SetSignature runs after Data is set, but it writes Data only in the global branch,
            ' so this placeholder stays.
            Data.Text = "FF FF FF FF"
            Data.Visible = True
            Bit0.Visible = True
            Bit1.Visible = True
            Bit2.Visible = True
            Bit3.Visible = True
            SetSignature()
            Signature.Visible = True
            AutoSignature.Visible = False
            IntensityHide()
        End If
    End Sub

    ''' <summary>
    ''' Raw hex entry: every helper control is hidden and Transmit sends whatever the user types.
    ''' </summary>
    Private Sub AsciiHexSelected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsciiHexSelect.CheckedChanged
        Transmitted.Text = ""
        If AsciiHexSelect.Checked Then
            Code.Visible = False
            AttBase.Visible = False
            Attribute.Visible = False
            Local.Visible = False
            PNSID.Visible = False
            Data.Visible = False
            Bit0.Visible = False
            Bit1.Visible = False
            Bit2.Visible = False
            Bit3.Visible = False
            Signature.Visible = False
            AutoSignature.Visible = False
            IntensityHide()
        End If
    End Sub

    ''' <summary>
    ''' Turns the PNSID text into an address number. Empty text counts as "O255". Text starting with
    ''' any other letter falls through and returns 0, the default for an Integer function.
    ''' </summary>
    Private Function PNSConvert() As Integer

        Dim Convert As String = PNSID.Text.ToUpper
        If Convert = "" Then Convert = "O255"

        ' The digit check looks only at the second character. Val then reads the leading digits of
        ' the rest.
        If Convert.StartsWith("Q") AndAlso Char.IsDigit(Convert, 1) Then
            Convert = Convert.Remove(0, 1)
            ' Q addresses take 12 bits shifted left 3 with the low three bits set. Example: Q1
            ' gives 0x0F, Q10 gives 0x57, and Q90 gives 727 = 0x2D7.
            Return ((Val(Convert) And 4095) << 3) Or &H7
        ElseIf Convert.StartsWith("O") AndAlso Char.IsDigit(Convert, 1) Then
            Convert = Convert.Remove(0, 1)
            ' O addresses keep 8 bits and add 0x7D00. Example: O255 gives 0x7DFF and O0 gives
            ' 0x7D00.
            Return (Val(Convert) And 255) + &H7D00
        End If
    End Function

    ''' <summary>
    ''' Reads the non-public instance field named _handle from the object BaseStream returns. The
    ''' port must be open, and the result is returned as the SafeFileHandle DeviceIoControl takes.
    ''' </summary>
    Private Function GetPortHandle(ByVal Port As IO.Ports.SerialPort) As SafeFileHandle
        Dim PortStream As Object
        Dim fieldInfo As Reflection.FieldInfo

        PortStream = Port.BaseStream
        fieldInfo = PortStream.GetType().GetField("_handle", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return fieldInfo.GetValue(PortStream)

    End Function

    ''' <summary>
    ''' Sends one 16-bit register write through the driver. Both values are packed little-endian
    ''' into the 4-byte input buffer.
    ''' </summary>
    Private Sub WriteReg(ByVal Reg As UInt16, ByVal Data As UInt16)

        Dim Result As Boolean

        ' Example: Reg 0xC0A and Data 9 give the bytes 0A 0C 09 00.
        ExarWriteBuffer(0) = Reg And &HFF
        ExarWriteBuffer(1) = Reg >> 8 And &HFF
        ExarWriteBuffer(2) = Data And &HFF
        ExarWriteBuffer(3) = Data >> 8 And &HFF

        Marshal.Copy(ExarWriteBuffer, 0, inPtr, 4)

        ' No output buffer is used: the size is 0 and the pointer is -1.
        Result = DeviceIoControl(PortHandle, ExarWriteCode, inPtr, 4, CType(-1, IntPtr), 0, ReturnedBytes, IntPtr.Zero)  ' These lines work

        If Not Result Then
            MsgBox("Error while writing Exar USB-UART register")   ' Request failed
        End If

    End Sub

    ''' <summary>
    ''' Reads one 16-bit register. The register number goes out with zeroed data bytes, and the
    ''' first two bytes returned are joined little-endian.
    ''' </summary>
    Private Function ReadReg(ByVal Reg As UInt16) As UInt16  ' USB Read test
        Dim Result As Boolean

        ExarWriteBuffer(0) = Reg And &HFF
        ExarWriteBuffer(1) = Reg >> 8 And &HFF
        ExarWriteBuffer(2) = 0
        ExarWriteBuffer(3) = 0

        Marshal.Copy(ExarWriteBuffer, 0, inPtr, 4)

        ' Needs PortHandle from PortSelection and the buffers from MaxiTesterLoad. Transmit calls
        ' this repeatedly while waiting.
        Result = DeviceIoControl(PortHandle, ExarReadCode, inPtr, 4, outPtr, 4, ReturnedBytes, IntPtr.Zero)
        If Not Result Then
            MsgBox("Error while reading Exar USB-UART register")
        End If

        ' Example: returned bytes 34 12 give 0x1234.
        Marshal.Copy(outPtr, ExarReadBuffer, 0, 2)
        Return (CUShort(ExarReadBuffer(1)) << 8) Or ExarReadBuffer(0)
    End Function

    ''' <summary>
    ''' Scales each bar by Intensity, writes the result as hex into Data, and sends a full break,
    ''' load and send cycle on every call.
    ''' </summary>
    Private Sub IntensitySend()
        ' The +1 lets 255 at full intensity stay 255: 256 * 255 >> 8 = 255. Another example: bar
        ' 127 at intensity 128 gives 128 * 128 >> 8 = 64.
        RedValue = ((RedBar.Value + 1) * Intensity.Value) >> 8 'Keep maximum = 255
        GreenValue = ((GreenBar.Value + 1) * Intensity.Value) >> 8
        BlueValue = ((BlueBar.Value + 1) * Intensity.Value) >> 8
        WhiteValue = ((WhiteBar.Value + 1) * Intensity.Value) >> 8

        ' Broadcast36 puts red and green in front of blue and white, giving four bytes.
        ' Broadcast20 sends only blue and white.
        Data.Text = ""
        If Broadcast36.Checked Then
            Data.Text = LUT(RedValue >> 4) & LUT(RedValue And &HF) & " " & LUT(GreenValue >> 4) & LUT(GreenValue And &HF) & " "
        End If
        Data.Text = Data.Text & LUT(BlueValue >> 4) & LUT(BlueValue And &HF) & " " & LUT(WhiteValue >> 4) & LUT(WhiteValue And &HF)
        ' Each scroll event sends a telegram, so dragging a bar sends one telegram per event.
        SendBreak()
        LoadData()
        Transmit()
    End Sub

    ''' <summary>
    ''' Shows the raw bar values, without the intensity scaling that IntensitySend applies.
    ''' </summary>
    Private Sub ColorChanged()
        SelectedColor.Text = ""
        If Broadcast36.Checked Then
            SelectedColor.Text = LUT(RedBar.Value >> 4) & LUT(RedBar.Value And &HF) & " " & LUT(GreenBar.Value >> 4) & LUT(GreenBar.Value And &HF) & " "
        End If
        SelectedColor.Text = SelectedColor.Text & LUT(BlueBar.Value >> 4) & LUT(BlueBar.Value And &HF) & " " & LUT(WhiteBar.Value >> 4) & LUT(WhiteBar.Value And &HF)
    End Sub

    Private Sub Intensity_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Intensity.Scroll
        IntensitySend()
    End Sub

    ''' <summary>
    ''' The string is converted to an Integer. Value is clamped so it stays inside the new range.
    ''' </summary>
    Private Sub MinimumVal_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles MinimumVal.SelectedIndexChanged
        Intensity.Minimum = MinimumVal.Text
        If Intensity.Value < Intensity.Minimum Then
            Intensity.Value = Intensity.Minimum
        End If

    End Sub

    Private Sub MaximumVal_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles MaximumVal.SelectedIndexChanged
        Intensity.Maximum = MaximumVal.Text
        If Intensity.Value > Intensity.Maximum Then
            Intensity.Value = Intensity.Maximum
        End If
    End Sub

    ''' <summary>
    ''' Hides the colour and intensity controls, which only the two Broadcast20/36 handlers show.
    ''' </summary>
    Private Sub IntensityHide()
        MinimumVal.Visible = False
        MaximumVal.Visible = False
        Intensity.Visible = False
        RedBar.Visible = False
        GreenBar.Visible = False
        BlueBar.Visible = False
        WhiteBar.Visible = False
        SelectedColor.Visible = False
    End Sub

    ''' <summary>
    ''' The preview updates first, then the scaled values are sent.
    ''' </summary>
    Private Sub RedBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles RedBar.Scroll
        ColorChanged()
        IntensitySend()
    End Sub

    Private Sub GreenBar_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GreenBar.Scroll
        ColorChanged()
        IntensitySend()
    End Sub

    Private Sub BlueBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles BlueBar.Scroll
        ColorChanged()
        IntensitySend()
    End Sub

    Private Sub WhiteBar_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles WhiteBar.Scroll
        ColorChanged()
        IntensitySend()
    End Sub

    ''' <summary>
    ''' Builds a 7-bit check value from the PNSID address and joins it with the DataType code into
    ''' Signature.Text. Each result bit is the parity (XOR of all bits) of Components ANDed with one
    ''' mask: bit 6 from the first mask down to bit 0 from the last.
    ''' </summary>
    Private Sub CalculateSignature()        ' Implement the 21B equation
        Dim Result As Byte
        Dim Components, Password0, Password1, Password2, Password3, Password4, Password5, Password6 As Integer

        ' The address fills bits 16-30 and the low 16 bits are all ones. Example: O255 gives
        ' 0x7DFFFFFF. The Local bit is not included.
        Components = (PNSConvert() << 16) Or &HFFFF
        Password0 = Components And &H7FFFFFFF
        Password1 = Components And &H69969669
        Password2 = Components And &HFFFF
        Password3 = Components And &HFF00FF
        Password4 = Components And &HF0F0F0F
        Password5 = Components And &H33333333
        Password6 = Components And &H55555555

        Result = 0
        ' None of the masks has bit 31 set, so 31 passes cover every bit, and the arithmetic right
        ' shift never brings in sign bits.
        For Count = 0 To 30         'Calculate 7-bit signature
            If (Password0 And 1) = 1 Then Result = Result Xor &H40
            Password0 >>= 1
            If (Password1 And 1) = 1 Then Result = Result Xor &H20
            Password1 >>= 1
            If (Password2 And 1) = 1 Then Result = Result Xor &H10
            Password2 >>= 1
            If (Password3 And 1) = 1 Then Result = Result Xor &H8
            Password3 >>= 1
            If (Password4 And 1) = 1 Then Result = Result Xor &H4
            Password4 >>= 1
            If (Password5 And 1) = 1 Then Result = Result Xor &H2
            Password5 >>= 1
            If (Password6 And 1) = 1 Then Result = Result Xor &H1
            Password6 >>= 1
        Next

        Dim SignatureCode As Integer

        ' DataType text not in this list leaves SignatureCode at 0, the UFIX code.
        If DataType.Text = "UFIX" Then SignatureCode = &H0
        If DataType.Text = "SFIX" Then SignatureCode = &H80
        If DataType.Text = "UFIXBCD" Then SignatureCode = &H100
        If DataType.Text = "SFIXBCD" Then SignatureCode = &H180
        If DataType.Text = "UBCD" Then SignatureCode = &H200
        If DataType.Text = "SBCD" Then SignatureCode = &H280
        If DataType.Text = "FLOAT" Then SignatureCode = &H380
        If DataType.Text = "STRING8" Then SignatureCode = &HB00
        If DataType.Text = "STRING16" Then SignatureCode = &HB80
        If DataType.Text = "TIME" Then SignatureCode = &HC80
        If DataType.Text = "PATTERN" Then SignatureCode = &HD80
        If DataType.Text = "LAMPCTRL" Then SignatureCode = &H1D80
        If DataType.Text = "PRAW" Then SignatureCode = &HE00
        If DataType.Text = "NRAW" Then SignatureCode = &HE80
        If DataType.Text = "UNDEF" Then SignatureCode = &HF80

        ' With AutoSignature unchecked the low seven bits are all set instead of the computed
        ' parity bits.
        If AutoSignature.Checked Then
            SignatureCode = SignatureCode Or Result
        Else
            SignatureCode = SignatureCode Or &H7F

        End If
        ' SignatureCode stays below 0x2000, so the first digit is always 0; it becomes the low digit
        ' of the GenBits byte. Example: LAMPCTRL without Auto is 0x1DFF, shown as "0 1D FF".
        Signature.Text = LUT((SignatureCode >> 16) And &HF) & " " & LUT((SignatureCode >> 12) And &HF) & LUT((SignatureCode >> 8) And &HF) & " " & LUT((SignatureCode >> 4) And &HF) & LUT(SignatureCode And &HF)
    End Sub

    ''' <summary>
    ''' Changing the address, data type, auto mode or telegram number all recompute the signature.
    ''' </summary>
    Private Sub PNSID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PNSID.SelectedIndexChanged
        CalculateSignature()
    End Sub

    Private Sub DataType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DataType.SelectedIndexChanged
        CalculateSignature()
    End Sub

    Private Sub AutoSignature_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoSignature.CheckedChanged
        CalculateSignature()
    End Sub

    Private Sub TelegramNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TelegramNumber.TextChanged
        CalculateSignature()
    End Sub

    ''' <summary>
    ''' Turns a decimal password into five hex digits formatted "X XX XX" in Password, and flips
    ''' Parity once for each set bit of the inverted value. The conversion of the text to UInteger
    ''' throws on non-numeric text.
    ''' </summary>
    Private Sub PasswordGen(ByVal PasswordText As String)
        Dim PasswordNumber As UInteger
        Dim BitCounter As Integer
        PasswordNumber = PasswordText
        ' Only the low 20 bits are inverted and kept. Example: 1 gives 0xFFFFE.
        Dim Complement As Integer = (Not PasswordNumber) And &HFFFFF
        ' Five hex digits get spaces after the first and the third: "FFFFE" becomes "F FF FE".
        Password = Hex(Complement).Insert(1, Space).Insert(4, Space)
        ' Example: 0xFFFFE has 19 set bits, so Parity ends the opposite of its value before the
        ' call, while 0xFFFFF, with 20 set bits, leaves it unchanged.
        For BitCounter = 0 To 19
            If (Complement And &H1) = 1 Then
                Parity = Not Parity
            End If
            Complement = Complement >> 1
        Next BitCounter
    End Sub
End Class
