namespace Sniffer.Tests
{
    using System;
    using System.Collections.Generic;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using AxspsaxLib;
    using NUnit.Framework;
    using spsaxLib;

    [TestFixture, Apartment(System.Threading.ApartmentState.STA)]
    public class LibraryTests
    {
        [Test]
        public void AxSerialPortSnifferForwardsToTheControlOnceItExists()
        {
            using (Session session = new Session(() => new System.Windows.Forms.Form(), "COM1", "COM2"))
            using (AxSerialPortSniffer sniffer = new AxSerialPortSniffer())
            {
                Assert.Throws<AxHost.InvalidActiveXStateException>(() => sniffer.Start("COM1"));
                sniffer.BeginInit();
                sniffer.EndInit();
                Assert.AreEqual(2, sniffer.CountPorts);
                CollectionAssert.AreEquivalent(new[] { "COM1", "COM2" }, new[] { sniffer.GetPortName(0), sniffer.GetPortName(1) });
                sniffer.RealPortBaudrate = 19200;
                Assert.AreEqual(19200, sniffer.RealPortBaudrate);
                Assert.IsTrue(sniffer.Start("COM2"));
                Assert.IsTrue(sniffer.IsSniffed);
                session.Connect();
                Assert.AreEqual("open /bin/app", session.Send("open /bin/app"));
                Assert.AreEqual("/bin/app", sniffer.ApplicationName);
                Assert.AreEqual(3, sniffer.WriteRealPortVariant(new byte[] { 97, 98, 99 }));
                Assert.AreEqual("write abc", session.Receive());
                Assert.IsTrue(sniffer.Stop());
                Assert.IsFalse(sniffer.IsSniffed);
            }
        }

        [Test]
        public void MulticasterWritesTheHandlersValuesBack()
        {
            AxSerialPortSniffer sniffer = new AxSerialPortSniffer();
            sniffer.OnLineControl += (sender, e) => { e.parity = 2; e.executeAction = false; };
            sniffer.OnWrite += (sender, e) => e.data = new byte[] { 1 };
            AxSerialPortSnifferEventMulticaster multicaster = new AxSerialPortSnifferEventMulticaster(sniffer);
            int stopBits = 1, parity = 0, wordLength = 8;
            bool execute = true;
            multicaster.OnLineControl(ref stopBits, ref parity, ref wordLength, ref execute);
            Assert.AreEqual(new object[] { 1, 2, 8, false }, new object[] { stopBits, parity, wordLength, execute });
            object data = new byte[] { 5, 6 };
            execute = true;
            multicaster.OnWrite(ref data, ref execute);
            Assert.AreEqual(new byte[] { 1 }, data);
            Assert.IsTrue(execute);
        }

        [Test]
        public void EventProviderSubscribesAndUnsubscribesThroughSinkHelpers()
        {
            ConnectionPoint point = new ConnectionPoint();
            Type providerType = typeof(ISerialPortSniffer).Assembly.GetType("spsaxLib._ISerialPortSnifferEvents_EventProvider");
            _ISerialPortSnifferEvents_Event provider = (_ISerialPortSnifferEvents_Event)Activator.CreateInstance(
                providerType, BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new object[] { point }, null);
            List<string> calls = new List<string>();
            spsaxLib._ISerialPortSnifferEvents_OnDTREventHandler first = (ref bool dtr, ref bool execute) => { calls.Add("first " + dtr); execute = false; };
            spsaxLib._ISerialPortSnifferEvents_OnDTREventHandler second = (ref bool dtr, ref bool execute) => calls.Add("second " + dtr);
            provider.OnDTR -= first;
            Assert.AreEqual(0, point.Sinks.Count);
            provider.OnDTR += first;
            provider.OnDTR += second;
            provider.OnBaudRate += (ref int baudRate, ref bool execute) => baudRate = 1200;
            Assert.AreEqual(typeof(_ISerialPortSnifferEvents).GUID, point.Found);
            Assert.AreEqual(3, point.Sinks.Count);
            bool on = true, executeAction = true;
            foreach (_ISerialPortSnifferEvents sink in point.Sinks.Values)
            {
                sink.OnDTR(ref on, ref executeAction);
            }
            CollectionAssert.AreEqual(new[] { "first True", "second True" }, calls);
            Assert.IsFalse(executeAction);
            provider.OnDTR -= first;
            Assert.AreEqual(2, point.Sinks.Count);
            calls.Clear();
            int baud = 9600;
            foreach (_ISerialPortSnifferEvents sink in point.Sinks.Values)
            {
                sink.OnDTR(ref on, ref executeAction);
                sink.OnBaudRate(ref baud, ref executeAction);
            }
            CollectionAssert.AreEqual(new[] { "second True" }, calls);
            Assert.AreEqual(1200, baud);
        }

        /// <summary>
        /// A connection point container of the event source, as the runtime hands it to the provider.
        /// </summary>
        private class ConnectionPoint : UCOMIConnectionPointContainer, UCOMIConnectionPoint
        {
            public readonly Dictionary<int, _ISerialPortSnifferEvents> Sinks = new Dictionary<int, _ISerialPortSnifferEvents>();
            public Guid Found;
            private int cookies;

            public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
            {
                this.Found = riid;
                ppCP = this;
            }

            public void Advise(object pUnkSink, out int pdwCookie)
            {
                pdwCookie = ++this.cookies;
                this.Sinks.Add(pdwCookie, (_ISerialPortSnifferEvents)pUnkSink);
            }

            public void Unadvise(int dwCookie)
            {
                this.Sinks.Remove(dwCookie);
            }

            public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum) { throw new NotSupportedException(); }
            public void GetConnectionInterface(out Guid pIID) { throw new NotSupportedException(); }
            public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC) { throw new NotSupportedException(); }
            public void EnumConnections(out UCOMIEnumConnections ppEnum) { throw new NotSupportedException(); }
        }
    }
}
