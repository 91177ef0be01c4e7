/*
 * Checks that each call on the event multicaster raises the matching event of the control it
 * wraps, with that control as sender. It also checks that fields a handler changes on the event
 * arguments come back through the call's ref parameters. xUnit builds a new test object for each
 * test, so every test gets its own control and multicaster.
 */
using System.Collections.Generic;
using AxBrainchildLib;
using Xunit;

public class AxBrainchildTests
{
    private readonly AxBrainchild control = new AxBrainchild();
    private readonly AxBrainchildEventMulticaster sink;

    public AxBrainchildTests()
    {
        // The multicaster wraps the same control the tests subscribe to, so its calls reach those
        // handlers.
        sink = new AxBrainchildEventMulticaster(control);
    }

    [Fact]
    public void KeyCodesRewrittenByAHandlerGoBackToTheEditor()
    {
        object seenSender = null;
        short seenShift = 0;
        // The handler rewrites keyCode to 27, and the caller's variable is expected to hold 27
        // afterwards.
        control.KeyDownEvent += (sender, e) => { seenSender = sender; seenShift = e.shift; e.keyCode = 27; };
        control.KeyPressEvent += (sender, e) => { e.keyAscii = (short)(e.keyAscii + 1); };

        short keyCode = 65;
        sink.KeyDown(ref keyCode, 2);
        Assert.Same(control, seenSender);
        Assert.Equal(2, seenShift);
        Assert.Equal(27, keyCode);

        short keyAscii = 97;
        sink.KeyPress(ref keyAscii);
        Assert.Equal(98, keyAscii);

        // KeyUp has no handler, so the ref value is expected to stay 13.
        short untouched = 13;
        sink.KeyUp(ref untouched, 0);
        Assert.Equal(13, untouched);
    }

    [Fact]
    public void FilenameChangedWritesBackTheLastHandlersIcons()
    {
        var seen = new List<string>();
        // Both handlers change one argument object. The first sets small to 100 and large to 200,
        // and the second sets large to 300, so the caller sees 100 and 300.
        control.OnFilenameChanged += (sender, e) => { seen.Add(e.pszFilename + "|" + e.pszFileTypeDesc + "|" + e.hFileTypeIconSmall); e.hFileTypeIconSmall = 100; e.hFileTypeIconLarge = 200; };
        control.OnFilenameChanged += (sender, e) => { e.hFileTypeIconLarge = 300; };

        int small = 1, large = 2;
        sink.OnFilenameChanged("a.txt", "Text file", ref small, ref large);
        Assert.Equal(new[] { "a.txt|Text file|1" }, seen);
        Assert.Equal(100, small);
        Assert.Equal(300, large);
    }

    [Fact]
    public void StatusFlagsArriveInTheirPlaces()
    {
        _DBrainchildEvents_OnStatusUpdateEvent seen = null;
        control.OnStatusUpdate += (sender, e) => seen = e;
        // Twelve different values make any swapped flag show up as a mismatch.
        sink.OnStatusUpdate(1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12);
        Assert.Equal(new[] { 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12 }, new[] {
            seen.anyText, seen.canUndo, seen.canRedo, seen.canCut, seen.canCopy, seen.canPaste,
            seen.canDelete, seen.modified, seen.overwrite, seen.@readonly, seen.bookmarks, seen.fileMode });
    }

    [Fact]
    public void MouseReportsReachTheirOwnHandler()
    {
        _DBrainchildEvents_MouseDownEvent down = null;
        object sender = null;
        control.MouseDownEvent += (s, e) => { sender = s; down = e; };
        // Fails the test if a MouseDown report reaches the MouseUp event.
        control.MouseUpEvent += (s, e) => Assert.Fail("MouseUp raised for a MouseDown");
        sink.MouseDown(1, 4, 120, 45);
        Assert.Same(control, sender);
        Assert.Equal(new[] { 1, 4, 120, 45 }, new[] { (int)down.button, down.shift, down.x, down.y });
    }
}
