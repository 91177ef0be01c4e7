/*
 * Forwards events from the _DBrainchildEvents interface to the AxBrainchild control that owns this
 * object. Each method packs its arguments into an event object and calls the matching Raise method
 * on the parent, passing the parent as sender. For by-reference arguments, the value stored in the
 * event object after the Raise call returns is copied back to the caller, so handlers can change
 * it. The delegates at the end give the handler signature for each event object.
 */
namespace AxBrainchildLib
{
    using System.Drawing.Design;
    using System.Windows.Forms;
    using System.Windows.Forms.Design;
    using System.Runtime.InteropServices;
    using Microsoft.CSharp;
    using System.CodeDom.Compiler;
    
    /// <summary>
    /// ClassInterfaceType.None generates no class interface for COM, so COM sees this type only
    /// through the interfaces it implements, here _DBrainchildEvents.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBrainchildEventMulticaster : BrainchildLib._DBrainchildEvents
    {
        /// <summary>
        /// Receives every Raise call and is passed as sender. It is set once in the constructor
        /// without a null check, so a null parent makes each callback throw.
        /// </summary>
        private AxBrainchild parent;
        public AxBrainchildEventMulticaster(AxBrainchild parent)
        {
            this.parent = parent;
        }
        
        public virtual void OnCaretPosition(int xPos, int yPos)
        {
            _DBrainchildEvents_OnCaretPositionEvent e = new _DBrainchildEvents_OnCaretPositionEvent(xPos, yPos);
            parent.RaiseOnOnCaretPosition(parent, e);
        }
        
        /// <summary>
        /// The twelve int flags go to the event constructor in the same order they arrive.
        /// Reordering either list would silently swap flags, such as canCut and canCopy.
        /// </summary>
        public virtual void OnStatusUpdate(int anyText, int canUndo, int canRedo, int canCut, int canCopy, int canPaste, int canDelete, int modified, int overwrite, int @readonly, int bookmarks, int fileMode)
        {
            _DBrainchildEvents_OnStatusUpdateEvent e = new _DBrainchildEvents_OnStatusUpdateEvent(anyText, canUndo, canRedo, canCut, canCopy, canPaste, canDelete, modified, overwrite, @readonly, bookmarks, fileMode);
            parent.RaiseOnOnStatusUpdate(parent, e);
        }
        
        /// <summary>
        /// The icon handles are ref parameters. The event object gets copies, and the copies are
        /// written back after the Raise call.
        /// </summary>
        public virtual void OnFilenameChanged(string pszFilename, string pszFileTypeDesc, ref int hFileTypeIconSmall, ref int hFileTypeIconLarge)
        {
            _DBrainchildEvents_OnFilenameChangedEvent e = new _DBrainchildEvents_OnFilenameChangedEvent(pszFilename, pszFileTypeDesc, hFileTypeIconSmall, hFileTypeIconLarge);
            parent.RaiseOnOnFilenameChanged(parent, e);
            // Writes back whatever a handler left in the event object. For example, if a handler
            // sets e.hFileTypeIconSmall to 42, the caller's hFileTypeIconSmall becomes 42.
            hFileTypeIconSmall = e.hFileTypeIconSmall;
            hFileTypeIconLarge = e.hFileTypeIconLarge;
        }
        
        public virtual void MouseMove(short button, short shift, int x, int y)
        {
            _DBrainchildEvents_MouseMoveEvent e = new _DBrainchildEvents_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
        }
        
        public virtual void KeyDown(ref short keyCode, short shift)
        {
            _DBrainchildEvents_KeyDownEvent e = new _DBrainchildEvents_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
            // Copies the key code back, so a handler can replace it or set it to zero before the
            // caller sees it.
            keyCode = e.keyCode;
        }
        
        public virtual void KeyUp(ref short keyCode, short shift)
        {
            _DBrainchildEvents_KeyUpEvent e = new _DBrainchildEvents_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e);
            keyCode = e.keyCode;
        }
        
        /// <summary>
        /// Works like KeyDown and KeyUp: keyAscii goes in by copy and comes back from e.keyAscii
        /// after the handlers run.
        /// </summary>
        public virtual void KeyPress(ref short keyAscii)
        {
            _DBrainchildEvents_KeyPressEvent e = new _DBrainchildEvents_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            keyAscii = e.keyAscii;
        }
        
        public virtual void MouseDown(short button, short shift, int x, int y)
        {
            _DBrainchildEvents_MouseDownEvent e = new _DBrainchildEvents_MouseDownEvent(button, shift, x, y);
            parent.RaiseOnMouseDownEvent(parent, e);
        }
        
        public virtual void MouseUp(short button, short shift, int x, int y)
        {
            _DBrainchildEvents_MouseUpEvent e = new _DBrainchildEvents_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e);
        }
    }
    /// <summary>
    /// The multicaster always passes the owning AxBrainchild as sender to these handlers.
    /// </summary>
    public delegate void _DBrainchildEvents_KeyDownEventHandler(object sender, _DBrainchildEvents_KeyDownEvent e);
    
    public delegate void _DBrainchildEvents_KeyPressEventHandler(object sender, _DBrainchildEvents_KeyPressEvent e);
    
    public delegate void _DBrainchildEvents_KeyUpEventHandler(object sender, _DBrainchildEvents_KeyUpEvent e);
    
    public delegate void _DBrainchildEvents_MouseDownEventHandler(object sender, _DBrainchildEvents_MouseDownEvent e);
    
    public delegate void _DBrainchildEvents_MouseMoveEventHandler(object sender, _DBrainchildEvents_MouseMoveEvent e);
    
    public delegate void _DBrainchildEvents_MouseUpEventHandler(object sender, _DBrainchildEvents_MouseUpEvent e);
    
    public delegate void _DBrainchildEvents_OnCaretPositionEventHandler(object sender, _DBrainchildEvents_OnCaretPositionEvent e);
    
    public delegate void _DBrainchildEvents_OnFilenameChangedEventHandler(object sender, _DBrainchildEvents_OnFilenameChangedEvent e);
    
    public delegate void _DBrainchildEvents_OnStatusUpdateEventHandler(object sender, _DBrainchildEvents_OnStatusUpdateEvent e);
}
