/*
 * Bridges a COM object's outgoing event interface to .NET events. _DBrainchildEvents_EventProvider
 * wraps the object's connection point container. On the first handler added, it looks up one
 * connection point by a fixed interface ID. Each added handler gets its own
 * _DBrainchildEvents_SinkHelper, which is advised on that connection point and forwards only the
 * callback whose delegate it holds. Removing a handler unadvises its helper by the stored cookie,
 * and removing the last helper of any event releases the shared connection point, so the next add
 * starts over with a new lookup. All add and remove calls lock on the provider instance.
 */
namespace BrainchildLib {
    using System.Runtime.InteropServices;

    /// <summary>
    /// This is the sink object handed to the connection point's Advise, and the COM source calls
    /// its _DBrainchildEvents methods. ClassInterfaceType.None means COM reaches it only through
    /// the interfaces it implements, and FHidden marks the type hidden in the type library.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DBrainchildEvents_SinkHelper : _DBrainchildEvents {

        /// <summary>
        /// These fields hold one handler per event. The provider's add_ methods set just one of
        /// them on each helper they create, so every other callback on that helper finds null and
        /// does nothing.
        /// </summary>
        public _DBrainchildEvents_OnCaretPositionEventHandler m_OnCaretPositionDelegate;
        public _DBrainchildEvents_OnStatusUpdateEventHandler m_OnStatusUpdateDelegate;
        public _DBrainchildEvents_OnFilenameChangedEventHandler m_OnFilenameChangedDelegate;
        public _DBrainchildEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _DBrainchildEvents_KeyDownEventHandler m_KeyDownDelegate;
        public _DBrainchildEvents_KeyUpEventHandler m_KeyUpDelegate;
        public _DBrainchildEvents_KeyPressEventHandler m_KeyPressDelegate;
        public _DBrainchildEvents_MouseDownEventHandler m_MouseDownDelegate;
        public _DBrainchildEvents_MouseUpEventHandler m_MouseUpDelegate;
        /// <summary>
        /// The cookie that Advise returned for this helper's connection. remove_ passes it to
        /// Unadvise to cut exactly this helper's link to the source.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Each sink method tests its own delegate before calling it. Because every subscription
        /// has its own advised helper, an event reaches each subscribed handler through its own
        /// helper, and the other helpers ignore it.
        /// </summary>
        public void OnCaretPosition(int a, int b) {
            if ((m_OnCaretPositionDelegate != null)) {
                m_OnCaretPositionDelegate(a, b);
                return;
            }
        }

        /// <summary>
        /// The twelve int arguments are handed to the handler in the same order, unchanged.
        /// </summary>
        public void OnStatusUpdate(int a, int b, int c, int d, int e, int f, int g, int h, int i, int j, int k, int l) {
            if ((m_OnStatusUpdateDelegate != null)) {
                m_OnStatusUpdateDelegate(a, b, c, d, e, f, g, h, i, j, k, l);
                return;
            }
        }

        /// <summary>
        /// c and d are passed on by ref, so values the handler writes into them flow back out
        /// through this method's ref parameters to the COM caller. With no handler set, they come
        /// back as received.
        /// </summary>
        public void OnFilenameChanged(string a, string b, ref int c, ref int d) {
            if ((m_OnFilenameChangedDelegate != null)) {
                m_OnFilenameChangedDelegate(a, b, ref c, ref d);
                return;
            }
        }

        /// <summary>
        /// Forwards the two shorts and two ints as received. MouseDown and MouseUp below follow the
        /// same pattern with the same parameter types.
        /// </summary>
        public void MouseMove(short a, short b, int c, int d) {
            if ((m_MouseMoveDelegate != null)) {
                m_MouseMoveDelegate(a, b, c, d);
                return;
            }
        }

        /// <summary>
        /// a is passed on by ref, so a handler may change it and the new value goes back to the
        /// caller, while b is a copy. With no handler set, a is returned unchanged.
        /// </summary>
        public void KeyDown(ref short a, short b) {
            if ((m_KeyDownDelegate != null)) {
                m_KeyDownDelegate(ref a, b);
                return;
            }
        }

