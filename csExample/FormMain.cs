using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Win32;
namespace csExample
{
	public class FormMain : System.Windows.Forms.Form
	{
		/// <summary>
		/// Shared text for stop bit and parity codes that are not recognised.
		/// </summary>
		static string strUnknown = "Unknown";
		private System.Windows.Forms.Button btnClearLog;
		private System.Windows.Forms.Button btnExit;
		private System.Windows.Forms.PictureBox pictureBox1;
		private System.Windows.Forms.GroupBox groupBox2;
		private System.Windows.Forms.GroupBox groupBox3;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.GroupBox groupBox4;
		private System.Windows.Forms.ComboBox cbPort;
		private System.Windows.Forms.Button btnSniff;
		private System.Windows.Forms.GroupBox groupBox1;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Label label24;
		private System.Windows.Forms.CheckBox chkIncomingThread;
		private System.Windows.Forms.CheckBox chkOutgoingThread;
		private System.Windows.Forms.TextBox edPasteIn;
		private System.Windows.Forms.TextBox edReplaceIn;
		private System.Windows.Forms.TextBox edReplaceOut;
		private System.Windows.Forms.TextBox edPasteOut;
		private System.Windows.Forms.Label lbSent;
		private System.Windows.Forms.Label lbReceived;
		private System.Windows.Forms.Label lbDCD;
		private System.Windows.Forms.Label lbDTR;
		private System.Windows.Forms.Label lbDSR;
		private System.Windows.Forms.Label lbRTS;
		private System.Windows.Forms.Label lbCTS;
		private System.Windows.Forms.Label lbWTTC;
		private System.Windows.Forms.Label lbWTTM;
		private System.Windows.Forms.Label lbRTTC;
		private System.Windows.Forms.Label lbRTTM;
		private System.Windows.Forms.Label lbRIT;
		private System.Windows.Forms.Label lbBaudrate;
		private System.Windows.Forms.Label lbStatus;
		private System.Windows.Forms.Label lbParity;
		private System.Windows.Forms.Label lbStopbits;
		private System.Windows.Forms.Label lbDatabits;
		private System.Windows.Forms.Label lbFlowControl;
		private System.Windows.Forms.TextBox lbLog;
		private AxspsaxLib.AxSerialPortSniffer axSerialPortSniffer;
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// These totals are only ever increased. Clearing the log or restarting sniffing leaves
		/// them as they are.
		/// </summary>
		private int m_BytesSent = 0;
		private int m_BytesReceive = 0;
		
		public FormMain()
		{
			InitializeComponent();
		}

		// Clean up any resources being used.
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}


