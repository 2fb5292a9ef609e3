' Form1 driven through the sniffer stand-in, with the session helper of the C# tests.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class Form1Tests
    Private session As Session

    <SetUp>
    Public Sub Sniff()
        session = New Session(Function() New Global.VB.NETExample.Form1(), "COM1", "COM2")
        session.Click("btnSniff")
        session.Connect()
    End Sub

    <TearDown>
    Public Sub Close()
        session.Dispose()
    End Sub

    Private ReadOnly Property Log As String
        Get
            Return session.Text("editLog")
        End Get
    End Property

    <Test>
    Public Sub ListsTheRegisteredPorts()
        Dim ports As ComboBox = session.Get(Of ComboBox)("cbPorts")
        CollectionAssert.AreEquivalent(New String() {"COM1", "COM2"}, ports.Items)
        Assert.AreEqual(0, ports.SelectedIndex)
    End Sub

    <Test>
    Public Sub StartsAndStopsSniffing()
        Assert.AreEqual("Stop sniffing", session.Text("btnSniff"))
        Assert.IsFalse(session.Get(Of ComboBox)("cbPorts").Enabled)
        session.Click("btnSniff")
        Assert.AreEqual("Start sniffing", session.Text("btnSniff"))
        Assert.IsTrue(session.Get(Of ComboBox)("cbPorts").Enabled)
        Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", session.TcpPort).Close())
    End Sub

    <Test>
    Public Sub FailedStartLeavesTheFormReadyToStart()
        session.Click("btnSniff")
        session.Get(Of ComboBox)("cbPorts").Text = "COM9"
        session.Click("btnSniff")
        Assert.AreEqual("Start sniffing", session.Text("btnSniff"))
        Assert.IsTrue(session.Get(Of ComboBox)("cbPorts").Enabled)
    End Sub

    <Test>
    Public Sub ShowsOpenAndCloseAndForgetsTheSettingsOnClose()
        Dim labels As String() = {"lbBaudrate", "lbDatabits", "lbStopbits", "lbParity", "lbFlowControl", "lbRIT", "lbRTTM", "lbRTTC", "lbWTTM", "lbWTTC", "lbCTS", "lbRTS", "lbDTR", "lbDSR", "lbDCD"}
        Assert.AreEqual("open /usr/bin/term", session.Send("open /usr/bin/term"))
        Assert.AreEqual("Status: open", session.Text("lbStatus"))
        StringAssert.Contains("Serial port opened.", Log)
        StringAssert.Contains("Application: /usr/bin/term", Log)
        For Each line As String In New String() {"baud 9600", "line 0 0 8", "handflow 1 67 0 0", "timeouts 1 2 3 4 5", "cts 1", "rts 1", "dtr 1", "dsr 1", "dcd 1"}
            session.Send(line)
        Next
        For Each name As String In labels
            StringAssert.DoesNotEndWith("Unknown", session.Text(name))
        Next
        session.Send("close")
        Assert.AreEqual("Status: close", session.Text("lbStatus"))
        StringAssert.Contains("Serial port closed", Log)
        For Each name As String In labels
            StringAssert.EndsWith(": Unknown", session.Text(name))
        Next
    End Sub

    <Test>
    Public Sub ShowsThePortSettings()
        Assert.AreEqual("baud 9600", session.Send("baud 9600"))
        Assert.AreEqual("line 2 1 7", session.Send("line 2 1 7"))
        session.Send("handflow 26 128 2048 512")
        session.Send("timeouts 1 2 3 4 5")
        Assert.AreEqual("Baudrate: 9600", session.Text("lbBaudrate"))
        Assert.AreEqual("Data bits:  7", session.Text("lbDatabits"))
        Assert.AreEqual("Stop Bits:  2", session.Text("lbStopbits"))
        Assert.AreEqual("Parity:  odd", session.Text("lbParity"))
        Assert.AreEqual("Flow control: Hardware", session.Text("lbFlowControl"))
        StringAssert.Contains("XOnL: 0x800", Log)
        Assert.AreEqual(New String() {"RIT: 1", "RTTM: 2", "RTTC: 3", "WTTM: 4", "WTTC: 5"},
            New String() {session.Text("lbRIT"), session.Text("lbRTTM"), session.Text("lbRTTC"), session.Text("lbWTTM"), session.Text("lbWTTC")})
    End Sub

    <Test>
    Public Sub ShowsTheControlLines()
        For Each line As String In New String() {"cts 1", "dsr 0", "dtr 1", "rts 0", "dcd 1", "ring 1", "breakv 1", "breakr 0"}
            Assert.AreEqual(line, session.Send(line))
        Next
        Assert.AreEqual("CTS: Up", session.Text("lbCTS"))
        Assert.AreEqual("DSR: Down", session.Text("lbDSR"))
        Assert.AreEqual("DTR: Up", session.Text("lbDTR"))
        Assert.AreEqual("RTS: Down", session.Text("lbRTS"))
        Assert.AreEqual("DCD: Up", session.Text("lbDCD"))
        StringAssert.Contains("Ring state is Up", Log)
        StringAssert.Contains("Application send 'Break Up'", Log)
        StringAssert.Contains("Application receive 'Break Down'", Log)
    End Sub

    <Test>
    Public Sub LogsAndCountsTheData()
        Assert.AreEqual("write hello", session.Send("write hello"))
        Assert.AreEqual("read hi", session.Send("read hi"))
        session.Send("write abc")
        Assert.AreEqual("Sent: 8 bytes", session.Text("lbSent"))
        Assert.AreEqual("Received: 2 bytes", session.Text("lbReceived"))
        StringAssert.Contains("Write to port 5 byte(s)" & vbCrLf, Log)
        StringAssert.Contains("Read from port 2 byte(s)" & vbCrLf, Log)
        StringAssert.Contains("] hello" & vbCrLf, Log)
    End Sub

    <Test>
    Public Sub ReplacesTheDataThatGoesOn()
        session.Get(Of CheckBox)("chkOutgoingThread").Checked = True
        session.Get(Of TextBox)("edReplaceOut").Text = "b"
        session.Get(Of TextBox)("edPasteOut").Text = "xyz"
        session.Get(Of CheckBox)("chkIncomingThread").Checked = True
        session.Get(Of TextBox)("edReplaceIn").Text = "OK"
        session.Get(Of TextBox)("edPasteIn").Text = "!"
        Assert.AreEqual("write axyzc", session.Send("write abc"))
        Assert.AreEqual("read !!", session.Send("read OKOK"))
        Assert.AreEqual("write def", session.Send("write def"))
        Assert.AreEqual("Sent: 8 bytes", session.Text("lbSent"))
        Assert.AreEqual("Received: 2 bytes", session.Text("lbReceived"))
        StringAssert.Contains("Replace outgoing: abc with: axyzc", Log)
        Assert.AreEqual("write axyzc" & ChrW(233), session.Send("write abc" & ChrW(233)))
        Assert.AreEqual("read !" & ChrW(233), session.Send("read OK" & ChrW(233)))
        session.Get(Of TextBox)("edPasteOut").Text = ""
        Assert.AreEqual("write abc", session.Send("write abc"))
    End Sub

    <Test>
    Public Sub ClearsTheLog()
        session.Send("baud 300")
        session.Click("btnClearLog")
        Assert.AreEqual("", Log)
    End Sub

    <Test>
    Public Sub ExitStopsSniffing()
        session.Click("btnExit")
        Assert.IsTrue(session.Form.IsDisposed)
        Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", session.TcpPort).Close())
    End Sub

    <TestCase("handflow 1 67 0 0", "Xon/Xoff")>
    <TestCase("handflow 27 67 0 0", "None")>
    <TestCase("handflow 1 195 0 0", "None")>
    <TestCase("handflow 26 128 0 0", "Hardware")>
    <TestCase("handflow 24 128 0 0", "None")>
    <TestCase("handflow 26 129 0 0", "None")>
    Public Sub ClassifiesTheFlowControl(handflow As String, shown As String)
        session.Send(handflow)
        Assert.AreEqual("Flow control: " & shown, session.Text("lbFlowControl"))
    End Sub

    <TestCase(0, "Stop Bits:  1", 0, "Parity:  no parity")>
    <TestCase(1, "Stop Bits:  1,5", 3, "Parity:  mark")>
    <TestCase(2, "Stop Bits:  2", 4, "Parity:  space")>
    <TestCase(3, "Stop bits: Unknown", 5, "Parity: Unknown")>
    Public Sub MapsStopBitsAndParity(stopBits As Integer, stopBitsShown As String, parity As Integer, parityShown As String)
        session.Send(String.Format("line {0} {1} 8", stopBits, parity))
        Assert.AreEqual(stopBitsShown, session.Text("lbStopbits"))
        Assert.AreEqual(parityShown, session.Text("lbParity"))
        Assert.AreEqual(stopBits < 3, Log.Contains("Stop Bits = "))
        Assert.AreEqual(parity < 5, Log.Contains("Parity = "))
    End Sub
End Class
