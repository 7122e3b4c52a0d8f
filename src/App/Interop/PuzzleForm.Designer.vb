Namespace App.Interop
Partial Class PuzzleForm

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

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

    'Creates the controls and lays them out for a pocket window 240 wide.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnuNEW = New MenuItem("New")
        Me.mnuSolveIt = New MenuItem("Solve It")
        Me.MenuItem1 = New MenuItem("-")
        Me.mnuSimple = New MenuItem("Simple")
        Me.mnuEasy = New MenuItem("Easy")
        Me.mnuMedium = New MenuItem("Medium")
        Me.mnuHard = New MenuItem(str_mnuHard)
        Me.mnuVeryHard = New MenuItem(str_mnuVeryHard)
        Me.mnuSuDokuMaster = New MenuItem("SuDoku Master")
        Me.MenuItem2 = New MenuItem("-")
        Me.mnuEnterNewSuDoku = New MenuItem("Enter New SuDoku")
        Me.mnuExportTextFile = New MenuItem("Export Text File")
        Me.MenuItem3 = New MenuItem("-")
        Me.mnuExitSudoku = New MenuItem("Exit")
        Me.mnuTools = New MenuItem("Tools", New MenuItem() {Me.mnuSolveIt, Me.MenuItem1, Me.mnuSimple, Me.mnuEasy, Me.mnuMedium, Me.mnuHard, Me.mnuVeryHard, Me.mnuSuDokuMaster, Me.MenuItem2, Me.mnuEnterNewSuDoku, Me.mnuExportTextFile, Me.MenuItem3, Me.mnuExitSudoku})
        Me.mnuStyle1 = New MenuItem("Style 1")
        Me.mnuStyle2 = New MenuItem("Style 2")
        Me.mnuStyle3 = New MenuItem("Style 3")
        Me.mnuStyle4 = New MenuItem("Style 4")
        Me.mnuStyle5 = New MenuItem("Style 5")
        Me.mnuStyle6 = New MenuItem("Style 6")
        Me.mnuStyle7 = New MenuItem("Style 7")
        Me.mnuStyle8 = New MenuItem("Style 8")
        Me.mnuStyle9 = New MenuItem("Style 9")
        Me.mnuStyle10 = New MenuItem("Style 10")
        Me.mnuStyle11 = New MenuItem("Style 11")
        Me.mnuStyle12 = New MenuItem("Style 12")
        Me.mnuStyle13 = New MenuItem("Style 13")
        Me.mnuStyle14 = New MenuItem("Style 14")
        Me.mnuChangeGridStyle = New MenuItem(str_mnuChangeGridStyle, New MenuItem() {Me.mnuStyle1, Me.mnuStyle2, Me.mnuStyle3, Me.mnuStyle4, Me.mnuStyle5, Me.mnuStyle6, Me.mnuStyle7, Me.mnuStyle8, Me.mnuStyle9, Me.mnuStyle10, Me.mnuStyle11, Me.mnuStyle12, Me.mnuStyle13, Me.mnuStyle14})
        Me.mnuSoundsOnOrOff = New MenuItem("Sounds On")
        Me.MenuItem9 = New MenuItem("-")
        Me.mnuStartupSound = New MenuItem("Startup Sound")
        Me.mnuCloseSound = New MenuItem("Close Sound")
        Me.mnuTransformSound = New MenuItem(str_mnuTransformSound)
        Me.mnuGridClickSound = New MenuItem("Grid Click Sound")
        Me.mnuHintSound = New MenuItem("Hint Sound")
        Me.mnuUndoSound = New MenuItem("Undo Sound")
        Me.mnuSoundsGeneral = New MenuItem(str_frmMain_mnuSounds, New MenuItem() {Me.mnuSoundsOnOrOff, Me.MenuItem9, Me.mnuStartupSound, Me.mnuCloseSound, Me.mnuTransformSound, Me.mnuGridClickSound, Me.mnuHintSound, Me.mnuUndoSound})
        Me.MenuItem5 = New MenuItem("-")
        Me.mnuShowTimer = New MenuItem("Show Timer")
        Me.mnuShowScoreAndRating = New MenuItem("Show Score And Rating")
        Me.mnuColorCodeGameScore = New MenuItem(str_frmMain_mnuColorCodeGameScore)
        Me.MenuItem8 = New MenuItem("-")
        Me.mnuTapNHold = New MenuItem("Tap And Hold")
        Me.mnuOptions = New MenuItem(str_mnuOptions, New MenuItem() {Me.mnuChangeGridStyle, Me.mnuSoundsGeneral, Me.MenuItem5, Me.mnuShowTimer, Me.mnuShowScoreAndRating, Me.mnuColorCodeGameScore, Me.MenuItem8, Me.mnuTapNHold})
        Me.HelpMenuItem = New MenuItem("Help")
        Me.mnuAbout = New MenuItem("About")
        Me.mnuCredits = New MenuItem("Credits")
        Me.MenuItem13 = New MenuItem("-")
        Me.mnuRegister = New MenuItem("Register")
        Me.MenuItem14 = New MenuItem("-")
        Me.mnuOtherTitles = New MenuItem("Other Titles")
        Me.mnuHelpMain = New MenuItem("Help", New MenuItem() {Me.HelpMenuItem, Me.mnuAbout, Me.mnuCredits, Me.MenuItem13, Me.mnuRegister, Me.MenuItem14, Me.mnuOtherTitles})
        Me.MainMenu1 = New MainMenu(New MenuItem() {Me.mnuNEW, Me.mnuTools, Me.mnuOptions, Me.mnuHelpMain})
        Me.cmContextMenu = New ContextMenu
        Me.ImageList1 = New ImageList With {.ImageSize = New Size(1, 1)}
        Me.mnuEraser = New ToolBarButton("Erase")
        Me.mnuTHint = New ToolBarButton("Hint")
        Me.ClockwiseButton = New ToolBarButton("Rotate")
        Me.GridStyleButton = New ToolBarButton("Style")
        Me.NowButton = New ToolBarButton("Pause")
        Me.ToolBar1 = New ToolBar With {.ImageList = Me.ImageList1, .Appearance = ToolBarAppearance.Flat, .ButtonSize = New Size(47, 22)}
        Me.ToolBar1.Buttons.AddRange(New ToolBarButton() {Me.mnuEraser, Me.mnuTHint, Me.ClockwiseButton, Me.GridStyleButton, Me.NowButton})
        Me.timRandom = New Timer(Me.components) With {.Interval = 100}
        Me.timRefreshGrid = New Timer(Me.components) With {.Interval = 1000, .Enabled = True}
        Me.timSnore = New Timer(Me.components) With {.Interval = 60000}
        Me.timSolvedIt = New Timer(Me.components) With {.Interval = 100}
        Me.timHideMenu = New Timer(Me.components) With {.Interval = 1000}
        Me.timHighlight = New Timer(Me.components) With {.Interval = 500, .Enabled = True}
        Me.picSuDokuGrid = New PictureBox With {.Bounds = New Rectangle(3, 32, 234, 234)}
        Me.picBigPause = New PictureBox With {.Bounds = Me.picSuDokuGrid.Bounds, .Visible = False}
        Me.picSplash = New PictureBox With {.Bounds = Me.picSuDokuGrid.Bounds, .Visible = False}
        Me.picNewKeypad = New PictureBox With {.Bounds = New Rectangle(3, 270, 234, 26)}
        Me.picTransforms = New PictureBox With {.Bounds = New Rectangle(3, 300, 208, 26)}
        Me.picNavigation = New PictureBox With {.Bounds = New Rectangle(213, 300, 24, 26)}
        Me.picInfo = New PictureBox With {.Bounds = New Rectangle(0, 0, 234, 20)}
        Me.fraInfo = New Panel With {.Bounds = New Rectangle(3, 330, 234, 20)}
        Me.fraInfo.Controls.Add(Me.picInfo)
        Me.btnEnterOwnOk = New Button With {.Bounds = New Rectangle(3, 330, 115, 20), .Text = "OK", .Visible = False}
        Me.btnEnterOwnCancel = New Button With {.Bounds = New Rectangle(122, 330, 115, 20), .Text = "Cancel", .Visible = False}
        Me.Label4 = New Label With {.Bounds = New Rectangle(8, 20, 218, 20), .Text = "Serial number:"}
        Me.lblSerial = New Label With {.Bounds = New Rectangle(8, 42, 218, 20)}
        Me.Label5 = New Label With {.Bounds = New Rectangle(8, 74, 218, 20), .Text = "Registration code:"}
        Me.txtRegistrationCode = New TextBox With {.Bounds = New Rectangle(8, 96, 218, 22)}
        Me.btnRegisterOK = New Button With {.Bounds = New Rectangle(8, 130, 100, 24), .Text = "OK"}
        Me.Button1 = New Button With {.Bounds = New Rectangle(126, 130, 100, 24), .Text = "Cancel"}
        Me.fraRegister = New Panel With {.Bounds = Me.picSuDokuGrid.Bounds, .BackColor = Color.White, .Visible = False}
        Me.fraRegister.Controls.AddRange(New Control() {Me.Label4, Me.lblSerial, Me.Label5, Me.txtRegistrationCode, Me.btnRegisterOK, Me.Button1})
        Me.ClientSize = New Size(240, 354)
        Me.Controls.AddRange(New Control() {Me.fraRegister, Me.picSplash, Me.picBigPause, Me.picSuDokuGrid, Me.picNewKeypad, Me.picTransforms, Me.picNavigation, Me.btnEnterOwnOk, Me.btnEnterOwnCancel, Me.fraInfo, Me.ToolBar1})
        Me.Menu = Me.MainMenu1
        Me.Text = "SuDoku"
    End Sub

#End Region

End Class
End Namespace
