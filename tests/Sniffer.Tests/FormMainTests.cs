namespace Sniffer.Tests
{
    using System;
    using System.Net.Sockets;
    using System.Windows.Forms;
    using NUnit.Framework;

    [TestFixture, Apartment(System.Threading.ApartmentState.STA)]
    public class FormMainTests
    {
        private Session session;

        [SetUp]
        public void Sniff()
        {
            this.session = new Session(() => new csExample.FormMain(), "COM1", "COM2");
            this.session.Click("btnSniff");
            this.session.Connect();
        }

        [TearDown]
        public void Close()
        {
            this.session.Dispose();
        }

        private string Log
        {
            get { return this.session.Text("lbLog"); }
        }

        [Test]
        public void ListsTheRegisteredPorts()
        {
            ComboBox ports = this.session.Get<ComboBox>("cbPort");
            CollectionAssert.AreEquivalent(new[] { "COM1", "COM2" }, ports.Items);
            Assert.AreEqual(0, ports.SelectedIndex);
        }

        [Test]
        public void ShowsAMessageWhenNoPortsAreRegistered()
        {
            this.session.Dispose();
            string shown = null;
            Timer timer = new Timer { Interval = 50 };
            timer.Tick += delegate
            {
                foreach (Form open in Application.OpenForms)
                {
                    if (open.GetType().Name == "MessageBoxForm")
                    {
                        shown = (string)open.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(open);
                        timer.Stop();
                        open.Close();
                        return;
                    }
                }
            };
            timer.Start();
            this.session = new Session(() => new csExample.FormMain());
            StringAssert.Contains("Object reference", shown);
            Assert.IsEmpty(this.session.Get<ComboBox>("cbPort").Items);
        }

        [Test]
        public void StartsAndStopsSniffing()
        {
            Assert.AreEqual("Stop sniffing", this.session.Text("btnSniff"));
            Assert.IsFalse(this.session.Get<ComboBox>("cbPort").Enabled);
            this.session.Click("btnSniff");
            Assert.AreEqual("Start sniffing ", this.session.Text("btnSniff"));
            Assert.IsTrue(this.session.Get<ComboBox>("cbPort").Enabled);
            Assert.Throws<SocketException>(() => new TcpClient("127.0.0.1", this.session.TcpPort));
        }

        [Test]
        public void FailedStartLeavesTheFormReadyToStart()
        {
            this.session.Click("btnSniff");
            this.session.Get<ComboBox>("cbPort").Text = "COM9";
            this.session.Click("btnSniff");
            Assert.AreEqual("Start sniffing ", this.session.Text("btnSniff"));
            Assert.IsTrue(this.session.Get<ComboBox>("cbPort").Enabled);
        }

        [Test]
        public void ShowsOpenAndCloseWithTheApplication()
        {
            Assert.AreEqual("open /usr/bin/term", this.session.Send("open /usr/bin/term"));
            Assert.AreEqual("Status: open", this.session.Text("lbStatus"));
            StringAssert.Contains("Serial port opened.", this.Log);
            StringAssert.Contains("Application: /usr/bin/term", this.Log);
            this.session.Send("close");
            Assert.AreEqual("Status: close", this.session.Text("lbStatus"));
            StringAssert.Contains("Serial port closed", this.Log);
        }

        [Test]
        public void ShowsThePortSettings()
        {
            Assert.AreEqual("baud 9600", this.session.Send("baud 9600"));
            Assert.AreEqual("line 2 1 7", this.session.Send("line 2 1 7"));
            this.session.Send("handflow 26 128 2048 512");
            this.session.Send("timeouts 1 2 3 4 5");
            Assert.AreEqual("Baudrate: 9600", this.session.Text("lbBaudrate"));
            Assert.AreEqual("Data Bits:  7", this.session.Text("lbDatabits"));
            Assert.AreEqual("Stop Bits:  2", this.session.Text("lbStopbits"));
            Assert.AreEqual("Parity:  odd", this.session.Text("lbParity"));
            Assert.AreEqual("Flow Control: Hardware", this.session.Text("lbFlowControl"));
            StringAssert.Contains("XOn Limit  = 800", this.Log);
            Assert.AreEqual(new[] { "RIT: 1", "RTTM: 2", "RTTC: 3", "WTTM: 4", "WTTC: 5" }, new[]
            {
                this.session.Text("lbRIT"), this.session.Text("lbRTTM"), this.session.Text("lbRTTC"),
                this.session.Text("lbWTTM"), this.session.Text("lbWTTC")
            });
        }

        [Test]
        public void ShowsTheControlLines()
        {
            foreach (string line in new[] { "cts 1", "dsr 0", "dtr 1", "rts 0", "dcd 1", "ring 1", "breakv 1", "breakr 0" })
            {
                Assert.AreEqual(line, this.session.Send(line));
            }
            Assert.AreEqual("CTS: ON", this.session.Text("lbCTS"));
            Assert.AreEqual("DSR: OFF", this.session.Text("lbDSR"));
            Assert.AreEqual("DTR: ON", this.session.Text("lbDTR"));
            Assert.AreEqual("RTS: OFF", this.session.Text("lbRTS"));
            Assert.AreEqual("DCD: ON", this.session.Text("lbDCD"));
            StringAssert.Contains("Ring state is ON", this.Log);
            StringAssert.Contains("Application send \"Break ON\"", this.Log);
            StringAssert.Contains("Application receive \"Break OFF\"", this.Log);
        }

        [Test]
        public void LogsAndCountsTheData()
        {
            Assert.AreEqual("write hello", this.session.Send("write hello"));
            Assert.AreEqual("read hi", this.session.Send("read hi"));
            this.session.Send("write abc");
            Assert.AreEqual("Sent: 8 bytes", this.session.Text("lbSent"));
            Assert.AreEqual("Received: 2 bytes", this.session.Text("lbReceived"));
            StringAssert.Contains("Sent: 5 byte(s)\r\n", this.Log);
            StringAssert.Contains("] hello\r\n", this.Log);
        }

        [Test]
        public void ReplacesTheDataThatGoesOn()
        {
            this.session.Get<CheckBox>("chkOutgoingThread").Checked = true;
            this.session.Get<TextBox>("edReplaceOut").Text = "b";
            this.session.Get<TextBox>("edPasteOut").Text = "xyz";
            this.session.Get<CheckBox>("chkIncomingThread").Checked = true;
            this.session.Get<TextBox>("edReplaceIn").Text = "OK";
            this.session.Get<TextBox>("edPasteIn").Text = "!";
            Assert.AreEqual("write axyzc", this.session.Send("write abc"));
            Assert.AreEqual("read !!", this.session.Send("read OKOK"));
            Assert.AreEqual("write def", this.session.Send("write def"));
            Assert.AreEqual("Sent: 8 bytes", this.session.Text("lbSent"));
            Assert.AreEqual("Received: 2 bytes", this.session.Text("lbReceived"));
            StringAssert.Contains("Replace outgoing: abc with: axyzc", this.Log);
            this.session.Get<TextBox>("edPasteOut").Text = "";
            Assert.AreEqual("write abc", this.session.Send("write abc"));
        }

        [Test]
        public void ClearsTheLog()
        {
            this.session.Send("baud 300");
            this.session.Click("btnClearLog");
            Assert.AreEqual("", this.Log);
        }

        [Test]
        public void ClosingStopsSniffing()
        {
            this.session.Form.Close();
            Assert.IsTrue(this.session.Form.IsDisposed);
            Assert.Throws<SocketException>(() => new TcpClient("127.0.0.1", this.session.TcpPort));
        }

        [TestCase("handflow 1 67 0 0", "Xon/Xoff")]
        [TestCase("handflow 27 67 0 0", "None")]
        [TestCase("handflow 1 195 0 0", "None")]
        [TestCase("handflow 26 128 0 0", "Hardware")]
        [TestCase("handflow 24 128 0 0", "None")]
        [TestCase("handflow 26 129 0 0", "None")]
        public void ClassifiesTheFlowControl(string handflow, string shown)
        {
            this.session.Send(handflow);
            Assert.AreEqual("Flow Control: " + shown, this.session.Text("lbFlowControl"));
        }

        [TestCase(0, "Stop Bits:  1", 0, "Parity:  no parity")]
        [TestCase(1, "Stop Bits:  1,5", 3, "Parity:  mark")]
        [TestCase(2, "Stop Bits:  2", 4, "Parity:  space")]
        [TestCase(3, "Stop bits: Unknown", 5, "Parity:  Unknown")]
        public void MapsStopBitsAndParity(int stopBits, string stopBitsShown, int parity, string parityShown)
        {
            this.session.Send(string.Format("line {0} {1} 8", stopBits, parity));
            Assert.AreEqual(stopBitsShown, this.session.Text("lbStopbits"));
            Assert.AreEqual(parityShown, this.session.Text("lbParity"));
            Assert.AreEqual(stopBits < 3, this.Log.Contains("Stop Bits = "));
            Assert.AreEqual(parity < 5, this.Log.Contains("Parity = "));
        }
    }
}
