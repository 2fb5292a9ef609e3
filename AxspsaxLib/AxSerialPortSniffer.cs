/*
 * Hosts a registered ActiveX serial-port control inside an AxHost so a Windows Forms form can
 * place it, and forwards each public method and property to the COM object held in ocx. AxHost
 * drives the setup order: AttachInterfaces fetches the COM object, CreateSink connects an event
 * sink to the control's event interface, and DetachSink disconnects it on teardown. Each
 * forwarding member first checks that ocx is set and throws InvalidActiveXStateException if it is
 * not, so nothing reaches the control before it exists. Events are stored in private delegate
 * fields with synchronized add and remove accessors, and internal RaiseOn methods invoke them.
 * Small classes at the end carry each event's values as public fields.
 */
namespace AxspsaxLib
{
    using System;
    using System.ComponentModel;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using spsaxLib;

    /// <summary>
    /// DefaultEvent makes OnDTR the event the Windows Forms designer wires up when the control is
    /// double-clicked. The ClsidAttribute value is the same CLSID string the constructor passes to
    /// the base class.
    /// </summary>
    [DefaultEvent("OnDTR"), ClsidAttribute("{17c5d00b-44a9-4ae0-9dff-fda79b9a7da3}"), DesignTimeVisible(true)]
    public class AxSerialPortSniffer : AxHost
    {
        /// <summary>
        /// COM interface of the hosted control. It is null until AttachInterfaces succeeds, and
        /// every public method and property tests it before calling through.
        /// </summary>
        private spsaxLib.ISerialPortSniffer ocx = null;
        /// <summary>
        /// Sink object handed to the connection point in CreateSink. It is built with a reference
        /// to this host.
        /// </summary>
        private AxSerialPortSnifferEventMulticaster eventMulticaster = null;
        /// <summary>
        /// Connection handle from advising the sink. DetachSink calls Disconnect on it to undo the
        /// connection made in CreateSink.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        /// <summary>
        /// One private delegate field per event follows. Each stays null until a handler is added
        /// through the matching public event, and the RaiseOn method for that event tests it for
        /// null before invoking.
        /// </summary>
        private _ISerialPortSnifferEvents_OnBreakRealEventHandler onBreakRealEvent;
        private _ISerialPortSnifferEvents_OnBreakVirtualEventHandler onBreakVirtualEvent;
        private _ISerialPortSnifferEvents_OnTimeoutsEventHandler onTimeoutsEvent;
        private _ISerialPortSnifferEvents_OnWriteEventHandler onWriteEvent;
        private _ISerialPortSnifferEvents_OnReadEventHandler onReadEvent;
        private _ISerialPortSnifferEvents_OnWriteDataEventHandler onWriteDataEvent;
        private _ISerialPortSnifferEvents_OnReadDataEventHandler onReadDataEvent;
        private _ISerialPortSnifferEvents_OnDCDEventHandler onDCDEvent;
        private _ISerialPortSnifferEvents_OnRingEventHandler onRingEvent;
        private _ISerialPortSnifferEvents_OnLineControlEventHandler onLineControlEvent;
        private _ISerialPortSnifferEvents_OnBaudRateEventHandler onBaudRateEvent;
        private _ISerialPortSnifferEvents_OnHandflowEventHandler onHandflowEvent;
        private _ISerialPortSnifferEvents_OnOpenCloseEventHandler onOpenCloseEvent;
        private _ISerialPortSnifferEvents_OnCTSEventHandler onCTSEvent;
        private _ISerialPortSnifferEvents_OnDSREventHandler onDSREvent;
        private _ISerialPortSnifferEvents_OnRTSEventHandler onRTSEvent;
        private _ISerialPortSnifferEvents_OnDTREventHandler onDTREvent;

        /// <summary>
        /// Hands the control's CLSID to AxHost, which uses it to create the ActiveX object. The
        /// object does not exist yet when this runs, so ocx stays null until AttachInterfaces is
        /// called.
        /// </summary>
        public AxSerialPortSniffer() : base("17c5d00b-44a9-4ae0-9dff-fda79b9a7da3")
        {
        }

