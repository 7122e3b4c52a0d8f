''' <summary>
''' Checks menu options against what the form keeps. Toggling the hint sound in one game must show
''' the same checked state, and the same HintSound in fac_complete, in a game opened after the first
''' is disposed. A stored level of 5 must check Very Hard on the Tools popup. An empty registration
''' code only prompts and leaves 8 tries, and a wrong code lowers the tries to 0, after which OK is
''' disabled.
''' </summary>
Public Class OptionTests
    <Fact>
    Sub SoundItemTogglesItsOptionAndItIsReadBack()
        Dim blnOn As Boolean
        Using frm As PuzzleForm = NewGame()
            frm.mnuHintSound.PerformClick()
            blnOn = frm.mnuHintSound.Checked
        End Using
        Using frm As PuzzleForm = NewGame()
            Assert.Equal(blnOn, frm.mnuHintSound.Checked)
            Assert.Equal(blnOn, Reach(frm, "fac_complete").HintSound)
        End Using
    End Sub

    <Fact>
    Sub ToolsPopupChecksTheLevel()
        Using frm As PuzzleForm = NewGame(5)
            Reach(frm, "mnuTools_Popup")
            Assert.True(frm.mnuVeryHard.Checked)
            Assert.False(frm.mnuEasy.Checked)
        End Using
    End Sub

    <Fact>
    Sub RegistrationCodesAreRefusedUntilNoTriesAreLeft()
        Using frm As PuzzleForm = NewGame()
            frm.mnuRegister.PerformClick()
            Assert.Contains("enter the registration code", Answer(frm, "btnRegisterOK_Click"))
            Assert.Equal(8, Reach(frm, "intTriesLeft"))
            frm.txtRegistrationCode.Text = "1234-5678"
            For intTry As Integer = 7 To 0 Step -1
                Assert.EndsWith("Tries left: " & intTry, Answer(frm, "btnRegisterOK_Click"))
            Next
            Assert.False(frm.btnRegisterOK.Enabled)
            Assert.False(Reach(frm, "bln_IsOrIsNotRegistered"))
        End Using
    End Sub
End Class
