''' <summary>The story parts: stat choices, fights, death and restart, and numbers that are not choices.</summary>
Public Class PartTests
    ' Also the first write to the save after a load.
    <Fact>
    Public Sub HidingWithStealthTwentyGivesPointsAndMovesOn()
        Dim run As New GameRun({"bAlphaATest", "3", "0", "0", "0", "20", "100", "0"}, "1", "1", "1", "1", "2", "2")
        Assert.True(run.Exited)
        Assert.Contains("You managed to avoid the Monster", run.Output)
        Assert.Equal(1, run.LinesEqual("Stat Points: 2"))
        Assert.Equal({"MainPartTwo.AcDefsF", "5", "0", "0", "0", "20", "100", "0"}, run.Save)
        Assert.Contains("Now that you're past THAT...", run.Output)
    End Sub

    <Fact>
    Public Sub AWonFightSavesTheNextCheckpoint()
        Dim run As New GameRun({"bAlphaATest", "20", "0", "1", "0", "0", "100", "60"}, "1", "3", "1", "1", "2", "2")
        Assert.True(run.Exited)
        Assert.Equal(2, run.LinesEqual("You deal 60 damage"))
        Assert.Equal("MainPartTwo.AcDefsF", run.Save(0))
        Assert.Contains("Now that you're past THAT...", run.Output)
    End Sub

    ' With AGI 25 every roll beats Moyra's dodge rate of 45, so she hits twice after each attack
    ' and Health 10 dies in one round. The word typed at the death prompt, or a number that is no
    ' choice, must not change the monster met after the restart.
    <Fact>
    Public Sub DeathRestartsThePartFromTheSave()
        Dim run As New GameRun({"MainPartTwo.AcDefsF", "25", "0", "0", "0", "0", "10", "1"}, "1", "4", "1", "x", "3", "1", "4", "1", "2")
        Assert.True(run.Exited)
        Assert.Equal(2, run.LinesEqual("Invalid Input"))
        Assert.Equal(2, run.LinesEqual("You are fighting: Moyra - Moyra deals 15 attack damage"))
        Assert.Equal(2, run.LinesEqual("Health: 10"))
        Assert.Equal(2, run.LinesEqual("Monster Health: 120"))
        Assert.Contains("Quitting...", run.Output)
    End Sub

    ' DiedRQ's reader and the one Loading opened must both be closed for the checkpoint to be written.
    <Fact>
    Public Sub AWinAfterARestartSavesTheNextCheckpoint()
        Dim run As New GameRun({"MainPartEight.HSarSAFfsfg", "20", "0", "5", "0", "0", "100", "300"}, "1", "1", "1", "2", "1", "2", "2")
        Assert.True(run.Exited)
        Assert.Equal("MainPartNine.End.AGragHAS", run.Save(0))
        Assert.Contains("We are getting very close to the end...", run.Output)
        Assert.DoesNotContain("Sorry, that entry is invalid", run.Output)
    End Sub

    ' AGI 25 makes the fight with Moyra end in death on the first attack, as above.
    <Theory>
    <InlineData("bAlphaATest", "5,4,2", "You let yourself die")>
    <InlineData("MainPartTwo.AcDefsF", "7,4,1,2", "You are fighting: Moyra - Moyra deals 15 attack damage")>
    <InlineData("MainPartThree.WdXXfgaH", "9,3,2", "No help came and Guo heard you and killed you")>
    <InlineData("MainPartNine.End.AGragHAS", "5,2,2", "The monster notices you and kills you")>
    Public Sub ANumberThatIsNoChoiceAsksAgain(marker As String, typed As String, expected As String)
        Dim run As New GameRun({marker, "25", "0", "0", "0", "0", "10", "1"}, {"1"}.Concat(typed.Split(","c)).ToArray())
        Assert.True(run.Exited)
        Assert.Equal(1, run.LinesEqual("Sorry, that entry is invalid, please try again"))
        Assert.Equal(1, run.LinesEqual(expected))
        Assert.Contains("Quitting...", run.Output)
    End Sub
End Class
