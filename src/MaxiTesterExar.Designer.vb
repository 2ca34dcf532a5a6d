<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MaxiTesterExar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Transmitted = New System.Windows.Forms.TextBox()
        Me.Received = New System.Windows.Forms.TextBox()
        Me.SendButton = New System.Windows.Forms.Button()
        Me.TransmittedLabel = New System.Windows.Forms.Label()
        Me.ReceivedLabel = New System.Windows.Forms.Label()
        Me.BaudRateBox = New System.Windows.Forms.ComboBox()
        Me.BaudRateLabel = New System.Windows.Forms.Label()
        Me.COMPortsBox = New System.Windows.Forms.ComboBox()
        Me.ComPortLabel = New System.Windows.Forms.Label()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.BreakLoadButton = New System.Windows.Forms.Button()
        Me.RTSLamp = New System.Windows.Forms.Button()
        Me.DTRLamp = New System.Windows.Forms.Button()
        Me.DSRLamp = New System.Windows.Forms.Button()
        Me.CTSLamp = New System.Windows.Forms.Button()
        Me.ParityBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FlowControlBox = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BitsBox = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SaveAs = New System.Windows.Forms.Button()
        Me.GlobalAttSelect = New System.Windows.Forms.RadioButton()
        Me.BroadcastBoolean = New System.Windows.Forms.RadioButton()
        Me.AsciiHexSelect = New System.Windows.Forms.RadioButton()
        Me.LocalAttWriteSelect = New System.Windows.Forms.RadioButton()
        Me.Attribute = New System.Windows.Forms.ComboBox()
        Me.PNSID = New System.Windows.Forms.ComboBox()
        Me.Data = New System.Windows.Forms.TextBox()
        Me.PollSelect = New System.Windows.Forms.RadioButton()
        Me.LocalAttPollSelect = New System.Windows.Forms.RadioButton()
        Me.IdentifierLabel = New System.Windows.Forms.Label()
        Me.DataLabel = New System.Windows.Forms.Label()
        Me.SignatureLabel = New System.Windows.Forms.Label()
        Me.AttributeLabel = New System.Windows.Forms.Label()
        Me.Password2 = New System.Windows.Forms.TextBox()
        Me.AttBaseLabel = New System.Windows.Forms.Label()
        Me.Password3 = New System.Windows.Forms.TextBox()
        Me.Password1 = New System.Windows.Forms.TextBox()
        Me.Password1Label = New System.Windows.Forms.Label()
        Me.Code = New System.Windows.Forms.TextBox()
        Me.Password2Label = New System.Windows.Forms.Label()
        Me.Bit0 = New System.Windows.Forms.CheckBox()
        Me.Signature = New System.Windows.Forms.TextBox()
        Me.Bit1 = New System.Windows.Forms.CheckBox()
        Me.Password3Label = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.AttBase = New System.Windows.Forms.ComboBox()
        Me.Local = New System.Windows.Forms.CheckBox()
        Me.BreakButton = New System.Windows.Forms.Button()
        Me.BreakLoadSendButton = New System.Windows.Forms.Button()
        Me.BreakSendButton = New System.Windows.Forms.Button()
        Me.Broadcast20 = New System.Windows.Forms.RadioButton()
        Me.Broadcast36 = New System.Windows.Forms.RadioButton()
        Me.BroadcastLabel = New System.Windows.Forms.Label()
        Me.UARTSelected = New System.Windows.Forms.RadioButton()
        Me.EXAR21V = New System.Windows.Forms.RadioButton()
        Me.EXAR21B = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Intensity = New System.Windows.Forms.TrackBar()
        Me.MinimumVal = New System.Windows.Forms.ComboBox()
        Me.BlueBar = New System.Windows.Forms.TrackBar()
        Me.GreenBar = New System.Windows.Forms.TrackBar()
        Me.RedBar = New System.Windows.Forms.TrackBar()
        Me.WhiteBar = New System.Windows.Forms.TrackBar()
        Me.SelectedColor = New System.Windows.Forms.TextBox()
        Me.MaximumVal = New System.Windows.Forms.ComboBox()
        Me.Bit3 = New System.Windows.Forms.CheckBox()
        Me.Bit2 = New System.Windows.Forms.CheckBox()
        Me.DataType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AutoSignature = New System.Windows.Forms.CheckBox()
        Me.TelegramNumber = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        CType(Me.Intensity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BlueBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GreenBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RedBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WhiteBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Transmitted
        '
        Me.Transmitted.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Transmitted.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Transmitted.Location = New System.Drawing.Point(12, 459)
        Me.Transmitted.Multiline = True
        Me.Transmitted.Name = "Transmitted"
        Me.Transmitted.Size = New System.Drawing.Size(950, 80)
        Me.Transmitted.TabIndex = 0
        '
        'Received
        '
        Me.Received.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Received.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Received.Location = New System.Drawing.Point(12, 78)
        Me.Received.Multiline = True
        Me.Received.Name = "Received"
        Me.Received.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Received.Size = New System.Drawing.Size(1168, 185)
        Me.Received.TabIndex = 1
        '
        'SendButton
        '
        Me.SendButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SendButton.Location = New System.Drawing.Point(535, 553)
        Me.SendButton.Name = "SendButton"
        Me.SendButton.Size = New System.Drawing.Size(86, 23)
        Me.SendButton.TabIndex = 2
        Me.SendButton.Text = "Send"
        Me.SendButton.UseVisualStyleBackColor = True
        '
        'TransmittedLabel
        '
        Me.TransmittedLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TransmittedLabel.AutoSize = True
        Me.TransmittedLabel.Location = New System.Drawing.Point(21, 553)
        Me.TransmittedLabel.Name = "TransmittedLabel"
        Me.TransmittedLabel.Size = New System.Drawing.Size(62, 13)
        Me.TransmittedLabel.TabIndex = 3
        Me.TransmittedLabel.Text = "Transmitted"
        '
        'ReceivedLabel
        '
        Me.ReceivedLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReceivedLabel.AutoSize = True
        Me.ReceivedLabel.Location = New System.Drawing.Point(21, 272)
        Me.ReceivedLabel.Name = "ReceivedLabel"
        Me.ReceivedLabel.Size = New System.Drawing.Size(53, 13)
        Me.ReceivedLabel.TabIndex = 4
        Me.ReceivedLabel.Text = "Received"
        '
        'BaudRateBox
        '
        Me.BaudRateBox.FormattingEnabled = True
        Me.BaudRateBox.Location = New System.Drawing.Point(277, 51)
        Me.BaudRateBox.Name = "BaudRateBox"
        Me.BaudRateBox.Size = New System.Drawing.Size(83, 21)
        Me.BaudRateBox.TabIndex = 5
        '
        'BaudRateLabel
        '
        Me.BaudRateLabel.AutoSize = True
        Me.BaudRateLabel.Location = New System.Drawing.Point(196, 54)
        Me.BaudRateLabel.Name = "BaudRateLabel"
        Me.BaudRateLabel.Size = New System.Drawing.Size(75, 13)
        Me.BaudRateLabel.TabIndex = 6
        Me.BaudRateLabel.Text = "Bit Rate (bit/s)"
        '
        'COMPortsBox
        '
        Me.COMPortsBox.FormattingEnabled = True
        Me.COMPortsBox.Location = New System.Drawing.Point(80, 51)
        Me.COMPortsBox.Name = "COMPortsBox"
        Me.COMPortsBox.Size = New System.Drawing.Size(73, 21)
        Me.COMPortsBox.TabIndex = 7
        '
        'ComPortLabel
        '
        Me.ComPortLabel.AutoSize = True
        Me.ComPortLabel.Location = New System.Drawing.Point(21, 54)
        Me.ComPortLabel.Name = "ComPortLabel"
        Me.ComPortLabel.Size = New System.Drawing.Size(53, 13)
        Me.ComPortLabel.TabIndex = 8
        Me.ComPortLabel.Text = "COM Port"
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Location = New System.Drawing.Point(254, 272)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(88, 23)
        Me.ClearButton.TabIndex = 9
        Me.ClearButton.Text = "Clear"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'BreakLoadButton
        '
        Me.BreakLoadButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BreakLoadButton.Location = New System.Drawing.Point(392, 553)
        Me.BreakLoadButton.Name = "BreakLoadButton"
        Me.BreakLoadButton.Size = New System.Drawing.Size(88, 23)
        Me.BreakLoadButton.TabIndex = 10
        Me.BreakLoadButton.Text = "Break / Load"
        Me.BreakLoadButton.UseVisualStyleBackColor = True
        '
        'RTSLamp
        '
        Me.RTSLamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RTSLamp.Location = New System.Drawing.Point(177, 553)
        Me.RTSLamp.Name = "RTSLamp"
        Me.RTSLamp.Size = New System.Drawing.Size(39, 23)
        Me.RTSLamp.TabIndex = 11
        Me.RTSLamp.Text = "RTS"
        Me.RTSLamp.UseVisualStyleBackColor = True
        '
        'DTRLamp
        '
        Me.DTRLamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DTRLamp.Location = New System.Drawing.Point(114, 553)
        Me.DTRLamp.Name = "DTRLamp"
        Me.DTRLamp.Size = New System.Drawing.Size(39, 23)
        Me.DTRLamp.TabIndex = 12
        Me.DTRLamp.Text = "DTR"
        Me.DTRLamp.UseVisualStyleBackColor = True
        '
        'DSRLamp
        '
        Me.DSRLamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DSRLamp.Location = New System.Drawing.Point(114, 272)
        Me.DSRLamp.Name = "DSRLamp"
        Me.DSRLamp.Size = New System.Drawing.Size(39, 23)
        Me.DSRLamp.TabIndex = 13
        Me.DSRLamp.Text = "DSR"
        Me.DSRLamp.UseVisualStyleBackColor = True
        '
        'CTSLamp
        '
        Me.CTSLamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CTSLamp.Location = New System.Drawing.Point(177, 272)
        Me.CTSLamp.Name = "CTSLamp"
        Me.CTSLamp.Size = New System.Drawing.Size(39, 23)
        Me.CTSLamp.TabIndex = 14
        Me.CTSLamp.Text = "CTS"
        Me.CTSLamp.UseVisualStyleBackColor = True
        '
        'ParityBox
        '
        Me.ParityBox.FormattingEnabled = True
        Me.ParityBox.Location = New System.Drawing.Point(595, 51)
        Me.ParityBox.Name = "ParityBox"
        Me.ParityBox.Size = New System.Drawing.Size(65, 21)
        Me.ParityBox.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(556, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Parity"
        '
        'FlowControlBox
        '
        Me.FlowControlBox.FormattingEnabled = True
        Me.FlowControlBox.Location = New System.Drawing.Point(809, 51)
        Me.FlowControlBox.Name = "FlowControlBox"
        Me.FlowControlBox.Size = New System.Drawing.Size(153, 21)
        Me.FlowControlBox.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(734, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Flow Control "
        '
        'BitsBox
        '
        Me.BitsBox.FormattingEnabled = True
        Me.BitsBox.Location = New System.Drawing.Point(463, 51)
        Me.BitsBox.Name = "BitsBox"
        Me.BitsBox.Size = New System.Drawing.Size(50, 21)
        Me.BitsBox.TabIndex = 19
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(407, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Data Bits"
        '
        'SaveAs
        '
        Me.SaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveAs.Location = New System.Drawing.Point(392, 272)
        Me.SaveAs.Name = "SaveAs"
        Me.SaveAs.Size = New System.Drawing.Size(86, 23)
        Me.SaveAs.TabIndex = 21
        Me.SaveAs.Text = "Save As"
        Me.SaveAs.UseVisualStyleBackColor = True
        '
        'GlobalAttSelect
        '
        Me.GlobalAttSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GlobalAttSelect.AutoSize = True
        Me.GlobalAttSelect.Checked = True
        Me.GlobalAttSelect.Location = New System.Drawing.Point(155, 324)
        Me.GlobalAttSelect.Name = "GlobalAttSelect"
        Me.GlobalAttSelect.Size = New System.Drawing.Size(125, 17)
        Me.GlobalAttSelect.TabIndex = 22
        Me.GlobalAttSelect.TabStop = True
        Me.GlobalAttSelect.Text = "Global Attribute Write"
        Me.GlobalAttSelect.UseVisualStyleBackColor = True
        '
        'BroadcastBoolean
        '
        Me.BroadcastBoolean.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BroadcastBoolean.AutoSize = True
        Me.BroadcastBoolean.Location = New System.Drawing.Point(317, 324)
        Me.BroadcastBoolean.Name = "BroadcastBoolean"
        Me.BroadcastBoolean.Size = New System.Drawing.Size(45, 17)
        Me.BroadcastBoolean.TabIndex = 23
        Me.BroadcastBoolean.Text = "4-bit"
        Me.BroadcastBoolean.UseVisualStyleBackColor = True
        '
        'AsciiHexSelect
        '
        Me.AsciiHexSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AsciiHexSelect.AutoSize = True
        Me.AsciiHexSelect.Location = New System.Drawing.Point(19, 324)
        Me.AsciiHexSelect.Name = "AsciiHexSelect"
        Me.AsciiHexSelect.Size = New System.Drawing.Size(96, 17)
        Me.AsciiHexSelect.TabIndex = 26
        Me.AsciiHexSelect.Text = "Ascii / Hex I/O"
        Me.AsciiHexSelect.UseVisualStyleBackColor = True
        '
        'LocalAttWriteSelect
        '
        Me.LocalAttWriteSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LocalAttWriteSelect.AutoSize = True
        Me.LocalAttWriteSelect.Location = New System.Drawing.Point(803, 324)
        Me.LocalAttWriteSelect.Name = "LocalAttWriteSelect"
        Me.LocalAttWriteSelect.Size = New System.Drawing.Size(121, 17)
        Me.LocalAttWriteSelect.TabIndex = 25
        Me.LocalAttWriteSelect.Text = "Local Attribute Write"
        Me.LocalAttWriteSelect.UseVisualStyleBackColor = True
        '
        'Attribute
        '
        Me.Attribute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Attribute.FormattingEnabled = True
        Me.Attribute.Location = New System.Drawing.Point(219, 359)
        Me.Attribute.Name = "Attribute"
        Me.Attribute.Size = New System.Drawing.Size(128, 21)
        Me.Attribute.TabIndex = 33
        '
        'PNSID
        '
        Me.PNSID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PNSID.FormattingEnabled = True
        Me.PNSID.Location = New System.Drawing.Point(426, 359)
        Me.PNSID.Name = "PNSID"
        Me.PNSID.Size = New System.Drawing.Size(87, 21)
        Me.PNSID.TabIndex = 34
        '
        'Data
        '
        Me.Data.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Data.Location = New System.Drawing.Point(535, 359)
        Me.Data.Name = "Data"
        Me.Data.Size = New System.Drawing.Size(93, 20)
        Me.Data.TabIndex = 40
        '
        'PollSelect
        '
        Me.PollSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PollSelect.AutoSize = True
        Me.PollSelect.Location = New System.Drawing.Point(554, 324)
        Me.PollSelect.Name = "PollSelect"
        Me.PollSelect.Size = New System.Drawing.Size(45, 17)
        Me.PollSelect.TabIndex = 44
        Me.PollSelect.Text = " Poll"
        Me.PollSelect.UseVisualStyleBackColor = True
        '
        'LocalAttPollSelect
        '
        Me.LocalAttPollSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LocalAttPollSelect.AutoSize = True
        Me.LocalAttPollSelect.Location = New System.Drawing.Point(641, 324)
        Me.LocalAttPollSelect.Name = "LocalAttPollSelect"
        Me.LocalAttPollSelect.Size = New System.Drawing.Size(113, 17)
        Me.LocalAttPollSelect.TabIndex = 48
        Me.LocalAttPollSelect.Text = "Local Attribute Poll"
        Me.LocalAttPollSelect.UseVisualStyleBackColor = True
        '
        'IdentifierLabel
        '
        Me.IdentifierLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.IdentifierLabel.AutoSize = True
        Me.IdentifierLabel.Location = New System.Drawing.Point(426, 382)
        Me.IdentifierLabel.Name = "IdentifierLabel"
        Me.IdentifierLabel.Size = New System.Drawing.Size(73, 13)
        Me.IdentifierLabel.TabIndex = 52
        Me.IdentifierLabel.Text = "PNS Value ID"
        '
        'DataLabel
        '
        Me.DataLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataLabel.AutoSize = True
        Me.DataLabel.Location = New System.Drawing.Point(569, 382)
        Me.DataLabel.Name = "DataLabel"
        Me.DataLabel.Size = New System.Drawing.Size(30, 13)
        Me.DataLabel.TabIndex = 53
        Me.DataLabel.Text = "Data"
        '
        'SignatureLabel
        '
        Me.SignatureLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SignatureLabel.AutoSize = True
        Me.SignatureLabel.Location = New System.Drawing.Point(857, 382)
        Me.SignatureLabel.Name = "SignatureLabel"
        Me.SignatureLabel.Size = New System.Drawing.Size(52, 13)
        Me.SignatureLabel.TabIndex = 54
        Me.SignatureLabel.Text = "Signature"
        '
        'AttributeLabel
        '
        Me.AttributeLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AttributeLabel.AutoSize = True
        Me.AttributeLabel.Location = New System.Drawing.Point(260, 382)
        Me.AttributeLabel.Name = "AttributeLabel"
        Me.AttributeLabel.Size = New System.Drawing.Size(46, 13)
        Me.AttributeLabel.TabIndex = 55
        Me.AttributeLabel.Text = "Attribute"
        '
        'Password2
        '
        Me.Password2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Password2.Location = New System.Drawing.Point(627, 274)
        Me.Password2.Name = "Password2"
        Me.Password2.Size = New System.Drawing.Size(57, 20)
        Me.Password2.TabIndex = 59
        Me.Password2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'AttBaseLabel
        '
        Me.AttBaseLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AttBaseLabel.AutoSize = True
        Me.AttBaseLabel.Location = New System.Drawing.Point(118, 382)
        Me.AttBaseLabel.Name = "AttBaseLabel"
        Me.AttBaseLabel.Size = New System.Drawing.Size(98, 13)
        Me.AttBaseLabel.TabIndex = 56
        Me.AttBaseLabel.Text = "Att.  Base (decimal)"
        '
        'Password3
        '
        Me.Password3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Password3.Location = New System.Drawing.Point(719, 275)
        Me.Password3.Name = "Password3"
        Me.Password3.Size = New System.Drawing.Size(57, 20)
        Me.Password3.TabIndex = 60
        Me.Password3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Password1
        '
        Me.Password1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Password1.Location = New System.Drawing.Point(535, 274)
        Me.Password1.Name = "Password1"
        Me.Password1.Size = New System.Drawing.Size(57, 20)
        Me.Password1.TabIndex = 41
        Me.Password1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Password1Label
        '
        Me.Password1Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Password1Label.AutoSize = True
        Me.Password1Label.Location = New System.Drawing.Point(532, 297)
        Me.Password1Label.Name = "Password1Label"
        Me.Password1Label.Size = New System.Drawing.Size(62, 13)
        Me.Password1Label.TabIndex = 61
        Me.Password1Label.Text = "Password 1"
        '
        'Code
        '
        Me.Code.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Code.Location = New System.Drawing.Point(12, 359)
        Me.Code.Name = "Code"
        Me.Code.Size = New System.Drawing.Size(103, 20)
        Me.Code.TabIndex = 58
        Me.Code.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Password2Label
        '
        Me.Password2Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Password2Label.AutoSize = True
        Me.Password2Label.Location = New System.Drawing.Point(624, 297)
        Me.Password2Label.Name = "Password2Label"
        Me.Password2Label.Size = New System.Drawing.Size(62, 13)
        Me.Password2Label.TabIndex = 62
        Me.Password2Label.Text = "Password 2"
        '
        'Bit0
        '
        Me.Bit0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Bit0.AutoSize = True
        Me.Bit0.Location = New System.Drawing.Point(651, 361)
        Me.Bit0.Name = "Bit0"
        Me.Bit0.Size = New System.Drawing.Size(47, 17)
        Me.Bit0.TabIndex = 38
        Me.Bit0.Text = "Bit 0"
        Me.Bit0.UseVisualStyleBackColor = True
        '
        'Signature
        '
        Me.Signature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Signature.Location = New System.Drawing.Point(852, 359)
        Me.Signature.Name = "Signature"
        Me.Signature.Size = New System.Drawing.Size(57, 20)
        Me.Signature.TabIndex = 64
        Me.Signature.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Bit1
        '
        Me.Bit1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Bit1.AutoSize = True
        Me.Bit1.Location = New System.Drawing.Point(699, 361)
        Me.Bit1.Name = "Bit1"
        Me.Bit1.Size = New System.Drawing.Size(47, 17)
        Me.Bit1.TabIndex = 39
        Me.Bit1.Text = "Bit 1"
        Me.Bit1.UseVisualStyleBackColor = True
        '
        'Password3Label
        '
        Me.Password3Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Password3Label.AutoSize = True
        Me.Password3Label.Location = New System.Drawing.Point(716, 297)
        Me.Password3Label.Name = "Password3Label"
        Me.Password3Label.Size = New System.Drawing.Size(62, 13)
        Me.Password3Label.TabIndex = 63
        Me.Password3Label.Text = "Password 3"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 383)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "Code (binary)"
        '
        'AttBase
        '
        Me.AttBase.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AttBase.FormattingEnabled = True
        Me.AttBase.Location = New System.Drawing.Point(143, 359)
        Me.AttBase.Name = "AttBase"
        Me.AttBase.Size = New System.Drawing.Size(51, 21)
        Me.AttBase.TabIndex = 68
        '
        'Local
        '
        Me.Local.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Local.AutoSize = True
        Me.Local.Location = New System.Drawing.Point(365, 361)
        Me.Local.Name = "Local"
        Me.Local.Size = New System.Drawing.Size(52, 17)
        Me.Local.TabIndex = 70
        Me.Local.Text = "Local"
        Me.Local.UseVisualStyleBackColor = True
        '
        'BreakButton
        '
        Me.BreakButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BreakButton.Location = New System.Drawing.Point(254, 553)
        Me.BreakButton.Name = "BreakButton"
        Me.BreakButton.Size = New System.Drawing.Size(88, 23)
        Me.BreakButton.TabIndex = 71
        Me.BreakButton.Text = "Break"
        Me.BreakButton.UseVisualStyleBackColor = True
        '
        'BreakLoadSendButton
        '
        Me.BreakLoadSendButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BreakLoadSendButton.Location = New System.Drawing.Point(812, 553)
        Me.BreakLoadSendButton.Name = "BreakLoadSendButton"
        Me.BreakLoadSendButton.Size = New System.Drawing.Size(123, 23)
        Me.BreakLoadSendButton.TabIndex = 72
        Me.BreakLoadSendButton.Text = "Break / Load / Send"
        Me.BreakLoadSendButton.UseVisualStyleBackColor = True
        '
        'BreakSendButton
        '
        Me.BreakSendButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BreakSendButton.Location = New System.Drawing.Point(676, 553)
        Me.BreakSendButton.Name = "BreakSendButton"
        Me.BreakSendButton.Size = New System.Drawing.Size(89, 23)
        Me.BreakSendButton.TabIndex = 73
        Me.BreakSendButton.Text = "Break / Send"
        Me.BreakSendButton.UseVisualStyleBackColor = True
        '
        'Broadcast20
        '
        Me.Broadcast20.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Broadcast20.AutoSize = True
        Me.Broadcast20.Location = New System.Drawing.Point(379, 324)
        Me.Broadcast20.Name = "Broadcast20"
        Me.Broadcast20.Size = New System.Drawing.Size(51, 17)
        Me.Broadcast20.TabIndex = 74
        Me.Broadcast20.Text = "20-bit"
        Me.Broadcast20.UseVisualStyleBackColor = True
        '
        'Broadcast36
        '
        Me.Broadcast36.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Broadcast36.AutoSize = True
        Me.Broadcast36.Location = New System.Drawing.Point(446, 324)
        Me.Broadcast36.Name = "Broadcast36"
        Me.Broadcast36.Size = New System.Drawing.Size(51, 17)
        Me.Broadcast36.TabIndex = 75
        Me.Broadcast36.Text = "36-bit"
        Me.Broadcast36.UseVisualStyleBackColor = True
        '
        'BroadcastLabel
        '
        Me.BroadcastLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BroadcastLabel.AutoSize = True
        Me.BroadcastLabel.Location = New System.Drawing.Point(312, 308)
        Me.BroadcastLabel.Name = "BroadcastLabel"
        Me.BroadcastLabel.Size = New System.Drawing.Size(187, 13)
        Me.BroadcastLabel.TabIndex = 76
        Me.BroadcastLabel.Text = "--------------------- Broadcast ---------------------"
        '
        'UARTSelected
        '
        Me.UARTSelected.AutoSize = True
        Me.UARTSelected.Location = New System.Drawing.Point(959, 3)
        Me.UARTSelected.Name = "UARTSelected"
        Me.UARTSelected.Size = New System.Drawing.Size(194, 17)
        Me.UARTSelected.TabIndex = 77
        Me.UARTSelected.Text = "UART or other USB-serial converter"
        Me.UARTSelected.UseVisualStyleBackColor = True
        '
        'EXAR21V
        '
        Me.EXAR21V.AutoSize = True
        Me.EXAR21V.Location = New System.Drawing.Point(7, 3)
        Me.EXAR21V.Name = "EXAR21V"
        Me.EXAR21V.Size = New System.Drawing.Size(236, 17)
        Me.EXAR21V.TabIndex = 78
        Me.EXAR21V.Text = "USB-serial converter with EXAR XR21V141x"
        Me.EXAR21V.UseVisualStyleBackColor = True
        '
        'EXAR21B
        '
        Me.EXAR21B.AutoSize = True
        Me.EXAR21B.Checked = True
        Me.EXAR21B.Location = New System.Drawing.Point(264, 3)
        Me.EXAR21B.Name = "EXAR21B"
        Me.EXAR21B.Size = New System.Drawing.Size(237, 17)
        Me.EXAR21B.TabIndex = 79
        Me.EXAR21B.TabStop = True
        Me.EXAR21B.Text = "USB-serial converter with EXAR XR21B1411"
        Me.EXAR21B.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.EXAR21V)
        Me.Panel1.Controls.Add(Me.UARTSelected)
        Me.Panel1.Controls.Add(Me.EXAR21B)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1168, 24)
        Me.Panel1.TabIndex = 80
        '
        'Intensity
        '
        Me.Intensity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Intensity.Location = New System.Drawing.Point(80, 408)
        Me.Intensity.Maximum = 255
        Me.Intensity.Name = "Intensity"
        Me.Intensity.Size = New System.Drawing.Size(819, 45)
        Me.Intensity.TabIndex = 81
        Me.Intensity.TickFrequency = 32
        Me.Intensity.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'MinimumVal
        '
        Me.MinimumVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MinimumVal.FormattingEnabled = True
        Me.MinimumVal.Location = New System.Drawing.Point(12, 417)
        Me.MinimumVal.Name = "MinimumVal"
        Me.MinimumVal.Size = New System.Drawing.Size(46, 21)
        Me.MinimumVal.TabIndex = 86
        Me.MinimumVal.Text = "0"
        '
        'BlueBar
        '
        Me.BlueBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BlueBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BlueBar.Location = New System.Drawing.Point(1084, 275)
        Me.BlueBar.Maximum = 255
        Me.BlueBar.Name = "BlueBar"
        Me.BlueBar.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.BlueBar.Size = New System.Drawing.Size(45, 264)
        Me.BlueBar.TabIndex = 88
        Me.BlueBar.TickFrequency = 32
        Me.BlueBar.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.BlueBar.Value = 255
        '
        'GreenBar
        '
        Me.GreenBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GreenBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GreenBar.Location = New System.Drawing.Point(1033, 275)
        Me.GreenBar.Maximum = 255
        Me.GreenBar.Name = "GreenBar"
        Me.GreenBar.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.GreenBar.Size = New System.Drawing.Size(45, 264)
        Me.GreenBar.SmallChange = 10
        Me.GreenBar.TabIndex = 89
        Me.GreenBar.TickFrequency = 32
        Me.GreenBar.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.GreenBar.Value = 255
        '
        'RedBar
        '
        Me.RedBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RedBar.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RedBar.Location = New System.Drawing.Point(982, 275)
        Me.RedBar.Maximum = 255
        Me.RedBar.Name = "RedBar"
        Me.RedBar.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.RedBar.Size = New System.Drawing.Size(45, 264)
        Me.RedBar.TabIndex = 90
        Me.RedBar.TickFrequency = 32
        Me.RedBar.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.RedBar.Value = 255
        '
        'WhiteBar
        '
        Me.WhiteBar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.WhiteBar.BackColor = System.Drawing.Color.White
        Me.WhiteBar.Location = New System.Drawing.Point(1135, 275)
        Me.WhiteBar.Maximum = 255
        Me.WhiteBar.Name = "WhiteBar"
        Me.WhiteBar.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.WhiteBar.Size = New System.Drawing.Size(45, 264)
        Me.WhiteBar.TabIndex = 91
        Me.WhiteBar.TickFrequency = 32
        Me.WhiteBar.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.WhiteBar.Value = 255
        '
        'SelectedColor
        '
        Me.SelectedColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelectedColor.Location = New System.Drawing.Point(1045, 555)
        Me.SelectedColor.Name = "SelectedColor"
        Me.SelectedColor.Size = New System.Drawing.Size(70, 20)
        Me.SelectedColor.TabIndex = 92
        '
        'MaximumVal
        '
        Me.MaximumVal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MaximumVal.FormattingEnabled = True
        Me.MaximumVal.Location = New System.Drawing.Point(916, 417)
        Me.MaximumVal.Name = "MaximumVal"
        Me.MaximumVal.Size = New System.Drawing.Size(46, 21)
        Me.MaximumVal.TabIndex = 93
        Me.MaximumVal.Text = "255"
        '
        'Bit3
        '
        Me.Bit3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Bit3.AutoSize = True
        Me.Bit3.Location = New System.Drawing.Point(799, 361)
        Me.Bit3.Name = "Bit3"
        Me.Bit3.Size = New System.Drawing.Size(47, 17)
        Me.Bit3.TabIndex = 95
        Me.Bit3.Text = "Bit 3"
        Me.Bit3.UseVisualStyleBackColor = True
        '
        'Bit2
        '
        Me.Bit2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Bit2.AutoSize = True
        Me.Bit2.Location = New System.Drawing.Point(748, 361)
        Me.Bit2.Name = "Bit2"
        Me.Bit2.Size = New System.Drawing.Size(47, 17)
        Me.Bit2.TabIndex = 94
        Me.Bit2.Text = "Bit 2"
        Me.Bit2.UseVisualStyleBackColor = True
        '
        'DataType
        '
        Me.DataType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataType.FormattingEnabled = True
        Me.DataType.Location = New System.Drawing.Point(809, 275)
        Me.DataType.Name = "DataType"
        Me.DataType.Size = New System.Drawing.Size(82, 21)
        Me.DataType.TabIndex = 96
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(820, 297)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 97
        Me.Label5.Text = "Data type"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(913, 298)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 99
        Me.Label6.Text = "Telegram #"
        '
        'AutoSignature
        '
        Me.AutoSignature.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AutoSignature.AutoSize = True
        Me.AutoSignature.Checked = True
        Me.AutoSignature.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AutoSignature.Location = New System.Drawing.Point(928, 361)
        Me.AutoSignature.Name = "AutoSignature"
        Me.AutoSignature.Size = New System.Drawing.Size(48, 17)
        Me.AutoSignature.TabIndex = 102
        Me.AutoSignature.Text = "Auto"
        Me.AutoSignature.UseVisualStyleBackColor = True
        '
        'TelegramNumber
        '
        Me.TelegramNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TelegramNumber.Location = New System.Drawing.Point(916, 275)
        Me.TelegramNumber.Name = "TelegramNumber"
        Me.TelegramNumber.Size = New System.Drawing.Size(46, 20)
        Me.TelegramNumber.TabIndex = 103
        Me.TelegramNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MaxiTesterExar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1195, 588)
        Me.Controls.Add(Me.TelegramNumber)
        Me.Controls.Add(Me.AutoSignature)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DataType)
        Me.Controls.Add(Me.Bit3)
        Me.Controls.Add(Me.Bit2)
        Me.Controls.Add(Me.MaximumVal)
        Me.Controls.Add(Me.SelectedColor)
        Me.Controls.Add(Me.WhiteBar)
        Me.Controls.Add(Me.RedBar)
        Me.Controls.Add(Me.GreenBar)
        Me.Controls.Add(Me.BlueBar)
        Me.Controls.Add(Me.MinimumVal)
        Me.Controls.Add(Me.Intensity)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BroadcastLabel)
        Me.Controls.Add(Me.Broadcast36)
        Me.Controls.Add(Me.Broadcast20)
        Me.Controls.Add(Me.BreakSendButton)
        Me.Controls.Add(Me.BreakLoadSendButton)
        Me.Controls.Add(Me.BreakButton)
        Me.Controls.Add(Me.Local)
        Me.Controls.Add(Me.AttBase)
        Me.Controls.Add(Me.Password3Label)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Password2Label)
        Me.Controls.Add(Me.Signature)
        Me.Controls.Add(Me.Password1Label)
        Me.Controls.Add(Me.Bit1)
        Me.Controls.Add(Me.Password3)
        Me.Controls.Add(Me.Password1)
        Me.Controls.Add(Me.Password2)
        Me.Controls.Add(Me.BroadcastBoolean)
        Me.Controls.Add(Me.Bit0)
        Me.Controls.Add(Me.SignatureLabel)
        Me.Controls.Add(Me.SaveAs)
        Me.Controls.Add(Me.GlobalAttSelect)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Code)
        Me.Controls.Add(Me.AttBaseLabel)
        Me.Controls.Add(Me.AttributeLabel)
        Me.Controls.Add(Me.DataLabel)
        Me.Controls.Add(Me.BitsBox)
        Me.Controls.Add(Me.Data)
        Me.Controls.Add(Me.IdentifierLabel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.FlowControlBox)
        Me.Controls.Add(Me.PNSID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ParityBox)
        Me.Controls.Add(Me.CTSLamp)
        Me.Controls.Add(Me.Attribute)
        Me.Controls.Add(Me.DSRLamp)
        Me.Controls.Add(Me.DTRLamp)
        Me.Controls.Add(Me.RTSLamp)
        Me.Controls.Add(Me.BreakLoadButton)
        Me.Controls.Add(Me.LocalAttPollSelect)
        Me.Controls.Add(Me.AsciiHexSelect)
        Me.Controls.Add(Me.PollSelect)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.LocalAttWriteSelect)
        Me.Controls.Add(Me.ComPortLabel)
        Me.Controls.Add(Me.COMPortsBox)
        Me.Controls.Add(Me.BaudRateLabel)
        Me.Controls.Add(Me.BaudRateBox)
        Me.Controls.Add(Me.ReceivedLabel)
        Me.Controls.Add(Me.TransmittedLabel)
        Me.Controls.Add(Me.SendButton)
        Me.Controls.Add(Me.Received)
        Me.Controls.Add(Me.Transmitted)
        Me.Name = "MaxiTesterExar"
        Me.Text = "Rentano Max-i Tester V15.0, 2025-03-08"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Intensity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BlueBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GreenBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RedBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WhiteBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Transmitted As System.Windows.Forms.TextBox
    Friend WithEvents Received As System.Windows.Forms.TextBox
    Friend WithEvents SendButton As System.Windows.Forms.Button
    Friend WithEvents TransmittedLabel As System.Windows.Forms.Label
    Friend WithEvents ReceivedLabel As System.Windows.Forms.Label
    Friend WithEvents BaudRateBox As System.Windows.Forms.ComboBox
    Friend WithEvents BaudRateLabel As System.Windows.Forms.Label
    Friend WithEvents COMPortsBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComPortLabel As System.Windows.Forms.Label
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents BreakLoadButton As System.Windows.Forms.Button
    Friend WithEvents RTSLamp As System.Windows.Forms.Button
    Friend WithEvents DTRLamp As System.Windows.Forms.Button
    Friend WithEvents DSRLamp As System.Windows.Forms.Button
    Friend WithEvents CTSLamp As System.Windows.Forms.Button
    Friend WithEvents ParityBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FlowControlBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BitsBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SaveAs As System.Windows.Forms.Button
    Friend WithEvents GlobalAttSelect As System.Windows.Forms.RadioButton
    Friend WithEvents BroadcastBoolean As System.Windows.Forms.RadioButton
    Friend WithEvents AsciiHexSelect As System.Windows.Forms.RadioButton
    Friend WithEvents LocalAttWriteSelect As System.Windows.Forms.RadioButton
    Friend WithEvents Attribute As System.Windows.Forms.ComboBox
    Friend WithEvents PNSID As System.Windows.Forms.ComboBox
    Friend WithEvents Data As System.Windows.Forms.TextBox
    Friend WithEvents PollSelect As System.Windows.Forms.RadioButton
    Friend WithEvents LocalAttPollSelect As System.Windows.Forms.RadioButton
    Friend WithEvents IdentifierLabel As System.Windows.Forms.Label
    Friend WithEvents DataLabel As System.Windows.Forms.Label
    Friend WithEvents SignatureLabel As System.Windows.Forms.Label
    Friend WithEvents AttributeLabel As System.Windows.Forms.Label
    Friend WithEvents Password2 As System.Windows.Forms.TextBox
    Friend WithEvents AttBaseLabel As System.Windows.Forms.Label
    Friend WithEvents Password3 As System.Windows.Forms.TextBox
    Friend WithEvents Password1 As System.Windows.Forms.TextBox
    Friend WithEvents Password1Label As System.Windows.Forms.Label
    Friend WithEvents Code As System.Windows.Forms.TextBox
    Friend WithEvents Password2Label As System.Windows.Forms.Label
    Friend WithEvents Bit0 As System.Windows.Forms.CheckBox
    Friend WithEvents Signature As System.Windows.Forms.TextBox
    Friend WithEvents Bit1 As System.Windows.Forms.CheckBox
    Friend WithEvents Password3Label As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents AttBase As System.Windows.Forms.ComboBox
    Friend WithEvents Local As System.Windows.Forms.CheckBox
    Friend WithEvents BreakButton As System.Windows.Forms.Button
    Friend WithEvents BreakLoadSendButton As System.Windows.Forms.Button
    Friend WithEvents BreakSendButton As System.Windows.Forms.Button
    Friend WithEvents Broadcast20 As System.Windows.Forms.RadioButton
    Friend WithEvents Broadcast36 As System.Windows.Forms.RadioButton
    Friend WithEvents BroadcastLabel As System.Windows.Forms.Label
    Friend WithEvents UARTSelected As System.Windows.Forms.RadioButton
    Friend WithEvents EXAR21V As System.Windows.Forms.RadioButton
    Friend WithEvents EXAR21B As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Intensity As System.Windows.Forms.TrackBar
    Friend WithEvents MinimumVal As System.Windows.Forms.ComboBox
    Friend WithEvents BlueBar As System.Windows.Forms.TrackBar
    Friend WithEvents GreenBar As System.Windows.Forms.TrackBar
    Friend WithEvents RedBar As System.Windows.Forms.TrackBar
    Friend WithEvents WhiteBar As System.Windows.Forms.TrackBar
    Friend WithEvents SelectedColor As System.Windows.Forms.TextBox
    Friend WithEvents MaximumVal As System.Windows.Forms.ComboBox
    Friend WithEvents Bit3 As System.Windows.Forms.CheckBox
    Friend WithEvents Bit2 As System.Windows.Forms.CheckBox
    Friend WithEvents DataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents AutoSignature As System.Windows.Forms.CheckBox
    Friend WithEvents TelegramNumber As System.Windows.Forms.TextBox

End Class
