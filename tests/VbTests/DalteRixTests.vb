Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' The DalteRix control and the tuner dialog, hosted and shown as the example program does. Steps
''' that sit behind a modal dialog or a mouse gesture (confirmations, file dialogs, drag and drop,
''' keys) call the handler that the dialog or gesture leads to.
''' </summary>
Public Class DalteRixTests
    Implements IDisposable

    ''' <summary>
    ''' Reflection has to reach non-public instance members as well as public ones, because the
    ''' tests drive handlers, fields and properties that the forms keep private.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
    ''' <summary>
    ''' This is the same client size the example program gives its form, so the control lays out
    ''' here as it does there.
    ''' </summary>
    Private ReadOnly host As New Form With {.ClientSize = New Size(656, 448)}
    Private ReadOnly map As New DalteRix.DalteRix With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' Each test instance gets its own GUID-named file, so tests that write map files never
    ''' overwrite one another's; Dispose deletes it.
    ''' </summary>
    Private ReadOnly mapFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")

    ''' <summary>
    ''' The control is put on a shown form and the message queue pumped once, so its handle exists
    ''' and load-time handlers have run before any test step.
    ''' </summary>
    Public Sub New()
        host.Controls.Add(map)
        host.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
        ' File.Delete does not throw when the file was never written, so tests that write no map
        ' still dispose cleanly.
        File.Delete(mapFile)
    End Sub

    ''' <summary>
    ''' Searches all descendants and takes the first control with the name; an empty result throws
    ''' IndexOutOfRangeException, and a control of another type fails the DirectCast.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Picks the overload by the runtime type of each argument, so no argument may be Nothing; if
    ''' no method matches, GetMethod gives Nothing and Invoke throws NullReferenceException.
    ''' </summary>
    Private Shared Function Call_(ByVal target As Object, ByVal method As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(method, Flags, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(target, args)
    End Function

    Private Function Slots() As ListView
        Return Find(Of ListView)(map, "lvPersistedMap")
    End Function

    ''' <summary>
    ''' A map file with an analog channel in slot A and an ATSC channel in slot B.
    ''' </summary>
    Private Sub LoadTunedMap()
        Dim tuned As New MelleRa.Map(False)
        tuned.Update("A", New MelleRa.Map.Channel("News", "Stand-in TV Capture", "PAL_B", 61, 7, "Antenna", "0>0", ""))
        Dim atsc As New MelleRa.Map.Channel("KSTN", "ATSC Tuner", "ATSC Tuner", 0, 177000, 7, 7, 1)
        atsc.DeviceType = MelleRa.Map.Channel.InputDeviceTypes.ATSCTV
        tuned.Update("B", atsc)
        ' The map is saved and then loaded through the control, so the slots show what the file
        ' holds.
        tuned.Save(mapFile)
        Assert.True(map.MapLoad(mapFile, False))
    End Sub

    <Fact>
    Public Sub MapsAreMadeSavedAndLoaded()
        ' Before MapNew there is no map to save, so saving is refused.
        Assert.False(map.MapSave(mapFile))
        Assert.True(map.MapNew(mapFile, False))
        Assert.True(map.MapSave(mapFile))
        Assert.True(map.MapLoad(mapFile, False))
        Assert.Equal("A (Empty)", Slots().Items(0).Text)
        ' A new map has every slot empty and drawn with image 1; a filled slot uses image 0.
        Assert.All(Slots().Items.Cast(Of ListViewItem)(), Sub(i) Assert.Equal(1, i.ImageIndex))

        ' A failed write is reported as such.
        Assert.False(map.MapSave(Path.Combine(mapFile, "map.xml")))

        ' A refused file leaves the shown map in place.
        File.WriteAllText(mapFile, "<NotAMap />")
        Assert.False(map.MapLoad(mapFile, False))
        ' The 52 slots are those of the map loaded before the refused file.
        Assert.Equal(52, Slots().Items.Count)
        ' Saving now writes the earlier map over the refused file, and a fresh Map loading it
        ' shows the control still held a valid map.
        Assert.True(map.MapSave(mapFile))
        Assert.True(New MelleRa.Map(False).Load(mapFile))
    End Sub

    <Fact>
    Public Sub TunedChannelsAreExportedToTheRawList()
        Dim tuner As New DalteRix.frmTuner
        ' As the tune button does, before it shows the dialog.
        GetType(DalteRix.DalteRix).GetProperty("frm", Flags).SetValue(map, tuner)
        tuner.Show()
        ' The analog device list comes up with this device already selected.
        Assert.Equal("Stand-in TV Capture", Find(Of ListBox)(tuner, "listAnalog").SelectedItem)

        Find(Of Button)(tuner, "buttonCaptureAnalog").PerformClick()
        Assert.True(Find(Of GroupBox)(tuner, "groupAnalogTV").Enabled)
        Assert.Contains("PAL_B", Find(Of ListBox)(tuner, "listFormat").Items.Cast(Of String)())
        Assert.Equal(3, Find(Of ListBox)(tuner, "listXBarIn").Items.Count)

        ' The scans, after their confirmation.
        tuner.GetType().GetField("scanSwitch", Flags).SetValue(tuner, True)
        ' With scanSwitch set, the scan runs as if confirmed; calling it on the test thread means
        ' the channel list is full when it returns.
        Call_(tuner, "ThreadScanAnalog")
        Dim channels = Find(Of ListBox)(tuner, "listChannel")
        Assert.Equal(68, channels.Items.Count)
        Find(Of TabControl)(tuner, "tabSelector").SelectedIndex = 1
        Assert.Equal("ATSC", Find(Of ComboBox)(tuner, "listTune").SelectedValue)
        Find(Of Button)(tuner, "buttonCaptureDigital").PerformClick()
        Call_(tuner, "ThreadScanDigital")
        ' The digital scan adds 4 channels to the 68 analog ones.
        Assert.Equal(72, channels.Items.Count)

        channels.SelectedIndex = 5
        Find(Of Button)(tuner, "buttonExport").PerformClick()
        Find(Of Button)(tuner, "buttonExportAll").PerformClick()
        tuner.Close()
        Dim raw = Find(Of ListView)(map, "lvRawMap")
        Assert.Equal(72, raw.Items.Count)
        Assert.Equal("Channel 7", raw.Items(0).Text)
        ' Items from index 68 on are the four digital channels; the 68 analog ones come first.
        Assert.Equal({"KSTN", "KSTN", "WDIG", "KATS"}, raw.Items.Cast(Of ListViewItem)().Skip(68).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub CustomDeviceMapTablesBuildTheGraph()
        ' The file uses GraphLoadFromFileXML's layout, with one table per device map: MyCard names
        ' a known capture device and Missing names one that does not exist.
        File.WriteAllText(mapFile, "<FilterGraph><MyCard><Filter>Stand-in TV Capture</Filter><Category>VideoInputDevice</Category></MyCard>" &
            "<Missing><Filter>No Such Device</Filter><Category>VideoInputDevice</Category></Missing></FilterGraph>")
        Using tuner As New DalteRix.frmTuner
            tuner.Show()
            ' What the "..." button does with the file its dialog gives.
            tuner.GetType().GetField("filepathCustomDeviceMap", Flags).SetValue(tuner, mapFile)
            Call_(tuner, "LoadCustomDeviceMap")
            Dim maps = Find(Of ComboBox)(tuner, "comboCustomDeviceMap")
            ' The combo lists a generic entry first, then each table name in file order.
            Assert.Equal({"Generic WDM Compatible Device", "MyCard", "Missing"}, maps.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("Name"))))
            maps.SelectedValue = "MyCard"
            Find(Of Button)(tuner, "buttonCaptureAnalog").PerformClick()
            Assert.True(Find(Of GroupBox)(tuner, "groupAnalogTV").Enabled)
            ' Building from MyCard brings a crossbar filter into the graph besides the capture
            ' device it names.
            Assert.Contains("Stand-in Crossbar", Find(Of ListView)(tuner, "ListFilter").Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        End Using
    End Sub

    <Fact>
    Public Sub TvCardTypeIsKeptPerUser()
        ' The test records whether the key existed, so the Finally block deletes it only when the
        ' test created it.
        Dim existed = Registry.CurrentUser.OpenSubKey("Software\Wellefen") IsNot Nothing
        Registry.CurrentUser.CreateSubKey("Software\Wellefen").Close()
        Try
            Using tuner As New DalteRix.frmTuner
                tuner.Show()
                Find(Of ComboBox)(tuner, "cbTVCardType").SelectedIndex = 1
            End Using
            ' Changing the selection stores index 1 under the per-user key; the second form reads
            ' it back from there.
            Assert.Equal(1, Registry.CurrentUser.OpenSubKey("Software\Wellefen").GetValue("TvTunerType"))
            Using tuner As New DalteRix.frmTuner
                tuner.Show()
                Assert.Equal("USB/Mini PCI", Find(Of ComboBox)(tuner, "cbTVCardType").SelectedItem)
            End Using
        Finally
            If Not existed Then Registry.CurrentUser.DeleteSubKeyTree("Software\Wellefen")
        End Try
    End Sub

    <Fact>
    Public Sub RawChannelsAreDroppedOntoSlotsAndDeleted()
        map.MapNew(mapFile, False)
        map.MapSave(mapFile)
        map.MapLoad(mapFile, False)
        ' CObj keeps the Channel array as one argument; passed bare, array covariance would make
        ' it the ParamArray itself and spread the channels.
        Call_(map, "OnChannelArrival", CObj(New MelleRa.Map.Channel() {
            New MelleRa.Map.Channel("Sport", "Stand-in TV Capture", "PAL_B", 61, 9, "Antenna", "0>0", ""),
            New MelleRa.Map.Channel("Camera", "Stand-in TV Capture", "PAL_B", "")}))
        Dim raw = Find(Of ListView)(map, "lvRawMap")
        Assert.Equal({"Sport", "Camera"}, raw.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))

        ' Dropped onto slot C: DragOver has selected the slot under the cursor.
        Slots().Items(2).Selected = True
        ' The drag data carries the raw item's Tag, the channel object that the drop places in the
        ' slot.
        Dim drop As New DragEventArgs(New DataObject(raw.Items(0).Tag), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Call_(Slots(), "OnDragDrop", drop)
        Assert.Equal("C (Sport)", Slots().Items(2).Text)
        Assert.Equal(0, Slots().Items(2).ImageIndex)

        ' Delete on a selected slot empties it back to image 1.
        Call_(Slots(), "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal("C (Empty)", Slots().Items(2).Text)
        Assert.Equal(1, Slots().Items(2).ImageIndex)

        raw.Items(1).Selected = True
        ' Delete in the raw list removes only the selected item.
        Call_(raw, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal({"Sport"}, raw.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub SelectedChannelsPlayAndTheirPropertiesAreEdited()
        LoadTunedMap()
        Slots().Items(0).Selected = True
        ' Enter on a selected slot plays it, as a double click does.
        Call_(Slots(), "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.Equal("A", Find(Of Label)(map, "lblChannelName").Text)
        Assert.Equal("News", Find(Of Label)(map, "lblFriendlyName").Text)
        Dim preview = Find(Of Control)(map, "TVCore")
        Assert.True(preview.Visible)
        Assert.StartsWith("Playing News", preview.Controls(0).Text)

        Slots().Items(1).Selected = True
        Call_(Slots(), "OnDoubleClick", EventArgs.Empty)
        Dim atsc = Find(Of Control)(map, "atscDTV")
        Assert.True(atsc.Visible)
        ' Playing the ATSC channel hides the analog preview, so only one player is visible at a
        ' time.
        Assert.False(preview.Visible)
        Assert.StartsWith("Playing KSTN 7.1", atsc.Controls(0).Text)

        Slots().Items(0).Selected = True
        Call_(Slots(), "OnDoubleClick", EventArgs.Empty)
        Find(Of Button)(map, "btnEditProperties").PerformClick()
        Dim properties = Application.OpenForms.Cast(Of Form)().Single(Function(f) TypeOf f Is DalteRix.frmChannelProperties)
        ' The properties form opens at the host's right edge.
        Assert.Equal(host.Location.X + host.Width, properties.Location.X)
        Assert.Equal("7", Find(Of TextBox)(properties, "txtChannel").Text)
        Find(Of TextBox)(properties, "txtFriendlyName").Text = "Evening News"
        Find(Of TextBox)(properties, "txtChannel").Text = "9"
        Find(Of Button)(properties, "buttonUpdate").PerformClick()
        Assert.Equal("A (Evening News)", Slots().Items(0).Text)

        ' An ATSC channel takes the name from the window and keeps its own tuning.
        Slots().Items(1).Selected = True
        Call_(Slots(), "OnDoubleClick", EventArgs.Empty)
        Find(Of Button)(map, "btnEditProperties").PerformClick()
        ' The test keeps editing the form found earlier, so it relies on the button reusing that
        ' one form.
        Find(Of TextBox)(properties, "txtFriendlyName").Text = "Digital Thirteen"
        Find(Of Button)(properties, "buttonUpdate").PerformClick()
        Assert.Equal("B (Digital Thirteen)", Slots().Items(1).Text)

        map.MapSave(mapFile)
        Dim saved As New MelleRa.Map(False)
        saved.Load(mapFile)
        Assert.Equal("Evening News", saved.GetChannelInfo("A").FriendlyName)
        Assert.Equal(9, saved.GetChannelInfo("A").Channel)
        Assert.Equal("Digital Thirteen", saved.GetChannelInfo("B").FriendlyName)
        Assert.Equal(MelleRa.Map.Channel.InputDeviceTypes.ATSCTV, saved.GetChannelInfo("B").DeviceType)
        ' The ATSC channel keeps the type and frequency it was given in LoadTunedMap.
        Assert.Equal(177000, saved.GetChannelInfo("B").Frequency)
        ' The form is disposed so later tests do not find it among the open forms, where Single
        ' would then throw.
        properties.Dispose()
    End Sub
End Class
