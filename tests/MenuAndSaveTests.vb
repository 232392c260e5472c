''' <summary>The main menu, a new game and loading the save.</summary>
Public Class MenuAndSaveTests
    <Fact>
    Public Sub AWordAtTheMenuIsRefusedAndTheMenuShowsAgain()
        Dim run As New GameRun(Nothing, "x", "2", "x", "3")
        Assert.True(run.Exited)
        Assert.Equal(2, run.LinesEqual("Invalid Input"))
        Assert.Equal(3, run.LinesEqual("1. Load"))
    End Sub

    ' The word typed first must be refused in the same loop, so the HEA bonus is added once.
    <Fact>
    Public Sub NewGameWipesTheSaveAndSpendsTwentyPoints()
        Dim stats = {"x", "3", "3", "3", "3", "3", "3", "9", "1", "1", "1", "1", "1", "2", "2", "4", "4", "4", "4", "4", "5", "5", "5"}
        Dim run As New GameRun({"MainPartFive.ASGefbDs", "9", "9", "9", "9", "9", "300", "50"}, {"2", "1"}.Concat(stats).Concat({"4", "2"}).ToArray())
        Assert.True(run.Exited)
        Assert.Equal(2, run.LinesEqual("Stat Points: 20"))
        Assert.Equal(1, run.LinesEqual("ERROR: Max DexterityStat is 5"))
        Assert.Equal({"bAlphaATest", "5", "2", "5", "5", "3", "110", "0"}, run.Save)
        Assert.Contains("Hello, are you okay?", run.Output)
    End Sub

    <Fact>
    Public Sub LoadResumesInTheSavedPart()
        Dim run As New GameRun({"MainPartEight.HSarSAFfsfg", "4", "6", "2", "3", "7", "91", "33"}, "1", "1", "2")
        Assert.True(run.Exited)
        For Each line In {"Save Point: 8", "Agility: 4", "Strength: 6", "Dexterity: 2", "Health: 3", "Stealth: 7", "Actual Health: 91", "Current Damage: 33"}
            Assert.Equal(1, run.LinesEqual(line))
        Next
        Assert.Contains("Good job fighting off that monster", run.Output)
        Assert.Contains("Quitting...", run.Output)
    End Sub

    ' The game makes the missing file in the folder that is there. Loading twice at an empty save
    ' must leave no handle open that stops the new game's write.
    <Fact>
    Public Sub LoadWithNoSaveShowsTheMenuAgain()
        Dim run As New GameRun({}, {"1", "1", "2", "1"}.Concat(Enumerable.Repeat("1", 20)).Concat({"4", "2"}).ToArray())
        Assert.True(run.Exited)
        Assert.Equal(2, run.LinesEqual("NO SAVE DATA"))
        Assert.Equal(3, run.LinesEqual("1. Load"))
        Assert.Equal({"bAlphaATest", "20", "0", "0", "0", "0", "100", "0"}, run.Save)
        Assert.Contains("Quitting...", run.Output)
    End Sub
End Class
