/*
 * Declares the managed view of a COM serial-port sniffer component. It has a control interface, a
 * dispatch event interface, a class that stands for the component, and delegates plus an event
 * interface that let .NET code subscribe with +=. Calls on SerialPortSnifferClass have no managed
 * body: the runtime forwards each one through COM to the component, by the interface and DispId
 * declared here, and marshals strings as BSTR and object values as VARIANT. Events travel the
 * other way: the component calls a _ISerialPortSnifferEvents method, and the runtime turns that
 * call into an invocation of the delegate subscribed to the event of the same name.
 * ISerialPortSniffer and SerialPortSniffer share a GUID, and SerialPortSniffer names
 * SerialPortSnifferClass as its coclass, so `new SerialPortSniffer()` creates the component.
 * Warning 1591, missing XML comments on public members, is switched off until the matching restore
 * at the end.
 */
#pragma warning disable 1591

namespace spsaxLib
{
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The handler type for OnDTR must match _ISerialPortSnifferEvents.OnDTR parameter for
    /// parameter, because the runtime passes the component's arguments straight into it. Both flags
    /// are [In][Out] by reference, so the handler sees the component's values, and any value it
    /// assigns goes back to the component when it returns. What the component then does with
    /// ExecuteAction is decided on its side. ComVisible(false) keeps the delegate out of what COM
    /// sees; it is only for .NET subscribers.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnDTREventHandler([In] [Out] ref bool Dtr, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Same shape as the OnDTR delegate: a signal flag and ExecuteAction, both passed by reference
    /// in and out, so a handler can overwrite either before control returns to the component.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnRTSEventHandler([In] [Out] ref bool Rts, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Same in/out pair as the RTS and DTR delegates. The only difference is which event of
    /// _ISerialPortSnifferEvents_Event uses this type.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnDSREventHandler([In] [Out] ref bool Dsr, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Another flag-plus-ExecuteAction delegate. Because these delegates have identical parameter
    /// lists, one handler method can be wrapped in any of them, but each event only accepts its own
    /// delegate type.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnCTSEventHandler([In] [Out] ref bool Cts, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// This is the only event delegate with no by-reference parameter. bOpen and szPath are [In]
    /// only, so anything the handler assigns to them stays in managed code and never reaches the
    /// component. szPath arrives as a BSTR converted to a .NET string.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnOpenCloseEventHandler([In] bool bOpen, [In] [MarshalAs(UnmanagedType.BStr)] string szPath);
    
    /// <summary>
    /// Four integer settings followed by ExecuteAction, all in and out by reference. The order
    /// ControlHandShake, FlowReplace, XOnLimit, XOffLimit is the same order that
    /// SetRealPortHandflow takes, so values seen here can be passed on unchanged in the same
    /// positions.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnHandflowEventHandler([In] [Out] ref int ControlHandShake, [In] [Out] ref int FlowReplace, [In] [Out] ref int XOnLimit, [In] [Out] ref int XOffLimit, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// BaudRate is an int passed by reference, so a handler can substitute another rate. For
    /// example, setting it from 9600 to 19200 before returning hands 19200 back to the component.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnBaudRateEventHandler([In] [Out] ref int BaudRate, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// The order here is StopBits, Parity, WordLength. SetRealPortLineControl takes Parity,
    /// StopBits, DataBits instead, so forwarding these values to it positionally would swap stop
    /// bits and parity.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnLineControlEventHandler([In] [Out] ref int StopBits, [In] [Out] ref int Parity, [In] [Out] ref int WordLength, [In] [Out] ref bool ExecuteAction);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnRingEventHandler([In] [Out] ref bool Ring, [In] [Out] ref bool ExecuteAction);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnDCDEventHandler([In] [Out] ref bool Dcd, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Buf is a single byte passed by reference, not an array, and Count travels beside it. Safe
    /// managed code can read or replace only that one byte through this signature. Count is in and
    /// out, so a handler can report a different length back to the component.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnReadDataEventHandler([In] [Out] ref byte Buf, [In] [Out] ref int Count, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Same layout as the OnReadData delegate: one byte by reference, a Count, and ExecuteAction,
    /// all of which a handler may change.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnWriteDataEventHandler([In] [Out] ref byte Buf, [In] [Out] ref int Count, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Data is marshaled as a VARIANT (UnmanagedType.Struct on object). A handler can assign a
    /// different object, and on return it is converted back to a VARIANT for the component. A
    /// byte[] assigned here becomes a SAFEARRAY of bytes inside that VARIANT.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnReadEventHandler([In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object Data, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// The write-side counterpart of the OnRead delegate, with the same VARIANT handling of Data
    /// and the same by-reference ExecuteAction.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnWriteEventHandler([In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object Data, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Five timeout integers in read-then-write order, then ExecuteAction, all passed by reference.
    /// Each value a handler leaves in place is returned to the component as it arrived.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnTimeoutsEventHandler([In] [Out] ref int ReadIntervalTimeout, [In] [Out] ref int ReadTotalTimeoutMultiplier, [In] [Out] ref int ReadTotalTimeoutConstant, [In] [Out] ref int WriteTotalTimeoutMultiplier, [In] [Out] ref int WriteTotalTimeoutConstant, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// OnBreakVirtual and OnBreakReal have identical parameters but separate delegate types, so the
    /// two events can be subscribed independently.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnBreakVirtualEventHandler([In] [Out] ref bool bBreak, [In] [Out] ref bool ExecuteAction);
    
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void _ISerialPortSnifferEvents_OnBreakRealEventHandler([In] [Out] ref bool bBreak, [In] [Out] ref bool ExecuteAction);
    
