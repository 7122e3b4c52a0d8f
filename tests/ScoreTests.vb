''' <summary>
''' Checks scoring. A keypad solve at level 3 adds 20000 points, stored under Score/Points, while a
''' puzzle finished with Solve It adds none. The rating bar and the score details are drawn from
''' dblThermometerPoints when timRefreshGrid_Tick runs.
''' </summary>
Public Class ScoreTests
    <Fact>
    Sub KeypadSolveEarnsTheLevelsPointsAndSolveItNone()
        Using frm As PuzzleForm = NewGame(3)
            Reach(frm, "dblThermometerPoints", 0.0)
            Dim ptLast As Point = FillAllButOne(frm)
            Tap(frm, ptLast, Cells(frm, "btCorrectAnswer")(ptLast.X, ptLast.Y))
            Assert.EndsWith("Points earned: 20000", Answer(frm, "timSolvedIt_Tick"))
            Assert.Equal("20000", GetSetting("SuDoku", "Score", "Points"))
            Reach(frm, "timRandom_Tick")
            frm.mnuSolveIt.PerformClick()
            Assert.EndsWith("Points earned: 0", Answer(frm, "timSolvedIt_Tick"))
            Assert.Equal(20000.0, Reach(frm, "dblThermometerPoints"))
        End Using
    End Sub

    <Fact>
    Sub RatingBarFillsInProportionToOneMillion()
        Using frm As PuzzleForm = NewGame()
            If Not frm.mnuShowScoreAndRating.Checked Then frm.mnuShowScoreAndRating.PerformClick()
            If Not frm.mnuColorCodeGameScore.Checked Then frm.mnuColorCodeGameScore.PerformClick()
            ' 250000 is a quarter of one million, and the bar's pixels at 24 and 29 past Width -
            ' 107 are expected in these two colours.
            Reach(frm, "dblThermometerPoints", 250000.0)
            Reach(frm, "timRefreshGrid_Tick")
            Dim bm As Bitmap = frm.picInfo.Image
            Assert.Equal(Color.FromArgb(250, 248, 98), bm.GetPixel(bm.Width - 107 + 24, 8))
            Assert.Equal(Color.FromArgb(142, 248, 95), bm.GetPixel(bm.Width - 107 + 29, 8))
            Reach(frm, "dblThermometerPoints", 3000000.0)
            Reach(frm, "timRefreshGrid_Tick")
            ' 3,000,000 would give a proportion of 3, but the stored proportion stays at 1.
            Assert.Equal(1.0, Reach(frm, "dblProportionOfOneMillion"))
        End Using
    End Sub

    <Fact>
    Sub ScoreDetailsBeforeAndAfterASolve()
        Using frm As PuzzleForm = NewGame()
            Reach(frm, "intHypotenuseThermoterSolvedPuzzles", 0.0)
            Assert.Equal("No puzzle is solved yet.", Answer(frm, "picInfo_MouseDown"))
            Reach(frm, "dblThermometerPoints", 80000.0)
            Reach(frm, "intHypotenuseThermoterSolvedPuzzles", 2.0)
            Reach(frm, "strTime", "65")
            Reach(frm, "strWorstScore", "130")
            Reach(frm, "timRefreshGrid_Tick")
            ' 65 and 130 seconds must show as 1:05 and 2:10, and 80000 points as 0.08 of one
            ' million.
            Assert.Matches("80000.*0\.08.*solved = 2.*Best = 1:05, Worst = 2:10", Answer(frm, "picInfo_MouseDown").Replace(vbCrLf, " "))
        End Using
    End Sub
End Class
