''' <summary>The boss and the ending.</summary>
Public Class EndingTests
    <Fact>
    Public Sub TheEndingShowsTheSavedStatsThenRestartsOrQuits()
        Dim run As New GameRun({"EndGame.DFAweaSDGCWWRd3", "7", "6", "5", "4", "3", "108", "20"}, "1", "x", "1", "3", "2")
        Assert.True(run.Exited)
        Assert.Equal(1, run.LinesEqual("Your final stats are:"))
        Dim finalStats = run.Output.Substring(run.Output.IndexOf("Your final stats are:"))
        For Each line In {"Agility: 7", "Strength: 6", "Dexterity: 5", "Health: 4", "Stealth: 3"}
            Assert.Contains(line, finalStats)
        Next
        Assert.Equal(1, run.LinesEqual("Sorry, that entry is invalid, please try again"))
        Assert.Equal(2, run.LinesEqual("1. Load"))
        Assert.Contains("Quitting...", run.Output)
    End Sub

    ' The boss hits twice after each attack, so Health 1 dies in one round. A scream then ends in
    ' death or in the whole ending, and "2" quits from either.
    <Fact>
    Public Sub TheBossStartsAtFiveHundredAndAScreamEndsInDeathOrTheEnding()
        Dim run As New GameRun({"BossPart.EndGame.SGAgweXXXffwe", "40", "0", "0", "0", "0", "1", "1"}, "1", "5", "1", "1", "1", "2", "2")
        Assert.True(run.Exited)
        Assert.Equal(1, run.LinesEqual("Sorry, that entry is invalid, please try again"))
        Assert.Equal(1, run.LinesEqual("Monster Health: 500"))
        If run.Output.Contains("Your final stats are:") Then
            Assert.Equal(1, run.LinesEqual("You died!"))
            Assert.Contains("2. Quit", run.Output)
        Else
            Assert.Equal(2, run.LinesEqual("You died!"))
        End If
        Assert.Contains("Quitting...", run.Output)
    End Sub
End Class