    /// <summary>
    /// Control interface of the component. It has no InterfaceTypeAttribute, so the runtime treats
    /// it as dual: early-bound calls use vtable slots in the order the members are declared here,
    /// and reordering, inserting or removing a member shifts every later slot so calls reach the
    /// wrong native method. Late-bound IDispatch callers use the DispIds instead, which run 1 to 34
    /// in declaration order. bool parameters and results cross as VARIANT_BOOL, the default for COM
    /// interfaces.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("2B308A6D-3993-434D-B378-7C224DE7C6A4")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(4288)]
    public interface ISerialPortSniffer
    {
        
        /// <summary>
        /// strPort is sent as a BSTR, and a null string arrives as a null BSTR. The bool result is
        /// whatever the component reports; IsSniffed is a separate read-only query.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        bool Start([In] [MarshalAs(UnmanagedType.BStr)] string strPort);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        bool Stop();
        
        /// <summary>
        /// Read-only: only a getter is declared, so assigning this property does not compile.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        bool IsSniffed {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        bool ResetBus();
        
        /// <summary>
        /// CountPorts and GetPortName are separate calls into the component. Any bounds on the
        /// Number passed to GetPortName are enforced by the component, not by this declaration.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        int CountPorts {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// The name comes back as a BSTR and is converted to a .NET string. The component frees or
        /// owns its BSTR per COM rules, not the caller.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetPortName([In] int Number);
        
        /// <summary>
        /// Both handles are exposed as 32-bit unsigned values. Code that needs an IntPtr has to
        /// convert them explicitly.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        uint VirtualPortHandle {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        uint RealPortHandle {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// Pass the first element of a byte array by reference, for example `byte[] d = {1, 2, 3};
        /// int n = 3; WriteRealPort(ref d[0], ref n);`. Byte is blittable, so the component
        /// receives a pointer into the pinned array for the duration of the call. Count is in and
        /// out, so n may differ after the call. The meaning of the int result is set by the
        /// component.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        int WriteRealPort([In] ref byte Buf, [In] [Out] ref int Count);
        
        /// <summary>
        /// Same calling pattern as WriteRealPort, with ref to the first array element plus an
        /// in/out Count, but directed at the virtual port side.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        int WrtiteVirtualPort([In] ref byte Buf, [In] [Out] ref int Count);
        
        /// <summary>
        /// Buff crosses as a VARIANT, so a byte[] is passed as a SAFEARRAY of bytes and no separate
        /// count is needed. Unlike the ref byte forms, nothing comes back through the argument.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        int WriteRealPortVariant([In] [MarshalAs(UnmanagedType.Struct)] object Buff);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        int WriteVirtualPortVariant([In] [MarshalAs(UnmanagedType.Struct)] object Buff);
        
        /// <summary>
        /// Read-only BSTR property. The string is copied into a managed string on each read, so
        /// repeated reads make repeated calls into the component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        string ApplicationName {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// This and the five properties after it are get/set pairs on the real port. Assigning one
        /// calls the component's property-put at the same DispId, and reading calls property-get.
        /// The int codes are defined by the component.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        int RealPortParity {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        int RealPortStopBits {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        int RealPortDataBits {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        int RealPortBaudrate {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// ControlHandShake and FlowReplace can be set one at a time here, or together with the XOn
        /// and XOff limits through SetRealPortHandflow. The limits have no property of their own.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        int RealPortControlHandShake {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        int RealPortFlowReplace {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// On the real port, DTR and RTS can only be set and DSR, CTS and DCD can only be read. The
        /// virtual port members below are the reverse.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        bool SetRealPortDtr([In] bool Dtr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        bool SetRealPortRts([In] bool Rts);
        
