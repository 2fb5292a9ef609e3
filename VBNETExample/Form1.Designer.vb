Partial Class Form1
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
    Friend WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lbReceived As System.Windows.Forms.Label
    Friend WithEvents lbSent As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents edPasteOut As System.Windows.Forms.TextBox
    Friend WithEvents edReplaceOut As System.Windows.Forms.TextBox
    Friend WithEvents edReplaceIn As System.Windows.Forms.TextBox
    Friend WithEvents edPasteIn As System.Windows.Forms.TextBox
    Friend WithEvents chkOutgoingThread As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncomingThread As System.Windows.Forms.CheckBox
    Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDCD As System.Windows.Forms.Label
    Friend WithEvents lbDTR As System.Windows.Forms.Label
    Friend WithEvents lbDSR As System.Windows.Forms.Label
    Friend WithEvents lbRTS As System.Windows.Forms.Label
    Friend WithEvents lbCTS As System.Windows.Forms.Label
    Friend WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbWTTC As System.Windows.Forms.Label
    Friend WithEvents lbWTTM As System.Windows.Forms.Label
    Friend WithEvents lbRTTC As System.Windows.Forms.Label
    Friend WithEvents lbRTTM As System.Windows.Forms.Label
    Friend WithEvents lbRIT As System.Windows.Forms.Label
    Friend WithEvents lbParity As System.Windows.Forms.Label
    Friend WithEvents lbStopbits As System.Windows.Forms.Label
    Friend WithEvents lbDatabits As System.Windows.Forms.Label
    Friend WithEvents lbBaudrate As System.Windows.Forms.Label
    Friend WithEvents lbStatus As System.Windows.Forms.Label
    Friend WithEvents lbFlowControl As System.Windows.Forms.Label
    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnClearLog As System.Windows.Forms.Button
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents label24 As System.Windows.Forms.Label
    Friend WithEvents btnSniff As System.Windows.Forms.Button
    Friend WithEvents cbPorts As System.Windows.Forms.ComboBox
    Friend WithEvents editLog As System.Windows.Forms.TextBox
    Friend WithEvents SpSniffer As AxspsaxLib.AxSerialPortSniffer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.groupBox4 = New System.Windows.Forms.GroupBox
        Me.lbReceived = New System.Windows.Forms.Label
        Me.lbSent = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.edPasteOut = New System.Windows.Forms.TextBox
        Me.edReplaceOut = New System.Windows.Forms.TextBox
        Me.edReplaceIn = New System.Windows.Forms.TextBox
        Me.edPasteIn = New System.Windows.Forms.TextBox
        Me.chkOutgoingThread = New System.Windows.Forms.CheckBox
        Me.chkIncomingThread = New System.Windows.Forms.CheckBox
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.lbDCD = New System.Windows.Forms.Label
        Me.lbDTR = New System.Windows.Forms.Label
        Me.lbDSR = New System.Windows.Forms.Label
        Me.lbRTS = New System.Windows.Forms.Label
        Me.lbCTS = New System.Windows.Forms.Label
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.lbWTTC = New System.Windows.Forms.Label
        Me.lbWTTM = New System.Windows.Forms.Label
        Me.lbRTTC = New System.Windows.Forms.Label
        Me.lbRTTM = New System.Windows.Forms.Label
        Me.lbRIT = New System.Windows.Forms.Label
        Me.lbParity = New System.Windows.Forms.Label
        Me.lbStopbits = New System.Windows.Forms.Label
        Me.lbDatabits = New System.Windows.Forms.Label
        Me.lbBaudrate = New System.Windows.Forms.Label
        Me.lbStatus = New System.Windows.Forms.Label
        Me.lbFlowControl = New System.Windows.Forms.Label
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnClearLog = New System.Windows.Forms.Button
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.label24 = New System.Windows.Forms.Label
        Me.btnSniff = New System.Windows.Forms.Button
        Me.cbPorts = New System.Windows.Forms.ComboBox
        Me.editLog = New System.Windows.Forms.TextBox
        Me.SpSniffer = New AxspsaxLib.AxSerialPortSniffer
        Me.groupBox4.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        CType(Me.SpSniffer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.lbReceived)
        Me.groupBox4.Controls.Add(Me.lbSent)
        Me.groupBox4.Location = New System.Drawing.Point(13, 316)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(378, 36)
        Me.groupBox4.TabIndex = 41
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Send and receive"
        '
        'lbReceived
        '
        Me.lbReceived.Location = New System.Drawing.Point(168, 17)
        Me.lbReceived.Name = "lbReceived"
        Me.lbReceived.Size = New System.Drawing.Size(100, 14)
        Me.lbReceived.TabIndex = 1
        Me.lbReceived.Text = "Received: 0 bytes"
        '
        'lbSent
        '
        Me.lbSent.Location = New System.Drawing.Point(8, 17)
        Me.lbSent.Name = "lbSent"
        Me.lbSent.Size = New System.Drawing.Size(100, 13)
        Me.lbSent.TabIndex = 0
        Me.lbSent.Text = "Sent: 0 bytes"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(224, 432)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(28, 16)
        Me.label4.TabIndex = 40
        Me.label4.Text = "with:"
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(13, 163)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(93, 16)
        Me.label5.TabIndex = 42
        Me.label5.Text = "Select port name:"
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(10, 432)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(70, 15)
        Me.label3.TabIndex = 39
        Me.label3.Text = "Replace this:"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(224, 382)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(29, 16)
        Me.label2.TabIndex = 38
        Me.label2.Text = "with:"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(13, 382)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(72, 19)
        Me.label1.TabIndex = 37
        Me.label1.Text = "Replace this:"
        '
        'edPasteOut
        '
        Me.edPasteOut.Location = New System.Drawing.Point(254, 430)
        Me.edPasteOut.Name = "edPasteOut"
        Me.edPasteOut.Size = New System.Drawing.Size(135, 20)
        Me.edPasteOut.TabIndex = 31
        Me.edPasteOut.Text = ""
        '
        'edReplaceOut
        '
        Me.edReplaceOut.Location = New System.Drawing.Point(84, 431)
        Me.edReplaceOut.Name = "edReplaceOut"
        Me.edReplaceOut.Size = New System.Drawing.Size(135, 20)
        Me.edReplaceOut.TabIndex = 29
        Me.edReplaceOut.Text = ""
        '
        'edReplaceIn
        '
        Me.edReplaceIn.Location = New System.Drawing.Point(84, 380)
        Me.edReplaceIn.Name = "edReplaceIn"
        Me.edReplaceIn.Size = New System.Drawing.Size(135, 20)
        Me.edReplaceIn.TabIndex = 26
        Me.edReplaceIn.Text = ""
        '
        'edPasteIn
        '
        Me.edPasteIn.Location = New System.Drawing.Point(254, 380)
        Me.edPasteIn.Name = "edPasteIn"
        Me.edPasteIn.Size = New System.Drawing.Size(135, 20)
        Me.edPasteIn.TabIndex = 27
        Me.edPasteIn.Text = ""
        '
        'chkOutgoingThread
        '
        Me.chkOutgoingThread.Location = New System.Drawing.Point(13, 405)
        Me.chkOutgoingThread.Name = "chkOutgoingThread"
        Me.chkOutgoingThread.Size = New System.Drawing.Size(184, 24)
        Me.chkOutgoingThread.TabIndex = 28
        Me.chkOutgoingThread.Text = "Replace data in outgoing thread"
        '
        'chkIncomingThread
        '
        Me.chkIncomingThread.Location = New System.Drawing.Point(13, 356)
        Me.chkIncomingThread.Name = "chkIncomingThread"
        Me.chkIncomingThread.Size = New System.Drawing.Size(210, 24)
        Me.chkIncomingThread.TabIndex = 25
        Me.chkIncomingThread.Text = "Replace data in incoming thread"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.lbDCD)
        Me.groupBox3.Controls.Add(Me.lbDTR)
        Me.groupBox3.Controls.Add(Me.lbDSR)
        Me.groupBox3.Controls.Add(Me.lbRTS)
        Me.groupBox3.Controls.Add(Me.lbCTS)
        Me.groupBox3.Location = New System.Drawing.Point(255, 191)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(136, 124)
        Me.groupBox3.TabIndex = 35
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Port control line states"
        '
        'lbDCD
        '
        Me.lbDCD.Location = New System.Drawing.Point(16, 90)
        Me.lbDCD.Name = "lbDCD"
        Me.lbDCD.Size = New System.Drawing.Size(88, 14)
        Me.lbDCD.TabIndex = 15
        Me.lbDCD.Text = "DCD: Unknown"
        '
        'lbDTR
        '
        Me.lbDTR.Location = New System.Drawing.Point(16, 74)
        Me.lbDTR.Name = "lbDTR"
        Me.lbDTR.Size = New System.Drawing.Size(88, 14)
        Me.lbDTR.TabIndex = 14
        Me.lbDTR.Text = "DTR: Unknown"
        '
        'lbDSR
        '
        Me.lbDSR.Location = New System.Drawing.Point(16, 58)
        Me.lbDSR.Name = "lbDSR"
        Me.lbDSR.Size = New System.Drawing.Size(88, 14)
        Me.lbDSR.TabIndex = 13
        Me.lbDSR.Text = "DSR: Unknown"
        '
        'lbRTS
        '
        Me.lbRTS.Location = New System.Drawing.Point(17, 42)
        Me.lbRTS.Name = "lbRTS"
        Me.lbRTS.Size = New System.Drawing.Size(83, 14)
        Me.lbRTS.TabIndex = 12
        Me.lbRTS.Text = "RTS: Unknown"
        '
        'lbCTS
        '
        Me.lbCTS.Location = New System.Drawing.Point(18, 26)
        Me.lbCTS.Name = "lbCTS"
        Me.lbCTS.Size = New System.Drawing.Size(83, 14)
        Me.lbCTS.TabIndex = 11
        Me.lbCTS.Text = "CTS: Unknown"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.lbWTTC)
        Me.groupBox2.Controls.Add(Me.lbWTTM)
        Me.groupBox2.Controls.Add(Me.lbRTTC)
        Me.groupBox2.Controls.Add(Me.lbRTTM)
        Me.groupBox2.Controls.Add(Me.lbRIT)
        Me.groupBox2.Controls.Add(Me.lbParity)
        Me.groupBox2.Controls.Add(Me.lbStopbits)
        Me.groupBox2.Controls.Add(Me.lbDatabits)
        Me.groupBox2.Controls.Add(Me.lbBaudrate)
        Me.groupBox2.Controls.Add(Me.lbStatus)
        Me.groupBox2.Controls.Add(Me.lbFlowControl)
        Me.groupBox2.Location = New System.Drawing.Point(13, 191)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(235, 124)
        Me.groupBox2.TabIndex = 32
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Port details"
        '
        'lbWTTC
        '
        Me.lbWTTC.Location = New System.Drawing.Point(137, 82)
        Me.lbWTTC.Name = "lbWTTC"
        Me.lbWTTC.Size = New System.Drawing.Size(95, 14)
        Me.lbWTTC.TabIndex = 27
        Me.lbWTTC.Text = "WTTC: Unknown"
        '
        'lbWTTM
        '
        Me.lbWTTM.Location = New System.Drawing.Point(135, 66)
        Me.lbWTTM.Name = "lbWTTM"
        Me.lbWTTM.Size = New System.Drawing.Size(97, 14)
        Me.lbWTTM.TabIndex = 26
        Me.lbWTTM.Text = "WTTM: Unknown"
        '
        'lbRTTC
        '
        Me.lbRTTC.Location = New System.Drawing.Point(140, 50)
        Me.lbRTTC.Name = "lbRTTC"
        Me.lbRTTC.Size = New System.Drawing.Size(92, 14)
        Me.lbRTTC.TabIndex = 25
        Me.lbRTTC.Text = "RTTC: Unknown"
        '
        'lbRTTM
        '
        Me.lbRTTM.Location = New System.Drawing.Point(138, 34)
        Me.lbRTTM.Name = "lbRTTM"
        Me.lbRTTM.Size = New System.Drawing.Size(94, 14)
        Me.lbRTTM.TabIndex = 24
        Me.lbRTTM.Text = "RTTM: Unknown"
        '
        'lbRIT
        '
        Me.lbRIT.Location = New System.Drawing.Point(151, 18)
        Me.lbRIT.Name = "lbRIT"
        Me.lbRIT.Size = New System.Drawing.Size(81, 14)
        Me.lbRIT.TabIndex = 23
        Me.lbRIT.Text = "RIT: Unknown"
        '
        'lbParity
        '
        Me.lbParity.Location = New System.Drawing.Point(38, 82)
        Me.lbParity.Name = "lbParity"
        Me.lbParity.Size = New System.Drawing.Size(94, 14)
        Me.lbParity.TabIndex = 15
        Me.lbParity.Text = "Parity: Unknown"
        '
        'lbStopbits
        '
        Me.lbStopbits.Location = New System.Drawing.Point(25, 66)
        Me.lbStopbits.Name = "lbStopbits"
        Me.lbStopbits.Size = New System.Drawing.Size(96, 14)
        Me.lbStopbits.TabIndex = 14
        Me.lbStopbits.Text = "Stopbits: Unknown"
        '
        'lbDatabits
        '
        Me.lbDatabits.Location = New System.Drawing.Point(26, 50)
        Me.lbDatabits.Name = "lbDatabits"
        Me.lbDatabits.Size = New System.Drawing.Size(101, 14)
        Me.lbDatabits.TabIndex = 13
        Me.lbDatabits.Text = "Databits: Unknown"
        '
        'lbBaudrate
        '
        Me.lbBaudrate.Location = New System.Drawing.Point(22, 34)
        Me.lbBaudrate.Name = "lbBaudrate"
        Me.lbBaudrate.Size = New System.Drawing.Size(109, 14)
        Me.lbBaudrate.TabIndex = 12
        Me.lbBaudrate.Text = "Baudrate: Unknown"
        '
        'lbStatus
        '
        Me.lbStatus.Location = New System.Drawing.Point(35, 18)
        Me.lbStatus.Name = "lbStatus"
        Me.lbStatus.Size = New System.Drawing.Size(97, 14)
        Me.lbStatus.TabIndex = 11
        Me.lbStatus.Text = "Status: Unknown"
        '
        'lbFlowControl
        '
        Me.lbFlowControl.Location = New System.Drawing.Point(8, 98)
        Me.lbFlowControl.Name = "lbFlowControl"
        Me.lbFlowControl.Size = New System.Drawing.Size(125, 14)
        Me.lbFlowControl.TabIndex = 22
        Me.lbFlowControl.Text = "Flow control: Unknown "
        '
        'pictureBox1
        '
        Me.pictureBox1.BackgroundImage = CType(resources.GetObject("pictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(-3, 0)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(407, 73)
        Me.pictureBox1.TabIndex = 30
        Me.pictureBox1.TabStop = False
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(311, 552)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 25)
        Me.btnExit.TabIndex = 36
        Me.btnExit.Text = "Exit"
        '
        'btnClearLog
        '
        Me.btnClearLog.Location = New System.Drawing.Point(13, 552)
        Me.btnClearLog.Name = "btnClearLog"
        Me.btnClearLog.Size = New System.Drawing.Size(75, 25)
        Me.btnClearLog.TabIndex = 34
        Me.btnClearLog.Text = "Clear Log"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.label24)
        Me.groupBox1.Location = New System.Drawing.Point(13, 72)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(378, 83)
        Me.groupBox1.TabIndex = 22
        Me.groupBox1.TabStop = False
        '
        'label24
        '
        Me.label24.Location = New System.Drawing.Point(5, 11)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(363, 64)
        Me.label24.TabIndex = 0
        Me.label24.Text = "This sample demonstrates most features of Serial Port Sniffer ActiveX Control by " & _
            "Meltara Software. Please, select the port that you want to sniff and press ""Start" & _
            " sniffing"". All the captured data and events will be shown in Activity log below." & _
            " Note, that this sample should be the first to open the desired serial port to b" & _
            "e able to sniff it."
        '
        'btnSniff
        '
        Me.btnSniff.Location = New System.Drawing.Point(281, 165)
        Me.btnSniff.Name = "btnSniff"
        Me.btnSniff.Size = New System.Drawing.Size(110, 20)
        Me.btnSniff.TabIndex = 24
        Me.btnSniff.Text = "Start sniffing"
        '
        'cbPorts
        '
        Me.cbPorts.ItemHeight = 13
        Me.cbPorts.Location = New System.Drawing.Point(105, 163)
        Me.cbPorts.Name = "cbPorts"
        Me.cbPorts.Size = New System.Drawing.Size(160, 21)
        Me.cbPorts.TabIndex = 23
        Me.cbPorts.Text = "comboPorts"
        '
        'editLog
        '
        Me.editLog.Location = New System.Drawing.Point(13, 461)
        Me.editLog.MaxLength = 2147483647
        Me.editLog.Multiline = True
        Me.editLog.Name = "editLog"
        Me.editLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.editLog.Size = New System.Drawing.Size(375, 82)
        Me.editLog.TabIndex = 44
        Me.editLog.Text = ""
        '
        'SpSniffer
        '
        Me.SpSniffer.Enabled = True
        Me.SpSniffer.Location = New System.Drawing.Point(208, 568)
        Me.SpSniffer.Name = "SpSniffer"
        Me.SpSniffer.OcxState = CType(resources.GetObject("SpSniffer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SpSniffer.Size = New System.Drawing.Size(32, 32)
        Me.SpSniffer.TabIndex = 45
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(401, 590)
        Me.Controls.Add(Me.SpSniffer)
        Me.Controls.Add(Me.editLog)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.label5)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.edPasteOut)
        Me.Controls.Add(Me.edReplaceOut)
        Me.Controls.Add(Me.edReplaceIn)
        Me.Controls.Add(Me.edPasteIn)
        Me.Controls.Add(Me.chkOutgoingThread)
        Me.Controls.Add(Me.chkIncomingThread)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnClearLog)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.btnSniff)
        Me.Controls.Add(Me.cbPorts)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "VB.NET Example"
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        CType(Me.SpSniffer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
