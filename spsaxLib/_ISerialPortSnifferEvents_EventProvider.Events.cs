namespace spsaxLib {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The other part of the event provider: each event of _ISerialPortSnifferEvents_Event is
    /// joined to its add_ and remove_ method, and the finalizer drops every connection still held.
    /// </summary>
    internal sealed partial class _ISerialPortSnifferEvents_EventProvider {
        
        event _ISerialPortSnifferEvents_OnDTREventHandler _ISerialPortSnifferEvents_Event.OnDTR {
            add { this.add_OnDTR(value); }
            remove { this.remove_OnDTR(value); }
        }
        
        event _ISerialPortSnifferEvents_OnRTSEventHandler _ISerialPortSnifferEvents_Event.OnRTS {
            add { this.add_OnRTS(value); }
            remove { this.remove_OnRTS(value); }
        }
        
        event _ISerialPortSnifferEvents_OnDSREventHandler _ISerialPortSnifferEvents_Event.OnDSR {
            add { this.add_OnDSR(value); }
            remove { this.remove_OnDSR(value); }
        }
        
        event _ISerialPortSnifferEvents_OnCTSEventHandler _ISerialPortSnifferEvents_Event.OnCTS {
            add { this.add_OnCTS(value); }
            remove { this.remove_OnCTS(value); }
        }
        
        event _ISerialPortSnifferEvents_OnOpenCloseEventHandler _ISerialPortSnifferEvents_Event.OnOpenClose {
            add { this.add_OnOpenClose(value); }
            remove { this.remove_OnOpenClose(value); }
        }
        
        event _ISerialPortSnifferEvents_OnHandflowEventHandler _ISerialPortSnifferEvents_Event.OnHandflow {
            add { this.add_OnHandflow(value); }
            remove { this.remove_OnHandflow(value); }
        }
        
        event _ISerialPortSnifferEvents_OnBaudRateEventHandler _ISerialPortSnifferEvents_Event.OnBaudRate {
            add { this.add_OnBaudRate(value); }
            remove { this.remove_OnBaudRate(value); }
        }
        
        event _ISerialPortSnifferEvents_OnLineControlEventHandler _ISerialPortSnifferEvents_Event.OnLineControl {
            add { this.add_OnLineControl(value); }
            remove { this.remove_OnLineControl(value); }
        }
        
        event _ISerialPortSnifferEvents_OnRingEventHandler _ISerialPortSnifferEvents_Event.OnRing {
            add { this.add_OnRing(value); }
            remove { this.remove_OnRing(value); }
        }
        
        event _ISerialPortSnifferEvents_OnDCDEventHandler _ISerialPortSnifferEvents_Event.OnDCD {
            add { this.add_OnDCD(value); }
            remove { this.remove_OnDCD(value); }
        }
        
        event _ISerialPortSnifferEvents_OnReadDataEventHandler _ISerialPortSnifferEvents_Event.OnReadData {
            add { this.add_OnReadData(value); }
            remove { this.remove_OnReadData(value); }
        }
        
        event _ISerialPortSnifferEvents_OnWriteDataEventHandler _ISerialPortSnifferEvents_Event.OnWriteData {
            add { this.add_OnWriteData(value); }
            remove { this.remove_OnWriteData(value); }
        }
        
        event _ISerialPortSnifferEvents_OnReadEventHandler _ISerialPortSnifferEvents_Event.OnRead {
            add { this.add_OnRead(value); }
            remove { this.remove_OnRead(value); }
        }
        
        event _ISerialPortSnifferEvents_OnWriteEventHandler _ISerialPortSnifferEvents_Event.OnWrite {
            add { this.add_OnWrite(value); }
            remove { this.remove_OnWrite(value); }
        }
        
        event _ISerialPortSnifferEvents_OnTimeoutsEventHandler _ISerialPortSnifferEvents_Event.OnTimeouts {
            add { this.add_OnTimeouts(value); }
            remove { this.remove_OnTimeouts(value); }
        }
        
        event _ISerialPortSnifferEvents_OnBreakVirtualEventHandler _ISerialPortSnifferEvents_Event.OnBreakVirtual {
            add { this.add_OnBreakVirtual(value); }
            remove { this.remove_OnBreakVirtual(value); }
        }
        
        event _ISerialPortSnifferEvents_OnBreakRealEventHandler _ISerialPortSnifferEvents_Event.OnBreakReal {
            add { this.add_OnBreakReal(value); }
            remove { this.remove_OnBreakReal(value); }
        }
        
        /// <summary>
        /// Unadvises every sink still in the list and releases the connection point. Dispose reaches
        /// it through Finalize; nothing thrown here leaves it.
        /// </summary>
        ~_ISerialPortSnifferEvents_EventProvider() {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint != null)) {
                    int len = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (System.Exception) {
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
