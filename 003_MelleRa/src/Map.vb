' Stores TV and video channel settings as rows of an ADO.NET DataTable keyed by ChannelName, and
' converts them to and from Map.Channel objects. The constructor builds the table through
' CreateTable. AddNew, Update, RemoveChannel, GetChannelInfo and MatchingChannels then all work on
' that same dsMap through Tables(0), while Save and Load persist it as XML. A Channel enters the
' table by having its properties copied into columns. It leaves as a new Channel built from a
' DataRow by LoadFromRow, so callers hold copies, not live rows. The Raw flag, fixed at
' construction, decides seeding, name generation, whether removal is allowed and whether the XML
' carries a schema.
Imports System.Data

''' <summary>
''' Keeps one in-memory channel table, named MelleRaChannel inside a DataSet named MelleRa,
''' and saves it to or loads it from XML. Raw mode starts with an empty table. Otherwise the
''' table starts with 52 fixed named rows, and Load accepts only a file with exactly that many.
''' </summary>
Public Class Map

#Region "Channel"

    ''' <summary>
    ''' Plain value holder for one channel row. Its Int32 fields start at -1 and its strings at "",
    ''' and MatchingChannels reads those values as "not set", so a field left untouched adds no
    ''' filter term.
    ''' </summary>
    Public Class Channel
        ''' <summary>
        ''' Stored as its Int32 value in the DeviceType column. LoadFromRow casts the number back,
        ''' and an integer outside 0 to 3 still casts without error to an unnamed enum value.
        ''' </summary>
        Public Enum InputDeviceTypes
            AnalogTV = 0
            DigitalTV = 1
            AnalogVideo = 2
            ATSCTV = 3
        End Enum

#Region "Member Variables"

        ''' <summary>
        ''' Apart from _InputType, which starts at "Antenna" to match the column default, every
        ''' field begins at the -1 or "" sentinel that MatchingChannels skips.
        ''' </summary>
        Private _FriendlyName As String = ""
        Private _ChannelName As String = ""
        Private _Bandwidth As Int32 = -1
        Private _Frequency As Int32 = -1
        Private _ID As Int32 = -1
        Private _DeviceType As Channel.InputDeviceTypes = InputDeviceTypes.AnalogTV
        Private _FilterOne As String = ""
        Private _FilterTwo As String = ""
        Private _ONID As Int32 = -1
        Private _SID As Int32 = -1
        Private _TSID As Int32 = -1
        Private _CountryCode As Int32 = -1
        Private _Channel As Int32 = -1
        Private _VideoFormat As String = ""
        Private _InputType As String = "Antenna"
        Private _XBarRoute As String = ""
        Private _DeviceDriver As String = ""

#End Region

#Region "Constructor"

        Public Sub New(ByVal drRow As DataRow)
            MyBase.New()

            ' Copies only the columns the row's table actually has; fields whose columns are
            ' absent keep their sentinel defaults.
            Me.LoadFromRow(drRow)
        End Sub

        ''' <summary>
        ''' Builds a DigitalTV channel. Channel, CountryCode, VideoFormat, XBarRoute and
        ''' DeviceDriver stay at their defaults, and InputType stays "Antenna".
        ''' </summary>
        Public Sub New(ByVal FriendlyName As String, ByVal FilterOne As String, ByVal FilterTwo As String, _
            ByVal Bandwidth As Int32, ByVal Frequency As Int32, ByVal ONID As Int32, ByVal SID As Int32, _
            ByVal TSID As Int32)
            MyBase.New()

            _FriendlyName = FriendlyName
            _Bandwidth = Bandwidth
            _Frequency = Frequency
            _ONID = ONID
            _SID = SID
            _TSID = TSID
            _FilterOne = FilterOne
            _FilterTwo = FilterTwo
            ' A fresh GUID gives each new channel a unique ChannelName for the table's primary
            ' key. In raw mode AddNew discards it and generates its own.
            _ChannelName = Guid.NewGuid.ToString()
            _DeviceType = InputDeviceTypes.DigitalTV
        End Sub

        ''' <summary>
        ''' Builds an AnalogTV channel; Bandwidth, Frequency, ONID, SID, TSID and FilterTwo keep
        ''' their -1 or "" defaults.
        ''' </summary>
        Public Sub New(ByVal FriendlyName As String, ByVal FilterOne As String, _
                       ByVal VideoFormat As String, ByVal CountryCode As Int32, ByVal Channel As Int32, _
                        ByVal inputType As String, ByVal xBarRoute As String, ByVal deviceDriver As String)
            MyBase.New()
            _FriendlyName = FriendlyName
            _CountryCode = CountryCode
            _Channel = Channel
            _FilterOne = FilterOne
            _VideoFormat = VideoFormat
            _ChannelName = Guid.NewGuid.ToString()
            _InputType = inputType
            _DeviceType = InputDeviceTypes.AnalogTV
            _XBarRoute = xBarRoute
            _DeviceDriver = deviceDriver
        End Sub
        ''' <summary>
        ''' Builds an AnalogVideo channel with only a name, one filter, a video format and a driver;
        ''' every numeric field stays -1 and InputType stays "Antenna".
        ''' </summary>
        Public Sub New(ByVal FriendlyName As String, ByVal FilterOne As String, _
                      ByVal VideoFormat As String, ByVal deviceDriver As String)
            MyBase.New()
            _FriendlyName = FriendlyName
            _FilterOne = FilterOne
            _VideoFormat = VideoFormat
            _ChannelName = Guid.NewGuid.ToString()
            _DeviceType = InputDeviceTypes.AnalogVideo
            _DeviceDriver = deviceDriver
        End Sub

