''' <summary>
''' Checks the toolbar and grid tools, pressed through ToolBar1_ButtonClick or the pictures'
''' handlers. Hint and eraser must change only cells that are not givens, and quarter turns must
''' move the givens and the answer together. The style button moves from style 14 to style 1, and
''' pausing leaves the paused span out of the solve time. Navigation and tap-and-hold both work from
''' the selected cell.
''' </summary>
Public Class ToolTests
    Private Shared Sub Press(ByVal frm As PuzzleForm, ByVal button As ToolBarButton)
        Reach(frm, "ToolBar1_ButtonClick", Nothing, New ToolBarButtonClickEventArgs(button))
    End Sub

    <Fact>
    Sub EraseAndHintChangeFreeCellsOnly()
        Using frm As PuzzleForm = NewGame()
            Dim ptEmpty As Point = FindCell(frm, False), ptGiven As Point = FindCell(frm, True)
            Tap(frm, ptGiven)
            Press(frm, frm.mnuEraser)
            Press(frm, frm.mnuTHint)
            ' On a given, both tools must do nothing, so the digit stays and no hint is counted.
            Assert.NotEqual(0, Cells(frm, "btCurrentPosition")(ptGiven.X, ptGiven.Y))
            Assert.Equal(0.0, Reach(frm, "dblThermometerHintCount"))
            Tap(frm, ptEmpty)
            Press(frm, frm.mnuTHint)
            Assert.Equal(Cells(frm, "btCorrectAnswer")(ptEmpty.X, ptEmpty.Y), Cells(frm, "btCurrentPosition")(ptEmpty.X, ptEmpty.Y))
            Assert.Equal(1.0, Reach(frm, "dblThermometerHintCount"))
            Press(frm, frm.mnuEraser)
            Assert.Equal(0, Cells(frm, "btCurrentPosition")(ptEmpty.X, ptEmpty.Y))
        End Using
    End Sub

    <Fact>
    Sub QuarterTurnsKeepThePuzzle()
        Using frm As PuzzleForm = NewGame()
            Dim intGivens(,) As Integer = Cells(frm, "btInitialGridPosition"), intAnswer(,) As Integer = Cells(frm, "btCorrectAnswer")
            Press(frm, frm.ClockwiseButton)
            Dim intTurned(,) As Integer = Cells(frm, "btInitialGridPosition"), intTurnedAnswer(,) As Integer = Cells(frm, "btCorrectAnswer")
            ' After one clockwise turn, the answer at column 1, row 9 is found at column 1, row 1,
            ' as the bottom-left corner moves to the top-left.
            Assert.Equal(intAnswer(1, 9), intTurnedAnswer(1, 1))
            Assert.Equal(1, Reach(frm, "intSolve", intTurned, 2, False))
            Assert.Equal(intTurnedAnswer, Reach(frm, "intGridSetGridList"))
            ' Three taps at (13,13) on the transforms picture make, with the button's turn, four
            ' quarter turns in all, which must restore the first grids.
            For intTurn As Integer = 1 To 3
                Reach(frm, "picTransforms_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Left, 1, 13, 13, 0))
            Next
            Assert.Equal(intGivens, Cells(frm, "btInitialGridPosition"))
            Assert.Equal(intAnswer, Cells(frm, "btCorrectAnswer"))
            Assert.Equal("1", GetSetting("SuDoku", "Options", "Transform"))
        End Using
    End Sub

    <Fact>
    Sub StyleItemAndStyleButtonChooseTheStyle()
        Using frm As PuzzleForm = NewGame()
            frm.mnuStyle14.PerformClick()
            Press(frm, frm.GridStyleButton)
            Assert.True(frm.mnuStyle1.Checked)
            Assert.False(frm.mnuStyle14.Checked)
            Assert.Equal("1", GetSetting("SuDoku", "Options", "GridStyle"))
        End Using
    End Sub

    <Fact>
    Sub PauseLeavesThePausedSpanOut()
        Using frm As PuzzleForm = NewGame()
            Reach(frm, "dtTimeStarted", Now.AddSeconds(-100))
            Press(frm, frm.NowButton)
            Assert.True(frm.picBigPause.Visible)
            Reach(frm, "dtTimeHasBeenPaused", Now.AddSeconds(-30))
            Reach(frm, "picBigPause_Click")
            Assert.False(frm.picBigPause.Visible)
            ' The clock started 100 s ago and the pause began 30 s ago, so after resuming the time
            ' taken must be 100 - 30 = 70 s, within one second.
            Assert.InRange(CDbl(Reach(frm, "dblTimeTaken")), 69, 71)
        End Using
    End Sub

    <Fact>
    Sub NavigationGoesToTheNextEmptyCell()
        Using frm As PuzzleForm = NewGame()
            Tap(frm, New Point(9, 9))
            Reach(frm, "picNavigation_Click")
            ' From (9,9), the next cell must be the first empty one in reading order, the same
            ' cell FindCell finds.
            Assert.Equal(FindCell(frm, False), New Point(Reach(frm, "intCellX"), Reach(frm, "intCellY")))
        End Using
    End Sub

    <Fact>
    Sub TapAndHoldOffersTheDigitsThatFit()
        Using frm As PuzzleForm = NewGame()
            frm.mnuTapNHold.PerformClick()
            Assert.Same(frm.cmContextMenu, frm.picSuDokuGrid.ContextMenu)
            Dim ptEmpty As Point = FindCell(frm, False), intGrid(,) As Integer = Cells(frm, "btCurrentPosition"), strTaken As String = ""
            For k As Integer = 1 To 9
                ' For k = 1 to 9 this collects the digits of the cell's row, column and 3x3 box.
                ' For X = 5, ((5 - 1) \ 3) * 3 = 3, so the box columns are 4 to 6. Empty cells add
                ' 0, which no offered digit can match.
                strTaken &= intGrid(k, ptEmpty.Y) & intGrid(ptEmpty.X, k) & intGrid(((ptEmpty.X - 1) \ 3) * 3 + (k - 1) Mod 3 + 1, ((ptEmpty.Y - 1) \ 3) * 3 + (k - 1) \ 3 + 1)
            Next
            Tap(frm, ptEmpty)
            Reach(frm, "cmContextMenu_Popup")
            ' The menu item texts are joined in order, so the digits must be offered in ascending
            ' order.
            Dim strOffered As String = String.Concat(frm.cmContextMenu.MenuItems.Cast(Of MenuItem).Select(Function(mnu) mnu.Text))
            Assert.Equal(String.Concat("123456789".Where(Function(c) Not strTaken.Contains(c))), strOffered)
            frm.cmContextMenu.MenuItems(0).PerformClick()
            Assert.Equal(Val(strOffered(0)), Cells(frm, "btCurrentPosition")(ptEmpty.X, ptEmpty.Y))
            Tap(frm, FindCell(frm, True))
            Reach(frm, "cmContextMenu_Popup")
            Assert.Empty(frm.cmContextMenu.MenuItems)
            frm.mnuTapNHold.PerformClick()
        End Using
    End Sub
End Class