        /// <summary>
        /// Getter only. There is no setter for this or the other two real-port input lines.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        bool RealPortDsr {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        bool RealPortCts {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        bool RealPortDcd {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// The virtual port's Ring, CTS, DSR and DCD are set through methods that each return the
        /// component's bool result. None of them has a getter.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        bool SetVirtualPortRing([In] bool Ring);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        bool SetVirtualPortCts([In] bool Cts);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        bool SetVirtualPortDsr([In] bool Dsr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        bool SetVirtuakPortDcd([In] bool Dcd);
        
        /// <summary>
        /// Read-only view of the virtual port's DTR, the line the real port sets through
        /// SetRealPortDtr.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        bool VirtualPortDtr {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        bool VirtualPortRts {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// Two separate break setters, one per side, each matched by its own event: OnBreakVirtual
        /// and OnBreakReal.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        bool SetVirtualPortBreak([In] bool Break);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        bool SetRealPortBreak([In] bool Break);
        
        /// <summary>
        /// The result comes back through the by-reference retVal, not a return value, so callers
        /// must pass a bool variable and read it after the call. The argument order is Parity,
        /// StopBits, DataBits.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        void SetRealPortLineControl([In] int Parity, [In] int StopBits, [In] int DataBits, ref bool retVal);
        
        /// <summary>
        /// Same retVal convention as SetRealPortLineControl. The parameter order matches the
        /// OnHandflow event, so the four values can be passed through in place.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        void SetRealPortHandflow([In] int ControlHandShake, [In] int FlowReplace, [In] int XOnLimit, [In] int XOffLimit, ref bool retVal);
    }
    
    /// <summary>
    /// Outgoing event interface. InterfaceIsIDispatch makes it dispatch-only, so the component
    /// calls these handlers by DispId, not by slot order. A DispId here must match the one the
    /// component fires, or the handler is never called.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch)]
    [System.Runtime.InteropServices.GuidAttribute("525D5EB0-2451-4117-9B3B-23B18AD330DF")]
    public interface _ISerialPortSnifferEvents
    {
        
        /// <summary>
        /// Each method here is the receiving side of one event. The component calls it through
        /// IDispatch using its DispId, and the runtime forwards the arguments to the delegate
        /// subscribed to the event of the same name. Because dispatch here is by DispId, the
        /// numbers 1 to 17 must stay as they are, even if methods are moved.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void OnDTR([In] [Out] ref bool Dtr, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void OnRTS([In] [Out] ref bool Rts, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void OnDSR([In] [Out] ref bool Dsr, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void OnCTS([In] [Out] ref bool Cts, [In] [Out] ref bool ExecuteAction);
        
        /// <summary>
        /// DispId 5 carries only in-parameters, so unlike the neighbouring events nothing flows
        /// back from the handler to the component.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void OnOpenClose([In] bool bOpen, [In] [MarshalAs(UnmanagedType.BStr)] string szPath);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void OnHandflow([In] [Out] ref int ControlHandShake, [In] [Out] ref int FlowReplace, [In] [Out] ref int XOnLimit, [In] [Out] ref int XOffLimit, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void OnBaudRate([In] [Out] ref int BaudRate, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void OnLineControl([In] [Out] ref int StopBits, [In] [Out] ref int Parity, [In] [Out] ref int WordLength, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        void OnRing([In] [Out] ref bool Ring, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        void OnDCD([In] [Out] ref bool Dcd, [In] [Out] ref bool ExecuteAction);
        
        /// <summary>
        /// Buf and Count arrive by reference. The single-byte signature gives the handler access to
        /// Buf itself, with Count as the length the component reports.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        void OnReadData([In] [Out] ref byte Buf, [In] [Out] ref int Count, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        void OnWriteData([In] [Out] ref byte Buf, [In] [Out] ref int Count, [In] [Out] ref bool ExecuteAction);
        
        /// <summary>
        /// The VARIANT-based form of the read event. Data can hold any type the component places in
        /// a VARIANT, so handlers have to check its runtime type before using it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        void OnRead([In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object Data, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        void OnWrite([In] [Out] [MarshalAs(UnmanagedType.Struct)] ref object Data, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        void OnTimeouts([In] [Out] ref int ReadIntervalTimeout, [In] [Out] ref int ReadTotalTimeoutMultiplier, [In] [Out] ref int ReadTotalTimeoutConstant, [In] [Out] ref int WriteTotalTimeoutMultiplier, [In] [Out] ref int WriteTotalTimeoutConstant, [In] [Out] ref bool ExecuteAction);
        
