Imports System.Runtime.InteropServices
Imports DirectShowLib

''' <summary>
''' Manages one DirectShow filter graph for frmTuner: adds capture devices by name, builds the
''' graph into an output window, runs and stops it, and tunes through the analog interfaces
''' (IAMTVTuner, IAMCrossbar, IAMAnalogVideoDecoder) and the BDA interfaces that its filters
''' expose. Methods that tune report the HRESULT of the call in the result they give back.
''' </summary>
Public Class clsFilterGraph

    Public Enum FilterCategory
        VideoInputDevice
        BDASourceFiltersCategory
        BDAReceiverComponentsCategory
    End Enum

    Public Enum Analog_Interface
        IAMTVTuner
        IAMCrossbar
        IAMAnalogVideoDecoder
    End Enum

    Public Enum DVBT_Interface
        IScanningTuner
        IGuideData
        ITuneRequestInfo
    End Enum

    ''' <summary>
    ''' An analog tuning: what the tuner holds after a request, with the channel range for its
    ''' country and input type. A negative result is the failed call's HRESULT.
    ''' </summary>
    Public Class InfoAnalog
        Public name As String
        Public countryCode As Integer
        Public channel As Integer
        Public min As Integer
        Public max As Integer
        Public result As Integer
        Public inputType As TunerInputType
        ''' <summary>
        ''' The input pin routed to each crossbar output pin, -1 where none is.
        ''' </summary>
        Public xBarRoute As Integer()

        ''' <summary>
        ''' The routes as "input>output" pairs, for example "0>0;2>1".
        ''' </summary>
        Public Function CrossBarToString(ByVal route As Integer()) As String
            Dim pairs As New List(Of String)
            For output As Integer = 0 To route.Length - 1
                If route(output) >= 0 Then pairs.Add(route(output) & ">" & output)
            Next
            Return String.Join(";", pairs)
        End Function

        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

    Public Class InfoCrossBarPin
        Public Enum PinDirection
            [In]
            Out
        End Enum

        Public index As Integer
        Public connector As PhysicalConnectorType

        Public Sub New(ByVal index As Integer, ByVal connector As PhysicalConnectorType)
            Me.index = index
            Me.connector = connector
        End Sub

        Public Overrides Function ToString() As String
            Return index & " " & connector.ToString()
        End Function
    End Class

    ''' <summary>
    ''' A DVB-T tuning; result 0 is success.
    ''' </summary>
    Public Class InfoDVBT
        Public name As String
        Public locator As TunerLib.ILocator
        Public ONID As Integer
        Public SID As Integer
        Public TSID As Integer
        Public result As Integer

        Public Overrides Function ToString() As String
            Return name
        End Function
    End Class

    Private graph As IFilterGraph2
    Private captureGraph As ICaptureGraphBuilder2
    ''' <summary>
    ''' The last DVB-T request put with values; DVBT_PutRequest(tuner) goes back to it.
    ''' </summary>
    Private startRequest As TunerLib.IDVBTuneRequest

    Private Declare Unicode Function OleCreatePropertyFrame Lib "oleaut32.dll" (ByVal hwndOwner As IntPtr, ByVal x As Integer, ByVal y As Integer,
        ByVal lpszCaption As String, ByVal cObjects As Integer, <MarshalAs(UnmanagedType.Interface)> ByRef ppUnk As Object,
        ByVal cPages As Integer, ByVal lpPageClsID As IntPtr, ByVal lcid As Integer, ByVal dwReserved As Integer, ByVal lpvReserved As IntPtr) As Integer

    Public Sub New()
        CreateGraph()
    End Sub

    Private Sub CreateGraph()
        graph = CType(New FilterGraph(), IFilterGraph2)
        captureGraph = CType(New CaptureGraphBuilder2(), ICaptureGraphBuilder2)
        captureGraph.SetFiltergraph(graph)
    End Sub

