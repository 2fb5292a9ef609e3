/*
 * Receives the serial-port sniffer event calls defined by _ISerialPortSnifferEvents and passes
 * each one to a delegate stored in a matching public field. Every event method follows one
 * pattern: if its delegate field is set, it calls the delegate with the same arguments. Because
 * nearly all arguments are passed by ref, any values the handler writes, ExecuteAction included,
 * flow back to whoever raised the event. A field left null makes its event a no-op that returns
 * every ref argument unchanged. The constructor clears all delegates and the cookie, so handlers
 * must be assigned to the fields after an instance is created.
 */
namespace spsaxLib {
    
    
    /// <summary>
    /// With ClassInterfaceType.None no class interface is exposed to COM clients, so the object is
    /// reached only through the interfaces it implements, here _ISerialPortSnifferEvents.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _ISerialPortSnifferEvents_SinkHelper : _ISerialPortSnifferEvents {
        
        // Storage for the delegate for each method in the connection point.
        public _ISerialPortSnifferEvents_OnBreakRealEventHandler m_OnBreakRealDelegate;
        
        /// <summary>
        /// Each of these fields is read only by its matching event method, and a null value means
        /// that event is ignored.
        /// </summary>
        public _ISerialPortSnifferEvents_OnBreakVirtualEventHandler m_OnBreakVirtualDelegate;
        
        public _ISerialPortSnifferEvents_OnTimeoutsEventHandler m_OnTimeoutsDelegate;
        
        public _ISerialPortSnifferEvents_OnWriteEventHandler m_OnWriteDelegate;
        
        public _ISerialPortSnifferEvents_OnReadEventHandler m_OnReadDelegate;
        
        public _ISerialPortSnifferEvents_OnWriteDataEventHandler m_OnWriteDataDelegate;
        
        public _ISerialPortSnifferEvents_OnReadDataEventHandler m_OnReadDataDelegate;
        
        public _ISerialPortSnifferEvents_OnDCDEventHandler m_OnDCDDelegate;
        
        public _ISerialPortSnifferEvents_OnRingEventHandler m_OnRingDelegate;
        
        public _ISerialPortSnifferEvents_OnLineControlEventHandler m_OnLineControlDelegate;
        
        public _ISerialPortSnifferEvents_OnBaudRateEventHandler m_OnBaudRateDelegate;
        
        public _ISerialPortSnifferEvents_OnHandflowEventHandler m_OnHandflowDelegate;
        
        public _ISerialPortSnifferEvents_OnOpenCloseEventHandler m_OnOpenCloseDelegate;
        
        public _ISerialPortSnifferEvents_OnCTSEventHandler m_OnCTSDelegate;
        
        public _ISerialPortSnifferEvents_OnDSREventHandler m_OnDSRDelegate;
        
        public _ISerialPortSnifferEvents_OnRTSEventHandler m_OnRTSDelegate;
        
        public _ISerialPortSnifferEvents_OnDTREventHandler m_OnDTRDelegate;
        
        // Cookie to the delegate.
        public int m_dwCookie;
        
