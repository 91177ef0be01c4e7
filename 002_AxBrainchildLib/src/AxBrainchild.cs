/*
 * Wraps an ActiveX editor control for Windows Forms and republishes its callbacks as .NET events.
 * The three private fields are set in a fixed order: AttachInterfaces fills ocx, CreateSink reads
 * ocx to advise the sink and stores the cookie, and DetachSink uses the cookie. Each RaiseOn
 * method invokes its event only when a handler is attached, and passes the argument object on
 * unchanged. The argument classes are plain holders whose public fields a handler can read and
 * overwrite.
 */
namespace AxBrainchildLib
{
    using System.Windows.Forms;

    /// <summary>
    /// Windows Forms host of the editor control. Once the control is created, CreateSink advises an
    /// AxBrainchildEventMulticaster on its connection point, and each report of the control comes
    /// back through a RaiseOn method as an event with this wrapper as sender.
    /// </summary>
    [AxHost.Clsid("{bafe371e-d91d-4d0e-9a8a-5fd12c8fad07}")]
    public class AxBrainchild : AxHost
    {
        /// <summary>
        /// Set only by AttachInterfaces. CreateSink passes it as the connection-point source, so
        /// AttachInterfaces must have run first.
        /// </summary>
        private BrainchildLib._DBrainchild ocx;
        /// <summary>
        /// Holds the sink object advised in CreateSink. Each CreateSink call replaces it with a new
        /// one.
        /// </summary>
        private AxBrainchildEventMulticaster eventMulticaster;
        /// <summary>
        /// Non-null only between CreateSink and DetachSink. DetachSink ends the subscription
        /// through it and then clears it.
        /// </summary>
        private ConnectionPointCookie cookie;

        /// <summary>
        /// The CLSID string passed to the base constructor matches the Clsid attribute on the
        /// class, and the two must stay equal if either changes.
        /// </summary>
        public AxBrainchild() : base("bafe371e-d91d-4d0e-9a8a-5fd12c8fad07")
        {
        }

        /// <summary>
        /// Each event stays null until a handler subscribes, and it is raised only through its
        /// matching RaiseOn method below.
        /// </summary>
        public event _DBrainchildEvents_OnCaretPositionEventHandler OnCaretPosition;
        public event _DBrainchildEvents_OnStatusUpdateEventHandler OnStatusUpdate;
        public event _DBrainchildEvents_OnFilenameChangedEventHandler OnFilenameChanged;
        public event _DBrainchildEvents_MouseMoveEventHandler MouseMoveEvent;
        public event _DBrainchildEvents_KeyDownEventHandler KeyDownEvent;
        public event _DBrainchildEvents_KeyUpEventHandler KeyUpEvent;
        public event _DBrainchildEvents_KeyPressEventHandler KeyPressEvent;
        public event _DBrainchildEvents_MouseDownEventHandler MouseDownEvent;
        public event _DBrainchildEvents_MouseUpEventHandler MouseUpEvent;

        protected override void AttachInterfaces()
        {
            // GetOcx returns the hosted object. The interface cast throws InvalidCastException if
            // that object does not expose _DBrainchild.
            ocx = (BrainchildLib._DBrainchild)GetOcx();
        }

        protected override void CreateSink()
        {
            eventMulticaster = new AxBrainchildEventMulticaster(this);
            // The ConnectionPointCookie constructor does the advise for the _DBrainchildEvents
            // interface. The cookie it returns is what DetachSink later disconnects.
            cookie = new ConnectionPointCookie(ocx, eventMulticaster, typeof(BrainchildLib._DBrainchildEvents));
        }

        protected override void DetachSink()
        {
            // A null cookie means CreateSink never ran or DetachSink already ran, so nothing
            // happens. Clearing the field below also makes a repeated call a no-op.
            if (cookie != null)
            {
                cookie.Disconnect();
                cookie = null;
            }
        }

        internal void RaiseOnOnCaretPosition(object sender, _DBrainchildEvents_OnCaretPositionEvent e)
        {
            // The null check skips the call when no handler is attached, because invoking a null
            // delegate would throw NullReferenceException.
            if (OnCaretPosition != null)
            {
                // Attached handlers run in the order they subscribed and all receive the same e
                // object, so a field written by one handler is what the next one reads. The same
                // holds for every RaiseOn method below.
                OnCaretPosition(sender, e);
            }
        }

        internal void RaiseOnOnStatusUpdate(object sender, _DBrainchildEvents_OnStatusUpdateEvent e)
        {
            if (OnStatusUpdate != null)
            {
                OnStatusUpdate(sender, e);
            }
        }

        internal void RaiseOnOnFilenameChanged(object sender, _DBrainchildEvents_OnFilenameChangedEvent e)
        {
            if (OnFilenameChanged != null)
            {
                OnFilenameChanged(sender, e);
            }
        }

        internal void RaiseOnMouseMoveEvent(object sender, _DBrainchildEvents_MouseMoveEvent e)
        {
            if (MouseMoveEvent != null)
            {
                MouseMoveEvent(sender, e);
            }
        }

        internal void RaiseOnKeyDownEvent(object sender, _DBrainchildEvents_KeyDownEvent e)
        {
            if (KeyDownEvent != null)
            {
                KeyDownEvent(sender, e);
            }
        }

