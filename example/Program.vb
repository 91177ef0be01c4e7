''' <summary>
''' Does the host program's part, and no more. With no argument or a map file, a form hosts the
''' DalteRix control with that map loaded, or with a new map saved to a file and loaded back.
''' "play FILE..." plays the files through FMODInterface and prints the zone, volume and balance
''' of each.
''' </summary>
Module Program

    <STAThread>
    Function Main(ByVal args() As String) As Integer
        If args.Length > 0 AndAlso args(0) = "play" Then
            Return PlayFiles(args.Skip(1))
        End If
        If args.Length > 1 Then
            Console.Error.WriteLine("usage: Example [MAPFILE] | play FILE...")
            Return 2
        End If
        Return ShowMap(If(args.Length = 1, args(0), Nothing))
    End Function

    Private Function ShowMap(ByVal mapFile As String) As Integer
        Dim form As New Form With {.Text = "DalteRix", .ClientSize = New Size(656, 448)}
        Dim control As New DalteRix.DalteRix With {.Dock = DockStyle.Fill}
        form.Controls.Add(control)
        If mapFile Is Nothing Then
            mapFile = IO.Path.Combine(IO.Path.GetTempPath(), "DalteRix channel map.xml")
            control.MapNew(mapFile, False)
            control.MapSave(mapFile)
            Console.WriteLine("New channel map: " & mapFile)
        End If
        If Not control.MapLoad(mapFile, False) Then
            Console.Error.WriteLine("Not a valid channel map: " & mapFile)
            Return 1
        End If
        Application.Run(form)
        Return 0
    End Function

    Private Function PlayFiles(ByVal files As IEnumerable(Of String)) As Integer
        Dim player = FMODInterface.AudioPlaybackInstanceCreator.CreateInstance()
        Try
            Console.WriteLine("Sound card: " & player.GetSoundCards()(0))
            player.SetSoundCard(0)
            For Each file In files
                Dim zone = player.playSound(file)
                Console.WriteLine("{0}: zone {1}, volume {2}, balance {3}", file, zone, player.GetVolume(zone), player.GetBalance(zone))
            Next
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        Finally
            FMODInterface.AudioPlaybackInstanceCreator.DisposeInstance()
        End Try
    End Function
End Module
