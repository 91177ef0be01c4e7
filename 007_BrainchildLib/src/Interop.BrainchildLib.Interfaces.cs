/*
 * Exposes a native editor control registered with COM to .NET code. One dispatch interface carries
 * the control's methods, another carries the events it fires, and a creatable class binds both to
 * the control's class id. A caller creates an instance through BrainchildClass or through the
 * Brainchild interface, then calls editor methods that the runtime routes to the control by
 * dispatch id. Callers also subscribe to .NET events, whose add and remove calls the runtime turns
 * into connection-point advise and unadvise on the event interface. The delegate types give each
 * event a managed signature that matches the sink method of the same name, and all editor state
 * lives in the COM object rather than in these types.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BrainchildLib
{
    /// <summary>
    /// Source interface the control calls back through. The runtime's sink receives these calls
    /// through IDispatch.Invoke and matches them by dispatch id, so each DispId must equal the id
    /// the control fires. Renaming a method here changes nothing the control sees, while changing
    /// an id stops delivery of that event.
    /// </summary>
    [ComImport]
    [Guid("6107BCE1-75FA-4418-B399-873942E53BA7")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DBrainchildEvents
    {
        /// <summary>
        /// Carries the caret's new position as two ints, x first and then y, in the same order as
        /// the delegate further down.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void OnCaretPosition(int xPos, int yPos);
        /// <summary>
        /// Each of the twelve states arrives as its own 32-bit int rather than a bool. Arguments
        /// are matched by position only, so swapping two names here or in the delegate silently
        /// swaps the states they report.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void OnStatusUpdate(int AnyText, int CanUndo, int CanRedo, int CanCut, int CanCopy, int CanPaste, int CanDelete, int Modified, int Overwrite, int Readonly, int Bookmarks, int FileMode);
        /// <summary>
        /// Both strings arrive as BSTRs and are converted to managed strings. The two icon values
        /// are passed by reference as 32-bit ints, so a handler can write new values that return to
        /// the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        void OnFilenameChanged([MarshalAs(UnmanagedType.BStr)] string pszFilename, [MarshalAs(UnmanagedType.BStr)] string pszFileTypeDesc, ref int hFileTypeIconSmall, ref int hFileTypeIconLarge);
        /// <summary>
        /// Ids -602 through -607 are the standard OLE stock event DISPIDs for KeyDown, KeyPress,
        /// KeyUp, MouseDown, MouseMove and MouseUp, which is why these events use negative ids
        /// instead of continuing the 1, 2, 3 sequence. The stdole pixel aliases mark x and y as
        /// pixel coordinates, and Button and Shift are shorts, as in the stock event signatures.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-606)]
        void MouseMove(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
        /// <summary>
        /// KeyCode is passed by reference, so a handler may assign a different code, and that value
        /// goes back to the control when the handler returns.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-602)]
        void KeyDown(ref short KeyCode, short Shift);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-604)]
        void KeyUp(ref short KeyCode, short Shift);
        /// <summary>
        /// KeyAscii is also by reference, so whatever the handler leaves in it is what the control
        /// reads back after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-603)]
        void KeyPress(ref short KeyAscii);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-605)]
        void MouseDown(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(-607)]
        void MouseUp(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);
    }
    /// <summary>
    /// ComVisible(false) keeps these delegate types out of anything exported to COM; they exist
    /// only to give the events managed signatures. Each one must list the same parameters, types
    /// and ref modifiers as the sink method it mirrors, or the arguments will not line up when an
    /// event fires.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DBrainchildEvents_OnCaretPositionEventHandler(int xPos, int yPos);

    [ComVisible(false)]
    public delegate void _DBrainchildEvents_OnStatusUpdateEventHandler(int AnyText, int CanUndo, int CanRedo, int CanCut, int CanCopy, int CanPaste, int CanDelete, int Modified, int Overwrite, int Readonly, int Bookmarks, int FileMode);

    [ComVisible(false)]
    public delegate void _DBrainchildEvents_OnFilenameChangedEventHandler([MarshalAs(UnmanagedType.BStr)] string pszFilename, [MarshalAs(UnmanagedType.BStr)] string pszFileTypeDesc, ref int hFileTypeIconSmall, ref int hFileTypeIconLarge);

    [ComVisible(false)]
    public delegate void _DBrainchildEvents_MouseMoveEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);

    /// <summary>
    /// The ref on KeyCode has to stay, because without it a handler's change would not reach the
    /// sink method and so would never return to the control.
    /// </summary>
    [ComVisible(false)]
    public delegate void _DBrainchildEvents_KeyDownEventHandler(ref short KeyCode, short Shift);

    [ComVisible(false)]
    public delegate void _DBrainchildEvents_KeyUpEventHandler(ref short KeyCode, short Shift);

    [ComVisible(false)]
    public delegate void _DBrainchildEvents_KeyPressEventHandler(ref short KeyAscii);

    [ComVisible(false)]
    public delegate void _DBrainchildEvents_MouseDownEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);

    [ComVisible(false)]
    public delegate void _DBrainchildEvents_MouseUpEventHandler(short Button, short Shift, [ComAliasName("stdole.OLE_XPOS_PIXELS")] int x, [ComAliasName("stdole.OLE_YPOS_PIXELS")] int y);

    /// <summary>
    /// The control's events as .NET events. On a COM object the runtime hands each add and remove
    /// to the provider named here, which advises a sink on the connection point of the source
    /// interface.
    /// </summary>
    [ComEventInterface(typeof(_DBrainchildEvents), typeof(_DBrainchildEvents_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface _DBrainchildEvents_Event
    {
        /// <summary>
        /// Adding an event takes four matching pieces: a method with its DispId on
        /// _DBrainchildEvents, a delegate, an event here, and the same event on BrainchildClass.
        /// </summary>
        event _DBrainchildEvents_OnCaretPositionEventHandler OnCaretPosition;
        event _DBrainchildEvents_OnStatusUpdateEventHandler OnStatusUpdate;
        event _DBrainchildEvents_OnFilenameChangedEventHandler OnFilenameChanged;
        event _DBrainchildEvents_MouseMoveEventHandler MouseMove;
        event _DBrainchildEvents_KeyDownEventHandler KeyDown;
        event _DBrainchildEvents_KeyUpEventHandler KeyUp;
        event _DBrainchildEvents_KeyPressEventHandler KeyPress;
        event _DBrainchildEvents_MouseDownEventHandler MouseDown;
        event _DBrainchildEvents_MouseUpEventHandler MouseUp;
    }

    /// <summary>
    /// The control's method interface, and it is dispatch-only. Every call goes through
    /// IDispatch.Invoke using the DispId on the member, so the ids decide which control method
    /// runs, not the declaration order or the names. A failure reported by Invoke surfaces in
    /// managed code as a COMException.
    /// </summary>
    [ComImport]
    [Guid("8C3375E6-90AE-4ED7-B4BC-870293FB0D39")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _DBrainchild
    {
        /// <summary>
        /// Boolean arguments and results travel through the dispatch call as VARIANT_BOOL, and
        /// string arguments are passed as BSTRs.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        bool SetFileName([MarshalAs(UnmanagedType.BStr)] string pszFilename);
        /// <summary>
        /// bForce and the int result pass through unchanged. No code here checks the returned
        /// value, so callers must interpret it themselves.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        int LoadFile(bool bForce, [MarshalAs(UnmanagedType.BStr)] string pszFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        int SaveFile([MarshalAs(UnmanagedType.BStr)] string pszFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        bool SetFont([MarshalAs(UnmanagedType.BStr)] string pszName, int nSize, bool bBold, bool bItalic, bool bUnderline);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        bool GotoLine(int nLine);
        /// <summary>
        /// nCommand is an integer code passed straight to the control, and no valid codes are
        /// listed or checked in this interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        void ExecuteCommand(int nCommand);
        /// <summary>
        /// The returned BSTR becomes a managed string. GetTextLength is a separate dispatch call,
        /// so if the text changes between the two calls, the pair can disagree.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetText();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        int GetTextLength();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(9)]
        string GetWord();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        int GetWordLength();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetLine(int nLine);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(12)]
        int GetLineLength(int nLine);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetSelection();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(14)]
        int GetSelectionLength();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(15)]
        bool CheckModified();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(16)]
        bool SetText(bool bForce, [MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(17)]
        void SyntaxColoring(bool bOn, bool bGlobal);
        /// <summary>
        /// Colors use the stdole OLE_COLOR alias, a 32-bit unsigned value. nColorIndex selects the
        /// color slot, and the returned uint reaches the caller unchanged.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: ComAliasName("stdole.OLE_COLOR")]
        [DispId(18)]
        uint SetColor(int nColorIndex, [ComAliasName("stdole.OLE_COLOR")] uint crColor);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: ComAliasName("stdole.OLE_COLOR")]
        [DispId(19)]
        uint GetColor(int nColorIndex);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(20)]
        bool InsertLine(int nIndex, [MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(21)]
        bool LoadParser([MarshalAs(UnmanagedType.BStr)] string pszFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(22)]
        bool ReplaceSelection([MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(23)]
        void GotoDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(24)]
        void FindDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(25)]
        void ReplaceDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(26)]
        void PropertiesDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(27)]
        void SettingsDialog();
        /// <summary>
        /// Ids here go from 27 to 42. Only the numbers matter for dispatch, so a new method needs
        /// the id the control assigns, not the next free number.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(42)]
        bool Goto(int nLine, int nColumn);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(43)]
        bool SetSelectionPoints(int xStart, int yStart, int xEnd, int yEnd);
        /// <summary>
        /// All four coordinates are by reference: their current values are passed in, and the
        /// control writes the selection's start and end back into the caller's variables. The bool
        /// return is separate from those outputs.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(44)]
        bool GetSelectionPoints(ref int xStart, ref int yStart, ref int xEnd, ref int yEnd);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(45)]
        bool InsertText([MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(46)]
        void PageSetupDialog();
    }
    /// <summary>
    /// Shares the Guid of _DBrainchild and names a CoClass, so C# accepts new Brainchild() and
    /// turns it into the creation of a BrainchildClass instance typed as this interface. It adds no
    /// members of its own.
    /// </summary>
    [ComImport]
    [CoClass(typeof(BrainchildClass))]
    [Guid("8C3375E6-90AE-4ED7-B4BC-870293FB0D39")]
    [ComConversionLoss]
    public interface Brainchild : _DBrainchild { }

    /// <summary>
    /// Constructing this class asks COM to create the object whose class id is this Guid, and the
    /// call throws a COMException if COM cannot find that class. The ComSourceInterfaces string
    /// names the event interface in that attribute's double-null-terminated list form. FControl
    /// marks the type as a control and FCanCreate as creatable.
    /// </summary>
    [ComImport]
    [Guid("BAFE371E-D91D-4D0E-9A8A-5FD12C8FAD07")]
    [ComSourceInterfaces("BrainchildLib._DBrainchildEvents\0\0")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    [ClassInterface(ClassInterfaceType.None)]
    public class BrainchildClass : _DBrainchild, Brainchild, _DBrainchildEvents_Event
    {
        /// <summary>
        /// The extern members have no managed bodies. The runtime forwards each call to the COM
        /// object by its DispId, which must match the same member on _DBrainchild.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        public virtual extern bool SetFileName([MarshalAs(UnmanagedType.BStr)] string pszFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        public virtual extern int LoadFile(bool bForce, [MarshalAs(UnmanagedType.BStr)] string pszFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(3)]
        public virtual extern int SaveFile([MarshalAs(UnmanagedType.BStr)] string pszFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(4)]
        public virtual extern bool SetFont([MarshalAs(UnmanagedType.BStr)] string pszName, int nSize, bool bBold, bool bItalic, bool bUnderline);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(5)]
        public virtual extern bool GotoLine(int nLine);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(6)]
        public virtual extern void ExecuteCommand(int nCommand);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(7)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetText();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(8)]
        public virtual extern int GetTextLength();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [DispId(9)]
        public virtual extern string GetWord();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(10)]
        public virtual extern int GetWordLength();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(11)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetLine(int nLine);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(12)]
        public virtual extern int GetLineLength(int nLine);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetSelection();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(14)]
        public virtual extern int GetSelectionLength();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(15)]
        public virtual extern bool CheckModified();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(16)]
        public virtual extern bool SetText(bool bForce, [MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(17)]
        public virtual extern void SyntaxColoring(bool bOn, bool bGlobal);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: ComAliasName("stdole.OLE_COLOR")]
        [DispId(18)]
        public virtual extern uint SetColor(int nColorIndex, [ComAliasName("stdole.OLE_COLOR")] uint crColor);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [return: ComAliasName("stdole.OLE_COLOR")]
        [DispId(19)]
        public virtual extern uint GetColor(int nColorIndex);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(20)]
        public virtual extern bool InsertLine(int nIndex, [MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(21)]
        public virtual extern bool LoadParser([MarshalAs(UnmanagedType.BStr)] string pszFilename);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(22)]
        public virtual extern bool ReplaceSelection([MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(23)]
        public virtual extern void GotoDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(24)]
        public virtual extern void FindDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(25)]
        public virtual extern void ReplaceDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(26)]
        public virtual extern void PropertiesDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(27)]
        public virtual extern void SettingsDialog();
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(42)]
        public virtual extern bool Goto(int nLine, int nColumn);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(43)]
        public virtual extern bool SetSelectionPoints(int xStart, int yStart, int xEnd, int yEnd);
        /// <summary>
        /// Like the interface member, this fills the four ref arguments in place, so callers pass
        /// variables rather than values.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(44)]
        public virtual extern bool GetSelectionPoints(ref int xStart, ref int yStart, ref int xEnd, ref int yEnd);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(45)]
        public virtual extern bool InsertText([MarshalAs(UnmanagedType.BStr)] string pszText);
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(46)]
        public virtual extern void PageSetupDialog();
        /// <summary>
        /// These extern events implement _DBrainchildEvents_Event. Adding the first handler is what
        /// connects a sink to the control, so no events reach managed code before a subscription
        /// exists.
        /// </summary>
        public virtual extern event _DBrainchildEvents_OnCaretPositionEventHandler OnCaretPosition;
        public virtual extern event _DBrainchildEvents_OnStatusUpdateEventHandler OnStatusUpdate;
        public virtual extern event _DBrainchildEvents_OnFilenameChangedEventHandler OnFilenameChanged;
        public virtual extern event _DBrainchildEvents_MouseMoveEventHandler MouseMove;
        public virtual extern event _DBrainchildEvents_KeyDownEventHandler KeyDown;
        public virtual extern event _DBrainchildEvents_KeyUpEventHandler KeyUp;
        public virtual extern event _DBrainchildEvents_KeyPressEventHandler KeyPress;
        public virtual extern event _DBrainchildEvents_MouseDownEventHandler MouseDown;
        public virtual extern event _DBrainchildEvents_MouseUpEventHandler MouseUp;
    }
}
