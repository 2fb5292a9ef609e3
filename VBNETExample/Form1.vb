' Shows what happens on one serial port watched by the sniffer control. The user picks a port, the
' sniff button starts or stops watching it, and each event from the control is written to a
' timestamped log and, for most events, to a status label. Read and write handlers decode their
' byte buffers as Latin-1 so each byte becomes one character, can replace a text pattern, hand the
' re-encoded bytes back through the event data and add their length to running totals. When an
' application closes the port, the per-port labels are reset, while the two byte totals are never
' reset.
Imports System.Text

Public Class Form1

    ''' <summary>
    ''' Running total of bytes written to the port, counted after any outgoing replacement and kept
    ''' across stopping and restarting the sniffer.
    ''' </summary>
    Private bytesSent As Integer
    ''' <summary>
    ''' Running total of bytes read from the port, counted after any incoming replacement and
    ''' likewise never reset.
    ''' </summary>
    Private bytesReceived As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' list the available ports
        For i = 0 To SpSniffer.CountPorts - 1
            cbPorts.Items.Add(SpSniffer.GetPortName(i))
        Next

        ' select the first available port
        If cbPorts.Items.Count > 0 Then
            cbPorts.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Prefixes the message with the current local time in long time format and ends it with CR LF,
    ''' so each call appends exactly one line to the log box.
    ''' </summary>
    Private Sub AddLog(ByVal message As String)
        Dim time As DateTime = DateTime.Now
        Dim logMessage As String

        logMessage = "[" + time.ToLongTimeString() + "] " + message + Chr(13) + Chr(10)
        editLog.AppendText(logMessage)
    End Sub

    Private Sub SpSniffer_OnCTS(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnCTSEvent) Handles SpSniffer.OnCTS
        ' Here and in the other line-state handlers, True is shown as "Up" and False as "Down",
        ' both in the log and in the matching label.
        AddLog("CTS state is " + IIf(e.cts, "Up", "Down"))
        lbCTS.Text = "CTS: " + IIf(e.cts, "Up", "Down")
    End Sub

    Private Sub SpSniffer_OnOpenClose(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnOpenCloseEvent) Handles SpSniffer.OnOpenClose
        AddLog("====================================")
        AddLog("Serial port " + IIf(e.bOpen, "opened.", "closed"))
        AddLog("====================================")
        ' change status and port information
        If (e.bOpen) Then
            ' the port is opened by some process
            lbStatus.Text = "Status: open"
            AddLog("Application: " + e.szPath)
        Else
            ' the port is closed by some process
            lbStatus.Text = "Status: close"
            lbBaudrate.Text = "Baudrate: Unknown"
            lbDatabits.Text = "Data bits: Unknown"
            lbStopbits.Text = "Stop bits: Unknown"
            lbParity.Text = "Parity: Unknown"
            lbFlowControl.Text = "Flow control: Unknown"
            lbRIT.Text = "RIT: Unknown"
            lbRTTM.Text = "RTTM: Unknown"
            lbRTTC.Text = "RTTC: Unknown"
            lbWTTM.Text = "WTTM: Unknown"
            lbWTTC.Text = "WTTC: Unknown"
            lbCTS.Text = "CTS: Unknown"
            lbRTS.Text = "RTS: Unknown"
            lbDTR.Text = "DTR: Unknown"
            lbDSR.Text = "DSR: Unknown"
            lbDCD.Text = "DCD: Unknown"
        End If
    End Sub

    Private Sub SpSniffer_OnTimeouts(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnTimeoutsEvent) Handles SpSniffer.OnTimeouts
        ' The five timeout values are logged and shown under the same short names in both places.
        AddLog("Timeouts is changed to:")
        AddLog("   RIT  = " + e.readIntervalTimeout.ToString())
        AddLog("   RTTM = " + e.readTotalTimeoutMultiplier.ToString())
        AddLog("   RTTC = " + e.readTotalTimeoutConstant.ToString())
        AddLog("   WTTM = " + e.writeTotalTimeoutMultiplier.ToString())
        AddLog("   WTTC = " + e.writeTotalTimeoutConstant.ToString())

        lbRIT.Text = "RIT: " + e.readIntervalTimeout.ToString()
        lbRTTM.Text = "RTTM: " + e.readTotalTimeoutMultiplier.ToString()
        lbRTTC.Text = "RTTC: " + e.readTotalTimeoutConstant.ToString()
        lbWTTM.Text = "WTTM: " + e.writeTotalTimeoutMultiplier.ToString()
        lbWTTC.Text = "WTTC: " + e.writeTotalTimeoutConstant.ToString()
    End Sub

    Private Sub SpSniffer_OnWrite(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnWriteEvent) Handles SpSniffer.OnWrite
        Dim len As Integer
        Dim sMessage, sChangedMessage As String

        ' An empty buffer skips decoding, replacement, counting and logging altogether.
        len = e.data.GetLength(0)
        If (len > 0) Then
            ' Code page 28591 is Latin-1, which maps each byte 0 to 255 to the character with the
            ' same code, so the string has one character per byte and converting back yields the
            ' same bytes.
            sMessage = Encoding.GetEncoding(28591).GetString(e.data)
            ' Replacement runs only when the checkbox is ticked and both text boxes are non-empty;
            ' String.Replace throws on an empty search string, so that test must stay.
            If (chkOutgoingThread.Checked And edReplaceOut.Text.Length > 0 And edPasteOut.Text.Length > 0) Then
                sChangedMessage = sMessage.Replace(edReplaceOut.Text, edPasteOut.Text)
                ' Only a buffer whose text actually changed is re-encoded and handed back;
                ' unmatched data keeps its original byte array.
                If (sChangedMessage <> sMessage) Then
                    ' convert message from UNICODE to ANSI format
                    Dim Latin1 As Encoding = Encoding.GetEncoding(28591)
                    Dim Unicode As Encoding = Encoding.Unicode
                    Dim unicodeBytes As Byte() = Unicode.GetBytes(sChangedMessage)
                    ' Latin-1 gives one byte per character, so the new buffer's length equals
                    ' sChangedMessage.Length. Example: "AB" replaced by "XYZ" turns 2 bytes into
                    ' 3.
                    Dim latin1Bytes As Byte() = Encoding.Convert(Unicode, Latin1, unicodeBytes)

                    ' The new buffer may be longer or shorter than the old one, and the total
                    ' below is taken from this new length.
                    e.data = latin1Bytes
                    AddLog("Replace outgoing: " + sMessage + " with: " + sChangedMessage)

                    ' From here on the log shows the replaced text, matching the bytes that were
                    ' handed back.
                    sMessage = sChangedMessage
                End If
            End If

            ' update the statistic
            bytesSent = bytesSent + e.data.GetLength(0)
            lbSent.Text = "Sent: " + bytesSent.ToString("D") + " bytes"

            ' update the log
            AddLog("Write to port " + sMessage.Length.ToString + " byte(s)")
            AddLog(sMessage)
        End If
    End Sub

    Private Sub btnSniff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSniff.Click
        ' The button toggles by asking the control whether it is sniffing. The port box and
        ' caption change only when Start or Stop returns True, so after a failure the UI stays as
        ' it was.
        If (SpSniffer.IsSniffed) Then
            If SpSniffer.Stop() Then
                ' enable to select port name
                cbPorts.Enabled = True

                ' change the button for starting sniff
                btnSniff.Text = "Start sniffing"
            End If
        Else
            If SpSniffer.Start(cbPorts.Text) Then
                ' disable to select port name
                cbPorts.Enabled = False

                ' change the button for stopping sniff
                btnSniff.Text = "Stop sniffing"
            End If
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' The form closes only once stopping has succeeded; if Stop returns False, the form stays
        ' open and sniffing continues.
        If SpSniffer.IsSniffed Then
            If SpSniffer.Stop() Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    Private Sub btnClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLog.Click
        editLog.Clear()
    End Sub

    Private Sub SpSniffer_OnRTS(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnRTSEvent) Handles SpSniffer.OnRTS
        AddLog("RTS state is " + IIf(e.rts, "Up", "Down"))
        lbRTS.Text = "RTS: " + IIf(e.rts, "Up", "Down")
    End Sub

    Private Sub SpSniffer_OnBaudRate(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnBaudRateEvent) Handles SpSniffer.OnBaudRate
        ' change the label indicated baudrate
        lbBaudrate.Text = "Baudrate: " + System.Convert.ToString(e.baudRate)

        ' show baudrate in the log
        AddLog("BaudRate changed to " + System.Convert.ToString(e.baudRate))
    End Sub

    Private Sub SpSniffer_OnDCD(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnDCDEvent) Handles SpSniffer.OnDCD
        AddLog("DCD state is " + IIf(e.dcd, "Up", "Down"))
        lbDCD.Text = "DCD: " + IIf(e.dcd, "Up", "Down")
    End Sub

    Private Sub SpSniffer_OnDSR(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnDSREvent) Handles SpSniffer.OnDSR
        AddLog("DSR state is " + IIf(e.dsr, "Up", "Down"))
        lbDSR.Text = "DSR: " + IIf(e.dsr, "Up", "Down")
    End Sub

    Private Sub SpSniffer_OnDTR(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnDTREvent) Handles SpSniffer.OnDTR
        AddLog("DTR state is " + IIf(e.dtr, "Up", "Down"))
        lbDTR.Text = "DTR: " + IIf(e.dtr, "Up", "Down")
    End Sub

    Private Sub SpSniffer_OnHandflow(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnHandflowEvent) Handles SpSniffer.OnHandflow
        Dim s As String

        AddLog("Flow control changed to:")
        ' Each raw flow control value is logged in hex, for example 26 appears as 0x1A.
        s = String.Format("    CHSh: 0x{0:X}", e.controlHandShake)
        AddLog(s)
        s = String.Format("    FR: 0x{0:X}", e.flowReplace)
        AddLog(s)
        s = String.Format("    XOnL: 0x{0:X}", e.xOnLimit)
        AddLog(s)
        s = String.Format("    XOffL: 0x{0:X}", e.xOffLimit)
        AddLog(s)

        ' look for certain flow control and show it
        If (e.controlHandShake And 1) = 1 And _
            (e.flowReplace And 67) = 67 And _
            (e.controlHandShake And 26) = 0 And _
            (e.flowReplace And 128) = 0 Then
            lbFlowControl.Text = "Flow control: Xon/Xoff"
        ElseIf (e.controlHandShake And 26) = 26 And _
            (e.flowReplace And 128) = 128 And _
            (e.flowReplace And 3) = 0 Then
            lbFlowControl.Text = "Flow control: Hardware"
        Else
            lbFlowControl.Text = "Flow control: None"
        End If
    End Sub

    Private Sub SpSniffer_OnLineControl(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnLineControlEvent) Handles SpSniffer.OnLineControl
        ' show information about the changed line control.
        AddLog("Line control is changed to:")
        AddLog("    WordLen = " + e.wordLength.ToString())

        ' show information about the changed line control.
        lbDatabits.Text = "Data bits:  " + e.wordLength.ToString()

        ' Codes 0, 1 and 2 mean 1, 1.5 and 2 stop bits; any other code only sets the label to
        ' Unknown and writes no log line.
        Select Case e.stopBits
            Case 0
                AddLog("    Stop Bits = 1")
                lbStopbits.Text = "Stop Bits:  1"
            Case 1
                AddLog("    Stop Bits = 1,5")
                lbStopbits.Text = "Stop Bits:  1,5"
            Case 2
                AddLog("    Stop Bits = 2")
                lbStopbits.Text = "Stop Bits:  2"
            Case Else
                lbStopbits.Text = "Stop bits: Unknown"
        End Select

        ' Codes 0 to 4 mean none, odd, even, mark and space; any other code only sets the label to
        ' Unknown and writes no log line.
        Select Case e.parity
            Case 0
                AddLog("    Parity = no parity")
                lbParity.Text = "Parity:  no parity"
            Case 1
                AddLog("    Parity = odd")
                lbParity.Text = "Parity:  odd"
            Case 2
                AddLog("    Parity = even")
                lbParity.Text = "Parity:  even"
            Case 3
                AddLog("    Parity = mark")
                lbParity.Text = "Parity:  mark"
            Case 4
                AddLog("    Parity = space")
                lbParity.Text = "Parity:  space"
            Case Else
                lbParity.Text = "Parity: Unknown"
        End Select
    End Sub

    Private Sub SpSniffer_OnRead(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnReadEvent) Handles SpSniffer.OnRead
        Dim len As Integer
        Dim sMessage, sChangedMessage As String

        ' Mirrors the write handler but uses the incoming checkbox and text boxes and adds to
        ' bytesReceived.
        len = e.data.GetLength(0)
        If (len > 0) Then
            sMessage = Encoding.GetEncoding(28591).GetString(e.data)
            If (chkIncomingThread.Checked And edReplaceIn.Text.Length > 0 And edPasteIn.Text.Length > 0) Then
                ' replace data in the incoming buffer
                sChangedMessage = sMessage.Replace(edReplaceIn.Text, edPasteIn.Text)
                If (sChangedMessage <> sMessage) Then
                    ' convert message from UNICODE to ANSI format
                    Dim Latin1 As Encoding = Encoding.GetEncoding(28591)
                    Dim Unicode As Encoding = Encoding.Unicode
                    Dim unicodeBytes As Byte() = Unicode.GetBytes(sChangedMessage)
                    Dim latin1Bytes As Byte() = Encoding.Convert(Unicode, Latin1, unicodeBytes)

                    ' As in the write handler, the replacement may change the buffer length, and
                    ' the received total below counts the new length.
                    e.data = latin1Bytes

                    AddLog("Replace incoming: " + sMessage + " with: " + sChangedMessage)

                    sMessage = sChangedMessage
                End If
            End If

            ' update the statistic
            bytesReceived = bytesReceived + e.data.GetLength(0)
            lbReceived.Text = "Received: " + bytesReceived.ToString("D") + " bytes"

            ' update the log
            AddLog("Read from port " + sMessage.Length.ToString + " byte(s)")
            AddLog(sMessage)
        End If
    End Sub

    Private Sub SpSniffer_OnRing(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnRingEvent) Handles SpSniffer.OnRing
        ' Ring and the two break events are only logged and have no status label.
        AddLog("Ring state is " + IIf(e.ring, "Up", "Down"))
    End Sub

    Private Sub SpSniffer_OnBreakVirtual(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnBreakVirtualEvent) Handles SpSniffer.OnBreakVirtual
        ' Break events from the application side are logged as sent; the real break event below is
        ' logged as received.
        AddLog("Application send 'Break " + IIf(e.bBreak, "Up'", "Down'"))
    End Sub

    Private Sub SpSniffer_OnBreakReal(ByVal sender As Object, ByVal e As AxspsaxLib._ISerialPortSnifferEvents_OnBreakRealEvent) Handles SpSniffer.OnBreakReal
        AddLog("Application receive 'Break " + IIf(e.bBreak, "Up'", "Down'"))
    End Sub
End Class