#Region "Devices and tuning spaces"
    Public Function GetCategory(ByVal category As FilterCategory) As Guid
        Select Case category
            Case FilterCategory.VideoInputDevice
                Return DirectShowLib.FilterCategory.VideoInputDevice
            Case FilterCategory.BDASourceFiltersCategory
                Return DirectShowLib.FilterCategory.BDASourceFiltersCategory
            Case Else
                Return DirectShowLib.FilterCategory.BDAReceiverComponentsCategory
        End Select
    End Function

    Public Function ListFilterByCategory(ByVal category As Guid) As String()
        Dim names As New List(Of String)
        For Each device As DsDevice In DsDevice.GetDevicesOfCat(category)
            names.Add(device.Name)
        Next
        Return names.ToArray()
    End Function

    ''' <summary>
    ''' The system's DVB-T, DVB-S, DVB-C and ATSC tuning spaces, named DVBT, DVBS, DVBC and ATSC.
    ''' </summary>
    Public Function ListSystemTuningSpaces() As String()
        Dim names As New List(Of String)
        For Each space As TunerLib.TuningSpace In New TunerLib.SystemTuningSpaces
            Select Case space.UniqueName
                Case "DVB-T", "DVB-S", "DVB-C", "ATSC"
                    names.Add(space.UniqueName.Replace("-", ""))
            End Select
        Next
        Return names.ToArray()
    End Function
#End Region

#Region "Graph"
    Public Function FilterAdd(ByVal deviceName As String, ByVal category As FilterCategory) As Boolean
        For Each device As DsDevice In DsDevice.GetDevicesOfCat(GetCategory(category))
            If device.Name = deviceName Then
                Dim filter As IBaseFilter = Nothing
                Return graph.AddSourceFilterForMoniker(device.Mon, Nothing, device.Name, filter) >= 0
            End If
        Next
        Return False
    End Function

    Public Function FilterAdd(ByVal name As String, ByVal filter As Object) As Boolean
        Return graph.AddFilter(CType(filter, IBaseFilter), name) >= 0
    End Function

    ''' <summary>
    ''' Renders the named capture device, which brings in the filters upstream of it.
    ''' </summary>
    Public Function GraphAutoBuild(ByVal deviceName As String) As Boolean
        Dim capture As IBaseFilter = Nothing
        If graph.FindFilterByName(deviceName, capture) < 0 Then Return False
        Return captureGraph.RenderStream(Nothing, Nothing, capture, Nothing, Nothing) >= 0
    End Function

    ''' <summary>
    ''' Connects each added filter to the next, in the order added, and renders the last one.
    ''' </summary>
    Public Function GraphAutoBuild() As Boolean
        Dim filters As List(Of IBaseFilter) = AddedFilters()
        If filters.Count = 0 Then Return False
        For i As Integer = 0 To filters.Count - 2
            If captureGraph.RenderStream(Nothing, Nothing, filters(i), Nothing, filters(i + 1)) < 0 Then Return False
        Next
        Return captureGraph.RenderStream(Nothing, Nothing, filters(filters.Count - 1), Nothing, Nothing) >= 0
    End Function

    Public Function GraphSetupOutputWindow(ByVal owner As Control) As Boolean
        Dim window As IVideoWindow = CType(graph, IVideoWindow)
        Return window.put_Owner(owner.Handle) >= 0 AndAlso
            window.put_WindowStyle(WindowStyle.Child Or WindowStyle.ClipChildren Or WindowStyle.ClipSiblings) >= 0 AndAlso
            window.SetWindowPosition(0, 0, owner.ClientSize.Width, owner.ClientSize.Height) >= 0 AndAlso
            window.put_Visible(OABool.True) >= 0
    End Function

    Public Function GraphRun(ByVal run As Boolean) As Boolean
        Dim control As IMediaControl = CType(graph, IMediaControl)
        Return If(run, control.Run(), control.Stop()) >= 0
    End Function

    ''' <summary>
    ''' Stops the graph, takes its video window off the owner and starts an empty graph.
    ''' </summary>
    Public Sub GraphDispose()
        Dim window As IVideoWindow = CType(graph, IVideoWindow)
        GraphRun(False)
        window.put_Visible(OABool.False)
        window.put_Owner(IntPtr.Zero)
        CreateGraph()
    End Sub

    ''' <summary>
    ''' Builds a new graph from one table of a FilterGraph file. Each row of the table names a
    ''' filter to add, in the columns Filter (the device name) and Category (a FilterCategory name):
    ''' &lt;FilterGraph&gt;&lt;MyCard&gt;&lt;Filter&gt;...&lt;/Filter&gt;&lt;Category&gt;VideoInputDevice&lt;/Category&gt;&lt;/MyCard&gt;&lt;/FilterGraph&gt;.
    ''' The filters are then connected in row order and the last one rendered.
    ''' </summary>
    Public Function GraphLoadFromFileXML(ByVal filePath As String, ByVal tableName As String) As clsFilterGraph
        Dim map As New DataSet
        map.ReadXml(filePath)
        Dim loaded As New clsFilterGraph
        For Each row As DataRow In map.Tables(tableName).Rows
            loaded.FilterAdd(CStr(row("Filter")), CType([Enum].Parse(GetType(FilterCategory), CStr(row("Category"))), FilterCategory))
        Next
        loaded.GraphAutoBuild()
        Return loaded
    End Function

    Public Function ListFilterAdded() As String()
        Dim names As New List(Of String)
        For Each filter As IBaseFilter In AddedFilters()
            names.Add(FilterName(filter))
        Next
        Return names.ToArray()
    End Function

    Public Function GetFilter(ByVal name As String) As TunerLib.IBaseFilter
        Dim filter As IBaseFilter = Nothing
        If graph.FindFilterByName(name, filter) < 0 Then Return Nothing
        Return CType(filter, TunerLib.IBaseFilter)
    End Function

    ''' <summary>
    ''' Shows the filter's property pages in OLE's property frame. False when the filter has none,
    ''' or where OLE's property frame does not exist.
    ''' </summary>
    Public Function FilterDisplayProperty(ByVal owner As Control, ByVal filter As TunerLib.IBaseFilter) As Boolean
        Dim pages As ISpecifyPropertyPages = TryCast(filter, ISpecifyPropertyPages)
        Dim clsids As New DsCAUUID
        If pages Is Nothing OrElse pages.GetPages(clsids) < 0 Then Return False
        Try
            Dim unknown As Object = filter
            Return OleCreatePropertyFrame(owner.Handle, 0, 0, FilterName(CType(filter, IBaseFilter)), 1, unknown,
                clsids.cElems, clsids.pElems, 0, 0, IntPtr.Zero) >= 0
        Catch ex As DllNotFoundException
            Return False
        Catch ex As EntryPointNotFoundException
            Return False
        Finally
            Marshal.FreeCoTaskMem(clsids.pElems)
        End Try
    End Function

    Private Function AddedFilters() As List(Of IBaseFilter)
        Dim filters As New List(Of IBaseFilter)
        Dim found(0) As IBaseFilter
        Dim enumerator As IEnumFilters = Nothing
        graph.EnumFilters(enumerator)
        Do While enumerator.Next(1, found, IntPtr.Zero) = 0
            filters.Add(found(0))
        Loop
        Return filters
    End Function

    Private Function FilterName(ByVal filter As IBaseFilter) As String
        Dim info As New FilterInfo
        filter.QueryFilterInfo(info)
        Return info.achName
    End Function

    ''' <summary>
    ''' The first filter in the graph that has the interface, or Nothing.
    ''' </summary>
    Private Function FindInterface(Of T As Class)() As T
        For Each filter As IBaseFilter In AddedFilters()
            If TypeOf filter Is T Then Return DirectCast(CObj(filter), T)
        Next
        Return Nothing
    End Function
#End Region

#Region "Analog"
    Public Function Analog_GetInterface(ByVal which As Analog_Interface) As Object
        Select Case which
            Case Analog_Interface.IAMTVTuner
                Return FindInterface(Of IAMTVTuner)()
            Case Analog_Interface.IAMCrossbar
                Return FindInterface(Of IAMCrossbar)()
            Case Else
                Return FindInterface(Of IAMAnalogVideoDecoder)()
        End Select
    End Function

    ''' <summary>
    ''' The names of the video standards the decoder can take.
    ''' </summary>
    Public Function Analog_ListFormatStandard(ByVal decoder As IAMAnalogVideoDecoder) As String()
        Dim available As AnalogVideoStandard
        Dim names As New List(Of String)
        decoder.get_AvailableTVFormats(available)
        For Each standard As AnalogVideoStandard In [Enum].GetValues(GetType(AnalogVideoStandard))
            If standard <> AnalogVideoStandard.None AndAlso (available And standard) = standard Then names.Add(standard.ToString())
        Next
        Return names.ToArray()
    End Function

    ''' <summary>
    ''' Asks the decoder for the standard and gives back the one it then holds.
    ''' </summary>
    Public Function Analog_ConfigureVideoStandard(ByVal decoder As IAMAnalogVideoDecoder, ByVal standard As AnalogVideoStandard) As AnalogVideoStandard
        Dim current As AnalogVideoStandard
        decoder.put_TVFormat(standard)
        decoder.get_TVFormat(current)
        Return current
    End Function

    Public Function Analog_ListCrossBar(ByVal xBar As IAMCrossbar, ByVal direction As InfoCrossBarPin.PinDirection) As InfoCrossBarPin()
        Dim outputs, inputs As Integer
        Dim isInput As Boolean = direction = InfoCrossBarPin.PinDirection.In
        Dim pins As New List(Of InfoCrossBarPin)
        xBar.get_PinCounts(outputs, inputs)
        For index As Integer = 0 To If(isInput, inputs, outputs) - 1
            pins.Add(CrossBarPin(xBar, isInput, index))
        Next
        Return pins.ToArray()
    End Function

    ''' <summary>
    ''' The input pin routed to the output pin; index -1 when none is.
    ''' </summary>
    Public Function Analog_CrossBarGetMapping(ByVal xBar As IAMCrossbar, ByVal pinOut As InfoCrossBarPin) As InfoCrossBarPin
        Dim input As Integer
        If xBar.get_IsRoutedTo(pinOut.index, input) < 0 OrElse input < 0 Then
            Return New InfoCrossBarPin(-1, Nothing)
        End If
        Return CrossBarPin(xBar, True, input)
    End Function

    ''' <summary>
    ''' Every route of the crossbar: for each output pin, the input pin routed to it.
    ''' </summary>
    Public Function Analog_CrossBarGetMapping(ByVal xBar As IAMCrossbar) As Integer()
        Dim outputs, inputs As Integer
        xBar.get_PinCounts(outputs, inputs)
        Dim route(outputs - 1) As Integer
        For output As Integer = 0 To outputs - 1
            xBar.get_IsRoutedTo(output, route(output))
        Next
        Return route
    End Function

    Public Function Analog_CrossBarSetMapping(ByVal xBar As IAMCrossbar, ByVal pinOut As InfoCrossBarPin, ByVal pinIn As InfoCrossBarPin) As Boolean
        Return xBar.Route(pinOut.index, pinIn.index) >= 0
    End Function

    Private Function CrossBarPin(ByVal xBar As IAMCrossbar, ByVal isInput As Boolean, ByVal index As Integer) As InfoCrossBarPin
        Dim related As Integer
        Dim connector As PhysicalConnectorType
        xBar.get_CrossbarPinInfo(isInput, index, related, connector)
        Return New InfoCrossBarPin(index, connector)
    End Function

    ''' <summary>
    ''' Sets the country, input type and crossbar routes without tuning a channel; the result holds
    ''' the range of channels, min to max, that the tuner then takes.
    ''' </summary>
    Public Function Analog_PutRequest(ByVal tuner As IAMTVTuner, ByVal xBar As IAMCrossbar, ByVal countryCode As Integer,
                                      ByVal inputType As TunerInputType, ByVal route As Integer()) As InfoAnalog
        Dim result As Integer = PutAnalogSettings(tuner, xBar, countryCode, inputType, route)
        Dim info As InfoAnalog = Analog_GetRequest(tuner, xBar)
        info.result = result
        Return info
    End Function

    ''' <summary>
    ''' Sets the country, input type and routes, then tunes the channel.
    ''' </summary>
    Public Function Analog_PutRequest(ByVal tuner As IAMTVTuner, ByVal xBar As IAMCrossbar, ByVal countryCode As Integer, ByVal channel As Integer,
                                      ByVal inputType As TunerInputType, ByVal route As Integer()) As InfoAnalog
        Dim result As Integer = PutAnalogSettings(tuner, xBar, countryCode, inputType, route)
        If result >= 0 Then result = tuner.put_Channel(channel, AMTunerSubChannel.Default, AMTunerSubChannel.Default)
        Dim info As InfoAnalog = Analog_GetRequest(tuner, xBar)
        info.result = result
        Return info
    End Function

    ''' <summary>
    ''' The HRESULT of the first setting that fails, or of the last one set.
    ''' </summary>
    Private Function PutAnalogSettings(ByVal tuner As IAMTVTuner, ByVal xBar As IAMCrossbar, ByVal countryCode As Integer,
                                       ByVal inputType As TunerInputType, ByVal route As Integer()) As Integer
        Dim result As Integer = tuner.put_CountryCode(countryCode)
        If result >= 0 Then result = tuner.put_InputType(0, inputType)
        For output As Integer = 0 To route.Length - 1
            If result >= 0 AndAlso route(output) >= 0 Then result = xBar.Route(output, route(output))
        Next
        Return result
    End Function

    ''' <summary>
    ''' What the tuner and crossbar hold now; the name says when the channel has no signal.
    ''' </summary>
    Public Function Analog_GetRequest(ByVal tuner As IAMTVTuner, ByVal xBar As IAMCrossbar) As InfoAnalog
        Dim info As New InfoAnalog
        Dim videoSub, audioSub As AMTunerSubChannel
        Dim signal As AMTunerSignalStrength
        tuner.get_CountryCode(info.countryCode)
        tuner.get_Channel(info.channel, videoSub, audioSub)
        tuner.get_InputType(0, info.inputType)
        tuner.ChannelMinMax(info.min, info.max)
        tuner.SignalPresent(signal)
        info.xBarRoute = Analog_CrossBarGetMapping(xBar)
        info.name = "Channel " & info.channel & If(signal = AMTunerSignalStrength.NoSignal, " (no signal)", "")
        Return info
    End Function
