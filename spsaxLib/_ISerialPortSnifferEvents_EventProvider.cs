/*
 * Lets .NET code subscribe to and unsubscribe from the COM events of the
 * `_ISerialPortSnifferEvents` interface, by managing a connection point taken from the container
 * passed to the constructor. Each `add_*` method lazily calls `Init` to fetch the connection point
 * and start the helper list. It then advises one new sink helper carrying just that handler and
 * records the helper with its cookie. Each `remove_*` method scans the shared list for the first
 * helper holding that handler for that event, removes and unadvises it. When that was the only
 * helper of any event, it releases the connection point and clears both fields, so the next add
 * starts over through `Init`. All add and remove calls take the same lock on the provider
 * instance.
 */
namespace spsaxLib {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The _ISerialPortSnifferEvents_EventProvider provides helper functions for attaching/detaching event handlers and
    /// the connection point container.
    ///</summary>
    internal sealed partial class _ISerialPortSnifferEvents_EventProvider : _ISerialPortSnifferEvents_Event, System.IDisposable {
        
        /// <summary>
        /// Set once by the constructor and never changed; `Init` asks it for the connection point
        /// each time the provider goes from having no subscribers to having one.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// One entry per successful add, for every event type mixed together, each a sink helper
        /// holding one delegate and its cookie. It is null before the first add and again after the
        /// last remove, and a non-null connection point implies it is non-null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Acts as the "initialized" flag: every `add_*` calls `Init` when this is null, and every
        /// `remove_*` that empties the list releases it and sets it back to null.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Runs only while the lock is held, from an `add_*` that found no connection point. It
        /// also replaces the helper list with a fresh empty one, which is the only place the list
        /// is created.
        /// </summary>
        private void Init() {
            UCOMIConnectionPoint pCP = null;
            // The ID of the event interface, whose connection point the container is asked for.
            System.Guid iid = typeof(_ISerialPortSnifferEvents).GUID;
            // If this call throws, the assignments below are skipped. `m_ConnectionPoint` stays
            // null and the list keeps its previous value, so the exception leaves the calling add
            // and the next add tries `Init` again.
            m_ConnectionPointContainer.FindConnectionPoint(ref iid, out pCP);
            this.m_ConnectionPoint = pCP;
            // Creating the list here rather than in the constructor ties its lifetime to the
            // connection point's. The two are set together and cleared together.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Every call creates a separate sink and a separate `Advise`, so subscribing three
        /// handlers registers three sinks with the source, each with its own cookie. Adding the
        /// same handler twice registers it twice, and it then takes two removes to drop both.
        /// </summary>
        public void add_OnBreakReal(_ISerialPortSnifferEvents_OnBreakRealEventHandler handler) {
            // All add and remove methods lock on this same instance, so the lazy `Init`, the list
            // edits and the release of the connection point never interleave between threads. Any
            // other code locking on this object contends with them.
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // The helper is the object the COM source calls back. Only the OnBreakReal
                // delegate is assigned on it below, so it forwards just that one event to the
                // handler.
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                // If `Advise` throws, the helper is never added to the list and no cookie is kept,
                // so no later remove will try to unadvise it. The finally block still releases the
                // lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie returned by `Advise` is the only way to unregister this sink later;
                // `remove_OnBreakReal` passes it back to `Unadvise`.
                helper.m_dwCookie = cookie;
                // The delegate is attached only after `Advise` returns, so the sink is already
                // registered for a short time before it has a handler.
                helper.m_OnBreakRealDelegate = handler;
                // A null handler is still advised and listed, but no remove can find it again,
                // because every remove skips helpers whose delegate field is null.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                // Exiting in finally keeps the lock from staying held when `Init` or `Advise`
                // throws.
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes at most one subscription, the first matching one in list order, using delegate
        /// equality (same method and same target). A handler that was never added, or a null
        /// handler, matches nothing and leaves the list and connection point untouched.
        /// </summary>
        public void remove_OnBreakReal(_ISerialPortSnifferEvents_OnBreakRealEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // The count is read before any RemoveAt, so len > 1 below means at least one other
                // subscription still exists. With no list, before any add or after the last remove,
                // len is 0 and nothing changes.
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        // Each entry is a sink helper for one event of any type; entries for other
                        // events have this event's delegate unset and fail the check below.
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // The null check comes first so helpers of other events are skipped
                        // without calling `Equals`. It also means a null handler passed in can
                        // never match.
                        if (((tmpSinkHelper.m_OnBreakRealDelegate != null) 
                                    && tmpSinkHelper.m_OnBreakRealDelegate.Equals(handler))) {
                            // The helper leaves the list before `Unadvise` is called. If
                            // `Unadvise` throws, the entry is already gone and the connection
                            // point is kept, with the exception passing out after the lock is
                            // released.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // `len` still holds the count from before `RemoveAt`, so `len > 1`
                            // means other subscriptions of any event remain. For example, with
                            // three helpers (two OnRead, one OnBreakReal) removing the OnBreakReal
                            // one gives `len` 3, so it breaks and the connection point stays.
                            if ((len > 1)) {
                                break;
                            }
                            // Reached only when `len` was 1, so the list is now empty. Releasing
                            // the wrapper here means a provider with no subscribers holds no
                            // connection point.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            // Nulling both fields returns the provider to its first state: the
                            // next add of any event sees a null connection point and calls `Init`,
                            // which fetches a new connection point and a new list.
                            this.m_aEventSinkHelpers = null;
                            // Every path after `RemoveAt` ends in a break, so the shifted indices
                            // and the stale `len` are never used to read the list again.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same steps as `add_OnBreakReal`, but the new helper carries only the OnBreakVirtual
        /// delegate. It shares the one connection point and list with every other event.
        /// </summary>
        public void add_OnBreakVirtual(_ISerialPortSnifferEvents_OnBreakVirtualEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnBreakVirtualDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only helpers whose OnBreakVirtual delegate equals the handler can match. The release
        /// below still depends on the total count of all events, so it runs only when this was the
        /// last subscription of any kind.
        /// </summary>
        public void remove_OnBreakVirtual(_ISerialPortSnifferEvents_OnBreakVirtualEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnBreakVirtualDelegate != null) 
                                    && tmpSinkHelper.m_OnBreakVirtualDelegate.Equals(handler))) {
                            // Removal precedes `Unadvise` here as in every remove method.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If `len` is 2, removing one OnBreakVirtual handler breaks here and
                            // the other helper keeps the connection point alive.
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Each OnTimeouts handler gets its own sink and cookie. If `Init` ran for this call, the
        /// list it created is the one the helper is added to.
        /// </summary>
        public void add_OnTimeouts(_ISerialPortSnifferEvents_OnTimeoutsEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnTimeoutsDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// With `len` 0 (no list yet, or just emptied) the loop body never runs and the call
        /// returns without touching COM.
        /// </summary>
        public void remove_OnTimeouts(_ISerialPortSnifferEvents_OnTimeoutsEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    // The scan starts at index 0 and stops at the first match, so when one handler
                    // was added twice the earlier registration is removed first.
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnTimeoutsDelegate != null) 
                                    && tmpSinkHelper.m_OnTimeoutsDelegate.Equals(handler))) {
                            // The index is valid because `len` is read under the same lock that
                            // add methods take, so no add can change the list during the scan.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows the shared add pattern, storing the handler in the OnWrite slot of a fresh
        /// helper.
        /// </summary>
        public void add_OnWrite(_ISerialPortSnifferEvents_OnWriteEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnWriteDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matches on the OnWrite delegate only. A handler that is also subscribed to other events
        /// stays subscribed to them.
        /// </summary>
        public void remove_OnWrite(_ISerialPortSnifferEvents_OnWriteEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnWriteDelegate != null) 
                                    && tmpSinkHelper.m_OnWriteDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            // Only the last remaining subscription of any event reaches this
                            // release.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The OnRead subscription goes through the same lazy `Init`, `Advise`, then
        /// store-cookie-and-delegate order.
        /// </summary>
        public void add_OnRead(_ISerialPortSnifferEvents_OnReadEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnReadDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removing an OnRead handler that is not in the list scans all `len` entries, finds no
        /// match, and changes nothing.
        /// </summary>
        public void remove_OnRead(_ISerialPortSnifferEvents_OnReadEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnReadDelegate != null) 
                                    && tmpSinkHelper.m_OnReadDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Stores the handler in the OnWriteData slot. The sink is advised before the delegate is
        /// set, as in every add.
        /// </summary>
        public void add_OnWriteData(_ISerialPortSnifferEvents_OnWriteDataEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnWriteDataDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same first-match rule on the OnWriteData delegate. `len` counts helpers of every event,
        /// not just OnWriteData ones.
        /// </summary>
        public void remove_OnWriteData(_ISerialPortSnifferEvents_OnWriteDataEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnWriteDataDelegate != null) 
                                    && tmpSinkHelper.m_OnWriteDataDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Each call registers a new OnReadData sink even when the same handler is already
        /// subscribed.
        /// </summary>
        public void add_OnReadData(_ISerialPortSnifferEvents_OnReadDataEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnReadDataDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes one OnReadData registration per call; a handler added twice needs two calls
        /// here.
        /// </summary>
        public void remove_OnReadData(_ISerialPortSnifferEvents_OnReadDataEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnReadDataDelegate != null) 
                                    && tmpSinkHelper.m_OnReadDataDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnDCD sink; the shared list grows by one on success.
        /// </summary>
        public void add_OnDCD(_ISerialPortSnifferEvents_OnDCDEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnDCDDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Matches on the OnDCD delegate and releases the connection point only when the list had
        /// exactly one entry before removal.
        /// </summary>
        public void remove_OnDCD(_ISerialPortSnifferEvents_OnDCDEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnDCDDelegate != null) 
                                    && tmpSinkHelper.m_OnDCDDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnRing sink under the shared lock.
        /// </summary>
        public void add_OnRing(_ISerialPortSnifferEvents_OnRingEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnRingDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnRing delegate.
        /// </summary>
        public void remove_OnRing(_ISerialPortSnifferEvents_OnRingEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnRingDelegate != null) 
                                    && tmpSinkHelper.m_OnRingDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnLineControl sink. If `Advise` fails, the list is left as it was.
        /// </summary>
        public void add_OnLineControl(_ISerialPortSnifferEvents_OnLineControlEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnLineControlDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnLineControl delegate.
        /// </summary>
        public void remove_OnLineControl(_ISerialPortSnifferEvents_OnLineControlEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnLineControlDelegate != null) 
                                    && tmpSinkHelper.m_OnLineControlDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnBaudRate sink; the helper's cookie is kept for the matching remove.
        /// </summary>
        public void add_OnBaudRate(_ISerialPortSnifferEvents_OnBaudRateEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnBaudRateDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnBaudRate delegate.
        /// </summary>
        public void remove_OnBaudRate(_ISerialPortSnifferEvents_OnBaudRateEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnBaudRateDelegate != null) 
                                    && tmpSinkHelper.m_OnBaudRateDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnHandflow sink to the shared connection point.
        /// </summary>
        public void add_OnHandflow(_ISerialPortSnifferEvents_OnHandflowEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnHandflowDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnHandflow delegate.
        /// </summary>
        public void remove_OnHandflow(_ISerialPortSnifferEvents_OnHandflowEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnHandflowDelegate != null) 
                                    && tmpSinkHelper.m_OnHandflowDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnOpenClose sink to the shared connection point.
        /// </summary>
        public void add_OnOpenClose(_ISerialPortSnifferEvents_OnOpenCloseEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnOpenCloseDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnOpenClose delegate.
        /// </summary>
        public void remove_OnOpenClose(_ISerialPortSnifferEvents_OnOpenCloseEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnOpenCloseDelegate != null) 
                                    && tmpSinkHelper.m_OnOpenCloseDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnCTS sink to the shared connection point.
        /// </summary>
        public void add_OnCTS(_ISerialPortSnifferEvents_OnCTSEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnCTSDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnCTS delegate.
        /// </summary>
        public void remove_OnCTS(_ISerialPortSnifferEvents_OnCTSEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnCTSDelegate != null) 
                                    && tmpSinkHelper.m_OnCTSDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnDSR sink to the shared connection point.
        /// </summary>
        public void add_OnDSR(_ISerialPortSnifferEvents_OnDSREventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnDSRDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnDSR delegate.
        /// </summary>
        public void remove_OnDSR(_ISerialPortSnifferEvents_OnDSREventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnDSRDelegate != null) 
                                    && tmpSinkHelper.m_OnDSRDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnRTS sink to the shared connection point.
        /// </summary>
        public void add_OnRTS(_ISerialPortSnifferEvents_OnRTSEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnRTSDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnRTS delegate.
        /// </summary>
        public void remove_OnRTS(_ISerialPortSnifferEvents_OnRTSEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnRTSDelegate != null) 
                                    && tmpSinkHelper.m_OnRTSDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Adds one OnDTR sink to the shared connection point.
        /// </summary>
        public void add_OnDTR(_ISerialPortSnifferEvents_OnDTREventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                _ISerialPortSnifferEvents_SinkHelper helper = new _ISerialPortSnifferEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnDTRDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same scan-and-remove steps for the OnDTR delegate. As in every remove, a match with
        /// `len` 1 releases the connection point and clears the list.
        /// </summary>
        public void remove_OnDTR(_ISerialPortSnifferEvents_OnDTREventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                int len = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                int index = 0;
                if ((index < len)) {
                    for (; (index < len); index = (index + 1)) {
                        _ISerialPortSnifferEvents_SinkHelper tmpSinkHelper = ((_ISerialPortSnifferEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((tmpSinkHelper.m_OnDTRDelegate != null) 
                                    && tmpSinkHelper.m_OnDTRDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if ((len > 1)) {
                                break;
                            }
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Makes no COM call. The connection point is not looked up until the first add of any
        /// event.
        /// </summary>
        public _ISerialPortSnifferEvents_EventProvider(object container) {
            // The cast throws `InvalidCastException` if the object passed in does not implement
            // `UCOMIConnectionPointContainer`, so construction fails before any event can be used.
            this.m_ConnectionPointContainer = ((UCOMIConnectionPointContainer)(container));
        }
        
        public void Dispose() {
            // Looks up `Object.Finalize` by reflection and invokes it on this instance. Because
            // `Invoke` dispatches virtually, this runs whatever `Finalize` the instance's type
            // resolves to, which is `Object`'s own when no finalizer is declared.
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            // After the finalizer has been run by hand, this stops the garbage collector from
            // running it a second time for this object.
            System.GC.SuppressFinalize(this);
        }
    }
}
