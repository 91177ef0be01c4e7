Imports DalteRix
Imports DirectShowLib

Public Class FilterGraphTests

    Private Const Card As String = "Stand-in TV Capture"

    ' As frmTuner's Capture button builds the analog graph.
    Private Function CapturedCard() As clsFilterGraph
        ' Each build step is asserted in the order add, auto-build, attach window, run, so a
        ' failure names the step that broke; callers get a manager whose graph is already running.
        Dim manager As New clsFilterGraph
        Assert.True(manager.FilterAdd(Card, clsFilterGraph.FilterCategory.VideoInputDevice))
        Assert.True(manager.GraphAutoBuild(Card))
        Assert.True(manager.GraphSetupOutputWindow(New PictureBox))
        Assert.True(manager.GraphRun(True))
        Return manager
    End Function

    <Fact>
    Public Sub AnalogGraphBuildsRunsAndYieldsItsInterfaces()
        Dim manager As New clsFilterGraph
        ' Enumerating the video input category yields exactly one device name, so the whole result
        ' is compared against a one-element array.
        Assert.Equal({Card}, manager.ListFilterByCategory(manager.GetCategory(clsFilterGraph.FilterCategory.VideoInputDevice)))
        ' An unknown device name is refused with False rather than an exception.
        Assert.False(manager.FilterAdd("No such card", clsFilterGraph.FilterCategory.VideoInputDevice))
        ' With no graph built yet there is nothing to render, so window setup returns False.
        Assert.False(manager.GraphSetupOutputWindow(New PictureBox))

        manager = CapturedCard()
        ' After the capture graph runs, the tuner, crossbar and decoder interfaces can all be
        ' retrieved from the same manager.
        Assert.IsAssignableFrom(Of IAMTVTuner)(manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner))
        Assert.IsAssignableFrom(Of IAMCrossbar)(manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar))
        Assert.IsAssignableFrom(Of IAMAnalogVideoDecoder)(manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMAnalogVideoDecoder))
        Assert.Contains(Card, manager.ListFilterAdded())
        ' Auto-building adds a tuner filter next to the card, so the added list holds more than
        ' the one filter added by name.
        Assert.Contains("Stand-in TV Tuner", manager.ListFilterAdded())
        Assert.NotNull(manager.GetFilter(Card))
        ' GetFilter gives Nothing for a name that is not in the graph, rather than throwing.
        Assert.Null(manager.GetFilter("No such filter"))
        ' OLE's property frame is a Windows DLL, so the page can't be shown here.
        Assert.False(manager.FilterDisplayProperty(New Form, manager.GetFilter(Card)))

        ' GraphRun(False) stops the graph; after GraphDispose the added list is empty and
        ' interface requests return Nothing.
        Assert.True(manager.GraphRun(False))
        manager.GraphDispose()
        Assert.Empty(manager.ListFilterAdded())
        Assert.Null(manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner))
    End Sub

    <Fact>
    Public Sub TuningRequestsComeBackWithCountryChannelAndRoute()
        Dim manager = CapturedCard()
        Dim tuner As IAMTVTuner = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMTVTuner)
        Dim xBar As IAMCrossbar = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar)

        ' The overload taking the country as a string returns the country's channel range: country
        ' 61 gives channels 1 to 125, with result 0 for success.
        Dim range = manager.Analog_PutRequest(tuner, xBar, "61", TunerInputType.Cable, manager.Analog_CrossBarGetMapping(xBar))
        Assert.Equal(0, range.result)
        Assert.Equal(61, range.countryCode)
        Assert.Equal(1, range.min)
        Assert.Equal(125, range.max)

        ' The integer overload tunes country 61, channel 12 on cable, with a route array whose
        ' position is the output and whose value is the input: {1} sends input 1 to output 0,
        ' shown as "1>0".
        Dim info = manager.Analog_PutRequest(tuner, xBar, 61, 12, TunerInputType.Cable, New Integer() {1})
        Assert.Equal(0, info.result)
        Assert.Equal(12, info.channel)
        Assert.Equal(TunerInputType.Cable, info.inputType)
        Assert.Equal("Channel 12", info.name)
        Assert.Equal("1>0", info.CrossBarToString(info.xBarRoute))
        ' GetRequest reads the tuned state back, so it reports channel 12 set by the previous
        ' request.
        Assert.Equal(12, manager.Analog_GetRequest(tuner, xBar).channel)

        ' Reusing the returned route keeps the crossbar unchanged; a channel without signal still
        ' tunes, but " (no signal)" is appended to its name.
        Dim quiet = manager.Analog_PutRequest(tuner, xBar, 61, 13, TunerInputType.Cable, info.xBarRoute)
        Assert.Equal("Channel 13 (no signal)", quiet.name)
        ' Channel 200 lies outside the range 1 to 125, so the result is negative and the reported
        ' channel stays at 13, the last one tuned.
        Dim outOfRange = manager.Analog_PutRequest(tuner, xBar, 61, 200, TunerInputType.Cable, info.xBarRoute)
        Assert.True(outOfRange.result < 0)
        Assert.Equal(13, outOfRange.channel)
    End Sub

    <Fact>
    Public Sub CrossbarRoutesAndVideoStandardsAreReadBack()
        Dim manager = CapturedCard()
        Dim xBar As IAMCrossbar = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar)
        ' Pins are listed separately per direction, and each pin's ToString gives its index and
        ' type, such as "2 Video_SVideo".
        Dim inputs = manager.Analog_ListCrossBar(xBar, clsFilterGraph.InfoCrossBarPin.PinDirection.In)
        Dim outputs = manager.Analog_ListCrossBar(xBar, clsFilterGraph.InfoCrossBarPin.PinDirection.Out)
        Assert.Equal({"0 Video_Tuner", "1 Video_Composite", "2 Video_SVideo"}, inputs.Select(Function(p) p.ToString()))
        Assert.Single(outputs)
        ' The single output starts routed from input 0, the tuner; after SetMapping with input 2,
        ' the read-back index is 2.
        Assert.Equal(0, manager.Analog_CrossBarGetMapping(xBar, outputs(0)).index)
        Assert.True(manager.Analog_CrossBarSetMapping(xBar, outputs(0), inputs(2)))
        Assert.Equal(2, manager.Analog_CrossBarGetMapping(xBar, outputs(0)).index)

        Dim decoder As IAMAnalogVideoDecoder = manager.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMAnalogVideoDecoder)
        ' Standards come back as enum names, so "NTSC_M" can be parsed straight into
        ' AnalogVideoStandard.
        Dim standards = manager.Analog_ListFormatStandard(decoder)
        Assert.Contains("NTSC_M", standards)
        ' ConfigureVideoStandard returns the standard the decoder holds after the call, here the
        ' one just set.
        Assert.Equal(AnalogVideoStandard.NTSC_M, manager.Analog_ConfigureVideoStandard(decoder, [Enum].Parse(GetType(AnalogVideoStandard), "NTSC_M")))
        ' A standard the decoder doesn't take leaves the one it holds.
        Assert.Equal(AnalogVideoStandard.NTSC_M, manager.Analog_ConfigureVideoStandard(decoder, AnalogVideoStandard.NTSC_M Or AnalogVideoStandard.PAL_B))
    End Sub

    <Fact>
    Public Sub TuningSpacesHaveTheNamesTheTunerDialogCompares()
        ' Exactly three tuning space names are expected, in this order.
        Assert.Equal({"ATSC", "DVBS", "DVBC"}, New clsFilterGraph().ListSystemTuningSpaces())
    End Sub

    <Fact>
    Public Sub GraphLoadsFromATableOfAFilterGraphFile()
        ' A GUID file name keeps concurrent test runs from sharing a file.
        Dim mapFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        ' Each child of FilterGraph is a named graph holding a Filter and its Category; only the
        ' element named by the second argument is loaded, so the BDA filter under Other must be
        ' left out.
        File.WriteAllText(mapFile, "<FilterGraph><Other><Filter>Stand-in BDA Tuner</Filter><Category>BDASourceFiltersCategory</Category></Other>" &
            "<MyCard><Filter>" & Card & "</Filter><Category>VideoInputDevice</Category></MyCard></FilterGraph>")
        Dim loaded = New clsFilterGraph().GraphLoadFromFileXML(mapFile, "MyCard")
        ' The file is deleted straight after loading, so the loaded graph must not need it
        ' afterwards.
        File.Delete(mapFile)
        Assert.Equal(Card, loaded.ListFilterAdded()(0))
        Assert.DoesNotContain("Stand-in BDA Tuner", loaded.ListFilterAdded())
        ' Without any explicit GraphAutoBuild call, the loaded graph is built far enough to take
        ' an output window and yield a crossbar.
        Assert.True(loaded.GraphSetupOutputWindow(New PictureBox))
        Assert.NotNull(loaded.Analog_GetInterface(clsFilterGraph.Analog_Interface.IAMCrossbar))
    End Sub
End Class
