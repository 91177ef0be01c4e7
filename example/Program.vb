''' <summary>
''' Does the host program's part, and no more: "play FILE..." plays the files through
''' FMODInterface and prints the zone, volume and balance of each.
''' </summary>
Module Program

    <STAThread>
    Function Main(ByVal args() As String) As Integer
        If args.Length > 0 AndAlso args(0) = "play" Then
            Return PlayFiles(args.Skip(1))
        End If
        Console.Error.WriteLine("usage: Example play FILE...")
        Return 2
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