        internal void RaiseOnKeyUpEvent(object sender, _DBrainchildEvents_KeyUpEvent e)
        {
            if (KeyUpEvent != null)
            {
                KeyUpEvent(sender, e);
            }
        }

        internal void RaiseOnKeyPressEvent(object sender, _DBrainchildEvents_KeyPressEvent e)
        {
            if (KeyPressEvent != null)
            {
                KeyPressEvent(sender, e);
            }
        }

        internal void RaiseOnMouseDownEvent(object sender, _DBrainchildEvents_MouseDownEvent e)
        {
            if (MouseDownEvent != null)
            {
                MouseDownEvent(sender, e);
            }
        }

        internal void RaiseOnMouseUpEvent(object sender, _DBrainchildEvents_MouseUpEvent e)
        {
            if (MouseUpEvent != null)
            {
                MouseUpEvent(sender, e);
            }
        }
    }

    /// <summary>
    /// Caret position as the control reports it. The constructor copies both values unchanged into
    /// public, writable fields.
    /// </summary>
    public class _DBrainchildEvents_OnCaretPositionEvent
    {
        public int xPos;
        public int yPos;

        public _DBrainchildEvents_OnCaretPositionEvent(int xPos, int yPos)
        {
            this.xPos = xPos;
            this.yPos = yPos;
        }
    }

    /// <summary>
    /// The constructor takes twelve int values and assigns them in its parameter order. All twelve
    /// share one type, so swapped arguments still compile, and a caller must pass them in exactly
    /// this order.
    /// </summary>
    public class _DBrainchildEvents_OnStatusUpdateEvent
    {
        public int anyText;
        public int canUndo;
        public int canRedo;
        public int canCut;
        public int canCopy;
        public int canPaste;
        public int canDelete;
        public int modified;
        public int overwrite;
        /// <summary>
        /// The @ prefix lets the C# keyword readonly serve as a field name.
        /// </summary>
        public int @readonly;
        public int bookmarks;
        public int fileMode;

        public _DBrainchildEvents_OnStatusUpdateEvent(int anyText, int canUndo, int canRedo, int canCut, int canCopy, int canPaste, int canDelete, int modified, int overwrite, int @readonly, int bookmarks, int fileMode)
        {
            this.anyText = anyText;
            this.canUndo = canUndo;
            this.canRedo = canRedo;
            this.canCut = canCut;
            this.canCopy = canCopy;
            this.canPaste = canPaste;
            this.canDelete = canDelete;
            this.modified = modified;
            this.overwrite = overwrite;
            this.@readonly = @readonly;
            this.bookmarks = bookmarks;
            this.fileMode = fileMode;
        }
    }

    /// <summary>
    /// A handler may replace the icon handles; the multicaster hands them back to the control.
    /// </summary>
    public class _DBrainchildEvents_OnFilenameChangedEvent
    {
        /// <summary>
        /// The constructor copies both strings as given, so a null argument stays null.
        /// </summary>
        public string pszFilename;
        public string pszFileTypeDesc;
        /// <summary>
        /// Icon handles are carried as plain int values.
        /// </summary>
        public int hFileTypeIconSmall;
        public int hFileTypeIconLarge;

        public _DBrainchildEvents_OnFilenameChangedEvent(string pszFilename, string pszFileTypeDesc, int hFileTypeIconSmall, int hFileTypeIconLarge)
        {
            this.pszFilename = pszFilename;
            this.pszFileTypeDesc = pszFileTypeDesc;
            this.hFileTypeIconSmall = hFileTypeIconSmall;
            this.hFileTypeIconLarge = hFileTypeIconLarge;
        }
    }

    /// <summary>
    /// button and shift are short, while the coordinates are int. The MouseDown and MouseUp classes
    /// below use the same four fields in the same order.
    /// </summary>
    public class _DBrainchildEvents_MouseMoveEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _DBrainchildEvents_MouseMoveEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    /// Same fields and constructor order as the MouseMove arguments: button, shift, x, y.
    /// </summary>
    public class _DBrainchildEvents_MouseDownEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _DBrainchildEvents_MouseDownEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    public class _DBrainchildEvents_MouseUpEvent
    {
        public short button;
        public short shift;
        public int x;
        public int y;

        public _DBrainchildEvents_MouseUpEvent(short button, short shift, int x, int y)
        {
            this.button = button;
            this.shift = shift;
            this.x = x;
            this.y = y;
        }
    }

    /// <summary>
    /// A handler may rewrite keyCode; the multicaster hands it back to the control. Likewise
    /// keyAscii in the KeyPress event.
    /// </summary>
    public class _DBrainchildEvents_KeyDownEvent
    {
        /// <summary>
        /// Key code and shift state as passed to the constructor. KeyUp below carries the same
        /// pair.
        /// </summary>
        public short keyCode;
        public short shift;

        public _DBrainchildEvents_KeyDownEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class _DBrainchildEvents_KeyUpEvent
    {
        public short keyCode;
        public short shift;

        public _DBrainchildEvents_KeyUpEvent(short keyCode, short shift)
        {
            this.keyCode = keyCode;
            this.shift = shift;
        }
    }

    public class _DBrainchildEvents_KeyPressEvent
    {
        /// <summary>
        /// The single character code of the key press, held as short.
        /// </summary>
        public short keyAscii;

        public _DBrainchildEvents_KeyPressEvent(short keyAscii)
        {
            this.keyAscii = keyAscii;
        }
    }
}
