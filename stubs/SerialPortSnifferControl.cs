/*
 * Stand-in for the serial-port sniffer control and its driver (CLSID 17C5D00B-...-FDA79B9A7DA3),
 * a device that cannot be had here. The ports are the names under the registry key
 * HKLM\HARDWARE\DEVICEMAP\SERIALCOMM (see register-ports). Start(port) sniffs one of them: the
 * application that opens the port is a client on 127.0.0.1, at the TCP port named by the
 * environment variable SNIFFER_TCP_PORT (7070 when unset). Each line the client sends is one
 * action on the port; the matching event goes to every advised _ISerialPortSnifferEvents sink on
 * the thread that called Start, and what the handlers leave in its values takes effect unless
 * they set ExecuteAction false. Every line is answered with the values that took effect,
 * "ignored <command>" or "error <message>". The control's write and line methods send lines too.
 */
namespace spsaxLib
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Net;
    using System.Net.Sockets;
    using System.Runtime.InteropServices;
    using System.Text;
    using System.Threading;
    using Microsoft.Win32;

    [Guid("17C5D00B-44A9-4AE0-9DFF-FDA79B9A7DA3")]
    public class SerialPortSnifferControl : ISerialPortSniffer, UCOMIConnectionPointContainer, UCOMIConnectionPoint
    {
        /// <summary>
        /// One character per byte, so the bytes on the port and the text on the line match.
        /// </summary>
        private static readonly Encoding Bytes = Encoding.GetEncoding(28591);
        private readonly Dictionary<int, _ISerialPortSnifferEvents> sinks = new Dictionary<int, _ISerialPortSnifferEvents>();
        private int nextCookie;
        private uint nextHandle;
        private SynchronizationContext context;
        private TcpListener listener;
        private TcpClient client;
        private StreamWriter writer;
        private bool sniffed;
        private string applicationName = "";
        private uint virtualPortHandle;
        private uint realPortHandle;
        private int parity;
        private int stopBits;
        private int dataBits;
        private int baudrate;
        private int controlHandShake;
        private int flowReplace;
        private bool realPortDsr;
        private bool realPortCts;
        private bool realPortDcd;
        private bool virtualPortDtr;
        private bool virtualPortRts;

        private static string[] Ports()
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(@"HARDWARE\DEVICEMAP\SERIALCOMM"))
            {
                if (key == null)
                {
                    return new string[0];
                }
                return Array.ConvertAll(key.GetValueNames(), name => (string)key.GetValue(name));
            }
        }

        public int CountPorts
        {
            get { return Ports().Length; }
        }

        public string GetPortName(int Number)
        {
            return Ports()[Number];
        }

        public bool IsSniffed
        {
            get { return this.sniffed; }
        }

        public bool Start(string strPort)
        {
            if (Array.IndexOf(Ports(), strPort) < 0)
            {
                return false;
            }
            string setting = Environment.GetEnvironmentVariable("SNIFFER_TCP_PORT");
            TcpListener started = new TcpListener(IPAddress.Loopback, string.IsNullOrEmpty(setting) ? 7070 : int.Parse(setting));
            try
            {
                started.Start();
            }
            catch (SocketException)
            {
                return false;
            }
            this.listener = started;
            this.context = SynchronizationContext.Current ?? new SynchronizationContext();
            this.sniffed = true;
            Thread thread = new Thread(this.Listen);
            thread.IsBackground = true;
            thread.Start(started);
            return true;
        }

        public bool Stop()
        {
            this.sniffed = false;
            this.listener.Stop();
            this.ResetBus();
            this.applicationName = "";
            this.virtualPortHandle = this.realPortHandle = 0;
            return true;
        }

        public bool ResetBus()
        {
            TcpClient connected = this.client;
            if (connected == null)
            {
                return false;
            }
            connected.Close();
            return true;
        }

        /// <summary>
        /// Serves one application at a time until the listener is stopped. An application that
        /// goes away without "close" closes the port all the same.
        /// </summary>
        private void Listen(object state)
        {
            TcpListener own = (TcpListener)state;
            try
            {
                while (true)
                {
                    using (TcpClient accepted = own.AcceptTcpClient())
                    {
                        NetworkStream stream = accepted.GetStream();
                        StreamReader reader = new StreamReader(stream, Bytes);
                        lock (this.sinks)
                        {
                            this.client = accepted;
                            this.writer = new StreamWriter(stream, Bytes);
                            this.writer.AutoFlush = true;
                            this.writer.NewLine = "\n";
                        }
                        try
                        {
                            string line;
                            while ((line = reader.ReadLine()) != null)
                            {
                                string reply = null;
                                this.OnStartThread(own, () => reply = this.Execute(line));
                                this.Send(reply);
                            }
                        }
                        catch (Exception)
                        {
                        }
                        lock (this.sinks)
                        {
                            this.client = null;
                            this.writer = null;
                        }
                        if (this.applicationName.Length > 0)
                        {
                            this.OnStartThread(own, () => this.Execute("close"));
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Runs the action on the thread that called Start, and only while that sniffing lasts.
        /// </summary>
        private void OnStartThread(TcpListener own, Action action)
        {
            this.context.Send(delegate
            {
                if (this.sniffed && this.listener == own)
                {
                    try
                    {
                        action();
                    }
                    catch (Exception ex)
                    {
                        this.Send("error " + ex.Message);
                    }
                }
            }, null);
        }

        private bool Send(string line)
        {
            lock (this.sinks)
            {
                if (this.writer == null || line == null)
                {
                    return false;
                }
                try
                {
                    this.writer.WriteLine(line);
                    return true;
                }
                catch (Exception)
                {
                    return false;
                }
            }
        }

        private void Raise(Action<_ISerialPortSnifferEvents> call)
        {
            List<_ISerialPortSnifferEvents> advised;
            lock (this.sinks)
            {
                advised = new List<_ISerialPortSnifferEvents>(this.sinks.Values);
            }
            foreach (_ISerialPortSnifferEvents sink in advised)
            {
                call(sink);
            }
        }

        private static string Line(string name, bool on)
        {
            return name + (on ? " 1" : " 0");
        }

        /// <summary>
        /// Carries out one line from the application and gives the line that answers it.
        /// </summary>
        private string Execute(string line)
        {
            string[] words = line.Trim().Split(new char[] { ' ' }, 2);
            string name = words[0];
            string text = words.Length > 1 ? words[1] : "";
            int[] n = name == "open" || name == "write" || name == "read" ? null
                : Array.ConvertAll(text.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries), int.Parse);
            bool execute = true;
            bool on = n != null && n.Length > 0 && n[0] != 0;
            string reply;
            switch (name)
            {
                case "open":
                    this.applicationName = text;
                    this.virtualPortHandle = ++this.nextHandle;
                    this.realPortHandle = ++this.nextHandle;
                    this.Raise(s => s.OnOpenClose(true, text));
                    return "open " + text;
                case "close":
                    string path = this.applicationName;
                    this.applicationName = "";
                    this.virtualPortHandle = this.realPortHandle = 0;
                    this.Raise(s => s.OnOpenClose(false, path));
                    return "close";
                case "baud":
                    int baud = n[0];
                    this.Raise(s => s.OnBaudRate(ref baud, ref execute));
                    if (execute)
                    {
                        this.baudrate = baud;
                    }
                    reply = "baud " + baud;
                    break;
                case "line":
                    int stop = n[0], par = n[1], word = n[2];
                    this.Raise(s => s.OnLineControl(ref stop, ref par, ref word, ref execute));
                    if (execute)
                    {
                        this.stopBits = stop;
                        this.parity = par;
                        this.dataBits = word;
                    }
                    reply = string.Format("line {0} {1} {2}", stop, par, word);
                    break;
                case "handflow":
                    int handShake = n[0], replace = n[1], xOn = n[2], xOff = n[3];
                    this.Raise(s => s.OnHandflow(ref handShake, ref replace, ref xOn, ref xOff, ref execute));
                    if (execute)
                    {
                        this.controlHandShake = handShake;
                        this.flowReplace = replace;
                    }
                    reply = string.Format("handflow {0} {1} {2} {3}", handShake, replace, xOn, xOff);
                    break;
                case "timeouts":
                    int rit = n[0], rttm = n[1], rttc = n[2], wttm = n[3], wttc = n[4];
                    this.Raise(s => s.OnTimeouts(ref rit, ref rttm, ref rttc, ref wttm, ref wttc, ref execute));
                    reply = string.Format("timeouts {0} {1} {2} {3} {4}", rit, rttm, rttc, wttm, wttc);
                    break;
                case "dtr":
                    this.Raise(s => s.OnDTR(ref on, ref execute));
                    this.virtualPortDtr = execute ? on : this.virtualPortDtr;
                    reply = Line(name, on);
                    break;
                case "rts":
                    this.Raise(s => s.OnRTS(ref on, ref execute));
                    this.virtualPortRts = execute ? on : this.virtualPortRts;
                    reply = Line(name, on);
                    break;
                case "cts":
                    this.Raise(s => s.OnCTS(ref on, ref execute));
                    this.realPortCts = execute ? on : this.realPortCts;
                    reply = Line(name, on);
                    break;
                case "dsr":
                    this.Raise(s => s.OnDSR(ref on, ref execute));
                    this.realPortDsr = execute ? on : this.realPortDsr;
                    reply = Line(name, on);
                    break;
                case "dcd":
                    this.Raise(s => s.OnDCD(ref on, ref execute));
                    this.realPortDcd = execute ? on : this.realPortDcd;
                    reply = Line(name, on);
                    break;
                case "ring":
                    this.Raise(s => s.OnRing(ref on, ref execute));
                    reply = Line(name, on);
                    break;
                case "breakv":
                    this.Raise(s => s.OnBreakVirtual(ref on, ref execute));
                    reply = Line(name, on);
                    break;
                case "breakr":
                    this.Raise(s => s.OnBreakReal(ref on, ref execute));
                    reply = Line(name, on);
                    break;
                case "write":
                case "read":
                    bool write = name == "write";
                    object data = Bytes.GetBytes(text);
                    this.Raise(s =>
                    {
                        if (write)
                        {
                            s.OnWrite(ref data, ref execute);
                        }
                        else
                        {
                            s.OnRead(ref data, ref execute);
                        }
                    });
                    byte[] bytes = (byte[])data;
                    int count = bytes.Length;
                    byte[] buffer = count > 0 ? bytes : new byte[1];
                    this.Raise(s =>
                    {
                        if (write)
                        {
                            s.OnWriteData(ref buffer[0], ref count, ref execute);
                        }
                        else
                        {
                            s.OnReadData(ref buffer[0], ref count, ref execute);
                        }
                    });
                    reply = name + " " + Bytes.GetString(buffer, 0, Math.Max(0, Math.Min(count, bytes.Length)));
                    break;
                default:
                    return "error unknown command " + name;
            }
            return execute ? reply : "ignored " + name;
        }

        public uint VirtualPortHandle
        {
            get { return this.virtualPortHandle; }
        }

        public uint RealPortHandle
        {
            get { return this.realPortHandle; }
        }

        public string ApplicationName
        {
            get { return this.applicationName; }
        }

        public int RealPortParity
        {
            get { return this.parity; }
            set { this.parity = value; }
        }

        public int RealPortStopBits
        {
            get { return this.stopBits; }
            set { this.stopBits = value; }
        }

        public int RealPortDataBits
        {
            get { return this.dataBits; }
            set { this.dataBits = value; }
        }

        public int RealPortBaudrate
        {
            get { return this.baudrate; }
            set { this.baudrate = value; }
        }

        public int RealPortControlHandShake
        {
            get { return this.controlHandShake; }
            set { this.controlHandShake = value; }
        }

        public int RealPortFlowReplace
        {
            get { return this.flowReplace; }
            set { this.flowReplace = value; }
        }

        public bool RealPortDsr
        {
            get { return this.realPortDsr; }
        }

        public bool RealPortCts
        {
            get { return this.realPortCts; }
        }

        public bool RealPortDcd
        {
            get { return this.realPortDcd; }
        }

        public bool VirtualPortDtr
        {
            get { return this.virtualPortDtr; }
        }

        public bool VirtualPortRts
        {
            get { return this.virtualPortRts; }
        }

        public void SetRealPortLineControl(int Parity, int StopBits, int DataBits, ref bool retVal)
        {
            this.parity = Parity;
            this.stopBits = StopBits;
            this.dataBits = DataBits;
            retVal = true;
        }

        public void SetRealPortHandflow(int ControlHandShake, int FlowReplace, int XOnLimit, int XOffLimit, ref bool retVal)
        {
            this.controlHandShake = ControlHandShake;
            this.flowReplace = FlowReplace;
            retVal = true;
        }

        /// <summary>
        /// Buf is the first of Count bytes, as the control's callers pass an array's first element.
        /// </summary>
        private static unsafe byte[] Copy(ref byte buf, int count)
        {
            byte[] bytes = new byte[count];
            fixed (byte* first = &buf)
            {
                Marshal.Copy((IntPtr)first, bytes, 0, count);
            }
            return bytes;
        }

        private int Transfer(string name, byte[] bytes)
        {
            return this.Send(name + " " + Bytes.GetString(bytes)) ? bytes.Length : 0;
        }

        public int WriteRealPort(ref byte Buf, ref int Count)
        {
            return this.Transfer("write", Copy(ref Buf, Count));
        }

        public int WrtiteVirtualPort(ref byte Buf, ref int Count)
        {
            return this.Transfer("read", Copy(ref Buf, Count));
        }

        public int WriteRealPortVariant(object Buff)
        {
            return this.Transfer("write", (byte[])Buff);
        }

        public int WriteVirtualPortVariant(object Buff)
        {
            return this.Transfer("read", (byte[])Buff);
        }

        public bool SetRealPortDtr(bool Dtr)
        {
            return this.Send(Line("realdtr", Dtr));
        }

        public bool SetRealPortRts(bool Rts)
        {
            return this.Send(Line("realrts", Rts));
        }

        public bool SetRealPortBreak(bool Break)
        {
            return this.Send(Line("breakr", Break));
        }

        public bool SetVirtualPortBreak(bool Break)
        {
            return this.Send(Line("breakv", Break));
        }

        public bool SetVirtualPortRing(bool Ring)
        {
            return this.Send(Line("ring", Ring));
        }

        public bool SetVirtualPortCts(bool Cts)
        {
            return this.Send(Line("cts", Cts));
        }

        public bool SetVirtualPortDsr(bool Dsr)
        {
            return this.Send(Line("dsr", Dsr));
        }

        public bool SetVirtuakPortDcd(bool Dcd)
        {
            return this.Send(Line("dcd", Dcd));
        }

        public void EnumConnectionPoints(out UCOMIEnumConnectionPoints ppEnum)
        {
            throw new NotSupportedException();
        }

        public void FindConnectionPoint(ref Guid riid, out UCOMIConnectionPoint ppCP)
        {
            ppCP = riid == typeof(_ISerialPortSnifferEvents).GUID ? this : null;
        }

        public void GetConnectionInterface(out Guid pIID)
        {
            pIID = typeof(_ISerialPortSnifferEvents).GUID;
        }

        public void GetConnectionPointContainer(out UCOMIConnectionPointContainer ppCPC)
        {
            ppCPC = this;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            lock (this.sinks)
            {
                pdwCookie = ++this.nextCookie;
                this.sinks.Add(pdwCookie, (_ISerialPortSnifferEvents)pUnkSink);
            }
        }

        public void Unadvise(int dwCookie)
        {
            lock (this.sinks)
            {
                this.sinks.Remove(dwCookie);
            }
        }

        public void EnumConnections(out UCOMIEnumConnections ppEnum)
        {
            throw new NotSupportedException();
        }
    }
}