#End Region

#Region "Public Properties"
        Public Property DeviceDriver() As String
            Get
                Return _DeviceDriver
            End Get
            Set(ByVal Value As String)
                _DeviceDriver = Value
            End Set
        End Property
        Public Property XBarRoute() As String
            Get
                Return _XBarRoute
            End Get
            Set(ByVal Value As String)
                _XBarRoute = Value
            End Set
        End Property
        Public Property InputType() As String
            Get
                Return _InputType
            End Get
            Set(ByVal Value As String)
                _InputType = Value
            End Set
        End Property

        Public Property DeviceType() As Channel.InputDeviceTypes
            Get
                Return _DeviceType
            End Get
            Set(ByVal Value As Channel.InputDeviceTypes)
                _DeviceType = Value
            End Set
        End Property

        Public Property FilterTwo() As String
            Get
                Return _FilterTwo
            End Get
            Set(ByVal Value As String)
                _FilterTwo = Value
            End Set
        End Property

        Public Property FilterOne() As String
            Get
                Return _FilterOne
            End Get
            Set(ByVal Value As String)
                _FilterOne = Value
            End Set
        End Property

        Public Property VideoFormat() As String
            Get
                Return _VideoFormat
            End Get
            Set(ByVal Value As String)
                _VideoFormat = Value
            End Set
        End Property

        ''' <summary>
        ''' Each Contains check guards against tables read from XML that lack a column. A DBNull
        ''' value would make CInt or CType(..., String) throw, while the ToString calls turn DBNull
        ''' into "". Columns built by CreateTable disallow nulls.
        ''' </summary>
        Public Sub LoadFromRow(ByVal drRow As DataRow)
            With Me
                If drRow.Table.Columns.Contains("Bandwidth") Then .Bandwidth = CInt(drRow("Bandwidth"))
                ' The row holds the enum as a plain integer, so it is read as Int32 first and then
                ' cast to InputDeviceTypes.
                If drRow.Table.Columns.Contains("DeviceType") Then .DeviceType = CType(CInt(drRow("DeviceType")), InputDeviceTypes)
                If drRow.Table.Columns.Contains("FriendlyName") Then .FriendlyName = CStr(drRow("FriendlyName"))
                If drRow.Table.Columns.Contains("Channel") Then .Channel = CInt(drRow("Channel"))
                If drRow.Table.Columns.Contains("CountryCode") Then .CountryCode = CInt(drRow("CountryCode"))
                If drRow.Table.Columns.Contains("Frequency") Then .Frequency = CInt(drRow("Frequency"))
                If drRow.Table.Columns.Contains("ChannelName") Then .ChannelName = drRow("ChannelName").ToString()
                If drRow.Table.Columns.Contains("FilterOne") Then .FilterOne = drRow("FilterOne").ToString()
                If drRow.Table.Columns.Contains("FilterTwo") Then .FilterTwo = drRow("FilterTwo").ToString()
                If drRow.Table.Columns.Contains("VideoFormat") Then .VideoFormat = drRow("VideoFormat").ToString()
                If drRow.Table.Columns.Contains("ONID") Then .ONID = CInt(drRow("ONID"))
                If drRow.Table.Columns.Contains("SID") Then .SID = CInt(drRow("SID"))
                If drRow.Table.Columns.Contains("TSID") Then .TSID = CInt(drRow("TSID"))
                If drRow.Table.Columns.Contains("XBarRoute") Then .XBarRoute = CType(drRow("XBarRoute"), String)
                If drRow.Table.Columns.Contains("InputType") Then .InputType = CType(drRow("InputType"), String)
                If drRow.Table.Columns.Contains("DeviceDriver") Then .DeviceDriver = CType(drRow("DeviceDriver"), String)
            End With
        End Sub
        Public Property ChannelName() As String
            Get
                Return _ChannelName
            End Get
            Set(ByVal Value As String)
                _ChannelName = Value
            End Set
        End Property

        Public Property Bandwidth() As Int32
            Get
                Return _Bandwidth
            End Get
            Set(ByVal Value As Int32)
                _Bandwidth = Value
            End Set
        End Property

        Public Property Frequency() As Int32
            Get
                Return _Frequency
            End Get
            Set(ByVal Value As Int32)
                _Frequency = Value
            End Set
        End Property

        Public Property ONID() As Int32
            Get
                Return _ONID
            End Get
            Set(ByVal Value As Int32)
                _ONID = Value
            End Set
        End Property

        Public Property SID() As Int32
            Get
                Return _SID
            End Get
            Set(ByVal Value As Int32)
                _SID = Value
            End Set
        End Property

        Public Property TSID() As Int32
            Get
                Return _TSID
            End Get
            Set(ByVal Value As Int32)
                _TSID = Value
            End Set
        End Property

        Public Property FriendlyName() As String
            Get
                Return _FriendlyName
            End Get
            Set(ByVal Value As String)
                _FriendlyName = Value
            End Set
        End Property

        Public Property CountryCode() As Int32
            Get
                Return _CountryCode
            End Get
            Set(ByVal Value As Int32)
                _CountryCode = Value
            End Set
        End Property

        Public Property Channel() As Int32
            Get
                Return _Channel
            End Get
            Set(ByVal Value As Int32)
                _Channel = Value
            End Set
        End Property

        Public Property ID() As Int32
            Get

            End Get
            Set(ByVal Value As Int32)
            End Set
        End Property

#End Region
        ''' <summary>
        ''' Leaves every field at its sentinel, so the result works as an empty pattern for
        ''' MatchingChannels and as the blank target that Clone fills.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Copies fields directly rather than through properties, apart from the last two. The copy
        ''' therefore carries the same ChannelName and _ID, and changes to it do not touch the
        ''' original.
        ''' </summary>
        Public Function Clone() As Channel
            Dim chnClone As New Channel
            chnClone._Bandwidth = _Bandwidth
            chnClone._Channel = _Channel
            chnClone._CountryCode = _CountryCode
            chnClone._DeviceType = _DeviceType
            chnClone._FilterOne = _FilterOne
            chnClone._FilterTwo = _FilterTwo
            chnClone._Frequency = _Frequency
            chnClone._FriendlyName = _FriendlyName
            chnClone._ID = _ID
            chnClone._ChannelName = _ChannelName
            chnClone._ONID = _ONID
            chnClone._SID = _SID
            chnClone._TSID = _TSID
            chnClone._VideoFormat = _VideoFormat
            chnClone._InputType = _InputType
            chnClone.XBarRoute = _XBarRoute
            chnClone.DeviceDriver = _DeviceDriver
            Return chnClone
        End Function
    End Class

#End Region

#Region "Private Variables"

    Private _MatchingChannel() As Channel
    ''' <summary>
    ''' Set once by the constructor and never changed afterward; Save, Load, AddNew, RemoveChannel
    ''' and CreateTable all branch on it.
    ''' </summary>
    Private _Raw As Boolean

#End Region

#Region "DataSet"

    ''' <summary>
    ''' Replaced wholesale by CreateTable and by Load, so any reference to an earlier DataSet or
    ''' table goes stale after either call.
    ''' </summary>
    Private dsMap As New DataSet("MelleRa")

#End Region

#Region "Public Properties"

    Public ReadOnly Property Raw() As Boolean
        Get
            Return _Raw
        End Get
    End Property

#End Region

#Region "Save and Load"

    ''' <summary>
    ''' Returns False instead of throwing on any I/O or write error.
    ''' </summary>
    Public Function Save(ByVal filePath As String) As Boolean
        Try
            ' The old file is deleted before writing starts, so if WriteXml then fails, the method
            ' returns False and neither the old nor the new file remains.
            If IO.File.Exists(filePath) Then IO.File.Delete(filePath)

            'Use the WriteXml Method to write the XML Data to a File
            If _Raw Then
                dsMap.WriteXml(filePath, XmlWriteMode.IgnoreSchema)
            Else
                ' Writing the inline schema lets Load in non-raw mode rebuild the column types,
                ' defaults and ChannelName key from the file alone.
                dsMap.WriteXml(filePath, XmlWriteMode.WriteSchema)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the file is missing, on any read error, or when a non-raw file fails the
    ''' structure check.
    ''' </summary>
    Public Function Load(ByVal filePath As String) As Boolean
        Try
            If IO.File.Exists(filePath) Then
                dsMap = New DataSet("MelleRa")
                If _Raw Then
                    ' The file holds no schema, so the rows are read into the table that
                    ' CreateTable builds, keyed by ChannelName as before the save.
                    CreateTable()
                    dsMap.ReadXml(filePath)
                    Return True
                Else
                    ' The table, its columns and its key come entirely from the schema in the
                    ' file, not from CreateTable.
                    dsMap.ReadXml(filePath, XmlReadMode.ReadSchema)
                    ' Accepts only a DataSet named MelleRa that holds a MelleRaChannel table of
                    ' exactly 52 rows, the count CreateTable seeds. When this check fails the
                    ' method returns False, yet dsMap already holds what was read.
                    If dsMap.DataSetName = "MelleRa" AndAlso dsMap.Tables.Contains("MelleRaChannel") AndAlso dsMap.Tables("MelleRaChannel").Rows.Count = 52 Then
                        Return True
                    End If
                End If

            End If

            ' Reached for a missing file and for a non-raw file that failed the check above.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The mode must be chosen here, because CreateTable reads _Raw to decide whether to seed the
    ''' 52 rows.
    ''' </summary>
    Public Sub New(ByVal RawMap As Boolean)
        _Raw = RawMap
        CreateTable()
    End Sub

    ''' <summary>
    ''' Builds a DataTable.Select filter from every field of the pattern that differs from its
    ''' sentinel and joins the terms with AND. With no pattern, or with a blank New Channel(), the
    ''' filter stays empty and every row is returned.
    ''' </summary>
    Public ReadOnly Property MatchingChannels(Optional ByVal PatternChannel As Channel = Nothing) As Collection
        Get
            Try
                ' Each block below adds its term either as the first term or after " AND ". For
                ' example, Bandwidth 8 with FriendlyName O'Neil gives " BANDWIDTH = 8 AND
                ' FRIENDLYNAME = 'O''Neil'".
                Dim strQuery As String = ""
                If Not PatternChannel Is Nothing Then
                    With PatternChannel
                        Dim strAnd As String = " AND "
                        Dim strBandWidth As String = " BANDWIDTH = {0}"
                        Dim strChannel As String = " CHANNEL = {0}"
                        Dim strCountryCode As String = " COUNTRYCODE = {0}"
                        Dim strFriendlyName As String = " FRIENDLYNAME = '{0}'"
                        Dim strFrequency As String = " FREQUENCY = {0}"
                        Dim strONID As String = " ONID = {0}"
                        Dim strSID As String = " SID = {0}"
                        Dim strTSID As String = " TSID = {0}"
                        ' ChannelName matches as a substring rather than an exact value. Patterns
                        ' built by the named Channel constructors carry a fresh GUID here, so
                        ' their ChannelName must be set to "" for this term to be left out.
                        Dim strChannelLike As String = " ChannelName LIKE '%{0}%'"

                        If .Bandwidth <> -1 Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strBandWidth, .Bandwidth)
                            Else
                                strQuery = String.Format(strBandWidth, .Bandwidth)
                            End If
                        End If

                        If .FriendlyName <> "" Then
                            If strQuery.Length > 0 Then
                                ' Doubling each single quote keeps a quote inside the name from
                                ' ending the filter's string literal early.
                                strQuery += strAnd & String.Format(strFriendlyName, .FriendlyName.Replace("'", "''"))
                            Else
                                strQuery = String.Format(strFriendlyName, .FriendlyName.Replace("'", "''"))
                            End If
                        End If

                        If .Channel <> -1 Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strChannel, .Channel)
                            Else
                                strQuery = String.Format(strChannel, .Channel)
                            End If
                        End If

                        If .CountryCode <> -1 Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strCountryCode, .CountryCode)
                            Else
                                strQuery = String.Format(strCountryCode, .CountryCode)
                            End If
                        End If


                        If .Frequency <> -1 Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strFrequency, .Frequency)
                            Else
                                strQuery = String.Format(strFrequency, .Frequency)
                            End If
                        End If

                        If .ChannelName <> "" Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strChannelLike, .ChannelName.Replace("'", "''"))
                            Else
                                strQuery = String.Format(strChannelLike, .ChannelName.Replace("'", "''"))
                            End If
                        End If

                        If .ONID <> -1 Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strONID, .ONID)
                            Else
                                strQuery = String.Format(strONID, .ONID)
                            End If
                        End If

                        If .SID <> -1 Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strSID, .SID)
                            Else
                                strQuery = String.Format(strSID, .SID)
                            End If
                        End If


                        If .TSID <> -1 Then
                            If strQuery.Length > 0 Then
                                strQuery += strAnd & String.Format(strTSID, .TSID)
                            Else
                                strQuery = String.Format(strTSID, .TSID)
                            End If
                        End If
                    End With
                End If

                ' Filters the first table, which CreateTable or Load makes the channel table. A
                ' malformed filter throws and lands in the Catch below.
                Dim dsMatching() As DataRow = dsMap.Tables(0).Select(strQuery)
                Dim colMatching As New Collection

                For i As Int32 = 0 To dsMatching.Length - 1
                    ' Wraps each matching row in a new Channel, so changes to the returned objects
                    ' do not reach the table until the caller passes them to Update.
                    colMatching.Add(New Channel(dsMatching(i)))
                Next
                Return colMatching
            Catch ex As Exception
                ' Any failure yields an empty Collection, which callers cannot tell apart from "no
                ' matches".
                Return New Collection
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Copies every property except ID into a new row; ID is filled by the column's auto-increment.
    ''' </summary>
    Public Function AddNew(ByVal NewChannel As Channel) As String
        Dim drRow As DataRow = dsMap.Tables(0).NewRow
        With NewChannel
            drRow("Bandwidth") = .Bandwidth
            drRow("Channel") = .Channel
            drRow("CountryCode") = .CountryCode
            drRow("Frequency") = .Frequency
            ' In raw mode the caller's ChannelName is ignored and a new GUID is used. Otherwise
            ' the caller's name is stored, and it must not already exist: in a non-raw map the
            ' names A to Z and AA to AZ are taken from the start.
            If Not Raw Then
                drRow("ChannelName") = .ChannelName
            Else
                drRow("ChannelName") = Guid.NewGuid.ToString()
            End If
            drRow("FilterOne") = .FilterOne
            drRow("FilterTwo") = .FilterTwo
            drRow("FriendlyName") = .FriendlyName
            drRow("VideoFormat") = .VideoFormat
            drRow("DeviceType") = .DeviceType
            drRow("ONID") = .ONID
            drRow("SID") = .SID
            drRow("TSID") = .TSID
            drRow("InputType") = .InputType
            drRow("XBarRoute") = .XBarRoute
            drRow("DeviceDriver") = .DeviceDriver
        End With

        ' A duplicate or null ChannelName breaks the unique primary key and throws here. The
        ' exception is not caught.
        dsMap.Tables(0).Rows.Add(drRow)

        ' Returns the stored key, which in raw mode is the generated GUID and differs from
        ' NewChannel.ChannelName.
        Return drRow("ChannelName").ToString()
    End Function

    ''' <summary>
    ''' Looks up by the ChannelName primary key and returns Nothing when no row has that name.
    ''' </summary>
    Public Function GetChannelInfo(ByVal Name As String) As Channel
        Dim drChannel As DataRow = dsMap.Tables(0).Rows.Find(Name)
        If Not IsNothing(drChannel) Then
            Return New Channel(drChannel)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Uses a filter on the auto-increment ID column. In a non-raw map the seeded rows get IDs 0 to
    ''' 51, so ID 0 is "A" and ID 26 is "AA".
    ''' </summary>
    Public Function GetChannelInfo(ByVal ID As Int32) As Channel
        Dim drChannel() As DataRow = dsMap.Tables(0).Select(String.Format("ID = {0}", ID))
        If drChannel.Length > 0 Then
            Return New Channel(drChannel(0))
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the removed name on success, or "" on any failure.
    ''' </summary>
    Public Function RemoveChannel(ByVal ChannelName As String) As String
        Try
            ' Removal is allowed only in raw mode. Throwing sends a non-raw map straight to the
            ' Catch, so it keeps its 52 rows and Load's count check can still pass.
            If Not Raw Then Throw New Exception()
            Dim drRow As DataRow = dsMap.Tables(0).Rows.Find(ChannelName)
            ' An unknown name makes Find return Nothing, and this call then throws into the Catch,
            ' which returns "".
            drRow.Delete()
            ' Accepting the deletion removes the row from the table outright, so it does not
            ' linger in a Deleted state or appear in saved XML.
            dsMap.Tables(0).AcceptChanges()
            Return ChannelName
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Overwrites every column except ChannelName and ID on the row found by name, then returns
    ''' that row's ID.
    ''' </summary>
    Public Function Update(ByVal Name As String, ByVal TheChannel As Channel) As Int32
        Try
            Dim drResults As DataRow = dsMap.Tables(0).Rows.Find(Name)
            If Not IsNothing(drResults) Then
                With TheChannel
                    ' DataColumnCollection name lookup ignores case, so the "BandWidth" check
                    ' below still finds the Bandwidth column.
                    If drResults.Table.Columns.Contains("DeviceType") Then
                        drResults("DeviceType") = .DeviceType
                    End If

                    If drResults.Table.Columns.Contains("BandWidth") Then
                        drResults("BandWidth") = .Bandwidth
                    End If

                    If drResults.Table.Columns.Contains("Channel") Then
                        drResults("Channel") = .Channel
                    End If

                    If drResults.Table.Columns.Contains("CountryCode") Then
                        drResults("CountryCode") = .CountryCode
                    End If

                    If drResults.Table.Columns.Contains("FilterOne") Then
                        drResults("FilterOne") = .FilterOne
                    End If

                    If drResults.Table.Columns.Contains("FilterTwo") Then
                        drResults("FilterTwo") = .FilterTwo
                    End If

                    If drResults.Table.Columns.Contains("FriendlyName") Then
                        drResults("FriendlyName") = .FriendlyName
                    End If

                    If drResults.Table.Columns.Contains("Frequency") Then
                        drResults("Frequency") = .Frequency
                    End If

                    If drResults.Table.Columns.Contains("ONID") Then
                        drResults("ONID") = .ONID
                    End If

                    If drResults.Table.Columns.Contains("SID") Then
                        drResults("SID") = .SID
                    End If

                    If drResults.Table.Columns.Contains("TSID") Then
                        drResults("TSID") = .TSID
                    End If

                    If drResults.Table.Columns.Contains("VideoFormat") Then
                        drResults("VideoFormat") = .VideoFormat
                    End If

                    If drResults.Table.Columns.Contains("InputType") Then
                        drResults("InputType") = .InputType
                    End If

                    If drResults.Table.Columns.Contains("XBarRoute") Then
                        drResults("XBarRoute") = .XBarRoute
                    End If
                    If drResults.Table.Columns.Contains("DeviceDriver") Then
                        drResults("DeviceDriver") = .DeviceDriver
                    End If
                End With
                ' Accepting the change marks the row Unchanged right away, matching how
                ' RemoveChannel commits its deletes.
                drResults.AcceptChanges()
            End If
            ' For an unknown Name, drResults is Nothing and this indexer throws. The Catch then
            ' shows the exception text in a message box, and the function ends returning Int32's
            ' default of 0.
            Return CType(drResults("ID"), Int32)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Rebuilds dsMap from scratch with a single MelleRaChannel table. Every column disallows nulls
    ''' and most have defaults, so a row given only a ChannelName is still complete.
    ''' </summary>
    Private Sub CreateTable()

        dsMap = New DataSet("MelleRa")
        Dim dtChannel As New DataTable("MelleRaChannel")

        'Local Variables
        Dim dcColumn As DataColumn
        Dim drRow As DataRow

        '------------------------------------------
        'Create the ID Column
        dcColumn = New DataColumn("ID")
        ' Auto-increment from seed 0 numbers rows 0, 1, 2 and so on in the order they are added.
        ' Unique enforces the one-row-per-ID rule that GetChannelInfo(ID) relies on.
        With dcColumn
            .AllowDBNull = False
            .Unique = True
            .AutoIncrement = True
            .AutoIncrementSeed = 0
            .DataType = GetType(Int32)
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)


        '-------------------------------------------
        'Create the Channel Name Column
        dcColumn = New DataColumn("ChannelName")
        ' The only column with no default: a row must be given a name before it is added, and the
        ' primary key set after the columns makes the name unique.
        With dcColumn
            .AllowDBNull = False
            .Unique = True
            .DataType = GetType(String)
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the FilterOne Column
        dcColumn = New DataColumn("FilterOne")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(String)
            .DefaultValue = ""
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)

        '-------------------------------------------
        'Create the DeviceType Column
        dcColumn = New DataColumn("DeviceType")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            .DefaultValue = 0
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the VideoFormat Column
        dcColumn = New DataColumn("VideoFormat")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(String)
            .DefaultValue = ""
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the Channel Column
        dcColumn = New DataColumn("Channel")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            .DefaultValue = 0
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the SID Column
        dcColumn = New DataColumn("SID")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            .DefaultValue = 0
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the TSID Column
        dcColumn = New DataColumn("TSID")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            .DefaultValue = 0
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        '-------------------------------------------
        'Create the CountryCode Column
        dcColumn = New DataColumn("CountryCode")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            ' Seeded rows get CountryCode 1, Frequency -1, ONID -1 and InputType "Antenna", while
            ' Channel, SID, TSID, Bandwidth and DeviceType default to 0, which is AnalogTV.
            .DefaultValue = 1
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        '-------------------------------------------
        'Create the Bandwidth Column
        dcColumn = New DataColumn("Bandwidth")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            .DefaultValue = 0
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        '-------------------------------------------
        'Create the Frequency Column
        dcColumn = New DataColumn("Frequency")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            .DefaultValue = -1
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the ONID Column
        dcColumn = New DataColumn("ONID")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(Int32)
            .DefaultValue = -1
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the FilterTwo Column
        dcColumn = New DataColumn("FilterTwo")
        With dcColumn
            .AllowDBNull = False
            .DefaultValue = ""
            .DataType = GetType(String)
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the FriendlyName Column
        dcColumn = New DataColumn("FriendlyName")
        With dcColumn
            .AllowDBNull = False
            .DefaultValue = ""
            .DataType = GetType(String)
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the InputType Column
        dcColumn = New DataColumn("InputType")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(String)
            .DefaultValue = "Antenna"
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the XBarRoute Column
        dcColumn = New DataColumn("XBarRoute")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(String)
            .DefaultValue = ""
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)
        '-------------------------------------------
        'Create the DeviceDriver Column
        dcColumn = New DataColumn("DeviceDriver")
        With dcColumn
            .AllowDBNull = False
            .DataType = GetType(String)
            .DefaultValue = ""
        End With
        'Add it to the Table
        dtChannel.Columns.Add(dcColumn)

        'Set the ChannelName field as the PrimaryKey
        dtChannel.PrimaryKey = New DataColumn() {dtChannel.Columns("ChannelName")}
        'Add the completed table to the DataSet
        dsMap.Tables.Add(dtChannel)


        'Add the Analog Channel Entries to the Table if we're not RAW
        If Not Raw Then
            ' The first pass adds rows named by Chr(65) to Chr(90), the letters A to Z, for 26
            ' rows with IDs 0 to 25.
            For i As Int32 = 65 To 90
                drRow = dsMap.Tables(0).NewRow()
                drRow("ChannelName") = Chr(i)
                dsMap.Tables(0).Rows.Add(drRow)
            Next

            ' The second pass prefixes "A", giving AA to AZ with IDs 26 to 51. The two passes make
            ' the 52 rows that Load requires in non-raw mode.
            For i As Int32 = 65 To 90
                drRow = dsMap.Tables(0).NewRow()
                drRow("ChannelName") = "A" & Chr(i)
                dsMap.Tables(0).Rows.Add(drRow)
            Next
        End If
    End Sub

#End Region

End Class