        /// <summary>
        /// bBreak and ExecuteAction are forwarded by ref, so a handler can read the reported break
        /// state and change it before control returns to the caller.
        /// </summary>
        public void OnBreakReal(ref bool bBreak, ref bool ExecuteAction) {
            #pragma warning disable 618
            // The null test keeps an unhandled event from throwing NullReferenceException, and
            // with no handler both ref values go back as they came. Warning 618, use of a member
            // marked Obsolete, is silenced only around this call.
            if ((this.m_OnBreakRealDelegate != null)) {
                this.m_OnBreakRealDelegate(ref bBreak, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnBreakVirtual(ref bool bBreak, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnBreakVirtualDelegate != null)) {
                this.m_OnBreakVirtualDelegate(ref bBreak, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// All five timeout values travel by ref in one call. For example, a handler that rewrites
        /// ReadTotalTimeoutConstant from 0 to 500 hands 500 back to the caller, along with the
        /// other four values it left untouched.
        /// </summary>
        public void OnTimeouts(ref int ReadIntervalTimeout, ref int ReadTotalTimeoutMultiplier, ref int ReadTotalTimeoutConstant, ref int WriteTotalTimeoutMultiplier, ref int WriteTotalTimeoutConstant, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnTimeoutsDelegate != null)) {
                this.m_OnTimeoutsDelegate(ref ReadIntervalTimeout, ref ReadTotalTimeoutMultiplier, ref ReadTotalTimeoutConstant, ref WriteTotalTimeoutMultiplier, ref WriteTotalTimeoutConstant, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// Data is an object passed by ref, so a handler can swap in a different object instead of
        /// only inspecting the one it was given. OnRead below works the same way.
        /// </summary>
        public void OnWrite(ref object Data, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnWriteDelegate != null)) {
                this.m_OnWriteDelegate(ref Data, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnRead(ref object Data, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnReadDelegate != null)) {
                this.m_OnReadDelegate(ref Data, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// The data arrives as a single byte passed by ref, not an array; any buffer the handler
        /// needs must be reached from that reference together with Count.
        /// </summary>
        public void OnWriteData(ref byte Buf, ref int Count, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnWriteDataDelegate != null)) {
                this.m_OnWriteDataDelegate(ref Buf, ref Count, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// Takes the same single-byte-by-ref Buf and Count pair as OnWriteData, so a handler that
        /// changes Count reports the new count back to the caller.
        /// </summary>
        public void OnReadData(ref byte Buf, ref int Count, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnReadDataDelegate != null)) {
                this.m_OnReadDataDelegate(ref Buf, ref Count, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// DCD, Ring and the four modem-line events further down all share one shape: a single line
        /// state plus ExecuteAction, both passed by ref, so a handler can flip the reported state.
        /// </summary>
        public void OnDCD(ref bool Dcd, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnDCDDelegate != null)) {
                this.m_OnDCDDelegate(ref Dcd, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnRing(ref bool Ring, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnRingDelegate != null)) {
                this.m_OnRingDelegate(ref Ring, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// StopBits, Parity and WordLength are plain ints that this method passes through without
        /// any range check, so whatever the handler writes is returned as it is.
        /// </summary>
        public void OnLineControl(ref int StopBits, ref int Parity, ref int WordLength, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnLineControlDelegate != null)) {
                this.m_OnLineControlDelegate(ref StopBits, ref Parity, ref WordLength, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnBaudRate(ref int BaudRate, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnBaudRateDelegate != null)) {
                this.m_OnBaudRateDelegate(ref BaudRate, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// Like OnLineControl, the four flow-control settings pass through unchecked in both
        /// directions.
        /// </summary>
        public void OnHandflow(ref int ControlHandShake, ref int FlowReplace, ref int XOnLimit, ref int XOffLimit, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnHandflowDelegate != null)) {
                this.m_OnHandflowDelegate(ref ControlHandShake, ref FlowReplace, ref XOnLimit, ref XOffLimit, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// Unlike the other events, bOpen and szPath are passed by value and there is no
        /// ExecuteAction. A handler can therefore observe an open or close but cannot send anything
        /// back through this call, and szPath is forwarded without any check, even if it is null.
        /// </summary>
        public void OnOpenClose(bool bOpen, string szPath) {
            #pragma warning disable 618
            if ((this.m_OnOpenCloseDelegate != null)) {
                this.m_OnOpenCloseDelegate(bOpen, szPath);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnCTS(ref bool Cts, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnCTSDelegate != null)) {
                this.m_OnCTSDelegate(ref Cts, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnDSR(ref bool Dsr, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnDSRDelegate != null)) {
                this.m_OnDSRDelegate(ref Dsr, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnRTS(ref bool Rts, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnRTSDelegate != null)) {
                this.m_OnRTSDelegate(ref Rts, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        public void OnDTR(ref bool Dtr, ref bool ExecuteAction) {
            #pragma warning disable 618
            if ((this.m_OnDTRDelegate != null)) {
                this.m_OnDTRDelegate(ref Dtr, ref ExecuteAction);
                return;
            }
            #pragma warning restore 618
        }
        
        /// <summary>
        /// The constructor is internal, so only code in this assembly can create a sink, and each
        /// new instance starts with every event unhandled.
        /// </summary>
        internal _ISerialPortSnifferEvents_SinkHelper() {
            // The cookie starts at zero, and nothing in this class reads or changes it afterward,
            // so it holds whatever value is later assigned to the public field.
            m_dwCookie = 0;
            m_OnBreakRealDelegate = null;
            m_OnBreakVirtualDelegate = null;
            m_OnTimeoutsDelegate = null;
            m_OnWriteDelegate = null;
            m_OnReadDelegate = null;
            m_OnWriteDataDelegate = null;
            m_OnReadDataDelegate = null;
            m_OnDCDDelegate = null;
            m_OnRingDelegate = null;
            m_OnLineControlDelegate = null;
            m_OnBaudRateDelegate = null;
            m_OnHandflowDelegate = null;
            m_OnOpenCloseDelegate = null;
            m_OnCTSDelegate = null;
            m_OnDSRDelegate = null;
            m_OnRTSDelegate = null;
            m_OnDTRDelegate = null;
        }
    }
}
