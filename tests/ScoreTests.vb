Public Class ScoreTests
    Private Shared Sub ClearScore(ByVal frm As PuzzleForm)
        Reach(frm, "dblThermometerPoints", 0.0)
        Reach(frm, "intHypotenuseThermoterSolvedPuzzles", 0.0)
    End Sub

    <Fact>
    Sub KeypadSolveEarnsTheLevelsPointsAndSolveItNone()
        Using frm As PuzzleForm = NewGame(3)
            ClearScore(frm)
            Dim ptLast As Point = FillAllButOne(frm)
            Tap(frm, ptLast.X, ptLast.Y, Cells(frm, "btCorrectAnswer")(ptLast.X, ptLast.Y))
            Assert.EndsWith("Points earned: 20000", Answer(Sub() Reach(frm, "timSolvedIt_Tick", Nothing, EventArgs.Empty)))
            Assert.Equal("20000", GetSetting("SuDoku", "Score", "Points"))
            Reach(frm, "timRandom_Tick", Nothing, EventArgs.Empty)
            frm.mnuSolveIt.PerformClick()
            Assert.EndsWith("Points earned: 0", Answer(Sub() Reach(frm, "timSolvedIt_Tick", Nothing, EventArgs.Empty)))
            Assert.Equal(20000.0, Reach(frm, "dblThermometerPoints"))
            Assert.Equal(1.0, Reach(frm, "intHypotenuseThermoterSolvedPuzzles"))
        End Using
    End Sub

    <Fact>
    Sub RatingBarFillsInProportionToOneMillion()
        Using frm As PuzzleForm = NewGame()
            If Not frm.mnuShowScoreAndRating.Checked Then frm.mnuShowScoreAndRating.PerformClick()
            If frm.mnuColorCodeGameScore.Checked Then frm.mnuColorCodeGameScore.PerformClick()
            Reach(frm, "dblThermometerPoints", 250000.0)
            Reach(frm, "timRefreshGrid_Tick", Nothing, EventArgs.Empty)
            Assert.Equal(0.25, Reach(frm, "dblProportionOfOneMillion"))
            Dim bm As Bitmap = frm.picInfo.Image, intLeft As Integer = bm.Width - 107
            Assert.Equal(Color.FromArgb(170, 170, 170).ToArgb(), bm.GetPixel(intLeft + 24, 8).ToArgb())
            Assert.Equal(Color.White.ToArgb(), bm.GetPixel(intLeft + 29, 8).ToArgb())
            frm.mnuColorCodeGameScore.PerformClick()
            Assert.Equal(Color.FromArgb(142, 248, 95).ToArgb(), bm.GetPixel(intLeft + 29, 8).ToArgb())
            Reach(frm, "dblThermometerPoints", 3000000.0)
            Reach(frm, "timRefreshGrid_Tick", Nothing, EventArgs.Empty)
            Assert.Equal(1.0, Reach(frm, "dblProportionOfOneMillion"))
        End Using
    End Sub

    <Fact>
    Sub ScoreDetailsBeforeAndAfterASolve()
        Using frm As PuzzleForm = NewGame()
            ClearScore(frm)
            Assert.Equal("No puzzle is solved yet.", Answer(Sub() Reach(frm, "picInfo_MouseDown", frm.picInfo, Nothing)))
            Reach(frm, "dblThermometerPoints", 80000.0)
            Reach(frm, "intHypotenuseThermoterSolvedPuzzles", 2.0)
            Reach(frm, "strTime", "65")
            Reach(frm, "strWorstScore", "130")
            Reach(frm, "timRefreshGrid_Tick", Nothing, EventArgs.Empty)
            Dim strDetails As String = Answer(Sub() Reach(frm, "picInfo_MouseDown", frm.picInfo, Nothing))
            For Each strPart As String In {"80000", "0.08", "solved = 2", "Best = 1:05, Worst = 2:10"}
                Assert.Contains(strPart, strDetails)
            Next
        End Using
    End Sub
End Class