        /// <summary>
        /// DispIds 16 and 17 differ only in which side the break flag belongs to. Mixing them up
        /// would route virtual-port breaks to the real-port handler and the other way round.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        void OnBreakVirtual([In] [Out] ref bool bBreak, [In] [Out] ref bool ExecuteAction);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        void OnBreakReal([In] [Out] ref bool bBreak, [In] [Out] ref bool ExecuteAction);
    }
    
    /// <summary>
    /// A ComImport class that stands for the component itself. Constructing it asks COM for the
    /// class with this GUID, which must be registered on the machine, otherwise construction throws
    /// a COMException. With ClassInterfaceType.None no class interface is generated, so members are
    /// reached through the interfaces it implements. The ComSourceInterfaces string lists the event
    /// interface by name, using the null-separated form that ends in a double null.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("17C5D00B-44A9-4AE0-9DFF-FDA79B9A7DA3")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(6)]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("spsaxLib._ISerialPortSnifferEvents\0\0")]
    public class SerialPortSnifferClass : ISerialPortSniffer, SerialPortSniffer, _ISerialPortSnifferEvents_Event
    {
        
        /// <summary>
        /// The members repeat ISerialPortSniffer with the same DispIds. Each is virtual extern and
        /// marked InternalCall, so it has no managed body, and every call goes through COM to the
        /// component.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern bool Start([In] [MarshalAs(UnmanagedType.BStr)] string strPort);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern bool Stop();
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern bool IsSniffed {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern bool ResetBus();
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern int CountPorts {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetPortName([In] int Number);
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern uint VirtualPortHandle {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual extern uint RealPortHandle {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        /// <summary>
        /// Called like the interface member: ref to the first byte of the buffer and a Count that
        /// the component may update.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        public virtual extern int WriteRealPort([In] ref byte Buf, [In] [Out] ref int Count);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern int WrtiteVirtualPort([In] ref byte Buf, [In] [Out] ref int Count);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern int WriteRealPortVariant([In] [MarshalAs(UnmanagedType.Struct)] object Buff);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        public virtual extern int WriteVirtualPortVariant([In] [MarshalAs(UnmanagedType.Struct)] object Buff);
        
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        public virtual extern string ApplicationName {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// As on the interface, the setter and getter map to the component's property-put and
        /// property-get at DispId 14.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        public virtual extern int RealPortParity {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        public virtual extern int RealPortStopBits {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        public virtual extern int RealPortDataBits {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        public virtual extern int RealPortBaudrate {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        public virtual extern int RealPortControlHandShake {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        public virtual extern int RealPortFlowReplace {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// Returns the component's bool result for the DTR change, converted from VARIANT_BOOL.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        public virtual extern bool SetRealPortDtr([In] bool Dtr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        public virtual extern bool SetRealPortRts([In] bool Rts);
        
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        public virtual extern bool RealPortDsr {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        public virtual extern bool RealPortCts {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        public virtual extern bool RealPortDcd {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        public virtual extern bool SetVirtualPortRing([In] bool Ring);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        public virtual extern bool SetVirtualPortCts([In] bool Cts);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        public virtual extern bool SetVirtualPortDsr([In] bool Dsr);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        public virtual extern bool SetVirtuakPortDcd([In] bool Dcd);
        
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        public virtual extern bool VirtualPortDtr {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        public virtual extern bool VirtualPortRts {
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
        }
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        public virtual extern bool SetVirtualPortBreak([In] bool Break);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        public virtual extern bool SetRealPortBreak([In] bool Break);
        
        /// <summary>
        /// The retVal result arrives by reference. The argument order Parity, StopBits, DataBits
        /// differs from the OnLineControl event's order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        public virtual extern void SetRealPortLineControl([In] int Parity, [In] int StopBits, [In] int DataBits, ref bool retVal);
        
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        public virtual extern void SetRealPortHandflow([In] int ControlHandShake, [In] int FlowReplace, [In] int XOnLimit, [In] int XOffLimit, ref bool retVal);
        
        /// <summary>
        /// These events are extern and have no managed storage. Adding or removing a handler is
        /// passed to the event provider, which connects a sink to the component so that the
        /// component's calls to _ISerialPortSnifferEvents reach the delegates added here.
        /// </summary>
        public virtual extern event _ISerialPortSnifferEvents_OnDTREventHandler OnDTR;
        public virtual extern event _ISerialPortSnifferEvents_OnRTSEventHandler OnRTS;
        public virtual extern event _ISerialPortSnifferEvents_OnDSREventHandler OnDSR;
        public virtual extern event _ISerialPortSnifferEvents_OnCTSEventHandler OnCTS;
        public virtual extern event _ISerialPortSnifferEvents_OnOpenCloseEventHandler OnOpenClose;
        public virtual extern event _ISerialPortSnifferEvents_OnHandflowEventHandler OnHandflow;
        public virtual extern event _ISerialPortSnifferEvents_OnBaudRateEventHandler OnBaudRate;
        public virtual extern event _ISerialPortSnifferEvents_OnLineControlEventHandler OnLineControl;
        public virtual extern event _ISerialPortSnifferEvents_OnRingEventHandler OnRing;
        public virtual extern event _ISerialPortSnifferEvents_OnDCDEventHandler OnDCD;
        public virtual extern event _ISerialPortSnifferEvents_OnReadDataEventHandler OnReadData;
        public virtual extern event _ISerialPortSnifferEvents_OnWriteDataEventHandler OnWriteData;
        public virtual extern event _ISerialPortSnifferEvents_OnReadEventHandler OnRead;
        public virtual extern event _ISerialPortSnifferEvents_OnWriteEventHandler OnWrite;
        public virtual extern event _ISerialPortSnifferEvents_OnTimeoutsEventHandler OnTimeouts;
        public virtual extern event _ISerialPortSnifferEvents_OnBreakVirtualEventHandler OnBreakVirtual;
        /// <summary>
        /// The last of the seventeen events, one for each method of _ISerialPortSnifferEvents.
        /// Removing a handler with -= detaches it in the same way it was attached.
        /// </summary>
        public virtual extern event _ISerialPortSnifferEvents_OnBreakRealEventHandler OnBreakReal;
    }
    
    /// <summary>
    /// The events of _ISerialPortSnifferEvents, one per delegate above. The runtime joins each to
    /// the add_ and remove_ methods of _ISerialPortSnifferEvents_EventProvider.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_ISerialPortSnifferEvents), typeof(_ISerialPortSnifferEvents_EventProvider))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _ISerialPortSnifferEvents_Event
    {
        /// <summary>
        /// Each event is tied by name to the _ISerialPortSnifferEvents method it mirrors, and its
        /// delegate must take that method's parameters in the same order with the same by-reference
        /// flags.
        /// </summary>
        event _ISerialPortSnifferEvents_OnDTREventHandler OnDTR;
        event _ISerialPortSnifferEvents_OnRTSEventHandler OnRTS;
        event _ISerialPortSnifferEvents_OnDSREventHandler OnDSR;
        event _ISerialPortSnifferEvents_OnCTSEventHandler OnCTS;
        event _ISerialPortSnifferEvents_OnOpenCloseEventHandler OnOpenClose;
        event _ISerialPortSnifferEvents_OnHandflowEventHandler OnHandflow;
        event _ISerialPortSnifferEvents_OnBaudRateEventHandler OnBaudRate;
        event _ISerialPortSnifferEvents_OnLineControlEventHandler OnLineControl;
        event _ISerialPortSnifferEvents_OnRingEventHandler OnRing;
        event _ISerialPortSnifferEvents_OnDCDEventHandler OnDCD;
        event _ISerialPortSnifferEvents_OnReadDataEventHandler OnReadData;
        event _ISerialPortSnifferEvents_OnWriteDataEventHandler OnWriteData;
        event _ISerialPortSnifferEvents_OnReadEventHandler OnRead;
        event _ISerialPortSnifferEvents_OnWriteEventHandler OnWrite;
        event _ISerialPortSnifferEvents_OnTimeoutsEventHandler OnTimeouts;
        event _ISerialPortSnifferEvents_OnBreakVirtualEventHandler OnBreakVirtual;
        /// <summary>
        /// The break events close the list; together the seventeen declarations cover DispIds 1 to
        /// 17 of the event interface.
        /// </summary>
        event _ISerialPortSnifferEvents_OnBreakRealEventHandler OnBreakReal;
    }
    
    /// <summary>
    /// The coclass interface: ISerialPortSniffer with the events, created as SerialPortSnifferClass.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("2B308A6D-3993-434D-B378-7C224DE7C6A4")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(SerialPortSnifferClass))]
    public interface SerialPortSniffer : ISerialPortSniffer, _ISerialPortSnifferEvents_Event
    {
    }
}
#pragma warning restore 1591