        /// <summary>
        /// Same shape as KeyDown: the handler can rewrite a, but not b.
        /// </summary>
        public void KeyUp(ref short a, short b) {
            if ((m_KeyUpDelegate != null)) {
                m_KeyUpDelegate(ref a, b);
                return;
            }
        }

        /// <summary>
        /// The single argument is passed by ref, like KeyDown's first, so the handler's change to
        /// it reaches the caller.
        /// </summary>
        public void KeyPress(ref short a) {
            if ((m_KeyPressDelegate != null)) {
                m_KeyPressDelegate(ref a);
                return;
            }
        }

        /// <summary>
        /// Same argument layout as MouseMove, forwarded unchanged.
        /// </summary>
        public void MouseDown(short a, short b, int c, int d) {
            if ((m_MouseDownDelegate != null)) {
                m_MouseDownDelegate(a, b, c, d);
                return;
            }
        }

        /// <summary>
        /// Same argument layout as MouseMove and MouseDown, forwarded unchanged.
        /// </summary>
        public void MouseUp(short a, short b, int c, int d) {
            if ((m_MouseUpDelegate != null)) {
                m_MouseUpDelegate(a, b, c, d);
                return;
            }
        }

        /// <summary>
        /// Only code in this assembly can create helpers. Each one starts unadvised, with cookie 0
        /// and no handler, and the provider fills in the cookie and one delegate right after
        /// Advise.
        /// </summary>
        internal _DBrainchildEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_OnCaretPositionDelegate = null;
            this.m_OnStatusUpdateDelegate = null;
            this.m_OnFilenameChangedDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyUpDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_MouseDownDelegate = null;
            this.m_MouseUpDelegate = null;
        }
    }

    /// <summary>
    /// Implements the event interface by keeping one advised sink helper per added handler.
    /// m_ConnectionPoint and m_aEventSinkHelpers are created together by Init and dropped together
    /// when the last helper is removed. So a null connection point marks the unconnected state that
    /// every add_ method tests for.
    /// </summary>
    internal sealed class _DBrainchildEvents_EventProvider : _DBrainchildEvents_Event, System.IDisposable {

        /// <summary>
        /// Set once by the constructor and kept for the provider's lifetime. Init asks it for the
        /// connection point each time the provider reconnects.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds _DBrainchildEvents_SinkHelper objects in the order their handlers were added,
        /// mixing all nine events. It is null before the first add and again after the last remove.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null until the first add, and set back to null after the last remove releases it.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point for the event interface whose ID is built from the sixteen
        /// bytes below, then starts an empty helper list. A failing HRESULT from
        /// FindConnectionPoint surfaces as an exception before either field is assigned, so
        /// m_ConnectionPoint stays null and the next add tries the lookup again.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tempConnectionPoint = null;
            System.Guid tempguid = new System.Guid(new byte[] {
                        225,
                        188,
                        7,
                        97,
                        250,
                        117,
                        24,
                        68,
                        179,
                        153,
                        135,
                        57,
                        66,
                        229,
                        59,
                        167});
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tempguid, out tempConnectionPoint);
            this.m_ConnectionPoint = tempConnectionPoint;
            // A fresh list each time, replacing the null left by the last remove, so helpers from
            // an earlier connection are never mixed in.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Connects lazily, then advises a new helper and records it. Adding the same handler twice
        /// advises two helpers, so that handler runs twice per OnCaretPosition event.
        /// </summary>
        public void add_OnCaretPosition(_DBrainchildEvents_OnCaretPositionEventHandler handler) {
                // The lock is on the provider itself, so adds and removes for all nine events run
                // one at a time, and two first adds cannot both run Init.
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                // Advise runs before the delegate is stored, so an OnCaretPosition that arrives in
                // between finds a null delegate and is ignored. If Advise throws, the helper never
                // enters the list, and finally still releases the lock.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnCaretPositionDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Finds the first helper, in add order, whose OnCaretPosition delegate equals handler,
        /// takes it out of the list and unadvises it. Only one helper goes per call, so a handler
        /// added twice needs two removes. A handler never added, or a call made before any add,
        /// finds nothing and returns without effect.
        /// </summary>
        public void remove_OnCaretPosition(_DBrainchildEvents_OnCaretPositionEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                // A null list means the provider is not connected, so there is nothing to
                // unadvise.
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Delegate.Equals compares target and method, and the whole invocation
                        // list for multicast delegates. So a new delegate built from the same
                        // method and target matches the one that was added.
                        if (((helper.m_OnCaretPositionDelegate != null) 
                                    && helper.m_OnCaretPositionDelegate.Equals(handler))) {
                            // RemoveAt shifts later items while the loop bound cnt stays fixed,
                            // but the method returns right after, so the loop never reads past the
                            // shorter list.
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // cnt is the count before removal, so 1 means the list is now empty.
                            // For example, with one KeyDown and one MouseUp handler, removing
                            // KeyDown sees cnt 2 and keeps the connection. Removing MouseUp then
                            // sees cnt 1, releases the connection point and nulls both fields, so
                            // the next add runs Init again.
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition, storing the handler in the helper's OnStatusUpdate
        /// slot. The new helper ignores all other callbacks.
        /// </summary>
        public void add_OnStatusUpdate(_DBrainchildEvents_OnStatusUpdateEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnStatusUpdateDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same search and teardown as remove_OnCaretPosition, matching on
        /// m_OnStatusUpdateDelegate. Helpers for other events are skipped because their
        /// OnStatusUpdate slot is null.
        /// </summary>
        public void remove_OnStatusUpdate(_DBrainchildEvents_OnStatusUpdateEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_OnStatusUpdateDelegate != null) 
                                    && helper.m_OnStatusUpdateDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition, storing the handler in the helper's OnFilenameChanged
        /// slot.
        /// </summary>
        public void add_OnFilenameChanged(_DBrainchildEvents_OnFilenameChangedEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnFilenameChangedDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Matches on m_OnFilenameChangedDelegate. If this helper is the only one left in the list,
        /// removing it also releases the connection point that the other events would share.
        /// </summary>
        public void remove_OnFilenameChanged(_DBrainchildEvents_OnFilenameChangedEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_OnFilenameChangedDelegate != null) 
                                    && helper.m_OnFilenameChangedDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition for MouseMove handlers. Each subscription costs one
        /// Advise on the shared connection point.
        /// </summary>
        public void add_MouseMove(_DBrainchildEvents_MouseMoveEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseMoveDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same search and teardown as remove_OnCaretPosition, matching on m_MouseMoveDelegate.
        /// </summary>
        public void remove_MouseMove(_DBrainchildEvents_MouseMoveEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_MouseMoveDelegate != null) 
                                    && helper.m_MouseMoveDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition for KeyDown handlers. A handler that changes its ref
        /// argument does so independently in each helper that holds it.
        /// </summary>
        public void add_KeyDown(_DBrainchildEvents_KeyDownEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyDownDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Removes the earliest matching KeyDown helper only. For example, if h1, h2, h1 were added
        /// at positions 0, 1 and 2, one remove of h1 takes position 0 and leaves h2 then h1.
        /// </summary>
        public void remove_KeyDown(_DBrainchildEvents_KeyDownEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_KeyDownDelegate != null) 
                                    && helper.m_KeyDownDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition, storing the handler in the helper's KeyUp slot.
        /// </summary>
        public void add_KeyUp(_DBrainchildEvents_KeyUpEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyUpDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same search and teardown as remove_OnCaretPosition, matching on m_KeyUpDelegate.
        /// </summary>
        public void remove_KeyUp(_DBrainchildEvents_KeyUpEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_KeyUpDelegate != null) 
                                    && helper.m_KeyUpDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition, storing the handler in the helper's KeyPress slot.
        /// </summary>
        public void add_KeyPress(_DBrainchildEvents_KeyPressEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyPressDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same search and teardown as remove_OnCaretPosition, matching on m_KeyPressDelegate. An
        /// unmatched handler leaves the list and connection as they were.
        /// </summary>
        public void remove_KeyPress(_DBrainchildEvents_KeyPressEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_KeyPressDelegate != null) 
                                    && helper.m_KeyPressDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition, storing the handler in the helper's MouseDown slot.
        /// </summary>
        public void add_MouseDown(_DBrainchildEvents_MouseDownEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseDownDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same search and teardown as remove_OnCaretPosition, matching on m_MouseDownDelegate.
        /// </summary>
        public void remove_MouseDown(_DBrainchildEvents_MouseDownEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_MouseDownDelegate != null) 
                                    && helper.m_MouseDownDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same steps as add_OnCaretPosition, storing the handler in the helper's MouseUp slot.
        /// </summary>
        public void add_MouseUp(_DBrainchildEvents_MouseUpEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DBrainchildEvents_SinkHelper helper = new _DBrainchildEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseUpDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// Same search and teardown as remove_OnCaretPosition, matching on m_MouseUpDelegate.
        /// Releasing happens only when this removal empties the whole list, whatever events the
        /// earlier helpers served.
        /// </summary>
        public void remove_MouseUp(_DBrainchildEvents_MouseUpEventHandler handler) {
                System.Threading.Monitor.Enter(this);
                try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (
                    ; (index < cnt); 
                    index = (index + 1)) {
                        _DBrainchildEvents_SinkHelper helper = ((_DBrainchildEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((helper.m_MouseUpDelegate != null) 
                                    && helper.m_MouseUpDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((cnt == 1)) {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            return;
                        }
                    }
                }
            } finally { System.Threading.Monitor.Exit(this); }
        }

        /// <summary>
        /// The interface's events, each handed to the add_ and remove_ method of its name.
        /// </summary>
        event _DBrainchildEvents_OnCaretPositionEventHandler _DBrainchildEvents_Event.OnCaretPosition { add { add_OnCaretPosition(value); } remove { remove_OnCaretPosition(value); } }
        event _DBrainchildEvents_OnStatusUpdateEventHandler _DBrainchildEvents_Event.OnStatusUpdate { add { add_OnStatusUpdate(value); } remove { remove_OnStatusUpdate(value); } }
        event _DBrainchildEvents_OnFilenameChangedEventHandler _DBrainchildEvents_Event.OnFilenameChanged { add { add_OnFilenameChanged(value); } remove { remove_OnFilenameChanged(value); } }
        event _DBrainchildEvents_MouseMoveEventHandler _DBrainchildEvents_Event.MouseMove { add { add_MouseMove(value); } remove { remove_MouseMove(value); } }
        event _DBrainchildEvents_KeyDownEventHandler _DBrainchildEvents_Event.KeyDown { add { add_KeyDown(value); } remove { remove_KeyDown(value); } }
        event _DBrainchildEvents_KeyUpEventHandler _DBrainchildEvents_Event.KeyUp { add { add_KeyUp(value); } remove { remove_KeyUp(value); } }
        event _DBrainchildEvents_KeyPressEventHandler _DBrainchildEvents_Event.KeyPress { add { add_KeyPress(value); } remove { remove_KeyPress(value); } }
        event _DBrainchildEvents_MouseDownEventHandler _DBrainchildEvents_Event.MouseDown { add { add_MouseDown(value); } remove { remove_MouseDown(value); } }
        event _DBrainchildEvents_MouseUpEventHandler _DBrainchildEvents_Event.MouseUp { add { add_MouseUp(value); } remove { remove_MouseUp(value); } }

        /// <summary>
        /// Casting the container to IConnectionPointContainer queries the COM object for that
        /// interface, so an object without it throws InvalidCastException here. No connection is
        /// made until the first add.
        /// </summary>
        public _DBrainchildEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        /// <summary>
        /// Finds a non-public instance Finalize on the runtime type or its bases by reflection and
        /// invokes it directly. It then suppresses finalization so the garbage collector does not
        /// call it a second time.
        /// </summary>
        public void Dispose() {
            this.GetType().GetMethod("Finalize", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(this, null);
            System.GC.SuppressFinalize(this);
        }
    }
}
