#pragma warning disable 1591

namespace AxspsaxLib {
    using System.Windows.Forms;
    
    
    /// <summary>
    /// Both fields are public and writable: the multicaster reads them back after raising, so a
    /// handler's assignment to dcd or executeAction reaches the caller of OnDCD.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnDCDEvent {
        
        public bool dcd;
        
        public bool executeAction;
        
        /// <summary>
        /// Takes its values in the order the multicaster passes its ref parameters, so the
        /// positional order of dcd and executeAction must stay matched to OnDCD.
        /// </summary>
        public _ISerialPortSnifferEvents_OnDCDEvent(bool dcd, bool executeAction) {
            this.dcd = dcd;
            this.executeAction = executeAction;
        }
    }
    
    public class _ISerialPortSnifferEvents_OnRingEvent {
        
        public bool ring;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnRingEvent(bool ring, bool executeAction) {
            this.ring = ring;
            this.executeAction = executeAction;
        }
    }
    
    /// <summary>
    /// Carries stopBits, parity and wordLength as plain ints with no range check anywhere in this
    /// class. Any integer a handler stores is handed back to the caller unchanged.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnLineControlEvent {
        
        public int stopBits;
        
        public int parity;
        
        public int wordLength;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnLineControlEvent(int stopBits, int parity, int wordLength, bool executeAction) {
            this.stopBits = stopBits;
            this.parity = parity;
            this.wordLength = wordLength;
            this.executeAction = executeAction;
        }
    }
    
    public class _ISerialPortSnifferEvents_OnBaudRateEvent {
        
        public int baudRate;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnBaudRateEvent(int baudRate, bool executeAction) {
            this.baudRate = baudRate;
            this.executeAction = executeAction;
        }
    }
    
    /// <summary>
    /// Groups the four flow-control values that OnHandflow copies back one by one. A handler can
    /// change any subset, and the rest return exactly as they came in.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnHandflowEvent {
        
        public int controlHandShake;
        
        public int flowReplace;
        
        public int xOnLimit;
        
        public int xOffLimit;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnHandflowEvent(int controlHandShake, int flowReplace, int xOnLimit, int xOffLimit, bool executeAction) {
            this.controlHandShake = controlHandShake;
            this.flowReplace = flowReplace;
            this.xOnLimit = xOnLimit;
            this.xOffLimit = xOffLimit;
            this.executeAction = executeAction;
        }
    }
    
    /// <summary>
    /// Has no executeAction field and is never read back after raising, so it informs handlers but
    /// cannot change anything for the caller.
    /// </summary>
    public class _ISerialPortSnifferEvents_OnOpenCloseEvent {
        
        public bool bOpen;
        
        /// <summary>
        /// Holds the same string reference the caller passed, which may be null; nothing here
        /// checks it.
        /// </summary>
        public string szPath;
        
        public _ISerialPortSnifferEvents_OnOpenCloseEvent(bool bOpen, string szPath) {
            this.bOpen = bOpen;
            this.szPath = szPath;
        }
    }
    
    public class _ISerialPortSnifferEvents_OnCTSEvent {
        
        public bool cts;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnCTSEvent(bool cts, bool executeAction) {
            this.cts = cts;
            this.executeAction = executeAction;
        }
    }
    
    public class _ISerialPortSnifferEvents_OnDSREvent {
        
        public bool dsr;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnDSREvent(bool dsr, bool executeAction) {
            this.dsr = dsr;
            this.executeAction = executeAction;
        }
    }
    
    public class _ISerialPortSnifferEvents_OnRTSEvent {
        
        public bool rts;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnRTSEvent(bool rts, bool executeAction) {
            this.rts = rts;
            this.executeAction = executeAction;
        }
    }
    
    public class _ISerialPortSnifferEvents_OnDTREvent {
        
        public bool dtr;
        
        public bool executeAction;
        
        public _ISerialPortSnifferEvents_OnDTREvent(bool dtr, bool executeAction) {
            this.dtr = dtr;
            this.executeAction = executeAction;
        }
    }

    /// <summary>
    ///Event multicaster class for AxSerialPortSniffer.
    ///</summary>
    public class AxSerialPortSnifferEventMulticaster : spsaxLib._ISerialPortSnifferEvents {
        
        /// <summary>
        /// Assigned once in the constructor and used by every callback. The constructor does not
        /// check for null, so a null parent makes the first callback throw at its RaiseOn call.
        /// </summary>
        private AxSerialPortSniffer parent;
        
        public AxSerialPortSnifferEventMulticaster(AxSerialPortSniffer parent) {
            this.parent = parent;
        }
        
        /// <summary>
        /// Raise first, then copy back. If the raise call throws, the two copy-back assignments
        /// never run, and the caller's variables keep the values they had on entry.
        /// </summary>
        public virtual void OnBreakReal(ref bool bBreak, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnBreakRealEvent e = new _ISerialPortSnifferEvents_OnBreakRealEvent(bBreak, executeAction);
            parent.RaiseOnOnBreakReal(parent, e);
            bBreak = e.bBreak;
            executeAction = e.executeAction;
        }
        
        public virtual void OnBreakVirtual(ref bool bBreak, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnBreakVirtualEvent e = new _ISerialPortSnifferEvents_OnBreakVirtualEvent(bBreak, executeAction);
            parent.RaiseOnOnBreakVirtual(parent, e);
            bBreak = e.bBreak;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// The five timeout values go back independently. For example, if a handler sets
        /// e.readIntervalTimeout from 0 to 50 and touches nothing else, the caller gets 50 there
        /// and its original values in the other four.
        /// </summary>
        public virtual void OnTimeouts(ref int readIntervalTimeout, ref int readTotalTimeoutMultiplier, ref int readTotalTimeoutConstant, ref int writeTotalTimeoutMultiplier, ref int writeTotalTimeoutConstant, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnTimeoutsEvent e = new _ISerialPortSnifferEvents_OnTimeoutsEvent(readIntervalTimeout, readTotalTimeoutMultiplier, readTotalTimeoutConstant, writeTotalTimeoutMultiplier, writeTotalTimeoutConstant, executeAction);
            parent.RaiseOnOnTimeouts(parent, e);
            readIntervalTimeout = e.readIntervalTimeout;
            readTotalTimeoutMultiplier = e.readTotalTimeoutMultiplier;
            readTotalTimeoutConstant = e.readTotalTimeoutConstant;
            writeTotalTimeoutMultiplier = e.writeTotalTimeoutMultiplier;
            writeTotalTimeoutConstant = e.writeTotalTimeoutConstant;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// data is an object reference. A handler that assigns a different object to e.data
        /// replaces what the caller holds, while one that mutates the existing object changes it
        /// without any copy-back being involved.
        /// </summary>
        public virtual void OnWrite(ref object data, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnWriteEvent e = new _ISerialPortSnifferEvents_OnWriteEvent(data, executeAction);
            parent.RaiseOnOnWrite(parent, e);
            data = e.data;
            executeAction = e.executeAction;
        }
        
        public virtual void OnRead(ref object data, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnReadEvent e = new _ISerialPortSnifferEvents_OnReadEvent(data, executeAction);
            parent.RaiseOnOnRead(parent, e);
            data = e.data;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// buf is a single byte passed by ref, not an array. It is copied back alongside count, and
        /// the two are written back separately, so changing one leaves the other as the caller
        /// supplied it.
        /// </summary>
        public virtual void OnWriteData(ref byte buf, ref int count, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnWriteDataEvent e = new _ISerialPortSnifferEvents_OnWriteDataEvent(buf, count, executeAction);
            parent.RaiseOnOnWriteData(parent, e);
            buf = e.buf;
            count = e.count;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// Mirrors OnWriteData for the incoming direction. It uses the same raise-then-copy order,
        /// so buf, count and executeAction return as the handler left them.
        /// </summary>
        public virtual void OnReadData(ref byte buf, ref int count, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnReadDataEvent e = new _ISerialPortSnifferEvents_OnReadDataEvent(buf, count, executeAction);
            parent.RaiseOnOnReadData(parent, e);
            buf = e.buf;
            count = e.count;
            executeAction = e.executeAction;
        }
        
        public virtual void OnDCD(ref bool dcd, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnDCDEvent e = new _ISerialPortSnifferEvents_OnDCDEvent(dcd, executeAction);
            parent.RaiseOnOnDCD(parent, e);
            dcd = e.dcd;
            executeAction = e.executeAction;
        }
        
        public virtual void OnRing(ref bool ring, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnRingEvent e = new _ISerialPortSnifferEvents_OnRingEvent(ring, executeAction);
            parent.RaiseOnOnRing(parent, e);
            ring = e.ring;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// The three line settings are written back in declaration order after the raise call. None
        /// is validated here, so an out-of-range value set by a handler passes straight through.
        /// </summary>
        public virtual void OnLineControl(ref int stopBits, ref int parity, ref int wordLength, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnLineControlEvent e = new _ISerialPortSnifferEvents_OnLineControlEvent(stopBits, parity, wordLength, executeAction);
            parent.RaiseOnOnLineControl(parent, e);
            stopBits = e.stopBits;
            parity = e.parity;
            wordLength = e.wordLength;
            executeAction = e.executeAction;
        }
        
        public virtual void OnBaudRate(ref int baudRate, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnBaudRateEvent e = new _ISerialPortSnifferEvents_OnBaudRateEvent(baudRate, executeAction);
            parent.RaiseOnOnBaudRate(parent, e);
            baudRate = e.baudRate;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// All four flow values plus executeAction are written back only after the raise returns. A
        /// handler therefore sees the caller's original values, not partly updated ones.
        /// </summary>
        public virtual void OnHandflow(ref int controlHandShake, ref int flowReplace, ref int xOnLimit, ref int xOffLimit, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnHandflowEvent e = new _ISerialPortSnifferEvents_OnHandflowEvent(controlHandShake, flowReplace, xOnLimit, xOffLimit, executeAction);
            parent.RaiseOnOnHandflow(parent, e);
            controlHandShake = e.controlHandShake;
            flowReplace = e.flowReplace;
            xOnLimit = e.xOnLimit;
            xOffLimit = e.xOffLimit;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// Parameters are by value and nothing is copied back after raising. Changes a handler
        /// makes to e.bOpen or e.szPath are discarded when the call returns.
        /// </summary>
        public virtual void OnOpenClose(bool bOpen, string szPath) {
            _ISerialPortSnifferEvents_OnOpenCloseEvent e = new _ISerialPortSnifferEvents_OnOpenCloseEvent(bOpen, szPath);
            parent.RaiseOnOnOpenClose(parent, e);
        }
        
        /// <summary>
        /// Same pattern as the other line-signal callbacks: one bool state plus executeAction, both
        /// returned as the handler leaves them.
        /// </summary>
        public virtual void OnCTS(ref bool cts, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnCTSEvent e = new _ISerialPortSnifferEvents_OnCTSEvent(cts, executeAction);
            parent.RaiseOnOnCTS(parent, e);
            cts = e.cts;
            executeAction = e.executeAction;
        }
        
        public virtual void OnDSR(ref bool dsr, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnDSREvent e = new _ISerialPortSnifferEvents_OnDSREvent(dsr, executeAction);
            parent.RaiseOnOnDSR(parent, e);
            dsr = e.dsr;
            executeAction = e.executeAction;
        }
        
        public virtual void OnRTS(ref bool rts, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnRTSEvent e = new _ISerialPortSnifferEvents_OnRTSEvent(rts, executeAction);
            parent.RaiseOnOnRTS(parent, e);
            rts = e.rts;
            executeAction = e.executeAction;
        }
        
        /// <summary>
        /// Last of the line-signal callbacks. If the raise call throws, dtr and executeAction keep
        /// their entry values, as in the other ref callbacks.
        /// </summary>
        public virtual void OnDTR(ref bool dtr, ref bool executeAction) {
            _ISerialPortSnifferEvents_OnDTREvent e = new _ISerialPortSnifferEvents_OnDTREvent(dtr, executeAction);
            parent.RaiseOnOnDTR(parent, e);
            dtr = e.dtr;
            executeAction = e.executeAction;
        }
    }

    /// <summary>
    /// Every handler delegate takes the sender plus the mutable argument object. The multicaster
    /// passes the parent control as sender, and handlers report results by assigning to the
    /// argument's fields.
    /// </summary>
    public delegate void _ISerialPortSnifferEvents_OnBaudRateEventHandler(object sender, _ISerialPortSnifferEvents_OnBaudRateEvent e);

    public delegate void _ISerialPortSnifferEvents_OnBreakRealEventHandler(object sender, _ISerialPortSnifferEvents_OnBreakRealEvent e);

    public delegate void _ISerialPortSnifferEvents_OnBreakVirtualEventHandler(object sender, _ISerialPortSnifferEvents_OnBreakVirtualEvent e);

    public delegate void _ISerialPortSnifferEvents_OnCTSEventHandler(object sender, _ISerialPortSnifferEvents_OnCTSEvent e);

    public delegate void _ISerialPortSnifferEvents_OnDCDEventHandler(object sender, _ISerialPortSnifferEvents_OnDCDEvent e);

    public delegate void _ISerialPortSnifferEvents_OnDSREventHandler(object sender, _ISerialPortSnifferEvents_OnDSREvent e);

    public delegate void _ISerialPortSnifferEvents_OnDTREventHandler(object sender, _ISerialPortSnifferEvents_OnDTREvent e);

    public delegate void _ISerialPortSnifferEvents_OnHandflowEventHandler(object sender, _ISerialPortSnifferEvents_OnHandflowEvent e);

    public delegate void _ISerialPortSnifferEvents_OnLineControlEventHandler(object sender, _ISerialPortSnifferEvents_OnLineControlEvent e);

    /// <summary>
    /// Assignments to fields of this event's argument are not propagated back, unlike the other
    /// handler types here.
    /// </summary>
    public delegate void _ISerialPortSnifferEvents_OnOpenCloseEventHandler(object sender, _ISerialPortSnifferEvents_OnOpenCloseEvent e);

    public delegate void _ISerialPortSnifferEvents_OnRTSEventHandler(object sender, _ISerialPortSnifferEvents_OnRTSEvent e);

    public delegate void _ISerialPortSnifferEvents_OnReadDataEventHandler(object sender, _ISerialPortSnifferEvents_OnReadDataEvent e);

    public delegate void _ISerialPortSnifferEvents_OnReadEventHandler(object sender, _ISerialPortSnifferEvents_OnReadEvent e);

    public delegate void _ISerialPortSnifferEvents_OnRingEventHandler(object sender, _ISerialPortSnifferEvents_OnRingEvent e);

    public delegate void _ISerialPortSnifferEvents_OnTimeoutsEventHandler(object sender, _ISerialPortSnifferEvents_OnTimeoutsEvent e);

    public delegate void _ISerialPortSnifferEvents_OnWriteDataEventHandler(object sender, _ISerialPortSnifferEvents_OnWriteDataEvent e);

    /// <summary>
    /// Handlers of this type can replace e.data or e.executeAction, and OnWrite returns both to its
    /// caller once the raise call returns.
    /// </summary>
    public delegate void _ISerialPortSnifferEvents_OnWriteEventHandler(object sender, _ISerialPortSnifferEvents_OnWriteEvent e);
}
#pragma warning restore 1591
