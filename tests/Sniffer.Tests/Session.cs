namespace Sniffer.Tests
{
    using System;
    using System.IO;
    using System.Net;
    using System.Net.Sockets;
    using System.Reflection;
    using System.Threading;
    using System.Threading.Tasks;
    using System.Windows.Forms;
    using Microsoft.Win32;

    /// <summary>
    /// Drives an example form as a user and an application on the sniffed port would: the ports
    /// are registered, the form is shown on this thread, and each line sent to the sniffer's TCP
    /// port is answered once the form has handled its event.
    /// </summary>
    public sealed class Session : IDisposable
    {
        public const string PortsKey = @"HARDWARE\DEVICEMAP\SERIALCOMM";
        public readonly Form Form;
        public readonly int TcpPort;
        private TcpClient client;
        private StreamReader reader;
        private StreamWriter writer;

        public Session(Func<Form> create, params string[] ports)
        {
            Registry.LocalMachine.DeleteSubKeyTree(PortsKey, false);
            if (ports.Length > 0)
            {
                using (RegistryKey key = Registry.LocalMachine.CreateSubKey(PortsKey))
                {
                    for (int i = 0; i < ports.Length; i++)
                    {
                        key.SetValue(@"\Device\Serial" + i, ports[i]);
                    }
                }
            }
            TcpListener free = new TcpListener(IPAddress.Loopback, 0);
            free.Start();
            this.TcpPort = ((IPEndPoint)free.LocalEndpoint).Port;
            free.Stop();
            Environment.SetEnvironmentVariable("SNIFFER_TCP_PORT", this.TcpPort.ToString());
            SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());
            this.Form = create();
            this.Form.Show();
            Application.DoEvents();
        }

        /// <summary>
        /// A control of the form by its name: a field in C#, a WithEvents property in VB.
        /// </summary>
        public T Get<T>(string name)
        {
            const BindingFlags flags = BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic;
            FieldInfo field = this.Form.GetType().GetField(name, flags);
            return (T)(field != null ? field.GetValue(this.Form) : this.Form.GetType().GetProperty(name, flags).GetValue(this.Form));
        }

        public string Text(string name)
        {
            return this.Get<Control>(name).Text;
        }

        public void Click(string name)
        {
            this.Get<Button>(name).PerformClick();
            Application.DoEvents();
        }

        /// <summary>
        /// Opens the sniffed port as an application does.
        /// </summary>
        public void Connect()
        {
            this.client = new TcpClient("127.0.0.1", this.TcpPort);
            NetworkStream stream = this.client.GetStream();
            this.reader = new StreamReader(stream);
            this.writer = new StreamWriter(stream);
            this.writer.AutoFlush = true;
            this.writer.NewLine = "\n";
        }

        /// <summary>
        /// Sends one line and gives the reply.
        /// </summary>
        public string Send(string line)
        {
            this.writer.WriteLine(line);
            return this.Receive();
        }

        /// <summary>
        /// Waits for the next line from the sniffer, pumping the form's messages meanwhile.
        /// </summary>
        public string Receive()
        {
            Task<string> reply = this.reader.ReadLineAsync();
            DateTime deadline = DateTime.Now.AddSeconds(10);
            while (!reply.IsCompleted)
            {
                if (DateTime.Now > deadline)
                {
                    throw new TimeoutException("no line from the sniffer");
                }
                Application.DoEvents();
                Thread.Sleep(1);
            }
            return reply.Result;
        }

        public void Dispose()
        {
            if (this.client != null)
            {
                this.client.Close();
            }
            this.Form.Close();
            this.Form.Dispose();
        }
    }
}