#End Region

#Region "DVB-T"
    Public Function DVBT_GetInterface(ByVal which As DVBT_Interface) As Object
        Select Case which
            Case DVBT_Interface.IScanningTuner
                Return FindInterface(Of BDA.IScanningTuner)()
            Case DVBT_Interface.IGuideData
                Return FindInterface(Of BDA.IGuideData)()
            Case Else
                Return FindInterface(Of BDA.ITuneRequestInfo)()
        End Select
    End Function

    ''' <summary>
    ''' Seeks up to the next channel.
    ''' </summary>
    Public Function DVBT_ChannelSeek(ByVal tuner As BDA.IScanningTuner) As InfoDVBT
        Dim result As Integer = tuner.SeekUp()
        Dim info As InfoDVBT = DVBT_GetRequest(tuner)
        info.result = result
        Return info
    End Function

    ''' <summary>
    ''' With toLast, seeks up until no channel is left and gives the last channel found.
    ''' </summary>
    Public Function DVBT_ChannelSeek(ByVal tuner As BDA.IScanningTuner, ByVal toLast As Boolean) As InfoDVBT
        Dim info As InfoDVBT = DVBT_ChannelSeek(tuner)
        Dim last As InfoDVBT = info
        Do While toLast AndAlso info.result = 0
            last = info
            info = DVBT_ChannelSeek(tuner)
        Loop
        Return last
    End Function

    ''' <summary>
    ''' Puts back the last request put with values.
    ''' </summary>
    Public Function DVBT_PutRequest(ByVal tuner As BDA.IScanningTuner) As Integer
        Return tuner.put_TuneRequest(CType(startRequest, BDA.ITuneRequest))
    End Function

    Public Function DVBT_PutRequest(ByVal tuner As BDA.IScanningTuner, ByVal request As TunerLib.IDVBTuneRequest) As Integer
        startRequest = request
        Return tuner.put_TuneRequest(CType(request, BDA.ITuneRequest))
    End Function

    Public Function DVBT_PutRequest(ByVal tuner As BDA.IScanningTuner, ByVal bandwidth As Integer, ByVal frequency As Integer,
                                    ByVal onid As Integer, ByVal sid As Integer, ByVal tsid As Integer) As Integer
        Dim current As BDA.ITuneRequest = Nothing
        Dim result As Integer = tuner.get_TuneRequest(current)
        If result < 0 Then Return result
        Dim request As TunerLib.IDVBTuneRequest = CType(current, TunerLib.IDVBTuneRequest)
        Dim locator As New TunerLib.DVBTLocator
        locator.Bandwidth = bandwidth
        locator.CarrierFrequency = frequency
        request.Locator = locator
        request.ONID = onid
        request.SID = sid
        request.TSID = tsid
        Return DVBT_PutRequest(tuner, request)
    End Function

    Public Function DVBT_GetRequest(ByVal tuner As BDA.IScanningTuner) As InfoDVBT
        Dim current As BDA.ITuneRequest = Nothing
        Dim info As New InfoDVBT
        info.result = tuner.get_TuneRequest(current)
        If info.result < 0 Then Return info
        Dim request As TunerLib.IDVBTuneRequest = CType(current, TunerLib.IDVBTuneRequest)
        info.locator = request.Locator
        info.ONID = request.ONID
        info.SID = request.SID
        info.TSID = request.TSID
        Return info
    End Function

    ''' <summary>
    ''' The service name that the guide data gives for the tuned program, or "".
    ''' </summary>
    Public Function DVBT_GetChannelName(ByVal tuner As BDA.IScanningTuner, ByVal guide As BDA.IGuideData) As String
        Dim current As BDA.ITuneRequest = Nothing
        Dim properties As BDA.IEnumGuideDataProperties = Nothing
        If tuner.get_TuneRequest(current) < 0 OrElse guide.GetServiceProperties(current, properties) < 0 Then Return ""
        Dim found(0) As BDA.IGuideDataProperty
        Do While properties.Next(1, found, IntPtr.Zero) = 0
            Dim name As String = Nothing
            found(0).get_Name(name)
            If name = "Description.Name" Then
                Dim value As Object = Nothing
                found(0).get_Value(value)
                Return CStr(value)
            End If
        Loop
        Return ""
    End Function

    ''' <summary>
    ''' Tunes the next program on the current frequency; the result is not 0 when there is none.
    ''' </summary>
    Public Function DVBT_ChannelProgramSeek(ByVal tuner As BDA.IScanningTuner, ByVal tuneInfo As BDA.ITuneRequestInfo) As InfoDVBT
        Dim current As BDA.ITuneRequest = Nothing
        Dim nextRequest As BDA.ITuneRequest = Nothing
        tuner.get_TuneRequest(current)
        Dim result As Integer = tuneInfo.GetNextProgram(current, nextRequest)
        If result = 0 Then result = tuner.put_TuneRequest(nextRequest)
        Dim info As InfoDVBT = DVBT_GetRequest(tuner)
        info.result = result
        Return info
    End Function
#End Region

End Class