        /// <summary>
        /// AxHost calls this to hook up events once the control exists. The multicaster has to be
        /// built first because the cookie constructor advises it on ocx's connection point for
        /// _ISerialPortSnifferEvents. If creating either one throws, the exception is discarded, so
        /// the control still loads but no sink is connected and no control events reach the
        /// handlers.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxSerialPortSnifferEventMulticaster(this);
                // The sink is registered on the _ISerialPortSnifferEvents connection point, so the
                // multicaster must implement that interface for the advise to succeed.
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(_ISerialPortSnifferEvents));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// AxHost calls this when it tears down the event hookup. Disconnect undoes the advise made
        /// in CreateSink. If CreateSink never stored a cookie, calling it on the null field throws,
        /// the catch drops the exception, and teardown carries on.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// AxHost calls this once the ActiveX object exists. GetOcx returns that object, and the
        /// cast exposes the ISerialPortSniffer members. If the cast throws, ocx stays null and
        /// every later member call raises InvalidActiveXStateException instead.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                this.ocx = (spsaxLib.ISerialPortSniffer) this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Declared with explicit accessors over a private field so the RaiseOn methods can invoke
        /// the stored delegate directly. Every event below follows the same pattern with its own
        /// field and handler type.
        /// </summary>
        public event _ISerialPortSnifferEvents_OnBreakRealEventHandler OnBreakReal
        {
            // Synchronized locks on this instance for the duration of the accessor. Concurrent
            // adds and removes on the same control are therefore serialized, and no handler is
            // lost in the read-modify-write that += performs.
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onBreakRealEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                // Removing a handler that was never added leaves the field unchanged. Removing the
                // last handler sets the field back to null, and the RaiseOn method then does
                // nothing.
                this.onBreakRealEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnBreakVirtualEventHandler OnBreakVirtual
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onBreakVirtualEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onBreakVirtualEvent -= value;
            }
        }

        /// <summary>
        /// Subscribers receive a _ISerialPortSnifferEvents_OnTimeoutsEvent that carries five
        /// timeout values and an executeAction flag.
        /// </summary>
        public event _ISerialPortSnifferEvents_OnTimeoutsEventHandler OnTimeouts
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onTimeoutsEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onTimeoutsEvent -= value;
            }
        }

        /// <summary>
        /// OnWrite and OnRead pass their data as an object, while OnWriteData and OnReadData pass a
        /// single byte plus a count.
        /// </summary>
        public event _ISerialPortSnifferEvents_OnWriteEventHandler OnWrite
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onWriteEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onWriteEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnReadEventHandler OnRead
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onReadEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onReadEvent -= value;
            }
        }

        /// <summary>
        /// The event object for this one carries buf as one byte field next to count, not as an
        /// array.
        /// </summary>
        public event _ISerialPortSnifferEvents_OnWriteDataEventHandler OnWriteData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onWriteDataEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onWriteDataEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnReadDataEventHandler OnReadData
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onReadDataEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onReadDataEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnDCDEventHandler OnDCD
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onDCDEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDCDEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnRingEventHandler OnRing
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onRingEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onRingEvent -= value;
            }
        }

        /// <summary>
        /// OnLineControl, OnBaudRate and OnHandflow follow the same accessor pattern. Their
        /// argument classes are not defined in this namespace block.
        /// </summary>
        public event _ISerialPortSnifferEvents_OnLineControlEventHandler OnLineControl
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onLineControlEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onLineControlEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnBaudRateEventHandler OnBaudRate
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onBaudRateEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onBaudRateEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnHandflowEventHandler OnHandflow
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onHandflowEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onHandflowEvent -= value;
            }
        }

        /// <summary>
        /// Like the events above, this one works only if CreateSink connected the sink
        /// successfully.
        /// </summary>
        public event _ISerialPortSnifferEvents_OnOpenCloseEventHandler OnOpenClose
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onOpenCloseEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onOpenCloseEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnCTSEventHandler OnCTS
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onCTSEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onCTSEvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnDSREventHandler OnDSR
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onDSREvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDSREvent -= value;
            }
        }

        public event _ISerialPortSnifferEvents_OnRTSEventHandler OnRTS
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onRTSEvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onRTSEvent -= value;
            }
        }

        /// <summary>
        /// OnDTR is the DefaultEvent named in the class attributes.
        /// </summary>
        public event _ISerialPortSnifferEvents_OnDTREventHandler OnDTR
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this.onDTREvent += value;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this.onDTREvent -= value;
            }
        }

        /// <summary>
        /// Fires OnBreakReal and is internal, so only code in this assembly can call it. With no
        /// subscribers the field is null and the call does nothing. Otherwise each handler runs in
        /// subscription order on the calling thread, and an exception from one handler stops the
        /// rest and propagates to the caller.
        /// </summary>
        internal void RaiseOnOnBreakReal(object sender, _ISerialPortSnifferEvents_OnBreakRealEvent e)
        {
            if (this.onBreakRealEvent != null)
            {
                this.onBreakRealEvent(sender, e);
            }
        }

        /// <summary>
        /// Same null test and invocation as RaiseOnOnBreakReal, applied to the virtual-port break
        /// event.
        /// </summary>
        internal void RaiseOnOnBreakVirtual(object sender, _ISerialPortSnifferEvents_OnBreakVirtualEvent e)
        {
            if (this.onBreakVirtualEvent != null)
            {
                this.onBreakVirtualEvent(sender, e);
            }
        }

        /// <summary>
        /// Passes the timeout event object through unchanged to every subscriber.
        /// </summary>
        internal void RaiseOnOnTimeouts(object sender, _ISerialPortSnifferEvents_OnTimeoutsEvent e)
        {
            if (this.onTimeoutsEvent != null)
            {
                this.onTimeoutsEvent(sender, e);
            }
        }

        internal void RaiseOnOnWrite(object sender, _ISerialPortSnifferEvents_OnWriteEvent e)
        {
            if (this.onWriteEvent != null)
            {
                this.onWriteEvent(sender, e);
            }
        }

        internal void RaiseOnOnRead(object sender, _ISerialPortSnifferEvents_OnReadEvent e)
        {
            if (this.onReadEvent != null)
            {
                this.onReadEvent(sender, e);
            }
        }

        /// <summary>
        /// e is passed by reference to each handler in turn. Handlers share one instance, so a
        /// value written to one of its public fields by an earlier handler is visible to later
        /// ones.
        /// </summary>
        internal void RaiseOnOnWriteData(object sender, _ISerialPortSnifferEvents_OnWriteDataEvent e)
        {
            if (this.onWriteDataEvent != null)
            {
                this.onWriteDataEvent(sender, e);
            }
        }

        /// <summary>
        /// Same pattern as RaiseOnOnWriteData, for the read direction.
        /// </summary>
        internal void RaiseOnOnReadData(object sender, _ISerialPortSnifferEvents_OnReadDataEvent e)
        {
            if (this.onReadDataEvent != null)
            {
                this.onReadDataEvent(sender, e);
            }
        }

        internal void RaiseOnOnDCD(object sender, _ISerialPortSnifferEvents_OnDCDEvent e)
        {
            if (this.onDCDEvent != null)
            {
                this.onDCDEvent(sender, e);
            }
        }

        internal void RaiseOnOnRing(object sender, _ISerialPortSnifferEvents_OnRingEvent e)
        {
            if (this.onRingEvent != null)
            {
                this.onRingEvent(sender, e);
            }
        }

        internal void RaiseOnOnLineControl(object sender, _ISerialPortSnifferEvents_OnLineControlEvent e)
        {
            if (this.onLineControlEvent != null)
            {
                this.onLineControlEvent(sender, e);
            }
        }

        internal void RaiseOnOnBaudRate(object sender, _ISerialPortSnifferEvents_OnBaudRateEvent e)
        {
            if (this.onBaudRateEvent != null)
            {
                this.onBaudRateEvent(sender, e);
            }
        }

        internal void RaiseOnOnHandflow(object sender, _ISerialPortSnifferEvents_OnHandflowEvent e)
        {
            if (this.onHandflowEvent != null)
            {
                this.onHandflowEvent(sender, e);
            }
        }

        /// <summary>
        /// Each remaining RaiseOn method repeats the null test and invocation for its own field,
        /// and none of them transforms the arguments.
        /// </summary>
        internal void RaiseOnOnOpenClose(object sender, _ISerialPortSnifferEvents_OnOpenCloseEvent e)
        {
            if (this.onOpenCloseEvent != null)
            {
                this.onOpenCloseEvent(sender, e);
            }
        }

        internal void RaiseOnOnCTS(object sender, _ISerialPortSnifferEvents_OnCTSEvent e)
        {
            if (this.onCTSEvent != null)
            {
                this.onCTSEvent(sender, e);
            }
        }

        internal void RaiseOnOnDSR(object sender, _ISerialPortSnifferEvents_OnDSREvent e)
        {
            if (this.onDSREvent != null)
            {
                this.onDSREvent(sender, e);
            }
        }

        internal void RaiseOnOnRTS(object sender, _ISerialPortSnifferEvents_OnRTSEvent e)
        {
            if (this.onRTSEvent != null)
            {
                this.onRTSEvent(sender, e);
            }
        }

        /// <summary>
        /// Last of the raise methods. A handler for OnDTR runs here only if one was added through
        /// the OnDTR event.
        /// </summary>
        internal void RaiseOnOnDTR(object sender, _ISerialPortSnifferEvents_OnDTREvent e)
        {
            if (this.onDTREvent != null)
            {
                this.onDTREvent(sender, e);
            }
        }

        /// <summary>
        /// Forwards all four values to the control without any range check. The success flag comes
        /// back through retVal rather than as a return value, so callers must pass a variable and
        /// read it after the call.
        /// </summary>
        public virtual void SetRealPortHandflow(int controlHandShake, int flowReplace, int xOnLimit, int xOffLimit, ref bool retVal)
        {
            if (this.ocx == null)
            {
                // The exception carries this member's name and MethodInvoke. Each wrapper below
                // passes its own name and invoke kind, so the message names the member that was
                // called before the control was ready.
                throw new AxHost.InvalidActiveXStateException("SetRealPortHandflow", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetRealPortHandflow(controlHandShake, flowReplace, xOnLimit, xOffLimit, ref retVal);
        }

        /// <summary>
        /// Parity, stop bits and data bits travel in one call, and the outcome comes back in
        /// retVal. All three ints go to the control exactly as given.
        /// </summary>
        public virtual void SetRealPortLineControl(int parity, int stopBits, int dataBits, ref bool retVal)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetRealPortLineControl", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetRealPortLineControl(parity, stopBits, dataBits, ref retVal);
        }

        public virtual bool SetRealPortBreak(bool @break)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetRealPortBreak", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetRealPortBreak(@break);
        }

        public virtual bool SetVirtualPortBreak(bool @break)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetVirtualPortBreak", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetVirtualPortBreak(@break);
        }

        /// <summary>
        /// Sets one signal on the virtual port. The virtual-port setters here cover DCD, DSR, CTS
        /// and Ring, while DTR and RTS for the virtual port are only readable through properties
        /// further down.
        /// </summary>
        public virtual bool SetVirtuakPortDcd(bool dcd)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetVirtuakPortDcd", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetVirtuakPortDcd(dcd);
        }

        public virtual bool SetVirtualPortDsr(bool dsr)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetVirtualPortDsr", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetVirtualPortDsr(dsr);
        }

        public virtual bool SetVirtualPortCts(bool cts)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetVirtualPortCts", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetVirtualPortCts(cts);
        }

        public virtual bool SetVirtualPortRing(bool ring)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetVirtualPortRing", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetVirtualPortRing(ring);
        }

        /// <summary>
        /// The real-port setters cover RTS and DTR. DSR, CTS and DCD on the real port are read-only
        /// properties further down.
        /// </summary>
        public virtual bool SetRealPortRts(bool rts)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetRealPortRts", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetRealPortRts(rts);
        }

        public virtual bool SetRealPortDtr(bool dtr)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("SetRealPortDtr", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.SetRealPortDtr(dtr);
        }

        /// <summary>
        /// buff is typed object, so COM interop marshals it as a VARIANT. The int result is
        /// returned exactly as the control gives it.
        /// </summary>
        public virtual int WriteVirtualPortVariant(object buff)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("WriteVirtualPortVariant", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.WriteVirtualPortVariant(buff);
        }

        /// <summary>
        /// Same as WriteVirtualPortVariant but aimed at the real port.
        /// </summary>
        public virtual int WriteRealPortVariant(object buff)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("WriteRealPortVariant", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.WriteRealPortVariant(buff);
        }

        /// <summary>
        /// buf and count go to the control by reference, so the control receives their addresses
        /// and can change count. The int result is passed back unchanged.
        /// </summary>
        public virtual int WrtiteVirtualPort(ref byte buf, ref int count)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("WrtiteVirtualPort", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.WrtiteVirtualPort(ref buf, ref count);
        }

        /// <summary>
        /// Real-port counterpart of WrtiteVirtualPort, with the same by-reference passing of buf
        /// and count.
        /// </summary>
        public virtual int WriteRealPort(ref byte buf, ref int count)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("WriteRealPort", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.WriteRealPort(ref buf, ref count);
        }

        /// <summary>
        /// number goes to the control without a bounds check here, so any range limit is enforced
        /// by the control.
        /// </summary>
        public virtual string GetPortName(int number)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("GetPortName", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.GetPortName(number);
        }

        public virtual bool ResetBus()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("ResetBus", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.ResetBus();
        }

        /// <summary>
        /// Stop and Start only test ocx. The bool result comes straight from the control.
        /// </summary>
        public virtual bool Stop()
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Stop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Stop();
        }

        /// <summary>
        /// The port string is passed through exactly as given, including null or empty.
        /// </summary>
        public virtual bool Start(string strPort)
        {
            if (this.ocx == null)
            {
                throw new AxHost.InvalidActiveXStateException("Start", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Start(strPort);
        }

        /// <summary>
        /// Hidden keeps the designer from writing this value into the form's generated code, so it
        /// is read only at run time from the control. DispId gives the dispatch ID of the matching
        /// property on the control.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(3)]
        public virtual bool IsSniffed
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("IsSniffed", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsSniffed;
            }
        }

        /// <summary>
        /// Read-only count returned exactly as the control reports it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(5)]
        public virtual int CountPorts
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("CountPorts", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.CountPorts;
            }
        }

        /// <summary>
        /// The handle is returned as a uint exactly as the control reports it. This wrapper does
        /// nothing else with it.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(7)]
        public virtual uint VirtualPortHandle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("VirtualPortHandle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.VirtualPortHandle;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(8)]
        public virtual uint RealPortHandle
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortHandle", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortHandle;
            }
        }

        /// <summary>
        /// The string is returned from the control as is.
        /// </summary>
        [DispId(13), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string ApplicationName
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("ApplicationName", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ApplicationName;
            }
        }

        /// <summary>
        /// Read-write property. Each accessor checks ocx on its own and passes PropertyGet or
        /// PropertySet to the exception, so the message shows which kind of access failed.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(14)]
        public virtual int RealPortParity
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortParity", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortParity;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortParity", AxHost.ActiveXInvokeKind.PropertySet);
                }
                // The value goes to the control without validation.
                this.ocx.RealPortParity = value;
            }
        }

        [DispId(15), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int RealPortStopBits
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortStopBits", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortStopBits;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortStopBits", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RealPortStopBits = value;
            }
        }

        /// <summary>
        /// DispIds must stay equal to the control's own dispatch IDs.
        /// </summary>
        [DispId(16), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int RealPortDataBits
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortDataBits", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortDataBits;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortDataBits", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RealPortDataBits = value;
            }
        }

        /// <summary>
        /// The baud rate is an int passed to and from the control as is.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(17)]
        public virtual int RealPortBaudrate
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortBaudrate", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortBaudrate;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortBaudrate", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RealPortBaudrate = value;
            }
        }

        /// <summary>
        /// Same get and set pattern, with this property's name in both exceptions.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(18)]
        public virtual int RealPortControlHandShake
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortControlHandShake", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortControlHandShake;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortControlHandShake", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RealPortControlHandShake = value;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(19)]
        public virtual int RealPortFlowReplace
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortFlowReplace", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortFlowReplace;
            }
            set
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortFlowReplace", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RealPortFlowReplace = value;
            }
        }

        /// <summary>
        /// Read-only, since no setter exists for this line on the real port. RealPortCts and
        /// RealPortDcd below are read-only in the same way.
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(22)]
        public virtual bool RealPortDsr
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortDsr", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortDsr;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(23)]
        public virtual bool RealPortCts
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortCts", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortCts;
            }
        }

        [DispId(24), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool RealPortDcd
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("RealPortDcd", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RealPortDcd;
            }
        }

        /// <summary>
        /// Together with VirtualPortRts it gives read access to the two
        /// virtual-port lines that have no setter here.
        /// </summary>
        [DispId(29), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool VirtualPortDtr
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("VirtualPortDtr", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.VirtualPortDtr;
            }
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(30)]
        public virtual bool VirtualPortRts
        {
            get
            {
                if (this.ocx == null)
                {
                    throw new AxHost.InvalidActiveXStateException("VirtualPortRts", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.VirtualPortRts;
            }
        }
    }

    /// <summary>
    /// Holds the OnBreakReal values as public fields set by the constructor. None of the fields is
    /// read-only, so handlers can both read and assign them.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnBreakRealEvent
    {
        public bool bBreak;
        public bool executeAction;

        public _ISerialPortSnifferEvents_OnBreakRealEvent(bool bBreak, bool executeAction)
        {
            this.bBreak = bBreak;
            this.executeAction = executeAction;
        }
    }

    /// <summary>
    /// Same shape as the real-port break class, used for OnBreakVirtual.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnBreakVirtualEvent
    {
        public bool bBreak;
        public bool executeAction;

        public _ISerialPortSnifferEvents_OnBreakVirtualEvent(bool bBreak, bool executeAction)
        {
            this.bBreak = bBreak;
            this.executeAction = executeAction;
        }
    }

    /// <summary>
    /// Holds the timeout values for OnTimeouts. The constructor takes each multiplier before its
    /// constant for both read and write, which differs from the field declaration order, so
    /// positional callers must follow the parameter list.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnTimeoutsEvent
    {
        public bool executeAction;
        public int readIntervalTimeout;
        public int readTotalTimeoutConstant;
        public int readTotalTimeoutMultiplier;
        public int writeTotalTimeoutConstant;
        public int writeTotalTimeoutMultiplier;

        /// <summary>
        /// Example: new _ISerialPortSnifferEvents_OnTimeoutsEvent(1, 2, 3, 4, 5, true) stores
        /// readIntervalTimeout = 1, readTotalTimeoutMultiplier = 2, readTotalTimeoutConstant = 3,
        /// writeTotalTimeoutMultiplier = 4 and writeTotalTimeoutConstant = 5.
        /// </summary>
        public _ISerialPortSnifferEvents_OnTimeoutsEvent(int readIntervalTimeout, int readTotalTimeoutMultiplier, int readTotalTimeoutConstant, int writeTotalTimeoutMultiplier, int writeTotalTimeoutConstant, bool executeAction)
        {
            this.readIntervalTimeout = readIntervalTimeout;
            this.readTotalTimeoutMultiplier = readTotalTimeoutMultiplier;
            this.readTotalTimeoutConstant = readTotalTimeoutConstant;
            this.writeTotalTimeoutMultiplier = writeTotalTimeoutMultiplier;
            this.writeTotalTimeoutConstant = writeTotalTimeoutConstant;
            this.executeAction = executeAction;
        }
    }

    /// <summary>
    /// data is kept as the object it was given, with no copy or conversion.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnWriteEvent
    {
        public bool executeAction;
        public object data;

        public _ISerialPortSnifferEvents_OnWriteEvent(object data, bool executeAction)
        {
            this.data = data;
            this.executeAction = executeAction;
        }
    }

    /// <summary>
    /// Read-direction twin of the OnWrite class, with the same two fields.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnReadEvent
    {
        public bool executeAction;
        public object data;

        public _ISerialPortSnifferEvents_OnReadEvent(object data, bool executeAction)
        {
            this.data = data;
            this.executeAction = executeAction;
        }
    }

    /// <summary>
    /// buf holds one byte, not an array. count is stored beside it exactly as given, and nothing in
    /// this class ties the two together.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnWriteDataEvent
    {
        public int count;
        public bool executeAction;
        public byte buf;

        public _ISerialPortSnifferEvents_OnWriteDataEvent(byte buf, int count, bool executeAction)
        {
            this.buf = buf;
            this.count = count;
            this.executeAction = executeAction;
        }
    }

    /// <summary>
    /// Same fields and constructor order as the OnWriteData class: buf first, then count, then
    /// executeAction.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnReadDataEvent
    {
        public int count;
        public bool executeAction;
        public byte buf;

        public _ISerialPortSnifferEvents_OnReadDataEvent(byte buf, int count, bool executeAction)
        {
            this.buf = buf;
            this.count = count;
            this.executeAction = executeAction;
        }
    }
}
