''' <summary>
''' Tests MelleRa.Map in the two modes its constructor selects. False gives a fixed table of 52
''' named slots, A to Z then AA to AZ, that Update fills and RemoveChannel leaves in place. True
''' gives a raw map where AddNew creates entries and RemoveChannel deletes them. Both modes are
''' saved to XML and loaded back, a fixed map refuses a file with the wrong row count, and Names
''' turns a Collection of channels into their ChannelName values for comparison.
''' </summary>
Public Class MapTests

    Private Function TempFile() As String
        ' A GUID name keeps concurrent tests from sharing a file.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
    End Function

    Private Function Names(ByVal col As Collection) As List(Of String)
        Dim result As New List(Of String)
        For Each c As MelleRa.Map.Channel In col
            result.Add(c.ChannelName)
        Next
        Return result
    End Function

    <Fact>
    Public Sub NewMapHoldsTheFixedSlots()
        ' Slots A to Z take positions 0 to 25, then AA to AZ take 26 to 51, giving 52.
        Dim slots = Names(New MelleRa.Map(False).MatchingChannels())
        Assert.Equal(52, slots.Count)
        Assert.Equal("A", slots(0))
        Assert.Equal("Z", slots(25))
        Assert.Equal("AA", slots(26))
        Assert.Equal("AZ", slots(51))
    End Sub

    <Fact>
    Public Sub UpdateWritesASlotThatLooksUpByNameAndID()
        Dim map As New MelleRa.Map(False)
        Dim chn As New MelleRa.Map.Channel("News", "Tuner", "PAL_B", 61, 7, "Cable", "0>0", "drv")
        ' Update returns the slot's index: C is the third slot, so its ID is 2, and GetChannelInfo
        ' accepts either that ID or the name.
        Dim id = map.Update("C", chn)
        Assert.Equal(2, id)
        Dim byName = map.GetChannelInfo("C")
        Assert.Equal("News", byName.FriendlyName)
        Assert.Equal(7, byName.Channel)
        Assert.Equal("Cable", byName.InputType)
        Assert.Equal("C", byName.ChannelName)
        Assert.Equal("News", map.GetChannelInfo(id).FriendlyName)
        ' An unknown slot name gives Nothing.
        Assert.Null(map.GetChannelInfo("NOPE"))
    End Sub

    <Fact>
    Public Sub SavedMapLoadsBackAndOtherRowCountsAreRefused()
        Dim mapFile = TempFile()
        Dim map As New MelleRa.Map(False)
        map.Update("B", New MelleRa.Map.Channel("Sport", "Tuner", "NTSC_M", 1, 4, "Antenna", "", ""))
        Assert.True(map.Save(mapFile))
        Dim back As New MelleRa.Map(False)
        Assert.True(back.Load(mapFile))
        Assert.Equal("Sport", back.GetChannelInfo("B").FriendlyName)

        Dim shortFile = TempFile()
        Dim ds As New System.Data.DataSet("MelleRa")
        ds.ReadXml(mapFile, System.Data.XmlReadMode.ReadSchema)
        ' Removing one row leaves 51, and Load refuses the file because a fixed map needs all 52
        ' slots.
        ds.Tables(0).Rows.RemoveAt(0)
        ds.WriteXml(shortFile, System.Data.XmlWriteMode.WriteSchema)
        Assert.False(New MelleRa.Map(False).Load(shortFile))
        File.Delete(mapFile)
        File.Delete(shortFile)
    End Sub

    <Fact>
    Public Sub RawMapAddsRemovesSavesAndLoads()
        Dim raw As New MelleRa.Map(True)
        Dim first = raw.AddNew(New MelleRa.Map.Channel("One", "Tuner", "PAL_B", 61, 3, "Antenna", "", ""))
        ' The short constructor has no country, channel or input type; "Capture" sets the device
        ' type to AnalogVideo.
        Dim second = raw.AddNew(New MelleRa.Map.Channel("Two", "Capture", "PAL_B", ""))
        Assert.NotEqual(first, second)
        Assert.Equal(MelleRa.Map.Channel.InputDeviceTypes.AnalogVideo, raw.GetChannelInfo(second).DeviceType)
        ' RemoveChannel returns the removed name, or "" when nothing was removed.
        Assert.Equal(first, raw.RemoveChannel(first))
        Assert.Null(raw.GetChannelInfo(first))
        Assert.Equal("", raw.RemoveChannel(first))

        ' Saved without a schema, and read back still keyed by name.
        Dim mapFile = TempFile()
        Assert.True(raw.Save(mapFile))
        Dim back As New MelleRa.Map(True)
        Assert.True(back.Load(mapFile))
        Dim loaded = back.MatchingChannels()
        ' With no argument, MatchingChannels returns every entry; Collection is 1-based, so
        ' loaded(1) is the first.
        Assert.Equal(1, loaded.Count)
        Assert.Equal(second, loaded(1).ChannelName)
        Assert.Equal("Two", back.GetChannelInfo(second).FriendlyName)
        Dim third = back.AddNew(New MelleRa.Map.Channel("Three", "Capture", "PAL_B", ""))
        ' A name from AddNew after Load does not clash with a loaded one, so removing second
        ' leaves third readable.
        Assert.Equal(second, back.RemoveChannel(second))
        Assert.Equal("Three", back.GetChannelInfo(third).FriendlyName)
        File.Delete(mapFile)
    End Sub

    <Fact>
    Public Sub MatchingChannelsFiltersByTheFieldsThatAreSet()
        Dim map As New MelleRa.Map(False)
        map.Update("AB", New MelleRa.Map.Channel("O'Brien", "Tuner", "", 61, 9, "Antenna", "", ""))

        Dim byName As New MelleRa.Map.Channel()
        byName.ChannelName = "A"
        ' Names match by prefix: "A" finds A plus AA to AZ, which is 1 + 26 = 27, including the
        ' updated slot AB.
        Dim found = Names(map.MatchingChannels(byName))
        Assert.Equal(27, found.Count)
        Assert.Contains("A", found)
        Assert.Contains("AA", found)
        Assert.Contains("AZ", found)

        Dim byFields As New MelleRa.Map.Channel()
        ' Only the fields that are set are compared, and a value holding an apostrophe still
        ' matches.
        byFields.FriendlyName = "O'Brien"
        byFields.Channel = 9
        Assert.Equal({"AB"}, Names(map.MatchingChannels(byFields)))
    End Sub

    <Fact>
    Public Sub FixedMapsKeepTheirSlotsAndMissingFilesAreRefused()
        Dim map As New MelleRa.Map(False)
        ' A fixed map refuses removal: it returns "" and slot A is still there.
        Assert.Equal("", map.RemoveChannel("A"))
        Assert.NotNull(map.GetChannelInfo("A"))
        ' A missing file makes Load return False in both modes instead of throwing.
        Assert.False(map.Load(TempFile()))
        Assert.False(New MelleRa.Map(True).Load(TempFile()))
    End Sub
End Class
