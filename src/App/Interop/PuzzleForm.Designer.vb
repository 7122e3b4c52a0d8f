Namespace App.Interop
Partial Class PuzzleForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuSolveIt As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents picSuDokuGrid As System.Windows.Forms.PictureBox
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCredits As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOtherTitles As System.Windows.Forms.MenuItem
    Friend WithEvents picSplash As System.Windows.Forms.PictureBox
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents fraRegister As System.Windows.Forms.Panel
    Friend WithEvents txtRegistrationCode As System.Windows.Forms.TextBox
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents btnRegisterOK As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents timRandom As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents mnuEraser As System.Windows.Forms.ToolBarButton
    Friend WithEvents ClockwiseButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuSoundsOnOrOff As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChangeGridStyle As System.Windows.Forms.MenuItem
    Friend WithEvents GridStyleButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuTHint As System.Windows.Forms.ToolBarButton
    Friend WithEvents NowButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents timRefreshGrid As System.Windows.Forms.Timer
    Friend WithEvents mnuStyle1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowTimer As System.Windows.Forms.MenuItem
    Friend WithEvents picInfo As System.Windows.Forms.PictureBox
    Friend WithEvents mnuNEW As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowScoreAndRating As System.Windows.Forms.MenuItem
    Friend WithEvents picBigPause As System.Windows.Forms.PictureBox
    Friend WithEvents timSnore As System.Windows.Forms.Timer
    Friend WithEvents mnuEasy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMedium As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSuDokuMaster As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnterNewSuDoku As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSoundsGeneral As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStartupSound As System.Windows.Forms.MenuItem
    Friend WithEvents cmContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCloseSound As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTransformSound As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGridClickSound As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHintSound As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUndoSound As System.Windows.Forms.MenuItem
    Friend WithEvents picNavigation As System.Windows.Forms.PictureBox
    Friend WithEvents mnuExportTextFile As System.Windows.Forms.MenuItem
    Friend WithEvents timSolvedIt As System.Windows.Forms.Timer
    Friend WithEvents mnuExitSudoku As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStyle13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpMain As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSimple As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVeryHard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuColorCodeGameScore As System.Windows.Forms.MenuItem
    Friend WithEvents fraInfo As System.Windows.Forms.Panel
    Friend WithEvents picTransforms As System.Windows.Forms.PictureBox
    Friend WithEvents timHideMenu As System.Windows.Forms.Timer
    Friend WithEvents picNewKeypad As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents timHighlight As System.Windows.Forms.Timer
    Friend WithEvents btnEnterOwnOk As System.Windows.Forms.Button
    Friend WithEvents btnEnterOwnCancel As System.Windows.Forms.Button
    Friend WithEvents mnuTapNHold As System.Windows.Forms.MenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents mnuStyle14 As System.Windows.Forms.MenuItem

#End Region

End Class
End Namespace
