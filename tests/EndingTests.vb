''' <summary>The boss and the ending.</summary>
Public Class EndingTests
    ' AGI 40 passes part nine and hits the boss on every roll, and 600 damage beats it at once.
    ' The five points from part nine must not use up the new game's twenty after the restart.
    <Fact>
    Public Sub TheEndingShowsTheSavedStatsThenRestartsIntoANewGame()
        Dim typed = {"1", "3", "5", "5", "5", "5", "5", "1", "1", "x", "1", "2", "1"}.Concat(Enumerable.Repeat("1", 20)).Concat({"4", "2"})
        Dim run As New GameRun({"MainPartNine.End.AGragHAS", "40", "6", "5", "4", "3", "108", "600"}, typed.ToArray())
        Assert.True(run.Exited)
        Assert.Equal(1, run.LinesEqual("Your final stats are:"))
        Dim finalStats = run.Output.Substring(run.Output.IndexOf("Your final stats are:"))
        For Each line In {"Agility: 40", "Strength: 6", "Dexterity: 5", "Health: 4", "Stealth: 8"}
            Assert.Contains(line, finalStats)
        Next
        Assert.Equal(1, run.LinesEqual("Sorry, that entry is invalid, please try again"))
        Assert.Equal(2, run.LinesEqual("1. Load"))
        Assert.Equal(1, run.LinesEqual("Stat Points: 20"))
        Assert.Equal({"bAlphaATest", "20", "0", "0", "0", "0", "100", "0"}, run.Save)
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
