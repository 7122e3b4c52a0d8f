Imports JalveVex.Shedule

''' <summary>
''' Each test opens a game whose first puzzle NewGame has already built, and Using disposes the form
''' before the next test.
''' </summary>
Public Class GameTests
    <Fact>
    Sub NewPuzzleHasOneSolutionAndTheLevelsShareEmpty()
        Using frm As PuzzleForm = NewGame(3)
            Dim intGivens(,) As Integer = Cells(frm, "btInitialGridPosition"), intAnswer(,) As Integer = Cells(frm, "btCorrectAnswer")
            ' intSolve must return 1 for the givens with these arguments, and after it
            ' intGridSetGridList must equal the stored answer.
            Assert.Equal(1, Reach(frm, "intSolve", intGivens, 2, False))
            Assert.Equal(intAnswer, Reach(frm, "intGridSetGridList"))
            ' Cells gives 100 entries, 19 of them with a zero index and always 0, so taking 19 off
            ' counts the empty cells of the 81; at level 3 that must be 44 to 46.
            Assert.InRange(intGivens.Cast(Of Integer).Count(Function(d) d = 0) - 19, 44, 46)
        End Using
    End Sub

    <Fact>
    Sub LevelItemSetsTheLevelAndStartsANewPuzzle()
        Using frm As PuzzleForm = NewGame()
            frm.mnuHard.PerformClick()
            Assert.True(frm.timRandom.Enabled)
            Assert.Equal("Hard", Reach(frm, "strPuzzleType"))
            Assert.Equal(0.6, Reach(frm, "dblPercentageDifficulty"))
            ' The level is stored as its number, so Hard reads back as "4", the same form NewGame
            ' writes.
            Assert.Equal("4", GetSetting("SuDoku", "Options", "PuzzleType"))
        End Using
    End Sub

    <Fact>
    Sub KeypadEntersADigitAndAGivenRefusesIt()
        Using frm As PuzzleForm = NewGame()
            Dim ptEmpty As Point = FindCell(frm, False), ptGiven As Point = FindCell(frm, True)
            Dim intGiven As Integer = Cells(frm, "btInitialGridPosition")(ptGiven.X, ptGiven.Y)
            Tap(frm, ptEmpty, 5)
            ' intGiven Mod 9 + 1 is always a digit other than the given, so 9 becomes 1 and 4
            ' becomes 5.
            Tap(frm, ptGiven, intGiven Mod 9 + 1)
            Assert.Equal(5, Cells(frm, "btCurrentPosition")(ptEmpty.X, ptEmpty.Y))
            Assert.Equal(intGiven, Cells(frm, "btCurrentPosition")(ptGiven.X, ptGiven.Y))
        End Using
    End Sub

    <Fact>
    Sub LastCorrectDigitSolvesThePuzzle()
        Using frm As PuzzleForm = NewGame()
            Dim ptLast As Point = FillAllButOne(frm), intDigit As Integer = Cells(frm, "btCorrectAnswer")(ptLast.X, ptLast.Y)
            ' A wrong digit goes in first and the right one after it, so the grid must only count
            ' as solved once the right digit is there.
            Tap(frm, ptLast, intDigit Mod 9 + 1)
            Assert.False(Reach(frm, "bln_SolvedAllCells"))
            Tap(frm, ptLast, intDigit)
            Assert.True(Reach(frm, "bln_SolvedAllCells"))
            Assert.StartsWith("Solved in 0:0", Answer(frm, "timSolvedIt_Tick"))
            Assert.False(frm.timSolvedIt.Enabled)
        End Using
    End Sub

    <Fact>
    Sub SolveItFillsTheGrid()
        Using frm As PuzzleForm = NewGame()
            frm.mnuSolveIt.PerformClick()
            Assert.Equal(Cells(frm, "btCorrectAnswer"), Cells(frm, "btCurrentPosition"))
            Assert.Equal("SolveIt", Reach(frm, "strHintClickOrSolveIt"))
        End Using
    End Sub

    Private Class Counter
        Implements IScheduledItem
        Public intCalls As Integer
        Public Sub process_time(ByVal t As Date) Implements IScheduledItem.process_time
            intCalls += 1
        End Sub
    End Class

    <Fact>
    Sub SchedulerCallsTheItemUntilRemoved()
        Dim item As New Counter, intCalls As Integer
        setup_scheduler("test", 1, item)
        ' A Windows Forms timer only ticks while messages are pumped, so each pass spins DoEvents
        ' for 2.5 s. With a 1 s interval the first pass must see 2 ticks or more, and the second,
        ' after removal, must add none.
        For intPass As Integer = 1 To 2
            Dim dtEnd As Date = Now.AddMilliseconds(2500)
            Do While Now < dtEnd
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            If intPass = 1 Then intCalls = item.intCalls : remove_scheduler("test")
        Next
        Assert.True(intCalls >= 2)
        Assert.Equal(intCalls, item.intCalls)
    End Sub
End Class
