Imports JalveVex.Shedule

Public Class GameTests
    <Fact>
    Sub NewPuzzleHasOneSolutionAndTheLevelsShareEmpty()
        Using frm As PuzzleForm = NewGame(3)
            Dim intGivens(,) As Integer = Cells(frm, "btInitialGridPosition"), intAnswer(,) As Integer = Cells(frm, "btCorrectAnswer")
            Dim intEmpty As Integer = 0
            For x As Integer = 1 To 9
                Dim strRow As String = "", strColumn As String = "", strBox As String = ""
                For y As Integer = 1 To 9
                    If intGivens(x, y) = 0 Then intEmpty += 1 Else Assert.Equal(intAnswer(x, y), intGivens(x, y))
                    strRow &= intAnswer(y, x) : strColumn &= intAnswer(x, y)
                    strBox &= intAnswer(((x - 1) Mod 3) * 3 + (y - 1) Mod 3 + 1, ((x - 1) \ 3) * 3 + (y - 1) \ 3 + 1)
                Next
                For Each str As String In {strRow, strColumn, strBox}
                    Assert.Equal("123456789", String.Concat(str.OrderBy(Function(c) c)))
                Next
            Next
            Assert.InRange(intEmpty, 44, 46)
            Assert.Equal(1, Reach(frm, "intSolve", intGivens, 2, False))
        End Using
    End Sub

    <Fact>
    Sub LevelItemSetsTheLevelAndStartsANewPuzzle()
        Using frm As PuzzleForm = NewGame(2)
            frm.mnuHard.PerformClick()
            Assert.True(frm.timRandom.Enabled)
            Assert.Equal("Hard", Reach(frm, "strPuzzleType"))
            Assert.Equal(0.6, Reach(frm, "dblPercentageDifficulty"))
            Assert.Equal("4", GetSetting("SuDoku", "Options", "PuzzleType"))
        End Using
    End Sub

    <Fact>
    Sub KeypadEntersADigitAndAGivenRefusesIt()
        Using frm As PuzzleForm = NewGame()
            Dim ptEmpty As Point = FindCell(frm, False), ptGiven As Point = FindCell(frm, True)
            Dim intGiven As Integer = Cells(frm, "btInitialGridPosition")(ptGiven.X, ptGiven.Y)
            Tap(frm, ptEmpty.X, ptEmpty.Y, 5)
            Tap(frm, ptGiven.X, ptGiven.Y, intGiven Mod 9 + 1)
            Assert.Equal(5, Cells(frm, "btCurrentPosition")(ptEmpty.X, ptEmpty.Y))
            Assert.Equal(intGiven, Cells(frm, "btCurrentPosition")(ptGiven.X, ptGiven.Y))
        End Using
    End Sub

    <Fact>
    Sub LastCorrectDigitSolvesThePuzzle()
        Using frm As PuzzleForm = NewGame()
            Dim ptLast As Point = FillAllButOne(frm), intDigit As Integer = Cells(frm, "btCorrectAnswer")(ptLast.X, ptLast.Y)
            Tap(frm, ptLast.X, ptLast.Y, intDigit Mod 9 + 1)
            Assert.False(Reach(frm, "bln_SolvedAllCells"))
            Tap(frm, ptLast.X, ptLast.Y, intDigit)
            Assert.True(Reach(frm, "bln_SolvedAllCells"))
            Assert.StartsWith("Solved in 0:0", Answer(Sub() Reach(frm, "timSolvedIt_Tick", Nothing, EventArgs.Empty)))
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

    Private Shared Sub Pump(ByVal intMilliseconds As Integer)
        Dim dtEnd As Date = Now.AddMilliseconds(intMilliseconds)
        Do While Now < dtEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Sub SchedulerCallsTheItemUntilRemoved()
        Dim item As New Counter
        setup_scheduler("test", 1, item)
        Pump(2500)
        Dim intCalls As Integer = item.intCalls
        Assert.True(intCalls >= 2)
        remove_scheduler("test")
        Pump(1500)
        Assert.Equal(intCalls, item.intCalls)
    End Sub
End Class
