''' <summary>
''' Checks entering a puzzle by hand. mnuEnterNewSuDoku starts the entry, and cells are filled
''' through btCurrentPosition and the keypad. btnEnterOwnOk_Click then either takes the grid as the
''' new puzzle or refuses it with a message, and btnEnterOwnCancel_Click restores the puzzle that
''' was open before.
''' </summary>
Public Class OwnPuzzleTests
    <Fact>
    Sub PuzzleWithOneSolutionIsTakenAndPlays()
        Using frm As PuzzleForm = NewGame()
            Dim intGivens(,) As Integer = Cells(frm, "btInitialGridPosition"), intAnswer(,) As Integer = Cells(frm, "btCorrectAnswer")
            frm.mnuEnterNewSuDoku.PerformClick()
            Dim btCurrent(,,) As Byte = Reach(frm, "btCurrentPosition")
            ' Cells 1 to 80 are copied straight into the array, while cell 0 at (1,1) goes through
            ' the keypad. If that given is 0, Tap skips the keypad and the cell stays empty.
            For intCell As Integer = 1 To 80
                btCurrent(intCell Mod 9 + 1, intCell \ 9 + 1, 0) = intGivens(intCell Mod 9 + 1, intCell \ 9 + 1)
            Next
            Tap(frm, New Point(1, 1), intGivens(1, 1))
            Reach(frm, "btnEnterOwnOk_Click")
            Assert.False(frm.btnEnterOwnOk.Visible)
            Assert.Equal(intGivens, Cells(frm, "btInitialGridPosition"))
            Assert.Equal(intAnswer, Cells(frm, "btCorrectAnswer"))
            Assert.True(Reach(frm, "bln_AutoCheck"))
        End Using
    End Sub

    <Fact>
    Sub PuzzlesWithTwoSolutionsOrNoneAreRefused()
        Using frm As PuzzleForm = NewGame()
            frm.mnuEnterNewSuDoku.PerformClick()
            Assert.Contains("more than one", Answer(frm, "btnEnterOwnOk_Click"))
            ' Two 5s in row 1 make the grid contradict itself, while the empty grid before them
            ' has many solutions.
            Tap(frm, New Point(1, 1), 5)
            Tap(frm, New Point(9, 1), 5)
            Assert.Contains("no solution", Answer(frm, "btnEnterOwnOk_Click"))
            Assert.True(frm.btnEnterOwnOk.Visible)
        End Using
    End Sub

    <Fact>
    Sub CancelGivesBackThePuzzle()
        Using frm As PuzzleForm = NewGame()
            Tap(frm, FindCell(frm, False), 4)
            Dim strArrays() As String = {"btCurrentPosition", "btInitialGridPosition", "btCorrectAnswer"}
            Dim intKept = strArrays.Select(Function(str) Cells(frm, str)).ToList()
            frm.mnuEnterNewSuDoku.PerformClick()
            Tap(frm, New Point(1, 1), 7)
            frm.mnuEnterNewSuDoku.PerformClick()
            Reach(frm, "btnEnterOwnCancel_Click")
            Assert.Equal(intKept, strArrays.Select(Function(str) Cells(frm, str)).ToList())
        End Using
    End Sub

    <Fact>
    Sub ExportWritesThePuzzleAndItsSolution()
        Using frm As PuzzleForm = NewGame()
            Answer(frm, "mnuExportTextFile_Click")
            Dim strText As String = IO.File.ReadAllText(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "SuDoku.txt"))
            Dim strExpected As String = ""
            For Each strArray As String In {"btInitialGridPosition", "btCorrectAnswer"}
                Dim intGrid(,) As Integer = Cells(frm, strArray)
                For y As Integer = 1 To 9
                    strExpected &= String.Join(",", Enumerable.Range(1, 9).Select(Function(x) intGrid(x, y))) & vbCrLf
                Next
                ' Each grid is nine lines of 9 digits, 8 commas and a line break, 19 characters
                ' each and 171 in all. So the text is 171 after the first grid and gets a blank
                ' line, but is 344 after the second and gets none.
                strExpected &= If(strExpected.Length < 200, vbCrLf, "")
            Next
            Assert.Equal(strExpected, strText)
        End Using
    End Sub
End Class
