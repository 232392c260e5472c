''' <summary>
''' Runs a console dungeon adventure. The player spends stat points, then moves through ten
''' encounters, each offering menu choices that end in a stat-weighted dice roll, a fight or death,
''' and finishes on an ending screen. Progress is kept in one eight-line text file under the
''' Documents folder, holding a stage marker, five stats, current health and attack damage, and it
''' is rewritten whole on every save. All routines share module-level fields; n indexes the monster
''' tables and rises by one as each stage routine starts. Stages pass control onward by calling the
''' next routine rather than returning, and FightScene, FileSaving, Loading and DiedRQ each pick the
''' next stage by matching currentSaveLocation against saveCode.
''' </summary>
Module Module1
    'declaration
    Dim choice As Integer
    ''' <summary>
    ''' The five stats are held as text; VB converts them to numbers wherever they meet arithmetic
    ''' or a comparison, and they are written to the save file as that text.
    ''' </summary>
    Dim agilityStat As String
    Dim strengthStat As String
    Dim healthStat As String
    Dim stealthStat As String
    Dim dexterityStat As String
    Dim Health As Integer
    Dim currentDamage As Integer
    ''' <summary>
    ''' Module-wide so that FileSaving, EndGame and others can close them.
    ''' </summary>
    Dim objReader As System.IO.StreamReader
    Dim objWriter As System.IO.StreamWriter
    ''' <summary>
    ''' Full path of the save file, set once in Main and used by every read and write.
    ''' </summary>
    Dim objectFile As String
    Dim folderDirect As String
    ''' <summary>
    ''' Points still to spend in StatSetUp; Main sets 20 for a new game, and stage routines set
    ''' their own reward amount before calling StatSetUp mid-game.
    ''' </summary>
    Dim statPoints = 20
    Dim currentSaveLocation As String = Nothing
    ''' <summary>
    ''' One shared generator for every roll; Gen.Next(1, 100) yields 1 to 99 because the upper bound
    ''' is exclusive.
    ''' </summary>
    Dim Gen As New Random()
    ''' <summary>
    ''' Set to 1 only by the new-game confirmation in StartUp, telling FileSaving to wipe the file
    ''' and run character creation instead of saving; FileSaving clears it again.
    ''' </summary>
    Dim loader As Integer
    ''' <summary>
    ''' Eleven stage markers, indices 0 to 10. Index k marks the stage that fights monster k, and
    ''' index 10 marks the ending.
    ''' </summary>
    Dim saveCode(10) As String
    ''' <summary>
    ''' Loop flag for the marker search in Loading, which resets it after use so a later load
    ''' searches again.
    ''' </summary>
    Dim markerFound As Boolean = False
    ''' <summary>
    ''' Per-monster tables indexed by n, filled in Main and refilled in DiedRQ; currentMonsterHealth
    ''' is lowered in place during fights.
    ''' </summary>
    Dim currentMonsterHealth() As Integer
    Dim currentMonsterDexterity() As Integer
    Dim currentMonsterDamage() As Integer
    Dim currentMonsterStandardDodgeRate() As Integer
    ''' <summary>
    ''' Declared with ten slots, but Main and DiedRQ replace it with a fresh ten-name array.
    ''' </summary>
    Dim currentMonsterName(9) As String
    ''' <summary>
    ''' Index of the current monster in the tables; n + 1 then picks the saveCode entry for the
    ''' stage after it.
    ''' </summary>
    Dim n As Integer
    Dim difficultyEditor As Integer
    ''' <summary>
    ''' Zero until the first regeneration message has been shown, then 1, so later regenerations
    ''' print the shorter line.
    ''' </summary>
    Dim firstTimeSeen As Integer
    ''' <summary>
    ''' Lower bound for the next weapon roll; each weapon found raises it to that weapon's damage,
    ''' so later weapons are never weaker.
    ''' </summary>
    Dim GenSwordStrength As Integer = 16
    Dim newSwordDamage As Integer
    Dim healthTest As Boolean = False
    ''' <summary>
    ''' Loop flag shared by every prompt; True ends the prompt loop it guards.
    ''' </summary>
    Dim inputAccepted As Boolean
    ''' <summary>
    ''' Set True by a stage just before StatSetUp and FileSaving on a path that skips the monster;
    ''' FileSaving then clears it and jumps to the stage named by currentSaveLocation.
    ''' </summary>
    Dim MidGame As Boolean
    Sub Main()
        'Random Bits - Needed to be up top so that it loads with the right stats and previous data
        Console.Clear()
        Console.Title = "Dungeon Crawler I - V2.1"
        ' n starts one below the first monster index so that the increment in Opening lands on
        ' monster 0.
        n = -1
        ' A restart from the ending comes back here, and a new game then needs the full pool and
        ' the first marker.
        statPoints = 20
        currentSaveLocation = Nothing
        firstTimeSeen = 0
        ' Each table has ten entries in the same stage order, from Opening to BossEnd, so index 9
        ' is the boss with 500 health. DiedRQ repeats these literals, so a change here must also
        ' be made there.
        currentMonsterName = {"Ryouta", "Moyra", "Guo", "Jotham", "Heron", "Callisto", "Szandor", "Defensor", "Hicksower", "BOSS: Oluwakanyinsola"}
        currentMonsterHealth = {100, 120, 125, 100, 150, 200, 175, 200, 170, 500}
        currentMonsterDexterity = {1, 1, 2, 0, 3, 4, 5, 0, -2, 5} 'dexterity lowers the rate you are hit
        currentMonsterDamage = {12, 15, 20, 10, 15, 20, 10, 15, 10, 25}
        currentMonsterStandardDodgeRate = {40, 45, 35, 50, 20, 30, 35, 40, 20, 65} 'standard rate 'Lvl 1-10 Basically
        saveCode(0) = "bAlphaATest"
        saveCode(1) = "MainPartTwo.AcDefsF"
        saveCode(2) = "MainPartThree.WdXXfgaH"
        saveCode(3) = "MainPartFour.SDFxsaweED"
        saveCode(4) = "MainPartFive.ASGefbDs"
        saveCode(5) = "MainPartSix.ASdgFfbxX"
        saveCode(6) = "MainPartSeven.TEAfgajaeE"
        saveCode(7) = "MainPartEight.HSarSAFfsfg"
        saveCode(8) = "MainPartNine.End.AGragHAS"
        saveCode(9) = "BossPart.EndGame.SGAgweXXXffwe"
        saveCode(10) = "EndGame.DFAweaSDGCWWRd3"
        Console.WindowHeight = Console.LargestWindowHeight
        Console.WindowWidth = Console.LargestWindowWidth
        Console.SetBufferSize(Console.LargestWindowWidth, Console.LargestWindowHeight)
        ' Integer zeros assigned to the String stats become "0", which StatSetUp shows in its
        ' menu. Health 100 is the base to which StatSetUp adds the HEA bonus.
        agilityStat = 0
        strengthStat = 0
        healthStat = 0
        stealthStat = 0
        dexterityStat = 0
        Health = 100
        currentDamage = 0
        inputAccepted = False
        ' Creates the folder and an empty save file on first run so the later reads find a file;
        ' File.Create returns an open stream, which is closed at once so the file is not held.
        If Not (System.IO.Directory.Exists(System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "_ProjectFiles"))) Then
            System.IO.Directory.CreateDirectory(System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "_ProjectFiles"))
        End If
        If Not (System.IO.File.Exists(System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "_ProjectFiles\GameLoadingFile.txt"))) Then
            System.IO.File.Create(System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "_ProjectFiles\GameLoadingFile.txt")).Close()
        End If
        objectFile = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "_ProjectFiles\GameLoadingFile.txt")
        ' Opening and closing both streams here leaves objReader and objWriter holding closed
        ' streams, so later Close calls have an object to act on. The writer opens in append mode,
        ' so existing content is kept.
        objReader = My.Computer.FileSystem.OpenTextFileReader(objectFile)
        objReader.Close()
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(objectFile, True)
        objWriter.Close()
        ' StartUp drives the rest of the game through nested calls, so Main returns only when that
        ' chain does.
        StartUp()
    End Sub
    Sub StartUp()
        inputAccepted = False
        ' A non-numeric entry throws when the ReadLine text is converted to the Integer choice,
        ' and the Catch shows the menu again by calling StartUp.
        Try
            Console.WriteLine("Would you like to: ")
            Console.WriteLine("1. Load")
            Console.WriteLine("2. New Game")
            choice = Console.ReadLine()
            Console.Clear()
        Catch
            Console.Clear()
            Console.WriteLine("Invalid Input")
            Console.WriteLine("Please try again")
            Threading.Thread.Sleep(1000)
            Console.Clear()
            StartUp()
        Finally
            ' The Finally block runs after either path and acts on whatever choice holds: 1 loads
            ' the save, and 2 asks for confirmation before the file is overwritten.
            If choice = 1 Then
                Loading()
            ElseIf choice = 2 Then
                Console.WriteLine("Are you sure? - Starting a New Game will cause you to lose your last saved Data")
                Console.WriteLine("1. Yes")
                Console.WriteLine("2. No")
                ' A word leaves choice at 2, so the Else below shows the menu again.
                Try
                    choice = Console.ReadLine()
                Catch
                    Console.WriteLine("Invalid Input")
                    Threading.Thread.Sleep(1000)
                End Try
                Console.Clear()
                ' Confirming sets loader, so FileSaving wipes the save, runs StatSetUp and starts
                ' Opening; any other answer returns to the first menu.
                If choice = 1 Then
                    loader = 1
                    FileSaving()
                Else
                    StartUp()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Spends statPoints one at a time from a menu, then rewrites the save file with the marker,
    ''' stats, health and damage. It serves both the new character and mid-game rewards, where the
    ''' caller has already pointed currentSaveLocation at the next stage. Returns True.
    ''' </summary>
    Function StatSetUp()
        inputAccepted = False
        ' Each accepted pick from 1 to 5 spends one point, and any other number changes nothing,
        ' so the loop ends only once every point is spent.
        While statPoints > 0
            Try
                Console.WriteLine("Stat Points: " & statPoints)
                Console.WriteLine("Please input your Stats:")
                Console.WriteLine("1. Agility (AGI) (" & agilityStat & ") Increases chance of hitting Monsters and dodging attacks, or certain increases the success rate of certain choices.")
                Console.WriteLine("2. Strength (STR) (" & strengthStat & ") Increases damage dealt of base of 15 damage, or increases the success rate of certain choices.")
                Console.WriteLine("3. Dexerity (DEX) (" & dexterityStat & ") If dexterity is >= 2 then you automatically attack twice.")
                Console.WriteLine("4. Health (HEA) (" & healthStat & ") Increases Health based on 100 + (healthStat * 2)")
                Console.WriteLine("5. Stealth (STE) (" & stealthStat & ") Increases success rate of certain choices")
                choice = Console.ReadLine()
                If choice = 1 Then
                    ' The String stat plus 1 is added as a number and stored back as text, so "3"
                    ' becomes "4".
                    agilityStat = agilityStat + 1
                    statPoints = statPoints - 1
                ElseIf choice = 2 Then
                    strengthStat = strengthStat + 1
                    statPoints = statPoints - 1
                ElseIf choice = 3 Then
                    ' DEX caps at 5; a pick at the cap costs no point, shows an error and waits
                    ' 2.5 seconds.
                    If dexterityStat >= 5 Then
                        Console.WriteLine("ERROR: Max DexterityStat is 5")
                        dexterityStat = 5
                        Threading.Thread.Sleep(2500)
                    Else
                        dexterityStat = dexterityStat + 1
                        statPoints = statPoints - 1
                    End If
                ElseIf choice = 4 Then
                    healthStat = healthStat + 1
                    statPoints = statPoints - 1
                ElseIf choice = 5 Then
                    stealthStat = stealthStat + 1
                    statPoints = statPoints - 1
                End If
                Console.Clear()
            Catch
                Console.WriteLine("You have entered something Invalid, try again")
                Threading.Thread.Sleep(1000)
                Console.Clear()
            End Try
        End While
        ' Empties the file, then reopens it in append mode so the eight lines below make up the
        ' whole save.
        System.IO.File.WriteAllText(objectFile, "")
        objWriter = My.Computer.FileSystem.OpenTextFileWriter(objectFile, True)
        ' A brand-new game has no marker yet, so it starts at saveCode(0), which every dispatcher
        ' sends to Opening.
        If currentSaveLocation = Nothing Then
            currentSaveLocation = saveCode(0)
        End If
        ' Adds the HEA bonus to the current Health, so a new character with healthStat 5 goes from
        ' 100 to 110. On a mid-game call the full bonus is added to whatever Health is, e.g. 90
        ' with healthStat 6 gives 102.
        Health = (Health + (healthStat * 2))
        ' Line order fixes the save layout: 0 marker, 1 AGI, 2 STR, 3 DEX, 4 HEA, 5 STE, 6 Health,
        ' 7 damage. Loading, DiedRQ and EndGame read by these indices.
        objWriter.WriteLine(currentSaveLocation)
        objWriter.WriteLine(agilityStat)
        objWriter.WriteLine(strengthStat)
        objWriter.WriteLine(dexterityStat)
        objWriter.WriteLine(healthStat)
        objWriter.WriteLine(stealthStat)
        objWriter.WriteLine(Health)
        objWriter.WriteLine(currentDamage)
        objWriter.Close()
        System.Threading.Thread.Sleep(4000)
        Return True
    End Function
    ''' <summary>
    ''' Finds which stage the save names, restores stats, health and damage from the file, prints
    ''' them and calls that stage. n is set one below the stage's monster so the stage's own
    ''' increment lands on it.
    ''' </summary>
    Function Loading()
        inputAccepted = False
        Dim healthRead As Boolean = False
        Dim saveCodeCounter As Integer = 0
        objReader = My.Computer.FileSystem.OpenTextFileReader(objectFile)
        objReader.Close()
        While markerFound = False
            Try
                Do Until saveCode(saveCodeCounter) = System.IO.File.ReadAllLines(objectFile)(0)
                    saveCodeCounter = saveCodeCounter + 1
                Loop
                markerFound = True
            Catch testFailure As IndexOutOfRangeException
                Console.WriteLine("NO SAVE DATA")
                Threading.Thread.Sleep(1000)
                Console.Clear()
                StartUp()
            End Try
        End While
        ' Shows the marker index counted from 1, so index 3 prints "Save Point: 4".
        Console.WriteLine("Save Point: " & saveCodeCounter + 1)
        currentSaveLocation = saveCode(saveCodeCounter)
        ' Example: a save at saveCode(3) gives n = 2, and MainPartFour raises it to 3, so the
        ' fight uses the monster at index 3.
        n = saveCodeCounter - 1
        markerFound = False
        ' Each stat is read straight from its fixed line and kept as text.
        agilityStat = System.IO.File.ReadAllLines(objectFile)(1)
        Console.WriteLine("Agility: " & agilityStat)
        strengthStat = System.IO.File.ReadAllLines(objectFile)(2)
        Console.WriteLine("Strength: " & strengthStat)
        dexterityStat = System.IO.File.ReadAllLines(objectFile)(3)
        Console.WriteLine("Dexterity: " & dexterityStat)
        healthStat = System.IO.File.ReadAllLines(objectFile)(4)
        Console.WriteLine("Health: " & healthStat)
        stealthStat = System.IO.File.ReadAllLines(objectFile)(5)
        Console.WriteLine("Stealth: " & stealthStat)
        ' This loop runs once, because both the success path and the Catch set healthRead. A
        ' Health line that cannot be read as a number falls to the Catch.
        While healthRead = False
            Try
                Health = System.IO.File.ReadAllLines(objectFile)(6)
                healthRead = True
            Catch
                If Health = 0 Then
                    Health = (100 + (healthStat * 2))
                    Console.WriteLine("Actual Health: " & Health)
                    objReader.Close()
                    System.IO.File.WriteAllText(objectFile, "")
                    objWriter = My.Computer.FileSystem.OpenTextFileWriter(objectFile, True)
                    objWriter.WriteLine(currentSaveLocation)
                    objWriter.WriteLine(agilityStat)
                    objWriter.WriteLine(strengthStat)
                    objWriter.WriteLine(dexterityStat)
                    objWriter.WriteLine(healthStat)
                    objWriter.WriteLine(stealthStat)
                    objWriter.WriteLine(Health)
                    objWriter.WriteLine(currentDamage)
                    objWriter.Close()
                Else
                    Console.WriteLine("Actual Health: " & Health)
                End If
                healthRead = True
            End Try
            Console.WriteLine("Actual Health: " & Health)
            currentDamage = System.IO.File.ReadAllLines(objectFile)(7)
            Console.WriteLine("Current Damage: " & currentDamage)
        End While
        System.Threading.Thread.Sleep(3000)
        Console.Clear()
        ' saveCode(0) and any marker not listed fall to the Else and start at Opening.
        If currentSaveLocation = saveCode(1) Then
            MainPartTwo()
        ElseIf currentSaveLocation = saveCode(2) Then
            MainPartThree()
        ElseIf currentSaveLocation = saveCode(3) Then
            MainPartFour()
        ElseIf currentSaveLocation = saveCode(4) Then
            MainPartFive()
        ElseIf currentSaveLocation = saveCode(5) Then
            MainPartSix()
        ElseIf currentSaveLocation = saveCode(6) Then
            MainPartSeven()
        ElseIf currentSaveLocation = saveCode(7) Then
            MainPartEight()
        ElseIf currentSaveLocation = saveCode(8) Then
            MainPartNine()
        ElseIf currentSaveLocation = saveCode(9) Then
            BossEnd()
        ElseIf currentSaveLocation = saveCode(10) Then
            EndGame()
        Else
            Opening()
        End If
        Return True
    End Function
    ''' <summary>
    ''' Writes the current state to the save file or, with loader set, starts a new game through
    ''' StatSetUp and Opening. When MidGame is set, it then continues play at the stage named by
    ''' currentSaveLocation; callers that choose their own next stage leave MidGame False.
    ''' </summary>
    Function FileSaving()
        inputAccepted = False
        If loader = 1 Then
            ' Both streams are closed before the file is rewritten; a second Close on an already
            ' closed stream does nothing.
            objWriter.Close()
            objReader.Close()
            ' For a new game the file is emptied first, StatSetUp writes the fresh save, and
            ' loader is cleared before Opening so that later calls save normally.
            System.IO.File.WriteAllText(objectFile, "")
            StatSetUp()
            loader = 0
            Opening()
        Else
            objWriter.Close()
            objReader.Close()
            System.IO.File.WriteAllText(objectFile, "") 'completely wipes the document
            ' Same eight-line layout that StatSetUp writes, so the marker stored is whatever the
            ' caller set beforehand.
            objWriter = My.Computer.FileSystem.OpenTextFileWriter(objectFile, True)
            objWriter.WriteLine(currentSaveLocation)
            objWriter.WriteLine(agilityStat)
            objWriter.WriteLine(strengthStat)
            objWriter.WriteLine(dexterityStat)
            objWriter.WriteLine(healthStat)
            objWriter.WriteLine(stealthStat)
            objWriter.WriteLine(Health)
            objWriter.WriteLine(currentDamage)
            objWriter.Close()
        End If
        ' MidGame is cleared before dispatching so that a FileSaving call made inside the stage
        ' just started only saves and does not jump again.
        If MidGame = True Then
            MidGame = False
            If currentSaveLocation = saveCode(1) Then
                MainPartTwo()
            ElseIf currentSaveLocation = saveCode(2) Then
                MainPartThree()
            ElseIf currentSaveLocation = saveCode(3) Then
                MainPartFour()
            ElseIf currentSaveLocation = saveCode(4) Then
                MainPartFive()
            ElseIf currentSaveLocation = saveCode(5) Then
                MainPartSix()
            ElseIf currentSaveLocation = saveCode(6) Then
                MainPartSeven()
            ElseIf currentSaveLocation = saveCode(7) Then
                MainPartEight()
            ElseIf currentSaveLocation = saveCode(8) Then
                MainPartNine()
            ElseIf currentSaveLocation = saveCode(9) Then
                BossEnd()
            ElseIf currentSaveLocation = saveCode(10) Then
                EndGame()
            Else
                Opening()
            End If

        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs after each won fight. A 30-in-99 roll restores Health to its full value, and a separate
    ''' 20-in-99 roll grants a new weapon that replaces currentDamage.
    ''' </summary>
    Function HealthAndUpgradeGen()
        inputAccepted = False
        ' Rolls run from 1 to 99, so >= 70 passes on 30 values.
        If Gen.Next(1, 100) >= 70 Then
            ' No message when Health is already at 100 + (healthStat * 2), but it is still set below.
            If Health = (100 + (healthStat * 2)) Then
            Else
                If firstTimeSeen = 0 Then
                    firstTimeSeen = 1
                    Console.WriteLine("Hey, your health regenerated, what's going on?")
                    Console.WriteLine("Is there some magically object or being helping you out of this predicament?")
                    Console.WriteLine("I wonder...")
                    Console.WriteLine("")
                    Threading.Thread.Sleep(5000)
                Else
                    Console.WriteLine("Your Health regenerated again...")
                    Threading.Thread.Sleep(3000)
                End If
            End If
            ' Regeneration sets Health to 100 plus two per HEA point, so healthStat 5 gives 110.
            Health = (100 + (healthStat * 2))
        End If
        ' Rolls of 80 to 99, 20 values, find a weapon.
        If Gen.Next(1, 100) >= 80 Then
            ' Damage is drawn from GenSwordStrength to 24; with the starting bound of 16, that is
            ' 16 to 24.
            newSwordDamage = Gen.Next(GenSwordStrength, 25)
            Console.WriteLine("You found a new weapon! It's damage is: " & newSwordDamage)
            ' The new damage replaces currentDamage with the STR bonus added, e.g. a 20 weapon and
            ' STR 3 give 26.
            currentDamage = newSwordDamage + (strengthStat * 2)
            GenSwordStrength = newSwordDamage
            Threading.Thread.Sleep(3000)
        End If
        Console.Clear()
        Return True
    End Function
    ''' <summary>
    ''' Runs the turn loop against monster n until one side is at 0 or below. If the player
    ''' survives, it rolls for regeneration and weapons, sets currentSaveLocation to saveCode(n +
    ''' 1), saves and calls that stage; a loss goes to DiedRQ.
    ''' </summary>
    Function FightScene()
        inputAccepted = False
        ' Base damage is 15 plus two per STR point, e.g. STR 4 gives 23, and it is saved at once.
        If currentDamage = 0 Then
            currentDamage = (strengthStat * 2) + 15
            FileSaving()
        End If
        Try
            ' Each pass is one player action followed, on some outcomes, by a monster strike; the
            ' loop stops as soon as either health reaches 0 or below.
            While currentMonsterHealth(n) > 0 And Health > 0
                Console.ForegroundColor = ConsoleColor.Green
                Console.WriteLine("Health: " & Health)
                Console.ForegroundColor = ConsoleColor.DarkRed
                Console.WriteLine("Monster Health: " & currentMonsterHealth(n))
                Console.ForegroundColor = ConsoleColor.White
                Console.WriteLine("You are fighting: " & currentMonsterName(n) & " - " & currentMonsterName(n) & " deals " & currentMonsterDamage(n) & " attack damage")
                Console.WriteLine("Would you like to: ")
                Console.WriteLine("1. Attack")
                Console.WriteLine("2. Dodge")
                choice = Console.ReadLine()
                If choice = 1 Then
                    ' A hit needs a roll above the monster's dodge rate minus two per AGI point;
                    ' with rate 40 and AGI 5 that is 31 to 99, 69 of 99 rolls.
                    If Gen.Next(1, 100) > (currentMonsterStandardDodgeRate(n) - (agilityStat * 2)) Then
                        Console.WriteLine("You deal " & currentDamage & " damage")
                        currentMonsterHealth(n) = currentMonsterHealth(n) - currentDamage
                        ' A bonus strike needs another passing roll and DEX at least 3 above the
                        ' monster's. VB's And evaluates both sides, so the roll is drawn even when
                        ' the DEX test fails.
                        If Gen.Next(1, 100) > (currentMonsterStandardDodgeRate(n) - (agilityStat * 2)) And dexterityStat - currentMonsterDexterity(n) >= 3 Then
                            Console.WriteLine("You see an opening, you are able to attack again!")
                            Console.WriteLine("You deal " & currentDamage & " damage")
                            currentMonsterHealth(n) = currentMonsterHealth(n) - currentDamage

                        ElseIf Gen.Next(1, 100) > (currentMonsterStandardDodgeRate(n) - (agilityStat * 2)) And dexterityStat - currentMonsterDexterity(n) <= -1 Then
                            Console.WriteLine("After your attack " & currentMonsterName(n) & " manages to land two hits dealing double damage!")
                            Console.WriteLine(currentMonsterName(n) & " deals " & currentMonsterDamage(n) * 2 & "!")
                            Health = Health - (currentMonsterDamage(n) * 2)
                        End If
                    ElseIf Gen.Next(1, 100) < (currentMonsterStandardDodgeRate(n) + (agilityStat * 2)) Then
                        Console.WriteLine(currentMonsterName(n) & " attacks and deals " & currentMonsterDamage(n))
                        Health = Health - currentMonsterDamage(n)
                    End If
                ElseIf choice = 2 Then
                    ' A dodge succeeds on a roll below the dodge rate plus two per AGI point, e.g.
                    ' rate 40 and AGI 5 succeed on 1 to 49.
                    If Gen.Next(1, 100) < (currentMonsterStandardDodgeRate(n) + (agilityStat * 2)) Then
                        Console.WriteLine("You manage to dodge!")
                    Else
                        Console.WriteLine("You failed to dodge and " & currentMonsterName(n) & " deals " & currentMonsterDamage(n))
                        Health = Health - currentMonsterDamage(n)
                    End If
                End If
                ' Choices other than 1 and 2 change nothing, and the loop asks again after the
                ' pause.
                Threading.Thread.Sleep(2000)
                Console.Clear()
            End While
            ' A loss hands control to DiedRQ, which replays the current stage.
            If Health <= 0 Then
                DiedRQ()
            End If
        Catch
            ' A non-numeric entry lands here and re-enters FightScene; monster health lives in the
            ' shared table, so the same fight resumes where it was.
            Console.WriteLine("You have entered an invalid option.")
            Console.WriteLine("Please try again")
            Threading.Thread.Sleep(2000)
            FightScene()
        End Try
        HealthAndUpgradeGen()
        Threading.Thread.Sleep(2000)
        Console.Clear()
        ' The marker after the current monster names the next stage: beating monster 0 selects
        ' saveCode(1) and MainPartTwo, and beating the boss at n = 9 selects saveCode(10) and
        ' EndGame. Each branch saves first, so the file already holds the new marker.
        currentSaveLocation = saveCode(n + 1)
        If currentSaveLocation = saveCode(1) Then
            FileSaving()
            MainPartTwo()
        ElseIf currentSaveLocation = saveCode(2) Then
            FileSaving()
            MainPartThree()
        ElseIf currentSaveLocation = saveCode(3) Then
            FileSaving()
            MainPartFour()
        ElseIf currentSaveLocation = saveCode(4) Then
            FileSaving()
            MainPartFive()
        ElseIf currentSaveLocation = saveCode(5) Then
            FileSaving()
            MainPartSix()
        ElseIf currentSaveLocation = saveCode(6) Then
            FileSaving()
            MainPartSeven()
        ElseIf currentSaveLocation = saveCode(7) Then
            FileSaving()
            MainPartEight()
        ElseIf currentSaveLocation = saveCode(8) Then
            FileSaving()
            MainPartNine()
        ElseIf currentSaveLocation = saveCode(9) Then
            FileSaving()
            BossEnd()
        ElseIf currentSaveLocation = saveCode(10) Then
            FileSaving()
            EndGame()
        Else
            FileSaving()
            Opening()
        End If
        Return True
    End Function
    ''' <summary>
    ''' First stage, for monster 0. A stealth roll can skip the fight for a two-point reward,
    ''' choices 2 and 4 lead to DiedRQ, and choice 3 or a failed hide starts FightScene.
    ''' </summary>
    Sub Opening()
        ' inputAccepted is shared by every prompt loop and is left True by whichever one last
        ' accepted input. Each routine clears it on entry so its own loop runs.
        inputAccepted = False
        Console.WriteLine("Hello, are you okay?")
        Console.WriteLine("We heard you fall in a hole and we have no idea how you managed that...")
        Console.WriteLine("If you fell into the right part of the Underground, you should be able to make your way out quickly")
        Console.WriteLine("Although, we have had reports of increased monster activity")
        Threading.Thread.Sleep(10000)
        Console.Clear()
        Console.WriteLine("So, you have 4 choices, although, 2 of them may just end up getting you killed")
        Console.WriteLine("1. You hide behind the pillar (STE)")
        Console.WriteLine("2. You yell for help and see if anyone arrives...")
        Console.WriteLine("3. You fight the monster directly")
        Console.WriteLine("4. You give up now and let yourself die...")
        Console.WriteLine("The choice is yours")
        ' Raised before the prompt loop, so a repeated prompt does not move n again.
        n = n + 1
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                ' A non-number throws before this line, so inputAccepted stays False and the prompt
                ' repeats.
                inputAccepted = True
                Threading.Thread.Sleep(1000)
                Console.WriteLine("The monster draws close...")
                If choice = 1 Then
                    Threading.Thread.Sleep(2000)
                    ' Succeeds on rolls below five per STE point, e.g. STE 6 succeeds on 1 to 29.
                    If Gen.Next(1, 100) < (stealthStat * 5) Then
                        Console.WriteLine("You managed to avoid the Monster, otherwise you would have had to fight it")
                        ' The skip path points the save at the next stage, sets MidGame and lets
                        ' StatSetUp write the reward; FileSaving then rewrites the save and calls
                        ' MainPartTwo.
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        statPoints = 2
                        StatSetUp()
                        Console.Clear()
                        FileSaving()
                        Console.Clear()
                    Else
                        Console.WriteLine("The monster detected you, you now need to kill it")
                        ' Health is reset to its full value before the fight, e.g. 110 with
                        ' healthStat 5.
                        Health = (healthStat * 2) + 100
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        FightScene()
                    End If
                ElseIf choice = 2 Then
                    Console.Clear()
                    Console.WriteLine("The monster hears you and you die")
                    Threading.Thread.Sleep(2000)
                    Console.Clear()
                    DiedRQ()
                ElseIf choice = 3 Then
                    Console.Clear()
                    Health = (healthStat * 2) + 100
                    FightScene()
                ElseIf choice = 4 Then
                    Console.Clear()
                    Console.WriteLine("You let yourself die")
                    Threading.Thread.Sleep(2000)
                    Console.Clear()
                    DiedRQ()
                Else
                    ' A number outside 1 to 4 clears inputAccepted, so the prompt repeats.
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    inputAccepted = False
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Second stage, for monster 1. A STR roll can skip the fight for two points, choices 3 and 4
    ''' both fight, and choice 2 leads to DiedRQ.
    ''' </summary>
    Sub MainPartTwo()
        inputAccepted = False
        Console.WriteLine("Now that you're past THAT...")
        Console.WriteLine("We should probably move closer to the exit...")
        Console.WriteLine("We are still a long way from the exit, let's hope we don't run into anything other trouble")
        Threading.Thread.Sleep(3000)
        Console.Clear()
        Console.WriteLine("There is a monster up ahead:")
        Console.WriteLine("Will you, 1. Break through that Boulder to the left? (STR)")
        Console.WriteLine("2. Let yourself die?")
        Console.WriteLine("3. Attempt to walk past it?")
        Console.WriteLine("4. Fight it head on?")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                inputAccepted = True
                ' Unlike the other stages, n rises only after a number has been read, so a
                ' non-numeric entry leaves it alone.
                n = n + 1
                If choice = 1 Then
                    ' Succeeds on rolls below five per STR point, e.g. STR 4 succeeds on 1 to 19.
                    If Gen.Next(1, 100) < (strengthStat * 5) Then
                        Console.WriteLine("You managed to sneak past the monster undetected")
                        ' As in Opening, the skip path ends with FileSaving calling the next
                        ' stage, MainPartThree.
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 2
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("The monster detected you, you now need to kill it")
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        FightScene()
                    End If
                ElseIf choice = 2 Then
                    Console.Clear()
                    Console.WriteLine("The monster hears you and you die")
                    Console.Clear()
                    DiedRQ()
                ElseIf choice = 3 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 4 Then
                    Console.Clear()
                    FightScene()
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    inputAccepted = False
                    ' This number was not a choice, so n goes back to this part's monster.
                    n = n - 1
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Third stage, for monster 2, whose name is taken from the table for the text. Hiding or
    ''' finding another way can skip the fight for 3 or 6 points, and shouting leads to DiedRQ.
    ''' </summary>
    Sub MainPartThree()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("You've made it this far, but there is still a long way to go. Don't give up yet, this maybe tiring, I know")
        Console.WriteLine("With us two as a team, we will make it through, you fight or hide, I lead and help")
        Threading.Thread.Sleep(5000)
        Console.Clear()
        Console.WriteLine("Wait, I think there is a strong monster ahead")
        Console.WriteLine("It looks like " & currentMonsterName(n) & ", this one has caused lots of trouble in the past for the Dungeon Clearers")
        Console.WriteLine("It might be best to avoid this, although, taking it out would help the Dungeon Clearers out as well")
        Console.WriteLine("Choose quickly, " & currentMonsterName(n) & " is approaching fast")
        Threading.Thread.Sleep(3000)
        Console.WriteLine("1. Attack " & currentMonsterName(n) & " and help out the Dungeon Clearers in the long run")
        Console.WriteLine("2. Hide and hope the monster wanders past you (STE) ")
        Console.WriteLine("3. Scream for help from the 'Dungeon Clearers'")
        Console.WriteLine("4. Look for another way around (AGI) ")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                inputAccepted = True
                If choice = 1 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 2 Then
                    ' Passes on rolls from 75 minus two per STE point upward, e.g. STE 5 passes on
                    ' 65 to 99, 35 of 99.
                    If Gen.Next(1, 100) >= (75 - (stealthStat * 2)) Then
                        Console.WriteLine("You successfully hide and you continue on your journey")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 3
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("While the monster wandered past it happened to glance in your direction and saw you. It quickly ended you.")
                        Threading.Thread.Sleep(3000)
                        Console.Clear()
                        DiedRQ()
                    End If
                ElseIf choice = 3 Then
                    Console.WriteLine("No help came and " & currentMonsterName(n) & " heard you and killed you")
                    Threading.Thread.Sleep(2000)
                    Console.Clear()
                    DiedRQ()
                ElseIf choice = 4 Then
                    ' A roll from 80 minus three per AGI point escapes; if it fails, a second roll
                    ' from 50 minus two per AGI point avoids death but forces the fight. E.g. with
                    ' AGI 10, escape on 50 to 99, otherwise fight on 30 to 99.
                    If Gen.Next(1, 100) >= (80 - (agilityStat * 3)) Then
                        Console.WriteLine("You managed to find a way around without " & currentMonsterName(n) & " catching you")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 6
                        StatSetUp()
                        FileSaving()
                    ElseIf Gen.Next(1, 100) >= (50 - (agilityStat * 2)) Then
                        Console.WriteLine("You reacted to the monster fast enough that it didn't kill you but you never found an exit")
                        Console.WriteLine("You have to fight off " & currentMonsterName(n))
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        FightScene()
                    Else
                        Console.WriteLine("You get caught out by the monster and get killed trying to find an exit")
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        DiedRQ()
                    End If
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    inputAccepted = False
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Fourth stage, for monster 3. Surrender (6 points), a STE sneak (5 points) and an AGI sprint
    ''' (3 points) can skip the fight, and choice 2 fights.
    ''' </summary>
    Sub MainPartFour()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("Good work on getting through that, I hope that wasn't too much trouble for you...")
        Threading.Thread.Sleep(3000)
        Console.WriteLine("Anyway, we need to get to the exit, that should have shortened your journey some")
        Threading.Thread.Sleep(3000)
        Console.WriteLine("Shh, I think I hear something heavyfooted -- probably a monster")
        Console.WriteLine("Yet again, I have 4 choices that you can make:")
        Console.WriteLine("1. Give yourself to the monster and hope it spares you")
        Console.WriteLine("2. Fight it")
        Console.WriteLine("3. Sneak past it (STE) ")
        Console.WriteLine("4. Sprint past it (AGI) ")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                Threading.Thread.Sleep(1000)
                If choice = 1 Then
                    ' Passes on rolls 1 to 15, 15 of 99, whatever the stats.
                    If Gen.Next(1, 100) <= 15 Then
                        Console.WriteLine("The monster spared you! You sure are one lucky person!")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 6
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("The monster saw you, and killed you...")
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        DiedRQ()
                    End If
                ElseIf choice = 2 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 3 Then
                    ' Passes from 80 minus four per STE point, e.g. STE 5 passes on 60 to 99.
                    If Gen.Next(1, 100) >= (80 - (stealthStat * 4)) Then
                        Console.WriteLine("You managed to sneak past the monster!")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 5
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("The monster detected you while you passed and killed you")
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        DiedRQ()
                    End If
                ElseIf choice = 4 Then
                    ' Passes from 65 minus two per AGI point, e.g. AGI 5 passes on 55 to 99.
                    If Gen.Next(1, 100) >= (65 - (agilityStat * 2)) Then
                        Console.WriteLine("You managed to sprint past the monster!")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 3
                        StatSetUp()
                        FileSaving()
                    End If
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Fifth stage, for monster 4. Praying skips the fight on a 5-in-99 roll for a 20-point reward,
    ''' and choices 2 to 4 all start FightScene.
    ''' </summary>
    Sub MainPartFive()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("Damn, the next monster just blocked off your exit - it has broken the supporting walls of the doorway, and the roof fell in on itself")
        Console.WriteLine("Anyway, we need to get to the exit, there should still be a way out")
        Threading.Thread.Sleep(3000)
        Console.WriteLine("The best way out is probably to kill the monster")
        Console.WriteLine("I can't think of any other way...")
        Threading.Thread.Sleep(2000)
        Console.WriteLine("1. Pray")
        Console.WriteLine("2. Fight it")
        Console.WriteLine("3. Fight it")
        Console.WriteLine("4. or Fight it")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                Threading.Thread.Sleep(1000)
                If choice = 1 Then
                    ' Only rolls 1 to 5 succeed.
                    If Gen.Next(1, 100) <= 5 Then
                        Console.WriteLine("The monster spared you for some unknown reason! It seems to be letting you past!")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 20
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("The monster killed you...")
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        DiedRQ()
                    End If
                ElseIf choice = 2 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 3 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 4 Then
                    Console.Clear()
                    FightScene()
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Sixth stage, for monster 5. Sneaking (2 points) or the combined stealth-and-agility
    ''' assassination (9 points) can skip the fight, and calling for help leads to DiedRQ.
    ''' </summary>
    Sub MainPartSix()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("Now that you've got around that monster and through to the other, luckily, still standing door")
        Console.WriteLine("You were SO CLOSE to getting out")
        Console.WriteLine("Head through the door...")
        Threading.Thread.Sleep(5000)
        Console.Clear()
        Console.WriteLine("Wa...")
        Threading.Thread.Sleep(100)
        Console.WriteLine("Wa...")
        Threading.Thread.Sleep(100)
        Console.WriteLine("Wait...")
        Threading.Thread.Sleep(100)
        Console.WriteLine("There is another monster up ahead...")
        Console.WriteLine("How many of them are there??")
        Console.WriteLine("We have encountered 5 of them...")
        Console.WriteLine("Initial reports from the Underground suggested there are 9 with a leader of them")
        Console.WriteLine("It is said that anyone who encounters the leader, dies... Although, everyone who has been to the underground has died or, when seeing a monster, fled...")
        Threading.Thread.Sleep(8000)
        Console.WriteLine("I guess this one won't be the leader though")
        Console.WriteLine("Choice time:")
        Console.WriteLine("1. Fight it")
        Console.WriteLine("2. Sneak past it (STE)")
        Console.WriteLine("3. Assassinate it (STE + AGI)")
        Console.WriteLine("4. Call for help")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                If choice = 1 Then
                    Console.WriteLine("You chose to fight it")
                    Threading.Thread.Sleep(1000)
                    Console.Clear()
                    FightScene()
                ElseIf choice = 2 Then
                    ' Passes from 60 minus four per STE point, e.g. STE 5 passes on 40 to 99.
                    If Gen.Next(1, 100) >= (60 - (stealthStat * 4)) Then
                        Console.WriteLine("You managed to sneak past it!")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 2
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("The monster noticed you while you were trying to sneak past")
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        DiedRQ()
                    End If
                ElseIf choice = 3 Then
                    ' Both rolls must pass: STE from 50 minus four per point and AGI from 60 minus
                    ' two per point. Otherwise a third roll from 30 minus two per AGI point forces
                    ' the fight.
                    If Gen.Next(1, 100) >= (50 - (stealthStat * 4)) And Gen.Next(1, 100) >= (60 - (agilityStat * 2)) Then
                        Console.WriteLine("You managed to:")
                        Console.WriteLine("1. Sneak past it ")
                        Threading.Thread.Sleep(500)
                        Console.WriteLine("2. Run fast enough")
                        Console.WriteLine("That was quite the show and was very cool")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 9
                        StatSetUp()
                        FileSaving()
                    ElseIf Gen.Next(1, 100) >= (30 - (agilityStat * 2)) Then
                        Console.WriteLine("You managed to react fast enough that the monster didn't kill you instantly as you didn't manage to assassinate it")
                        Console.WriteLine("As a result, you'll have to fight it")
                        Threading.Thread.Sleep(2000)
                        Console.Clear()
                        FightScene()
                    End If
                ElseIf choice = 4 Then
                    Console.WriteLine("You try and call for help...")
                    Threading.Thread.Sleep(5000)
                    Console.WriteLine(" No one came...")
                    Threading.Thread.Sleep(1000)
                    Console.WriteLine("The monster comes and kills you...")
                    Threading.Thread.Sleep(2000)
                    Console.Clear()
                    DiedRQ()
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Seventh stage, for monster 6: fighting is the only way on, and screaming leads to DiedRQ.
    ''' </summary>
    Sub MainPartSeven()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("That one was quite difficult to get past")
        Console.WriteLine("You did well getting through them")
        Threading.Thread.Sleep(3000)
        Console.WriteLine("I mentioned the 'Dungeon Clearers' before, they are a group of suicidal maniacs trying to clear the dungeon")
        Console.WriteLine("The monster that you got around earlier was that first one they were up against")
        Console.WriteLine("This dungeon has just recently been located so they have only just started going through it")
        Console.WriteLine("They had just left when you fell in")
        Console.WriteLine("If you had just fallen in 5 minutes eariler (not that you should've fallen in, in the first place)")
        Threading.Thread.Sleep(15000)
        Console.Clear()
        Console.WriteLine("Damn, our chat made me forget to tell you that there is an enemy...")
        Threading.Thread.Sleep(3000)
        Console.WriteLine("Right behind you")
        Console.WriteLine("Guess I left you with no choice but to fight it or scream for help")
        Console.WriteLine("1. Fight it")
        Console.WriteLine("2. Scream for help")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                If choice = 1 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 2 Then
                    Console.Clear()
                    Console.WriteLine("You scream for help...")
                    Threading.Thread.Sleep(5000)
                    Console.WriteLine("You only made the monster kill you instantly asn not give you a slow, VERY painful death")
                    Threading.Thread.Sleep(2000)
                    DiedRQ()
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Eighth stage, for monster 7. Breaking a wall (STR roll, 7 points) or a quick kill (DEX
    ''' check, 4 points) can skip the fight, and screaming leads to DiedRQ.
    ''' </summary>
    Sub MainPartEight()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("Good job fighting off that monster, but sadly there is another right around the corner")
        Console.WriteLine("It came because it heard you fight the pervious one")
        Console.WriteLine("I have 4 choices (as per usual)")
        Console.WriteLine("1. Scream")
        Console.WriteLine("2. Fight it")
        Console.WriteLine("3. Break a wall and go around it (STR)")
        Console.WriteLine("4. Quickly kill it off (DEX)")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                If choice = 1 Then
                    Console.Clear()
                    Console.WriteLine("You scream for help...")
                    Threading.Thread.Sleep(5000)
                    Console.WriteLine("The monster comes running round the corner to investigate and squishes you...")
                    Threading.Thread.Sleep(3000)
                    DiedRQ()
                ElseIf choice = 2 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 3 Then
                    ' Passes from 75 minus two per STR point, e.g. STR 5 passes on 65 to 99.
                    If Gen.Next(1, 100) >= (75 - (strengthStat * 2)) Then
                        Console.WriteLine("You manage to break the wall quickly enough (due to your strength) and escaped")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 7
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("While you were trying to break the wall, the monster heard you")
                        Console.WriteLine("The monster came around while you were just finishing up breaking the wall and eat you alive")
                        Threading.Thread.Sleep(5000)
                        Console.Clear()
                        DiedRQ()
                    End If
                ElseIf choice = 4 Then
                    ' No roll here: it passes when the player's DEX exceeds the monster's. At n =
                    ' 7 the table gives 0, so any DEX of 1 or more succeeds.
                    If dexterityStat - currentMonsterDexterity(n) >= 1 Then
                        Console.WriteLine("You managed to take out the monster quickly, nice one")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 4
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("You failed to get quickly dispatch the monster, now you have to fight it normally")
                        Threading.Thread.Sleep(3000)
                        Console.Clear()
                        FightScene()
                    End If
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Ninth stage, for monster 8. AGI or STE rolls (5 points each) skip the fight, and a failed
    ''' roll leads to DiedRQ rather than to a fight.
    ''' </summary>
    Sub MainPartNine()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("We are getting very close to the end...")
        Console.WriteLine("This must be the ninth monster (that is up ahead)")
        Console.WriteLine("I say, IF you manage to kill even a few of the monsters in the dungeon, you are one hell of a fighter")
        Console.WriteLine("Never mind get around them")
        Threading.Thread.Sleep(5000)
        Console.WriteLine("Well, here is your 4 choices:")
        Console.WriteLine("1. Fight it")
        Console.WriteLine("2. Give up")
        Console.WriteLine("3. Run past it (AGI)")
        Console.WriteLine("4. Sneak under it (STE)")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                inputAccepted = True
                If choice = 1 Then
                    Console.Clear()
                    FightScene()
                ElseIf choice = 2 Then
                    Console.Clear()
                    Threading.Thread.Sleep(2000)
                    Console.WriteLine("The monster notices you and kills you")
                    Threading.Thread.Sleep(2000)
                    Console.Clear()
                    DiedRQ()
                ElseIf choice = 3 Then
                    ' Passes from 65 minus two per AGI point, e.g. AGI 5 passes on 55 to 99.
                    If Gen.Next(1, 100) >= (65 - (agilityStat * 2)) Then
                        Console.WriteLine("You manage to sprint RIGHT past it and it never caught you, good job")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 5
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("You failed to run quickly enough past the monster, he caught you and ate you")
                        Threading.Thread.Sleep(3000)
                        Console.Clear()
                        DiedRQ()
                    End If
                ElseIf choice = 4 Then
                    ' Passes from 75 minus four per STE point, e.g. STE 5 passes on 55 to 99.
                    If Gen.Next(1, 100) >= (75 - (stealthStat * 4)) Then
                        Console.WriteLine("You manage to sneak past the monster undetected")
                        currentSaveLocation = saveCode(n + 1)
                        Threading.Thread.Sleep(3000)
                        Console.WriteLine("You gain some skill points from that, lets apply them")
                        MidGame = True
                        Threading.Thread.Sleep(2000)
                        statPoints = 5
                        StatSetUp()
                        FileSaving()
                    Else
                        Console.WriteLine("The monster noticed you trying to sneak past you and it killed you")
                        Threading.Thread.Sleep(3000)
                        Console.Clear()
                        DiedRQ()
                    End If
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    inputAccepted = False
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Boss stage, for monster 9 with 500 health. Fighting leads through FightScene to EndGame on a
    ''' win, while screaming is decided by one roll with no stat involved.
    ''' </summary>
    Sub BossEnd()
        inputAccepted = False
        n = n + 1
        Console.WriteLine("It seems like we are on to the Boss...")
        Console.WriteLine("Not only have you got this far, you are also facing the Boss")
        Console.WriteLine("That is not a feat that the average person could do...")
        Threading.Thread.Sleep(4000)
        Console.Clear()
        Console.WriteLine("Damn, look at it, it is HUGE")
        Console.WriteLine("I don't believe it, it is almost 5x bigger than you!")
        Console.WriteLine("There is no other way around it...")
        Console.WriteLine("I guess you will have to fight it")
        Threading.Thread.Sleep(2000)
        Console.Write("The exit")
        Threading.Thread.Sleep(1000)
        Console.Write(".")
        Threading.Thread.Sleep(1000)
        Console.Write(".")
        Threading.Thread.Sleep(1000)
        Console.Write(".")
        Threading.Thread.Sleep(1000)
        Console.WriteLine(" is right behind it")
        Threading.Thread.Sleep(6000)
        Console.Clear()
        Console.WriteLine("I leave you with 2 choices:")
        Console.WriteLine("1. Fight it")
        Console.WriteLine("2. Scream, and see if anyone outside hears you (luckily this isn't Space)")
        While inputAccepted = False
            Try
                choice = Console.ReadLine()
                inputAccepted = True
                If choice = 1 Then
                    Console.WriteLine("I wish you luck...")
                    Threading.Thread.Sleep(2500)
                    Console.Clear()
                    FightScene()
                ElseIf choice = 2 Then
                    ' Rolls 1 to 80 lead to DiedRQ and 81 to 99 escape, 19 of 99. The top range
                    ' tests up to 100, but the roll cannot exceed 99.
                    Dim screamRoll As Integer = Gen.Next(1, 100)
                    If screamRoll >= 1 And screamRoll <= 20 Then
                        Console.WriteLine("Someone heared you scream, but they ran away as they thought they may become endangered")
                        Console.WriteLine("The Boss squishes you")
                        Threading.Thread.Sleep(5000)
                        Console.Clear()
                        DiedRQ()
                    ElseIf screamRoll >= 21 And screamRoll <= 80 Then
                        Console.WriteLine("No one hears you scream and you get eaten alive")
                        Threading.Thread.Sleep(3000)
                        Console.Clear()
                        DiedRQ()
                    ElseIf screamRoll >= 81 And screamRoll <= 100 Then
                        Console.WriteLine("Someone hears you and comes in to fight the Boss and allows you to escape but at the cost of his life")
                        Threading.Thread.Sleep(3000)
                        Console.Clear()
                        ' This path skips FightScene, so no save is written before EndGame.
                        EndGame()
                    End If
                Else
                    Console.WriteLine("Sorry, that entry is invalid, please try again")
                    inputAccepted = False
                    Threading.Thread.Sleep(2000)
                End If
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
            End Try
        End While
    End Sub
    ''' <summary>
    ''' Ending screen: shows the ending text and the stats stored in the save file, then offers a
    ''' restart through Main or an exit.
    ''' </summary>
    Sub EndGame()
        inputAccepted = False
        ' n reaches 10 here whether play arrives from the boss fight, the boss scream or a load of
        ' saveCode(10), since each leaves n at 9.
        n = n + 1
        Console.WriteLine("Well done...")
        Threading.Thread.Sleep(1500)
        Console.WriteLine("You made it out alive")
        Threading.Thread.Sleep(2500)
        Console.WriteLine("NO ONE could even compete with what you pulled off today")
        Console.WriteLine("Most people whould have died probably by the 2nd or 3rd Monster")
        Console.WriteLine("I guess you did it...")
        Console.WriteLine("I am waiting for you near the Pub")
        Threading.Thread.Sleep(5000)
        Console.Write("By the way, my name is")
        Threading.Thread.Sleep(1000)
        Console.Write(".")
        Threading.Thread.Sleep(1000)
        Console.Write(".")
        Threading.Thread.Sleep(1000)
        Console.Write(".")
        Threading.Thread.Sleep(1000)
        Console.WriteLine(" Obi, he he...")
        Console.WriteLine("Well then...")
        Console.WriteLine("I have about a million Journalists over here who want to here the story...")
        Threading.Thread.Sleep(7000)
        Console.WriteLine("You in?")
        Threading.Thread.Sleep(4000)
        Console.Clear()
        ' With n at 10, saveCode(n) is the ending marker, the same value the check leaves in
        ' place.
        If currentSaveLocation = saveCode(10) Then
        Else
            currentSaveLocation = saveCode(n)
        End If
        Console.WriteLine("Well done on completing Dungeon Crawler V2.0")
        Console.WriteLine("As the creator, I must say, good job on getting this far, it may have been tough, but you made it")
        Console.WriteLine("Congratulations")
        Threading.Thread.Sleep(4000)
        Console.WriteLine("Your final stats are:")
        ' Stats are read again from the file, so they show what was last saved.
        agilityStat = System.IO.File.ReadAllLines(objectFile)(1)
        Console.WriteLine("Agility: " & agilityStat)
        strengthStat = System.IO.File.ReadAllLines(objectFile)(2)
        Console.WriteLine("Strength: " & strengthStat)
        dexterityStat = System.IO.File.ReadAllLines(objectFile)(3)
        Console.WriteLine("Dexterity: " & dexterityStat)
        healthStat = System.IO.File.ReadAllLines(objectFile)(4)
        Console.WriteLine("Health: " & healthStat)
        stealthStat = System.IO.File.ReadAllLines(objectFile)(5)
        Console.WriteLine("Stealth: " & stealthStat)
        Threading.Thread.Sleep(10000)
        ' The loop repeats until 1 or 2 is entered.
        While inputAccepted = False
            Try
                Console.WriteLine("Would you like to: ")
                Console.WriteLine("1. Restart the program")
                Console.WriteLine("2. Quit")
                choice = Console.ReadLine()
                ' inputAccepted becomes True only once a number is read. The If below sets it back
                ' to False for anything but 1 or 2.
                inputAccepted = True
            Catch
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
                Console.Clear()
                Continue While
            End Try
            ' Reached only after a number is read, because the Catch jumps back with Continue
            ' While.
            If choice = 1 Then
                ' The streams are closed before Main reopens them; Main then resets the stats,
                ' point pool, marker, n and monster tables for a fresh start.
                objWriter.Close()
                objReader.Close()
                Main()
            ElseIf choice = 2 Then
                ' End terminates the program at once, however deep the nested stage calls are.
                Console.WriteLine("Quitting...")
                Threading.Thread.Sleep(3000)
                End
            Else
                inputAccepted = False
                Console.WriteLine("Sorry, that entry is invalid, please try again")
                Threading.Thread.Sleep(2000)
                Console.Clear()
            End If
        End While
    End Sub
    ''' <summary>
    ''' Death menu: option 1 restores Health from the save and fresh monster tables, then replays
    ''' the stage named by currentSaveLocation; option 2 exits.
    ''' </summary>
    Function DiedRQ()
        inputAccepted = False
        ' The replayed stage raises n again, so lowering it here brings back the same monster,
        ' e.g. a death in MainPartFour at n = 3 drops n to 2 and the replay returns it to 3.
        n = n - 1
        Console.Clear()
        Console.WriteLine("You died!")
        Console.WriteLine("What would you Like to do?")
        Console.WriteLine("1. Restart from last Checkpoint")
        Console.WriteLine("2. Quit")
        Try
            choice = Console.ReadLine()
        Catch
            Console.WriteLine("Invalid Input")
            Threading.Thread.Sleep(1000)
            Console.Clear()
            ' The call below lowers n again, so this undoes its own step first.
            n = n + 1
            Return DiedRQ()
        End Try
        If choice = 1 Then
            Console.Clear()
            objReader = My.Computer.FileSystem.OpenTextFileReader(objectFile)
            Health = System.IO.File.ReadAllLines(objectFile)(6)
            objReader.Close()
            ' Reassigning the tables restores every monster's health, including monsters beaten
            ' earlier.
            currentMonsterName = {"Ryouta", "Moyra", "Guo", "Jotham", "Heron", "Callisto", "Szandor", "Defensor", "Hicksower", "BOSS: Oluwakanyinsola"}
            currentMonsterHealth = {100, 120, 125, 100, 150, 200, 175, 200, 170, 500}
            currentMonsterDexterity = {1, 1, 2, 0, 3, 4, 5, 0, -2, 5}
            currentMonsterDamage = {12, 15, 20, 10, 15, 20, 10, 15, 10, 25}
            currentMonsterStandardDodgeRate = {40, 45, 35, 50, 20, 30, 35, 40, 20, 65}
            ' Dispatch mirrors Loading: saveCode(0) and markers not listed restart at Opening.
            If currentSaveLocation = saveCode(1) Then
                MainPartTwo()
            ElseIf currentSaveLocation = saveCode(2) Then
                MainPartThree()
            ElseIf currentSaveLocation = saveCode(3) Then
                MainPartFour()
            ElseIf currentSaveLocation = saveCode(4) Then
                MainPartFive()
            ElseIf currentSaveLocation = saveCode(5) Then
                MainPartSix()
            ElseIf currentSaveLocation = saveCode(6) Then
                MainPartSeven()
            ElseIf currentSaveLocation = saveCode(7) Then
                MainPartEight()
            ElseIf currentSaveLocation = saveCode(8) Then
                MainPartNine()
            ElseIf currentSaveLocation = saveCode(9) Then
                BossEnd()
            ElseIf currentSaveLocation = saveCode(10) Then
                EndGame()
            Else
                Opening()
            End If
        ElseIf choice = 2 Then
            Console.WriteLine("Quitting...")
            Threading.Thread.Sleep(1000)
            End
        Else
            Console.WriteLine("Invalid Input")
            Threading.Thread.Sleep(1000)
            n = n + 1
            Return DiedRQ()
        End If
        Return True
    End Function
End Module