		/// <summary>
		/// The sniffer's saved state is loaded from the form resources and all of its events are
		/// wired here. A handler removed from the class must also be removed here.
		/// </summary>
		private void InitializeComponent()
		{
			System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof (FormMain));
			this.btnClearLog = new System.Windows.Forms.Button();
			this.btnExit = new System.Windows.Forms.Button();
			this.pictureBox1 = new System.Windows.Forms.PictureBox();
			this.groupBox2 = new System.Windows.Forms.GroupBox();
			this.lbWTTC = new System.Windows.Forms.Label();
			this.lbWTTM = new System.Windows.Forms.Label();
			this.lbRTTC = new System.Windows.Forms.Label();
			this.lbRTTM = new System.Windows.Forms.Label();
			this.lbRIT = new System.Windows.Forms.Label();
			this.lbParity = new System.Windows.Forms.Label();
			this.lbStopbits = new System.Windows.Forms.Label();
			this.lbDatabits = new System.Windows.Forms.Label();
			this.lbBaudrate = new System.Windows.Forms.Label();
			this.lbStatus = new System.Windows.Forms.Label();
			this.lbFlowControl = new System.Windows.Forms.Label();
			this.groupBox3 = new System.Windows.Forms.GroupBox();
			this.lbDCD = new System.Windows.Forms.Label();
			this.lbDTR = new System.Windows.Forms.Label();
			this.lbDSR = new System.Windows.Forms.Label();
			this.lbRTS = new System.Windows.Forms.Label();
			this.lbCTS = new System.Windows.Forms.Label();
			this.chkIncomingThread = new System.Windows.Forms.CheckBox();
			this.chkOutgoingThread = new System.Windows.Forms.CheckBox();
			this.edPasteIn = new System.Windows.Forms.TextBox();
			this.edReplaceIn = new System.Windows.Forms.TextBox();
			this.edReplaceOut = new System.Windows.Forms.TextBox();
			this.edPasteOut = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.groupBox4 = new System.Windows.Forms.GroupBox();
			this.lbReceived = new System.Windows.Forms.Label();
			this.lbSent = new System.Windows.Forms.Label();
			this.cbPort = new System.Windows.Forms.ComboBox();
			this.btnSniff = new System.Windows.Forms.Button();
			this.groupBox1 = new System.Windows.Forms.GroupBox();
			this.label24 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.lbLog = new System.Windows.Forms.TextBox();
			this.axSerialPortSniffer = new AxspsaxLib.AxSerialPortSniffer();
			this.groupBox2.SuspendLayout();
			this.groupBox3.SuspendLayout();
			this.groupBox4.SuspendLayout();
			this.groupBox1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.axSerialPortSniffer)).BeginInit();
			this.SuspendLayout();
			// 
			// btnClearLog
			// 
			this.btnClearLog.Location = new System.Drawing.Point(13, 551);
			this.btnClearLog.Name = "btnClearLog";
			this.btnClearLog.Size = new System.Drawing.Size(75, 25);
			this.btnClearLog.TabIndex = 9;
			this.btnClearLog.Text = "Clear Log";
			this.btnClearLog.Click += new System.EventHandler(this.btnClearLog_Click);
			// 
			// btnExit
			// 
			this.btnExit.Location = new System.Drawing.Point(311, 551);
			this.btnExit.Name = "btnExit";
			this.btnExit.Size = new System.Drawing.Size(75, 25);
			this.btnExit.TabIndex = 10;
			this.btnExit.Text = "Exit";
			this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
			// 
			// pictureBox1
			// 
			this.pictureBox1.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("pictureBox1.BackgroundImage")));
			this.pictureBox1.Location = new System.Drawing.Point(0, 0);
			this.pictureBox1.Name = "pictureBox1";
			this.pictureBox1.Size = new System.Drawing.Size(407, 73);
			this.pictureBox1.TabIndex = 7;
			this.pictureBox1.TabStop = false;
			// 
			// groupBox2
			// 
			this.groupBox2.Controls.Add(this.lbWTTC);
			this.groupBox2.Controls.Add(this.lbWTTM);
			this.groupBox2.Controls.Add(this.lbRTTC);
			this.groupBox2.Controls.Add(this.lbRTTM);
			this.groupBox2.Controls.Add(this.lbRIT);
			this.groupBox2.Controls.Add(this.lbParity);
			this.groupBox2.Controls.Add(this.lbStopbits);
			this.groupBox2.Controls.Add(this.lbDatabits);
			this.groupBox2.Controls.Add(this.lbBaudrate);
			this.groupBox2.Controls.Add(this.lbStatus);
			this.groupBox2.Controls.Add(this.lbFlowControl);
			this.groupBox2.Location = new System.Drawing.Point(13, 191);
			this.groupBox2.Name = "groupBox2";
			this.groupBox2.Size = new System.Drawing.Size(235, 124);
			this.groupBox2.TabIndex = 8;
			this.groupBox2.TabStop = false;
			this.groupBox2.Text = "Port details";
			// 
			// lbWTTC
			// 
			this.lbWTTC.Location = new System.Drawing.Point(137, 82);
			this.lbWTTC.Name = "lbWTTC";
			this.lbWTTC.Size = new System.Drawing.Size(95, 14);
			this.lbWTTC.TabIndex = 27;
			this.lbWTTC.Text = "WTTC: Unknown";
			// 
			// lbWTTM
			// 
			this.lbWTTM.Location = new System.Drawing.Point(135, 66);
			this.lbWTTM.Name = "lbWTTM";
			this.lbWTTM.Size = new System.Drawing.Size(97, 14);
			this.lbWTTM.TabIndex = 26;
			this.lbWTTM.Text = "WTTM: Unknown";
			// 
			// lbRTTC
			// 
			this.lbRTTC.Location = new System.Drawing.Point(140, 50);
			this.lbRTTC.Name = "lbRTTC";
			this.lbRTTC.Size = new System.Drawing.Size(92, 14);
			this.lbRTTC.TabIndex = 25;
			this.lbRTTC.Text = "RTTC: Unknown";
			// 
			// lbRTTM
			// 
			this.lbRTTM.Location = new System.Drawing.Point(138, 34);
			this.lbRTTM.Name = "lbRTTM";
			this.lbRTTM.Size = new System.Drawing.Size(94, 14);
			this.lbRTTM.TabIndex = 24;
			this.lbRTTM.Text = "RTTM: Unknown";
			// 
			// lbRIT
			// 
			this.lbRIT.Location = new System.Drawing.Point(151, 18);
			this.lbRIT.Name = "lbRIT";
			this.lbRIT.Size = new System.Drawing.Size(81, 14);
			this.lbRIT.TabIndex = 23;
			this.lbRIT.Text = "RIT: Unknown";
			// 
			// lbParity
			// 
			this.lbParity.Location = new System.Drawing.Point(37, 82);
			this.lbParity.Name = "lbParity";
			this.lbParity.Size = new System.Drawing.Size(91, 14);
			this.lbParity.TabIndex = 15;
			this.lbParity.Text = "Parity: Unknown";
			// 
			// lbStopbits
			// 
			this.lbStopbits.Location = new System.Drawing.Point(25, 66);
			this.lbStopbits.Name = "lbStopbits";
			this.lbStopbits.Size = new System.Drawing.Size(103, 14);
			this.lbStopbits.TabIndex = 14;
			this.lbStopbits.Text = "Stopbits: Unknown";
			// 
			// lbDatabits
			// 
			this.lbDatabits.Location = new System.Drawing.Point(26, 50);
			this.lbDatabits.Name = "lbDatabits";
			this.lbDatabits.Size = new System.Drawing.Size(101, 14);
			this.lbDatabits.TabIndex = 13;
			this.lbDatabits.Text = "Databits: Unknown";
			// 
			// lbBaudrate
			// 
			this.lbBaudrate.Location = new System.Drawing.Point(22, 34);
			this.lbBaudrate.Name = "lbBaudrate";
			this.lbBaudrate.Size = new System.Drawing.Size(109, 14);
			this.lbBaudrate.TabIndex = 12;
			this.lbBaudrate.Text = "Baudrate: Unknown";
			// 
			// lbStatus
			// 
			this.lbStatus.Location = new System.Drawing.Point(35, 18);
			this.lbStatus.Name = "lbStatus";
			this.lbStatus.Size = new System.Drawing.Size(97, 14);
			this.lbStatus.TabIndex = 11;
			this.lbStatus.Text = "Status: Unknown";
			// 
			// lbFlowControl
			// 
			this.lbFlowControl.Location = new System.Drawing.Point(8, 98);
			this.lbFlowControl.Name = "lbFlowControl";
			this.lbFlowControl.Size = new System.Drawing.Size(125, 14);
			this.lbFlowControl.TabIndex = 22;
			this.lbFlowControl.Text = "Flow control: Unknown ";
			// 
			// groupBox3
			// 
			this.groupBox3.Controls.Add(this.lbDCD);
			this.groupBox3.Controls.Add(this.lbDTR);
			this.groupBox3.Controls.Add(this.lbDSR);
			this.groupBox3.Controls.Add(this.lbRTS);
			this.groupBox3.Controls.Add(this.lbCTS);
			this.groupBox3.Location = new System.Drawing.Point(255, 191);
			this.groupBox3.Name = "groupBox3";
			this.groupBox3.Size = new System.Drawing.Size(136, 124);
			this.groupBox3.TabIndex = 9;
			this.groupBox3.TabStop = false;
			this.groupBox3.Text = "Port control line states";
			// 
			// lbDCD
			// 
			this.lbDCD.Location = new System.Drawing.Point(16, 90);
			this.lbDCD.Name = "lbDCD";
			this.lbDCD.Size = new System.Drawing.Size(88, 14);
			this.lbDCD.TabIndex = 15;
			this.lbDCD.Text = "DCD: Unknown";
			// 
			// lbDTR
			// 
			this.lbDTR.Location = new System.Drawing.Point(16, 74);
			this.lbDTR.Name = "lbDTR";
			this.lbDTR.Size = new System.Drawing.Size(88, 14);
			this.lbDTR.TabIndex = 14;
			this.lbDTR.Text = "DTR: Unknown";
			// 
			// lbDSR
			// 
			this.lbDSR.Location = new System.Drawing.Point(16, 58);
			this.lbDSR.Name = "lbDSR";
			this.lbDSR.Size = new System.Drawing.Size(88, 14);
			this.lbDSR.TabIndex = 13;
			this.lbDSR.Text = "DSR: Unknown";
			// 
			// lbRTS
			// 
			this.lbRTS.Location = new System.Drawing.Point(17, 42);
			this.lbRTS.Name = "lbRTS";
			this.lbRTS.Size = new System.Drawing.Size(83, 14);
			this.lbRTS.TabIndex = 12;
			this.lbRTS.Text = "RTS: Unknown";
			// 
			// lbCTS
			// 
			this.lbCTS.Location = new System.Drawing.Point(18, 26);
			this.lbCTS.Name = "lbCTS";
			this.lbCTS.Size = new System.Drawing.Size(83, 14);
			this.lbCTS.TabIndex = 11;
			this.lbCTS.Text = "CTS: Unknown";
			// 
			// chkIncomingThread
			// 
			this.chkIncomingThread.Location = new System.Drawing.Point(13, 356);
			this.chkIncomingThread.Name = "chkIncomingThread";
			this.chkIncomingThread.Size = new System.Drawing.Size(210, 24);
			this.chkIncomingThread.TabIndex = 2;
			this.chkIncomingThread.Text = "Replace data in incoming thread";
			// 
			// chkOutgoingThread
			// 
			this.chkOutgoingThread.Location = new System.Drawing.Point(13, 406);
			this.chkOutgoingThread.Name = "chkOutgoingThread";
			this.chkOutgoingThread.Size = new System.Drawing.Size(184, 24);
			this.chkOutgoingThread.TabIndex = 5;
			this.chkOutgoingThread.Text = "Replace data in outgoing thread";
			// 
			// edPasteIn
			// 
			this.edPasteIn.Location = new System.Drawing.Point(254, 380);
			this.edPasteIn.Name = "edPasteIn";
			this.edPasteIn.Size = new System.Drawing.Size(135, 20);
			this.edPasteIn.TabIndex = 4;
			this.edPasteIn.Text = "";
			// 
			// edReplaceIn
			// 
			this.edReplaceIn.Location = new System.Drawing.Point(84, 380);
			this.edReplaceIn.Name = "edReplaceIn";
			this.edReplaceIn.Size = new System.Drawing.Size(135, 20);
			this.edReplaceIn.TabIndex = 3;
			this.edReplaceIn.Text = "";
			// 
			// edReplaceOut
			// 
			this.edReplaceOut.Location = new System.Drawing.Point(84, 430);
			this.edReplaceOut.Name = "edReplaceOut";
			this.edReplaceOut.Size = new System.Drawing.Size(135, 20);
			this.edReplaceOut.TabIndex = 6;
			this.edReplaceOut.Text = "";
			// 
			// edPasteOut
			// 
			this.edPasteOut.Location = new System.Drawing.Point(254, 430);
			this.edPasteOut.Name = "edPasteOut";
			this.edPasteOut.Size = new System.Drawing.Size(135, 20);
			this.edPasteOut.TabIndex = 7;
			this.edPasteOut.Text = "";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(13, 383);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(72, 19);
			this.label1.TabIndex = 16;
			this.label1.Text = "Replace this:";
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(224, 383);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(29, 16);
			this.label2.TabIndex = 17;
			this.label2.Text = "with:";
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(13, 432);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(70, 15);
			this.label3.TabIndex = 18;
			this.label3.Text = "Replace this:";
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(224, 434);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(28, 16);
			this.label4.TabIndex = 19;
			this.label4.Text = "with:";
			// 
			// groupBox4
			// 
			this.groupBox4.Controls.Add(this.lbReceived);
			this.groupBox4.Controls.Add(this.lbSent);
			this.groupBox4.Location = new System.Drawing.Point(13, 316);
			this.groupBox4.Name = "groupBox4";
			this.groupBox4.Size = new System.Drawing.Size(378, 36);
			this.groupBox4.TabIndex = 20;
			this.groupBox4.TabStop = false;
			this.groupBox4.Text = "Send and receive";
			// 
			// lbReceived
			// 
			this.lbReceived.Location = new System.Drawing.Point(169, 17);
			this.lbReceived.Name = "lbReceived";
			this.lbReceived.Size = new System.Drawing.Size(100, 14);
			this.lbReceived.TabIndex = 1;
			this.lbReceived.Text = "Received:";
			// 
			// lbSent
			// 
			this.lbSent.Location = new System.Drawing.Point(8, 17);
			this.lbSent.Name = "lbSent";
			this.lbSent.Size = new System.Drawing.Size(100, 13);
			this.lbSent.TabIndex = 0;
			this.lbSent.Text = "Sent:";
			// 
			// cbPort
			// 
			this.cbPort.ItemHeight = 13;
			this.cbPort.Location = new System.Drawing.Point(111, 163);
			this.cbPort.Name = "cbPort";
			this.cbPort.Size = new System.Drawing.Size(136, 21);
			this.cbPort.TabIndex = 0;
			this.cbPort.Text = "comboPorts";
			// 
			// btnSniff
			// 
			this.btnSniff.Location = new System.Drawing.Point(256, 165);
			this.btnSniff.Name = "btnSniff";
			this.btnSniff.Size = new System.Drawing.Size(132, 20);
			this.btnSniff.TabIndex = 1;
			this.btnSniff.Text = "Start sniffing";
			this.btnSniff.Click += new System.EventHandler(this.btnSniff_Click);
			// 
			// groupBox1
			// 
			this.groupBox1.Controls.Add(this.label24);
			this.groupBox1.Location = new System.Drawing.Point(13, 72);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new System.Drawing.Size(378, 83);
			this.groupBox1.TabIndex = 0;
			this.groupBox1.TabStop = false;
			// 
			// label24
			// 
			this.label24.Location = new System.Drawing.Point(5, 11);
			this.label24.Name = "label24";
			this.label24.Size = new System.Drawing.Size(371, 64);
			this.label24.TabIndex = 0;
			this.label24.Text = "This sample demonstrates most features of Serial Port Sniffer ActiveX Control by " +
				"Meltara Software. Please, select the port that you want to sniff and press \"Start" +
				" sniffing\". All the captured data and events will be shown in Activity log below" +
				". Note, that this sample should be the first to open the desired serial port to " +
				"be able to sniff it.";
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(13, 163);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(93, 16);
			this.label5.TabIndex = 21;
			this.label5.Text = "Select port name:";
			// 
			// lbLog
			// 
			this.lbLog.Location = new System.Drawing.Point(13, 461);
			this.lbLog.Multiline = true;
			this.lbLog.Name = "lbLog";
			this.lbLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.lbLog.Size = new System.Drawing.Size(375, 82);
			this.lbLog.TabIndex = 22;
			this.lbLog.Text = "";
			// 
			// axSerialPortSniffer
			// 
			this.axSerialPortSniffer.Enabled = true;
			this.axSerialPortSniffer.Location = new System.Drawing.Point(128, 552);
			this.axSerialPortSniffer.Name = "axSerialPortSniffer";
			this.axSerialPortSniffer.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("axSerialPortSniffer.OcxState")));
			this.axSerialPortSniffer.Size = new System.Drawing.Size(32, 32);
			this.axSerialPortSniffer.TabIndex = 6;
			this.axSerialPortSniffer.OnCTS += new AxspsaxLib._ISerialPortSnifferEvents_OnCTSEventHandler(this.axSerialPortSniffer_OnCTS);
			this.axSerialPortSniffer.OnRead += new AxspsaxLib._ISerialPortSnifferEvents_OnReadEventHandler(this.axSerialPortSniffer_OnRead);
			this.axSerialPortSniffer.OnLineControl += new AxspsaxLib._ISerialPortSnifferEvents_OnLineControlEventHandler(this.axSerialPortSniffer_OnLineControl);
			this.axSerialPortSniffer.OnHandflow += new AxspsaxLib._ISerialPortSnifferEvents_OnHandflowEventHandler(this.axSerialPortSniffer_OnHandflow);
			this.axSerialPortSniffer.OnWrite += new AxspsaxLib._ISerialPortSnifferEvents_OnWriteEventHandler(this.axSerialPortSniffer_OnWrite);
			this.axSerialPortSniffer.OnBreakVirtual += new AxspsaxLib._ISerialPortSnifferEvents_OnBreakVirtualEventHandler(this.axSerialPortSniffer_OnBreakVirtual);
			this.axSerialPortSniffer.OnRing += new AxspsaxLib._ISerialPortSnifferEvents_OnRingEventHandler(this.axSerialPortSniffer_OnRing);
			this.axSerialPortSniffer.OnDCD += new AxspsaxLib._ISerialPortSnifferEvents_OnDCDEventHandler(this.axSerialPortSniffer_OnDCD);
			this.axSerialPortSniffer.OnDTR += new AxspsaxLib._ISerialPortSnifferEvents_OnDTREventHandler(this.axSerialPortSniffer_OnDTR);
			this.axSerialPortSniffer.OnBreakReal += new AxspsaxLib._ISerialPortSnifferEvents_OnBreakRealEventHandler(this.axSerialPortSniffer_OnBreakReal);
			this.axSerialPortSniffer.OnBaudRate += new AxspsaxLib._ISerialPortSnifferEvents_OnBaudRateEventHandler(this.axSerialPortSniffer_OnBaudRate);
			this.axSerialPortSniffer.OnDSR += new AxspsaxLib._ISerialPortSnifferEvents_OnDSREventHandler(this.axSerialPortSniffer_OnDSR);
			this.axSerialPortSniffer.OnTimeouts += new AxspsaxLib._ISerialPortSnifferEvents_OnTimeoutsEventHandler(this.axSerialPortSniffer_OnTimeouts);
			this.axSerialPortSniffer.OnRTS += new AxspsaxLib._ISerialPortSnifferEvents_OnRTSEventHandler(this.axSerialPortSniffer_OnRTS);
			this.axSerialPortSniffer.OnOpenClose += new AxspsaxLib._ISerialPortSnifferEvents_OnOpenCloseEventHandler(this.axSerialPortSniffer_OnOpenClose);
			// 
			// FormMain
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(401, 590);
			this.Controls.Add(this.lbLog);
			this.Controls.Add(this.edPasteOut);
			this.Controls.Add(this.edReplaceOut);
			this.Controls.Add(this.edReplaceIn);
			this.Controls.Add(this.edPasteIn);
			this.Controls.Add(this.label5);
			this.Controls.Add(this.groupBox4);
			this.Controls.Add(this.label4);
			this.Controls.Add(this.label3);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label1);
			this.Controls.Add(this.chkOutgoingThread);
			this.Controls.Add(this.chkIncomingThread);
			this.Controls.Add(this.groupBox3);
			this.Controls.Add(this.groupBox2);
			this.Controls.Add(this.pictureBox1);
			this.Controls.Add(this.axSerialPortSniffer);
			this.Controls.Add(this.btnExit);
			this.Controls.Add(this.btnClearLog);
			this.Controls.Add(this.groupBox1);
			this.Controls.Add(this.btnSniff);
			this.Controls.Add(this.cbPort);
			this.Name = "FormMain";
			this.Text = "C# Example (Serial Sniffer ActiveX Control)";
			this.Closing += new System.ComponentModel.CancelEventHandler(this.FormMain_Closing);
			this.Load += new System.EventHandler(this.FormMain_Load);
			this.groupBox2.ResumeLayout(false);
			this.groupBox3.ResumeLayout(false);
			this.groupBox4.ResumeLayout(false);
			this.groupBox1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.axSerialPortSniffer)).EndInit();
			this.ResumeLayout(false);
		}
		/// <summary>
		/// Windows Forms and hosted ActiveX controls need a single-threaded apartment.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new FormMain());
		}

		/// <summary>
		/// Each entry is prefixed with the local time in the current culture's long time format and
		/// ends with CRLF for the multiline box.
		/// </summary>
		void AddLog(string str)
		{
			DateTime dt = System.DateTime.Now;
			lbLog.AppendText("[" + dt.ToLongTimeString() + "] " + str + "\r\n");
		}

		private void FormMain_Load(object sender, System.EventArgs e)
		{
			RegistryKey rk = Registry.LocalMachine;

			try
			{
				// OpenSubKey returns null when the key is absent, and the next call then throws
				// into the catch below.
				rk = rk.OpenSubKey(@"HARDWARE\DEVICEMAP\SERIALCOMM");					
				string[] names = rk.GetValueNames();
		
				for (int i = 0; i < names.GetLength(0); i++)
				{
					// The port name is each value's data, not the value's name.
					cbPort.Items.Add(rk.GetValue(names[i]));
				}
				// This throws when the registry lists no ports. The catch then shows the message
				// and the combo stays empty.
				cbPort.SelectedIndex = 0;
			}
			catch (System.Exception ex)
			{
				MessageBox.Show(ex.Message);
			}
		}

		private void btnSniff_Click(object sender, System.EventArgs e)
		{
			if (axSerialPortSniffer.IsSniffed)
			{
				// If Stop fails, the form stays in the sniffing state.
				if (axSerialPortSniffer.Stop())
				{
					cbPort.Enabled = true;
					btnSniff.Text = "Start sniffing ";
				}
			}
			else
			{
				string strPortName = cbPort.Text;
			
				// Start uses the combo text, typed or selected. The button and combo change only
				// when Start reports success, so a failed start leaves the form ready to try
				// again.
				if (axSerialPortSniffer.Start(strPortName))
				{
					cbPort.Enabled = false;
					btnSniff.Text = "Stop sniffing";
				}
			}
		}

		private void btnClearLog_Click(object sender, System.EventArgs e)
		{
			lbLog.Clear();
		}

		private void btnExit_Click(object sender, System.EventArgs e)
		{
			// Exit closes the form only after a successful Stop, and otherwise does nothing.
			if (axSerialPortSniffer.IsSniffed)
			{
				if (axSerialPortSniffer.Stop())
				{
					this.Close();
				}
			}
			else 
				this.Close();
		}

		private void FormMain_Closing(object sender, System.ComponentModel.CancelEventArgs e)
		{
			if (axSerialPortSniffer.IsSniffed)
			{
				if (!axSerialPortSniffer.Stop())
				{
					// The form stays open for as long as Stop fails.
					e.Cancel = true;
				}
			}
		}

		private void axSerialPortSniffer_OnBaudRate(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnBaudRateEvent e)
		{
			AddLog("Baudrate has been changed to " + e.baudRate);
			lbBaudrate.Text = "Baudrate: " + e.baudRate.ToString();
		}
		
		string State(bool on)
		{
			if (on)
			{
				return "ON";
			}
			return "OFF";
		}

		private void axSerialPortSniffer_OnCTS(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnCTSEvent e)
		{
			AddLog("CTS state is " + State(e.cts));				
			lbCTS.Text = "CTS: " + State(e.cts);
		}

		private void axSerialPortSniffer_OnDSR(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnDSREvent e)
		{
			AddLog("DSR state is " + State(e.dsr));
			lbDSR.Text = "DSR: " + State(e.dsr);
		}

		private void axSerialPortSniffer_OnDTR(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnDTREvent e)
		{			
			AddLog("DTR state is " + State(e.dtr));
			lbDTR.Text = "DTR: " + State(e.dtr);
		}
 
		private void axSerialPortSniffer_OnRTS(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnRTSEvent e)
		{
			AddLog("RTS state is " + State(e.rts));				
			lbRTS.Text = "RTS: " + State(e.rts);
		}

		private void axSerialPortSniffer_OnDCD(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnDCDEvent e)
		{
			AddLog("DCD state is " + State(e.dcd));
			lbDCD.Text = "DCD: " + State(e.dcd);
		}

		private void axSerialPortSniffer_OnHandflow(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnHandflowEvent e)
		{	
			AddLog("Flow control is changed to:");
			AddLog(string.Format("    ControlHandShake  = {0:X}",e.controlHandShake)); 
			AddLog(string.Format("    Flow Replace      = {0:x}", e.flowReplace));
			AddLog(string.Format("    XOn Limit  = {0:X}", e.xOnLimit));
			AddLog(string.Format("    XOff Limit = {0:x}", e.xOffLimit));
			
			lbFlowControl.Text = "Flow Control: ";
			// Xon/Xoff needs bit 1 in controlHandShake, all bits of 0x43 in flowReplace, none of
			// the bits of 26 (0x02, 0x08, 0x10) in controlHandShake, and 0x80 clear. Hardware
			// needs all bits of 26, 0x80 set and the two low bits of flowReplace clear. Any other
			// mix, including a partial one, shows None.
			if(((e.controlHandShake & 1)==1)&&((e.flowReplace & 0x43)==0x43) 
				 &&((e.controlHandShake & 26)==0)&&((e.flowReplace & 0x80)==0))
			{
				lbFlowControl.Text += "Xon/Xoff";
			}
			else if(((e.controlHandShake & 26)==26)&&((e.flowReplace & 0x80)==0x80) &&((e.flowReplace & 3)==0))
			{
				lbFlowControl.Text += "Hardware";					
			}
			else 
				lbFlowControl.Text += "None";
		}

		private void axSerialPortSniffer_OnLineControl(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnLineControlEvent e)
		{	
			AddLog("Line control is changed to:");
			AddLog(string.Format("    WordLen = {0:X}",e.wordLength)); 
			lbDatabits.Text = "Data Bits:  " + e.wordLength.ToString();					
			// Codes 0, 1 and 2 map to 1, 1.5 and 2 stop bits. Any other code updates only the
			// label and writes no log line.
			switch(e.stopBits)
			{
				case 0:
					AddLog("    Stop Bits = 1");
					lbStopbits.Text = "Stop Bits:  1";
					break;

				case 1:
					AddLog("    Stop Bits = 1,5");
					lbStopbits.Text = "Stop Bits:  1,5";
					break;		

				case 2:
					AddLog("    Stop Bits = 2");
					lbStopbits.Text = "Stop Bits:  2";
					break;	

				default:
					lbStopbits.Text = "Stop bits: " + strUnknown;
					break;								 
			}
			// Parity codes run from 0 to 4. An unknown code is shown on the label but not logged.
			switch (e.parity)
			{
				case 0:
					AddLog("    Parity = no parity");
					lbParity.Text = "Parity:  no parity";
					break;
				case 1:
					AddLog("    Parity = odd");
					lbParity.Text = "Parity:  odd";
					break;
				case 2:
					AddLog("    Parity = even");
					lbParity.Text = "Parity:  even";
					break;
				case 3:
					AddLog("    Parity = mark");
					lbParity.Text = "Parity:  mark";
					break;
				case 4:
					AddLog("    Parity = space");
					lbParity.Text = "Parity:  space";
					break;
				default:
					lbParity.Text = "Parity:  " + strUnknown;
					break;
			}
		}
		
		private void axSerialPortSniffer_OnTimeouts(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnTimeoutsEvent e)
		{
			AddLog("Timeouts is changed to:");
			AddLog(string.Format("   RIT  = {0:D}",e.readIntervalTimeout));
			AddLog(string.Format("   RTTM = {0:D}",e.readTotalTimeoutMultiplier));
			AddLog(string.Format("   RTTC = {0:D}",e.readTotalTimeoutConstant));
			AddLog(string.Format("   WTTM = {0:D}",e.writeTotalTimeoutMultiplier));
			AddLog(string.Format("   WTTC = {0:D}",e.writeTotalTimeoutConstant));									
			lbRIT.Text = "RIT: "  + string.Format("{0:D}",e.readIntervalTimeout);
			lbRTTM.Text ="RTTM: "  + string.Format("{0:D}",e.readTotalTimeoutMultiplier);
			lbRTTC.Text ="RTTC: "  + string.Format("{0:D}",e.readTotalTimeoutConstant);
			lbWTTM.Text ="WTTM: "  + string.Format("{0:D}",e.writeTotalTimeoutMultiplier);
			lbWTTC.Text ="WTTC: "  + string.Format("{0:D}",e.writeTotalTimeoutConstant);
		}

		private void axSerialPortSniffer_OnOpenClose(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnOpenCloseEvent e)
		{
			AddLog("====================================");
			AddLog("Serial port " + (e.bOpen ? "opened." : "closed"));
			AddLog("====================================");
			lbStatus.Text = "Status: "+ (e.bOpen ? "open" : "close");
			if (e.bOpen)
			{
				// The application path is logged only when the port opens.
				AddLog("Application: " + e.szPath);
			}
		}

		private void axSerialPortSniffer_OnWrite(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnWriteEvent e)
		{
			string strDataSent = "";
			// The payload arrives as an untyped object. When it is not an array, nothing is
			// counted or logged.
			Array d = e.data as Array;
			if (d != null)
			{
				strDataSent = System.Text.Encoding.ASCII.GetString(d as byte[]);

				// Both boxes must be non-empty. String.Replace throws on an empty search string,
				// and an empty replacement text is not applied either.
				if (chkOutgoingThread.Checked && edReplaceOut.Text.Length>0 && edPasteOut.Text.Length > 0)
				{					
					string newStr = strDataSent.Replace(edReplaceOut.Text, edPasteOut.Text);
					if (newStr != strDataSent)
					{
						System.Text.Encoding ascii = System.Text.Encoding.ASCII;
						System.Text.Encoding unicode = System.Text.Encoding.Unicode;
						// The new text is encoded as UTF-16 and then converted to ASCII, one byte
						// per character. For example, "OK!" gives 6 UTF-16 bytes and then 3 ASCII
						// bytes.
						byte[] unicodeBytes = unicode.GetBytes(newStr);
						byte[] asciiBytes= System.Text.Encoding.Convert(unicode,ascii,unicodeBytes);
						// Assigning e.data hands the rewritten bytes back through the event in
						// place of the captured ones. This happens only when the text actually
						// changed, so data without a match is left as it arrived.
						e.data=asciiBytes;
						AddLog("Replace outgoing: " + strDataSent + " with: "+ newStr);
						strDataSent = newStr;
					}
				}							

				// ASCII decoding yields one character per byte, so the string length equals the
				// byte count. After a replacement the total counts the rewritten data: "abc" with
				// "b" replaced by "xyz" adds 5.
				m_BytesSent += strDataSent.Length;
				lbSent.Text = "Sent: " + m_BytesSent.ToString("D") + " bytes";
				AddLog("Sent: " + strDataSent.Length + " byte(s)");
				AddLog(strDataSent);
			}			
		}

		private void axSerialPortSniffer_OnRead(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnReadEvent e)
		{
			string strDataReceived = "";
			Array d = e.data as Array;
			if(d != null)
			{
				strDataReceived = System.Text.Encoding.ASCII.GetString(d as byte[]);
				// Same rules as the outgoing path: both boxes must be non-empty, and e.data is
				// replaced only when the text changed.
				if (chkIncomingThread.Checked && edReplaceIn.Text.Length>0 && edPasteIn.Text.Length > 0)
				{					
					string newStr = strDataReceived.Replace(edReplaceIn.Text, edPasteIn.Text);
                    if (newStr != strDataReceived)
                    {
                        System.Text.Encoding ascii = System.Text.Encoding.ASCII;
                        System.Text.Encoding unicode = System.Text.Encoding.Unicode;
                        byte[] unicodeBytes = unicode.GetBytes(newStr);
                        byte[] asciiBytes = System.Text.Encoding.Convert(unicode, ascii, unicodeBytes);
                        e.data = asciiBytes;
                        AddLog("Replace incoming: " + strDataReceived + " with: " + newStr);
						strDataReceived = newStr;
                    }
				}
								
				// Counts the data after any replacement, like the sent total.
				m_BytesReceive += strDataReceived.Length;
				lbReceived.Text = "Received: " + m_BytesReceive.ToString("D") + " bytes";
				AddLog("Reсeved: " + strDataReceived.Length + " byte(s)"); 
				AddLog(strDataReceived);
			}			
		}

		private void axSerialPortSniffer_OnRing(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnRingEvent e)
		{	
			AddLog("Ring state is " + State(e.ring));
		} 

		private void axSerialPortSniffer_OnBreakVirtual(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnBreakVirtualEvent e)
		{	
			AddLog("Application send \"Break " + State(e.bBreak) + "\""); 
		}

		private void axSerialPortSniffer_OnBreakReal(object sender, AxspsaxLib._ISerialPortSnifferEvents_OnBreakRealEvent e)
		{	
			AddLog("Application receive \"Break " + State(e.bBreak) + "\""); 
		}
	}
}
