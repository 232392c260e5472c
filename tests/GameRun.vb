''' <summary>
''' One run of the built game under Mono, played as a player plays it: the typed lines go to its
''' standard input, and HOME is a fresh folder, so the save file lands in HOME/_ProjectFiles.
''' The run ends through the game's own Quit choices; it is killed only on the timeout.
''' </summary>
Public Class GameRun
    Private Const TimeoutMilliseconds As Integer = 180000
    Public ReadOnly Output As String
    Public ReadOnly Save As String()
    Public ReadOnly Exited As Boolean

    ''' <summary>save is written as the save file before the start; an empty one makes only its folder, and Nothing leaves both to the game.</summary>
    Public Sub New(save As String(), ParamArray typed As String())
        Dim home = Directory.CreateTempSubdirectory("dungeon").FullName
        Dim saveFile = Path.Combine(home, "_ProjectFiles", "GameLoadingFile.txt")
        If save IsNot Nothing Then
            Directory.CreateDirectory(Path.GetDirectoryName(saveFile))
            If save.Length > 0 Then File.WriteAllLines(saveFile, save)
        End If
        Dim config = Path.GetFileName(Path.GetDirectoryName(AppContext.BaseDirectory.TrimEnd("/"c)))
        Dim exe = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", "..", "src", "bin", config, "net48", "DungeonCrawlerV2.exe"))
        Dim start As New ProcessStartInfo("mono", exe) With {
            .UseShellExecute = False,
            .RedirectStandardInput = True,
            .RedirectStandardOutput = True,
            .RedirectStandardError = True
        }
        start.Environment("HOME") = home
        start.Environment("MONO_IOMAP") = "all"
        start.Environment("TERM") = "dumb"
        Using game = Process.Start(start)
            Dim stdout = game.StandardOutput.ReadToEndAsync()
            Dim stderr = game.StandardError.ReadToEndAsync()
            For Each line In typed
                game.StandardInput.WriteLine(line)
            Next
            game.StandardInput.Flush()
            Exited = game.WaitForExit(TimeoutMilliseconds)
            If Not Exited Then game.Kill(True)
            Output = stdout.Result & stderr.Result
        End Using
        Me.Save = If(File.Exists(saveFile), File.ReadAllLines(saveFile), Array.Empty(Of String)())
        Directory.Delete(home, True)
    End Sub

    ''' <summary>How many output lines are exactly this text.</summary>
    Public Function LinesEqual(text As String) As Integer
        Return Output.Split(ControlChars.Lf).Count(Function(line) line.TrimEnd() = text)
    End Function
End Class
