' Runs a SuDoku game on a Windows CE form. Loading reads the saved level, grid style, transform,
' options and score through GetSetting under SuDoku, draws the keypad, pause and navigation strips
' into bitmaps, and starts a puzzle. A new puzzle is made in two steps: mnuNEW_Click paints a wait
' message, then timRandom_Tick uses intSolve to build a random full grid, empties cells while the
' solution stays unique, and hands the result to StartPuzzle. Play state lives in three 1-based
' arrays: btInitialGridPosition holds the givens, layer 0 of btCurrentPosition the player's grid
' and btCorrectAnswer the answer, while intCellX and intCellY mark the selected cell. Digits from
' the keypad, toolbar and context menu pass through EnterDigit and CheckSolved, and
' timSolvedIt_Tick scores a finished puzzle. SaveSettings writes the whole state back after each
' option or score change.
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsCE.Forms

Namespace App.Interop
Partial Public Class PuzzleForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Width in pixels of the rating bar in picInfo. timRefreshGrid_Tick fills the share of it that
    ''' the total points form of one million, so 250000 points fill CInt(105 * 0.25) = 26 pixels.
    ''' </summary>
    Const intRatingBarWidth As Integer = 105
    Dim strPortNumberFromRegistry As String = ""
    Dim strCommandLine As String = ""
    Dim strMixValueFromRegistry As String = ""
    Dim strApplicationPath As String = ""
    Dim blnRunningForTheFirstTime As Boolean
    Dim br_DarkDarkRed As New SolidBrush(Color.FromArgb(252, 88, 66))
    Dim br_DarkRed As New SolidBrush(Color.FromArgb(252, 161, 100))
    Dim strThermometerGreen As String = "Thermometer Green = "
    Dim strThermometerRed As String = "Thermometer Red = "
    ''' <summary>
    ''' When Color Code Game Score is checked, this brush fills the earned part of the rating bar
    ''' and br_ThermometerRed fills the rest. When it is unchecked, br_DarkGrey and white are used
    ''' instead.
    ''' </summary>
    Dim br_ThermometerGreen As New SolidBrush(Color.FromArgb(250, 248, 98))
    Dim br_ThermometerRed As New SolidBrush(Color.FromArgb(142, 248, 95))
    ''' <summary>
    ''' Fills the picBigPause cover that hides the grid while the game is paused.
    ''' </summary>
    Dim br_PausedBackground As New SolidBrush(Color.FromArgb(57, 54, 200))
    Dim br_DarkGrey As New SolidBrush(Color.FromArgb(170, 170, 170))
    ''' <summary>
    ''' Used for the wait message, the timer text in picInfo and the labels of the transform strip.
    ''' </summary>
    Dim fntSize9Bold As New Font("Comic Sans MS", 9, FontStyle.Bold)
    Dim br_Black As New SolidBrush(Color.Black)
    Dim sqlconnSu As SqlCeConnection
    Dim intCon As Integer
    Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
    Dim imgSr As IO.Stream
    Dim abc As System.Drawing.SizeF
    Dim strPuzzleTypeHeldInRegistry As String = ""
    Dim strGridStyleHeldInRegistry As String = ""
    Dim br_Thermometer As New SolidBrush(Color.White)
    Dim p_thermometer As New Pen(Color.White)
    Dim br_WhiteMarking As New SolidBrush(Color.Gray)
    Dim bm_Thermometer As Bitmap
    Dim bm_ThermometerBuffer As Bitmap
    ''' <summary>
    ''' Label that starts the score summary shown when picInfo is tapped.
    ''' </summary>
    Dim strThermometerTotalePossiblePoints1000000 As String = "Total Point = "
    Dim strThermometerGiveUp320000 As String = "Points/PuzzleTypes = "
    Dim br_PointsRed As New SolidBrush(Color.FromArgb(215, 0, 0))
    ''' <summary>
    ''' Draws the digits the player entered, so they stand apart from the givens, which are drawn in
    ''' black.
    ''' </summary>
    Dim br_PointsBlue As New SolidBrush(Color.FromArgb(0, 0, 215))
    Dim br_EasyPuzzlesNotSolved As New SolidBrush(Color.Black)
    Dim br_EasyPuzzlesSolved As New SolidBrush(Color.Black)
    Dim br_GridBorder As New SolidBrush(Color.FromArgb(100, 100, 100))
    Dim pen_GridBorder As New Pen(Color.FromArgb(100, 100, 100))
    Dim str_mnuOptions As String = "Message Setup"
    ''' <summary>
    ''' Prefix of the elapsed-time text drawn in picInfo while the timer is shown.
    ''' </summary>
    Dim str_frmMain_TimeLabelHintCount As String = "Time = "
    ''' <summary>
    ''' Together with the next string, forms the two-line message painted on picSplash while a
    ''' puzzle is built.
    ''' </summary>
    Dim str_PleaseWait_Conse1Time_Fetching As String = "Please waite"
    Dim str_PleaseWait_Conse2Time_Fetching As String = "... fetching up to one million puzzles."
    Dim p_BlackLine As New Pen(Color.Black)
    Dim dblTotalePossiblePoints As Double
    ''' <summary>
    ''' Points for solving a puzzle at a level, chosen by timSolvedIt_Tick from the level number:
    ''' Easy 5000, Medium 20000, Hard 80000. Very Hard and SuDoku Master both use the 320000 value,
    ''' and Simple uses intPointsGivenPerPuzzleType.
    ''' </summary>
    Const dblEasyPointPuzzel As Double = 5000
    Const dblMediumPointPuzzel As Double = 20000
    Const dblHardPointPuzzel As Double = 80000
    Const dblVeryHardPointPuzzel As Double = 320000
    ''' <summary>
    ''' Full scale of the rating bar. Totals above it are capped, so the bar never draws wider than
    ''' intRatingBarWidth.
    ''' </summary>
    Const dblOneMillionPoints As Double = 1000000
    Dim intScoreEasyPuzzles As Integer
    Dim intScoreMediumPuzzles As Integer
    ''' <summary>
    ''' Running total of points across all solved puzzles. It is read and written under the Score
    ''' key Points and only grows when a puzzle is solved without Solve It.
    ''' </summary>
    Dim dblThermometerPoints As Double
    Dim strPuzzleType As String
    ''' <summary>
    ''' Current level, 1 for Simple to 6 for SuDoku Master. It indexes the arrays in SetLevel,
    ''' timSolvedIt_Tick and mnuTools_Popup, so a stored value outside 1 to 6 makes SetLevel throw.
    ''' </summary>
    Dim intPuzzelTypeSlection As Integer
    ''' <summary>
    ''' Whole seconds spent paused in the current puzzle. picBigPause_Click adds one span per
    ''' resume, and dblTimeTaken subtracts the total.
    ''' </summary>
    Dim intTimeBeenPaused As Integer
    ''' <summary>
    ''' Set once the grid matches the answer. From then on dblTimeTaken returns the frozen
    ''' dblThermometerTime, and Cancel in own-puzzle entry keeps checking off.
    ''' </summary>
    Dim bln_SolvedAllCells As Boolean
    ''' <summary>
    ''' Share of the 81 cells timRandom_Tick tries to empty. At Medium, 0.55 * 81 = 44.55, so
    ''' building stops once 45 cells are empty.
    ''' </summary>
    Dim dblPercentageDifficulty As Double 'decimal %
    Dim intMax2Chosen As Integer
    Dim g_Dimension As Graphics
    Dim bm_easy As Bitmap
    Dim bm_medium As Bitmap
    Dim bm_hard As Bitmap
    Dim bm_vhard As Bitmap
    Dim intFrom As Integer
    Dim intResult As Integer
    Dim intTotalRundomChoice As Integer
    Dim intFirstTime As Integer
    ''' <summary>
    ''' Selected cell, column then row, each 1 to 9. It is set by grid taps and navigation and used
    ''' by EnterDigit, hints, the context menu and the highlight.
    ''' </summary>
    Dim intCellX As Integer = 1
    Dim intCellY As Integer = 1
    Dim bm_BigX As Bitmap
    Dim bm_Blank As Bitmap
    Dim intPartPauseCode As Integer
    Dim intTotalePauseCode As Integer
    Dim intPauseCodes As Integer
    Dim bm_Bomb As Bitmap
    Dim bm_2Black As Bitmap
    Dim bm_Numbers(9) As Bitmap
    Dim bm_FirstTime As Bitmap
    Dim intPreset As Integer = 1
    ''' <summary>
    ''' Seconds taken for the last solved puzzle. It is captured in CheckSolved just before
    ''' bln_SolvedAllCells is set.
    ''' </summary>
    Dim dblThermometerTime As Double
    Dim dblThermometerHintCount As Double
    Dim dtTimeStarted As Date
    Dim dtTimeHasBeenPaused As Date
    Dim dtTimeResumed As Date
    Dim intHintToUseIfSolvingOverFlows As Integer
    Dim intYourInt As Integer
    ''' <summary>
    ''' Registration attempts left. Each non-empty code entered uses one, and the OK button is
    ''' disabled at zero.
    ''' </summary>
    Dim intTriesLeft As Integer = 8
    ''' <summary>
    ''' Givens of the puzzle in play, indexed (column, row) from 1 to 9, with 0 for a cell the
    ''' player fills. Index 0 of each dimension goes unused. StartPuzzle replaces the whole array
    ''' with a clone.
    ''' </summary>
    Dim btInitialGridPosition(9, 9) As Integer 'recorded the initial puzzle numbers
    ''' <summary>
    ''' Layer 0 is the grid as the player sees it, givens included. While an own puzzle is being
    ''' entered, layers 1 to 3 keep the player's grid, the givens and the answer of the puzzle that
    ''' was in play.
    ''' </summary>
    Dim btCurrentPosition(9, 9, 9) As Byte 'records the current positions of the grid
    ''' <summary>
    ''' Holds "SolveIt" after Solve It fills the grid, so timSolvedIt_Tick awards no points. It is
    ''' cleared by StartPuzzle.
    ''' </summary>
    Dim strHintClickOrSolveIt As String = ""
    Dim bt_PresetListOfPossibleOptionValues(9, 9) As Byte
    ''' <summary>
    ''' Last full solution intSolve found, stored as a fresh clone each time. Callers read it right
    ''' after a call that returned 1 or more.
    ''' </summary>
    Dim intGridSetGridList(9, 9) As Integer
    ''' <summary>
    ''' Answer of the puzzle in play in the same (column, row) layout. CheckSolved compares layer 0
    ''' against it, and hints copy from it.
    ''' </summary>
    Dim btCorrectAnswer(9, 9) As Byte
    Dim strPuzzleNumberAndPosition As String
    Dim strNewPresetNumberAndPosition As String
    Dim strPresetNumberAndPosition As String
    Dim strMultipleSolutionNumberAndPosition As String
    Dim intNodes2TunsThroughLoopForSingleSolution As Integer
    Dim intNodes2TunsThroughLoopForDoubleSolution As Integer
    Dim intPosition As Integer
    Dim strExportCommaDelimateText As String = ""
    Dim strExportCommaDelimateTextUnsolved As String = ""
    Dim strExportCommaDelimateTextSolved As String = ""
    Dim intDimentionAX As Integer
    Dim intDimentionAY As Integer
    Dim intDimentionAZ As Integer
    Dim intCounter As Integer
    Dim strPuzzleLableHeldInRegistry As String
    Dim fntSize14Bold As New Font("", 14, FontStyle.Bold)
    Dim bln_TimeForcedToStart As Boolean
    Const dblOnehundredDegrees As Double = 0.01745
    ''' <summary>
    ''' Count of puzzles solved without Solve It. It is stored under the Score key Solved, and
    ''' picInfo_MouseDown reads it to decide whether any times exist to show.
    ''' </summary>
    Dim intHypotenuseThermoterSolvedPuzzles As Double
    Dim intThermometerStartX As Integer
    Dim intThermometerStartY As Integer
    Dim intThermometerEndX As Integer
    Dim intThermometerEndY As Integer
    Dim intThermometerYadjust As Integer
    Dim intThermometerWidth As Integer
    Dim g_GraphicsFromBitmap As Graphics
    Dim bm_BitmapFromGraphics As Bitmap
    Dim fac_Factor As CellInfo
    Dim ScoreRecords() As ScoreRecord
    Dim dblConversionFactor As Double
    Dim bln_ThermometerHice As Boolean
    ''' <summary>
    ''' Grid style 1 to 14 and the starting value before the saved style is applied. SetGridStyle
    ''' turns it into the background and shading colours.
    ''' </summary>
    Dim intSelectedGridStyle As Integer = 8
    Dim intDimentionBX As Integer
    Dim intDimentionBY As Integer
    Dim intDimentionBZ As Integer
    Dim intRowAMinus1 As Integer
    Dim intselectedDimentionAX As Integer = 1
    Dim intselectedDimentionAY As Integer = 1
    Dim intselectedDimentionAZ As Integer = 1
    Dim intTempCellx As Integer = 1
    Dim intTempCellY As Integer = 1
    Dim bln_NumbersInsteadOfCodes As Boolean
    Dim i As Object
    ''' <summary>
    ''' Longest solve time in seconds, held as text, with "" until the first solve. strTime holds
    ''' the shortest in the same form.
    ''' </summary>
    Dim strWorstScore As String
    Dim worstscore As String()
    Dim str_frmMain_HighScore As String = "Ten Best All Time"
    Dim str_mnuSolveIt As String = "In Development"
    Dim str_frmMain_RecordOfWorstTenTimesAnd10TimesWhichArereSolved As String = "Record Of Worst And Best Times"
    Dim fntSize12 As New Font("", 12, FontStyle.Regular)
    Dim bln_VeryHard As Boolean
    Dim pen_Highlight1 As New Pen(Color.FromArgb(225, 0, 0))
    Dim pen_Black As New Pen(Color.FromArgb(0, 0, 0))
    Dim pen_Highlight2 As New Pen(Color.FromArgb(225, 0, 0))
    Dim pen_Highlight3 As New Pen(Color.FromArgb(225, 0, 0))
    Dim pen_Highlight4 As New Pen(Color.FromArgb(225, 0, 0))
    Dim pen_Highlight5 As New Pen(Color.FromArgb(225, 0, 0))
    Dim intHighlightStyle As Integer = 1
    Dim pen_Blue As New Pen(Color.Blue)
    Dim pen_LightSteelBlue As New Pen(Color.LightSteelBlue)
    Dim clrBackground As Color
    Dim clrForeground As Color
    Dim str_mnuVeryHard As String = "Very Hard"
    Dim str_mnuHard As String = "Hard"
    Dim str_RegularlyUsedNounsColorBrailFurnitureHatBootGloveDeviceVery As String = "Color Braille Hammer Hat Boot Glove Device Dice"
    Dim clrStyle1 As Color
    Dim clrStyle2 As Color
    Dim clrStyle3 As Color
    Dim clrStyle4 As Color
    Dim clrStyle5 As Color
    Dim clrStyle6 As Color
    Dim clrStyle7 As Color
    Dim clrStyle8 As Color
    Dim str_Baby As String = "Baby"
    Dim intTemp As Integer
    Dim intTemp1 As Integer
    Dim intTemp2 As Integer
    Dim bm_TransformImage As Bitmap
    Dim bm_Diet2Holder As Bitmap
    Dim bm_Background As Bitmap
    Dim g_Graphics As Graphics
    Dim gr_buffer As Graphics
    Dim bm_buffer As Bitmap
    ''' <summary>
    ''' Transform 1 to 8 last chosen on the strip. It is drawn highlighted by DrawTransforms and
    ''' saved with the options.
    ''' </summary>
    Dim intSelectedTransform As Integer = 7
    ''' <summary>
    ''' Mirror of fac_complete.SoundsEnabled. It is loaded with it and flipped together with it in
    ''' mnuSoundsOnOrOff_Click.
    ''' </summary>
    Dim bln_SoundOnOrOff As Boolean = False
    ''' <summary>
    ''' Yellow fill for the selected grid cell and for the selected transform on the strip.
    ''' </summary>
    Dim Br_Diet1 As New SolidBrush(Color.Yellow)
    Dim Br_Diet2 As New SolidBrush(Color.Yellow)
    Dim Br_Diet3 As New SolidBrush(Color.Black)
    Dim Br_Diet4 As New SolidBrush(Color.Black)
    Dim br_Numbers As New SolidBrush(Color.Black)
    Dim br_LightGray As New SolidBrush(Color.LightGray)
    Dim br_Gray As New SolidBrush(Color.Gray)
    Dim intFontScale As Integer = 4
    Dim pen_Gray As New Pen(Color.Gray)
    Dim bln_timHideMenuTopPart As Boolean
    Dim intMenuHeight As Integer = 26
    Dim intClickCount As Integer
    Dim lev1() As String
    Dim lev2() As String
    Dim lev3() As String
    ''' <summary>
    ''' Shortest solve time in seconds, held as text, with "" until the first solve. It is compared
    ''' through CDbl in timSolvedIt_Tick.
    ''' </summary>
    Dim strTime As String
    Dim intSplit As Integer
    Dim str_ThermometerActualTimeAtBestWorstLable As String = "-- Best and Worst Time Taken ---"
    Dim strHighLightHeldInRegistry As String
    Dim str_BackGroundColourHeldInRegistery As String
    Dim strTransformHeldInRegistry As String
    Dim intOwnerShip As Integer
    ''' <summary>
    ''' Flipped on each timHighlight tick. The selected cell is filled only while this is False, so
    ''' the highlight blinks at the timer's rate.
    ''' </summary>
    Dim bln_Diode As Boolean
    Dim bln_BackGroundColour As Boolean
    ''' <summary>
    ''' Points for a Simple puzzle. It sits first in the level array of timSolvedIt_Tick, ahead of
    ''' the Easy to Very Hard constants.
    ''' </summary>
    Const intPointsGivenPerPuzzleType As Integer = 50
    Dim intRow As Integer
    Dim intCollum As Integer
    Dim intRowCurrentMinus1 As Integer
    Dim intCurrentRow As Integer
    Dim intNextY As Integer
    Dim intYaxis As Integer
    Dim intTemp3 As Integer
    Dim intTemp4 As Integer
    Dim intTemp5 As Integer
    Dim intTemp6 As Integer
    Dim intTemp7 As Integer
    Dim intAbove As Integer
    Dim intTemp9 As Integer
    Dim intTemp8 As Integer = 2
    Dim strDefaultPuzzleHolderList(,) As String
    Dim strHintList(,) As String
    Dim intNoteTime As Integer = 0
    Dim intTimerTime As Integer
    Dim intMarkerList(,) As Integer
    Dim intNumberOfInputTimers As Integer
    ''' <summary>
    ''' Cell count used when shuffling cells, setting the share to empty, and stepping round the
    ''' grid in picNavigation_Click.
    ''' </summary>
    Dim intNumberOfCells As Integer = 81
    Dim SplitText As String()
    Dim SplitText2 As String()
    Dim SplitText3 As String()
    Dim intMarkerListWhichNumber() As Integer
    Dim intFirstIdleTimer As Integer
    Dim strCellMarking(,,) As String
    Dim strSolvedTimesResultList(,) As String
    Dim strSolvedTimesTimeList(,) As String
    Dim strUnsolvedTimesResultList(,) As String
    Const strDigits As String = "123456789"
    Dim str_WorstTimeHeldInRegistry As String = "Worst Time Held In Registry   ="
    Dim strEasyPuzzlesSolved As String
    Dim strTextTimer As String
    Dim strImageTimer As String
    Dim strPuzzleNumberAndPositionMediumToUse As String
    Dim strCurrentGridRefreshTime As String
    Dim intGridSize As Integer = 9
    Dim dblFontScale As Double
    Dim dblProportionOfOneMillion As Double
    Dim dblPointsPerMinute As Double
    Dim Pen1 As New Pen(Color.FromArgb(60, 60, 60))
    Dim Pen2 As New Pen(Color.FromArgb(100, 100, 100))
    Dim Pen3 As New Pen(Color.FromArgb(140, 140, 140))
    Dim Pen4 As New Pen(Color.FromArgb(180, 180, 180))
    Dim str_frmMain_mnuColorCodeGameScore As String = "Color Code Game Score"
    Dim bln_AutoCheck As Boolean
    Dim str_frmMain_mnuSounds As String = "Play Sounds"
    Dim str_mnuHideMenuTitles As String = "Hide Menu Titles"
    Dim str_mnuRevealMenuTitles As String = "Reveal Menu Titles"
    Dim str_mnuTransformSound As String = "Transform Sound"
    Dim Br_D1 As New SolidBrush(Color.White)
    Dim Br_D2 As New SolidBrush(Color.White)
    Dim Br_D3 As New SolidBrush(Color.White)
    Dim Br_D4 As New SolidBrush(Color.White)
    Dim str_mnuChangeGridStyle As String = "Change Grid Style"
    ''' <summary>
    ''' While True, the Register item is disabled and About leaves out the Unregistered line.
    ''' </summary>
    Dim bln_IsOrIsNotRegistered As Boolean
    ''' <summary>
    ''' All options in one structure. Load fills its Boolean fields by reflection, and each toggle
    ''' handler changes one field in place before ShowOptions and SaveSettings.
    ''' </summary>
    Dim fac_complete As GameOptions
    Dim txtStyle As TextStyle = New TextStyle

    Public Declare Unicode Function CreateProcess Lib "Coredll" (ByVal pszImageName As String, ByVal pszCmdLine As String, ByVal psaProcess As IntPtr, ByVal psaThread As IntPtr, ByVal fInheritHandles As Boolean, ByVal fdwCreate As Integer, ByVal pvEnvironment As IntPtr, ByVal pszCurDir As IntPtr, ByVal psiStartInfo As IntPtr, ByVal pProcInfo As IntPtr) As Integer

    Public Declare Ansi Function KernelIoControl Lib "Coredll" (ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal lpOutBuf As IntPtr, ByVal nOutBufSize As Integer, ByRef lpBytesReturned As Integer) As Integer

    <DllImport("coredll.dll", EntryPoint:="SetCleanRebootFlag", SetLastError:=True)> _
    Public Shared Sub SetCleanRebootFlag()
    End Sub

    <DllImport("coredll.dll", EntryPoint:="KernelIoControl")> _
    Public Shared Function KernelIoControl(ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal buf As Byte(), ByVal nOutBufSize As Integer, ByRef lpBytesReturned As Integer) As Integer
    End Function

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler Me.Load, AddressOf PuzzleForm_Load
        ' The controls these lines reach are created by InitializeComponent, so the wiring has to
        ' stay after that call; otherwise AddHandler would meet fields that are still Nothing.
        AddHandler Me.Activated, AddressOf PuzzleForm_Activated
        AddHandler Me.Deactivate, AddressOf PuzzleForm_Deactivate
        AddHandler mnuSolveIt.Click, AddressOf mnuSolveIt_Click
        AddHandler picSuDokuGrid.MouseDown, AddressOf picSuDokuGrid_MouseDown
        AddHandler mnuAbout.Click, AddressOf mnuAbout_Click
        AddHandler mnuCredits.Click, AddressOf mnuCredits_Click
        AddHandler HelpMenuItem.Click, AddressOf HelpMenuItem_Click
        AddHandler mnuRegister.Click, AddressOf mnuRegister_Click
        AddHandler mnuOtherTitles.Click, AddressOf mnuOtherTitles_Click
        AddHandler mnuTools.Click, AddressOf mnuTools_Click
        AddHandler mnuTools.Popup, AddressOf mnuTools_Popup
        AddHandler txtRegistrationCode.GotFocus, AddressOf txtRegistrationCode_GotFocus
        AddHandler btnRegisterOK.Click, AddressOf btnRegisterOK_Click
        AddHandler timRandom.Tick, AddressOf timRandom_Tick
        AddHandler ToolBar1.ButtonClick, AddressOf ToolBar1_ButtonClick
        AddHandler mnuSoundsOnOrOff.Click, AddressOf mnuSoundsOnOrOff_Click
        AddHandler timRefreshGrid.Tick, AddressOf timRefreshGrid_Tick
        AddHandler mnuStyle1.Click, AddressOf mnuStyle1_Click
        AddHandler mnuStyle2.Click, AddressOf mnuStyle2_Click
        AddHandler mnuStyle3.Click, AddressOf mnuStyle3_Click
        AddHandler mnuStyle4.Click, AddressOf mnuStyle4_Click
        AddHandler mnuStyle5.Click, AddressOf mnuStyle5_Click
        AddHandler mnuStyle6.Click, AddressOf mnuStyle6_Click
        AddHandler mnuStyle7.Click, AddressOf mnuStyle7_Click
        AddHandler mnuStyle8.Click, AddressOf mnuStyle8_Click
        AddHandler mnuStyle9.Click, AddressOf mnuStyle9_Click
        AddHandler mnuShowTimer.Click, AddressOf mnuShowTimer_Click
        AddHandler picInfo.MouseDown, AddressOf picInfo_MouseDown
        AddHandler mnuNEW.Click, AddressOf mnuNEW_Click
        AddHandler mnuShowScoreAndRating.Click, AddressOf mnuShowScoreAndRating_Click
        AddHandler picBigPause.Click, AddressOf picBigPause_Click
        AddHandler timSnore.Tick, AddressOf timSnore_Tick
        AddHandler mnuEasy.Click, AddressOf mnuEasy_Click
        AddHandler mnuMedium.Click, AddressOf mnuMedium_Click
        AddHandler mnuSuDokuMaster.Click, AddressOf mnuSuDokuMaster_Click
        AddHandler mnuEnterNewSuDoku.Click, AddressOf mnuEnterNewSuDoku_Click
        AddHandler mnuStyle10.Click, AddressOf mnuStyle10_Click
        AddHandler mnuStyle11.Click, AddressOf mnuStyle11_Click
        AddHandler mnuStyle12.Click, AddressOf mnuStyle12_Click
        AddHandler mnuStartupSound.Click, AddressOf mnuStartupSound_Click
        AddHandler mnuCloseSound.Click, AddressOf mnuCloseSound_Click
        AddHandler mnuTransformSound.Click, AddressOf mnuTransformSound_Click
        AddHandler mnuGridClickSound.Click, AddressOf mnuGridClickSound_Click
        AddHandler mnuHintSound.Click, AddressOf mnuHintSound_Click
        AddHandler mnuUndoSound.Click, AddressOf mnuUndoSound_Click
        AddHandler picNavigation.Click, AddressOf picNavigation_Click
        AddHandler mnuExportTextFile.Click, AddressOf mnuExportTextFile_Click
        AddHandler mnuExitSudoku.Click, AddressOf mnuExitSudoku_Click
        AddHandler mnuHelpMain.Click, AddressOf mnuHelpMain_Click
        AddHandler mnuHelpMain.Popup, AddressOf mnuHelpMain_Popup
        AddHandler mnuSimple.Click, AddressOf mnuSimple_Click
        AddHandler mnuVeryHard.Click, AddressOf mnuVeryHard_Click
        AddHandler mnuHard.Click, AddressOf mnuHard_Click
        AddHandler mnuColorCodeGameScore.Click, AddressOf mnuColorCodeGameScore_Click
        AddHandler picTransforms.MouseDown, AddressOf picTransforms_MouseDown
        AddHandler btnEnterOwnOk.Click, AddressOf btnEnterOwnOk_Click
        AddHandler btnEnterOwnCancel.Click, AddressOf btnEnterOwnCancel_Click
        AddHandler timHighlight.Tick, AddressOf timHighlight_Tick
        AddHandler picNewKeypad.MouseDown, AddressOf picNewKeypad_MouseDown
        AddHandler mnuStyle13.Click, AddressOf mnuStyle13_Click
        AddHandler timSolvedIt.Tick, AddressOf timSolvedIt_Tick
        AddHandler cmContextMenu.Popup, AddressOf cmContextMenu_Popup
        AddHandler mnuTapNHold.Click, AddressOf mnuTapNHold_Click
        AddHandler Button1.Click, AddressOf Button1_Click
        AddHandler mnuStyle14.Click, AddressOf mnuStyle14_Click
    End Sub

#Region " Game "

    ' Reads the saved options and level, prepares the drawing bitmaps and starts a new puzzle.
    Private Sub PuzzleForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Seeds Rnd from the system timer. Rnd orders the cells to empty and picks the solver's
        ' first digit, so each run builds different puzzles.
        Randomize()
        ' Gives each picture box its own blank bitmap of its size. Every later drawing goes into
        ' these images through Graphics.FromImage, so this has to run before any Draw method or
        ' timRefreshGrid_Tick.
        For Each pic As PictureBox In New PictureBox() {picSuDokuGrid, picBigPause, picSplash, picNewKeypad, picTransforms, picNavigation, picInfo}
            pic.Image = New Bitmap(pic.Width, pic.Height)
        Next
        ' Draws nine 26-pixel keys in a row. picNewKeypad_MouseDown maps a tap back with e.X \ 26
        ' + 1, so X = 60 gives 60 \ 26 = 2 and digit 3, whose key starts at 52.
        Using g As Graphics = Graphics.FromImage(picNewKeypad.Image)
            g.Clear(Color.White)
            For intDigit As Integer = 1 To 9
                g.DrawRectangle(pen_GridBorder, (intDigit - 1) * 26, 0, 25, 25)
                g.DrawString(CStr(intDigit), fntSize12, br_Black, (intDigit - 1) * 26 + 6, 3)
            Next
        End Using
        Using g As Graphics = Graphics.FromImage(picBigPause.Image)
            g.FillRectangle(br_PausedBackground, 0, 0, picBigPause.Width, picBigPause.Height)
            g.DrawString("Paused", fntSize14Bold, Brushes.White, 75, 100)
        End Using
        Using g As Graphics = Graphics.FromImage(picNavigation.Image)
            g.Clear(Color.White)
            g.DrawString("»", fntSize14Bold, br_Black, 0, 0)
        End Using
        ' With no saved level the default "3" gives Medium. Stored text that is not a number makes
        ' CInt throw here.
        strPuzzleTypeHeldInRegistry = GetSetting("SuDoku", "Options", "PuzzleType", "3")
        intPuzzelTypeSlection = CInt(strPuzzleTypeHeldInRegistry)
        strGridStyleHeldInRegistry = GetSetting("SuDoku", "Options", "GridStyle", "8")
        strTransformHeldInRegistry = GetSetting("SuDoku", "Options", "Transform", "7")
        intSelectedTransform = CInt(strTransformHeldInRegistry)
        ' GameOptions is a structure. FieldInfo.SetValue on it directly would change only a boxed
        ' copy, so it is boxed once into objOptions, every field is set on that same box, and the
        ' box is copied back below.
        Dim objOptions As ValueType = fac_complete
        ' Only Boolean fields are read, each under its own field name with "False" as the default.
        ' Double, Integer and Object fields keep their default values.
        For Each fld As Reflection.FieldInfo In GetType(GameOptions).GetFields()
            If fld.FieldType Is GetType(Boolean) Then fld.SetValue(objOptions, CBool(GetSetting("SuDoku", "Options", fld.Name, "False")))
        Next
        fac_complete = objOptions
        bln_SoundOnOrOff = fac_complete.SoundsEnabled
        mnuColorCodeGameScore.Checked = CBool(GetSetting("SuDoku", "Options", "ColorCodeGameScore", "False"))
        ' Scores are read before SetGridStyle and SetLevel run, because both call SaveSettings;
        ' reading them later would let the zero and empty defaults overwrite the stored points and
        ' times.
        dblThermometerPoints = CDbl(GetSetting("SuDoku", "Score", "Points", "0"))
        intHypotenuseThermoterSolvedPuzzles = CDbl(GetSetting("SuDoku", "Score", "Solved", "0"))
        strTime = GetSetting("SuDoku", "Score", "BestTime", "")
        strWorstScore = GetSetting("SuDoku", "Score", "WorstTime", "")
        ShowOptions()
        DrawTransforms()
        ' The saved style is applied before the level. SetLevel starts the first puzzle, whose
        ' DrawGrid needs the style's colours already set.
        SetGridStyle(CInt(strGridStyleHeldInRegistry))
        SetLevel(intPuzzelTypeSlection)
    End Sub

    Private Sub mnuSimple_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetLevel(1)
    End Sub

    Private Sub mnuEasy_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetLevel(2)
    End Sub

    Private Sub mnuMedium_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetLevel(3)
    End Sub

    Private Sub mnuHard_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetLevel(4)
    End Sub

    Private Sub mnuVeryHard_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetLevel(5)
    End Sub

    Private Sub mnuSuDokuMaster_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetLevel(6)
    End Sub

    ' Sets the level (1 Simple to 6 SuDoku Master), saves it and starts a new puzzle at it.
    Private Sub SetLevel(ByVal intLevel As Integer)
        ' intLevel must be 1 to 6. Zero or seven makes the array lookups below throw after the
        ' level field has already changed.
        intPuzzelTypeSlection = intLevel
        ' Level 4, for example, takes the name from str_mnuHard and the share 0.6, so about 0.6 *
        ' 81 = 48.6, that is 49 cells, are emptied.
        strPuzzleType = New String() {"Simple", "Easy", "Medium", str_mnuHard, str_mnuVeryHard, "SuDoku Master"}(intLevel - 1)
        dblPercentageDifficulty = New Double() {0.35, 0.45, 0.55, 0.6, 0.65, 0.7}(intLevel - 1)
        ' Saves before the new puzzle starts, so the chosen level is the one loaded on the next
        ' start.
        SaveSettings()
        mnuNEW_Click(Nothing, Nothing)
    End Sub

    ' The one settings save, under the application name SuDoku: the level, grid style, transform,
    ' every option of fac_complete, the total points, the puzzles solved and the best and worst times.
    Private Sub SaveSettings()
        ' SaveSetting stores text, so numbers and Booleans below are turned into strings
        ' implicitly. Load reads them back with CInt, CBool and CDbl.
        strPuzzleTypeHeldInRegistry = CStr(intPuzzelTypeSlection)
        strGridStyleHeldInRegistry = CStr(intSelectedGridStyle)
        strTransformHeldInRegistry = CStr(intSelectedTransform)
        SaveSetting("SuDoku", "Options", "PuzzleType", strPuzzleTypeHeldInRegistry)
        SaveSetting("SuDoku", "Options", "GridStyle", strGridStyleHeldInRegistry)
        SaveSetting("SuDoku", "Options", "Transform", strTransformHeldInRegistry)
        For Each fld As Reflection.FieldInfo In GetType(GameOptions).GetFields()
            ' Mirrors the reflection loop in PuzzleForm_Load, so a Boolean field added to
            ' GameOptions is stored and read back with no other change.
            If fld.FieldType Is GetType(Boolean) Then SaveSetting("SuDoku", "Options", fld.Name, fld.GetValue(fac_complete))
        Next
        ' Color Code Game Score is not a GameOptions field, so its menu check is stored on its
        ' own.
        SaveSetting("SuDoku", "Options", "ColorCodeGameScore", mnuColorCodeGameScore.Checked)
        SaveSetting("SuDoku", "Score", "Points", dblThermometerPoints)
        SaveSetting("SuDoku", "Score", "Solved", intHypotenuseThermoterSolvedPuzzles)
        SaveSetting("SuDoku", "Score", "BestTime", strTime)
        SaveSetting("SuDoku", "Score", "WorstTime", strWorstScore)
    End Sub

    ' Shows the please-wait message on picSplash; timRandom_Tick then builds the puzzle, so the
    ' message paints first.
    Private Sub mnuNEW_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Using g As Graphics = Graphics.FromImage(picSplash.Image)
            g.Clear(Color.White)
            g.DrawString(str_PleaseWait_Conse1Time_Fetching & vbCrLf & str_PleaseWait_Conse2Time_Fetching, fntSize9Bold, br_Black, New RectangleF(8, 80, picSplash.Width - 16, 80))
        End Using
        picSplash.Visible = True
        picSplash.BringToFront()
        ' Refresh paints the message now. The long build runs on timRandom's tick after this
        ' handler returns, so the message is already on screen while the grid is made.
        picSplash.Refresh()
        ' The timer is a one-shot here, because its tick stops it first.
        timRandom.Start()
    End Sub

    ' Builds a new puzzle: a random full grid, then cells emptied in random order, each only while
    ' the puzzle keeps exactly one solution, until the level's share of the cells is empty.
    Private Sub timRandom_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stopped first, so one start of the timer builds one puzzle.
        timRandom.Stop()
        ' The build runs inside a GoFreeze Using block, so the object is disposed as soon as the
        ' puzzle is started or the build fails.
        Using New JalveVex.SuDoku.GoFreeze(True, Me)
            ' Solving an all-empty grid with a stop at 1 and random digit order leaves one random
            ' full grid in intGridSetGridList.
            intSolve(New Integer(9, 9) {}, 1, True)
            ' intAnswer holds the array intSolve cloned. Later solver calls put new clones in
            ' intGridSetGridList instead of changing this one, so intAnswer stays the full grid
            ' while intGrid loses cells.
            Dim intAnswer(,) As Integer = intGridSetGridList, intGrid(,) As Integer = intAnswer.Clone()
            Dim intEmpty As Integer = 0
            ' Shuffles the cell numbers 0 to 80, so each cell is tried once. Cell 40 maps to
            ' column 40 Mod 9 + 1 = 5 and row 40 \ 9 + 1 = 5, the centre.
            For Each intCell As Integer In Enumerable.Range(0, intNumberOfCells).OrderBy(Function(c) Rnd())
                ' Stops at the level's target. If every cell has been tried before the target is
                ' reached, the puzzle keeps more givens than the level asks for.
                If intEmpty >= dblPercentageDifficulty * intNumberOfCells Then Exit For
                Dim intX As Integer = intCell Mod 9 + 1, intY As Integer = intCell \ 9 + 1, intDigit As Integer = intGrid(intX, intY)
                intGrid(intX, intY) = 0
                ' A stop at 2 tells one solution apart from several. Only a count of exactly 1
                ' keeps the cell empty; otherwise the digit goes back.
                If intSolve(intGrid, 2) = 1 Then intEmpty += 1 Else intGrid(intX, intY) = intDigit
            Next
            StartPuzzle(intGrid, intAnswer)
        End Using
    End Sub

    ' Starts play with intGrid as the givens and intAnswer as the answer.
    Private Sub StartPuzzle(ByVal intGrid(,) As Integer, ByVal intAnswer(,) As Integer)
        ' Cloned, so later changes to the caller's array do not reach the givens.
        btInitialGridPosition = intGrid.Clone()
        For intX As Integer = 1 To 9
            For intY As Integer = 1 To 9
                ' The player's grid starts as the givens, with every other cell empty.
                btCurrentPosition(intX, intY, 0) = intGrid(intX, intY)
                btCorrectAnswer(intX, intY) = intAnswer(intX, intY)
            Next
        Next
        bln_SolvedAllCells = False
        ' Turns checking on for the new puzzle. It is off after a solve and while an own puzzle is
        ' being entered.
        bln_AutoCheck = True
        strHintClickOrSolveIt = ""
        dtTimeStarted = Now
        intTimeBeenPaused = 0
        picBigPause.Visible = False
        ' Stop then Start restarts the idle count, so the timSnore pause comes a full interval
        ' after the last activity. The tap handlers restart it the same way.
        timSnore.Stop()
        timSnore.Start()
        picSplash.Visible = False
        DrawGrid()
    End Sub

    ' The one solver: counts the solutions of intGrid (0 for an empty cell, 1 to 9 for x and y),
    ' stopping at intStopAt, digits tried in random order when blnRandomOrder is set. A solution
    ' found is left in intGridSetGridList; intGrid is given back as it came.
    Private Function intSolve(ByVal intGrid(,) As Integer, ByVal intStopAt As Integer, Optional ByVal blnRandomOrder As Boolean = False) As Integer
        ' The empty cell with the fewest digits that fit is tried next.
        Dim intBestX, intBestY As Integer, intBest As Integer = 10
        ' Scans every cell. Empty ones are ranked by how many digits fit, and filled ones are
        ' checked against the rest, so a grid with a clash returns 0 at once.
        For intX As Integer = 1 To 9
            For intY As Integer = 1 To 9
                If intGrid(intX, intY) = 0 Then
                    Dim intCount As Integer = 0
                    For intDigit As Integer = 1 To 9
                        If blnDigitFits(intGrid, intX, intY, intDigit) Then intCount += 1
                    Next
                    ' A strict less-than keeps the first cell with the fewest options. A cell with
                    ' no fitting digit sets intBest to 0, and the loop below then finds nothing
                    ' and returns 0.
                    If intCount < intBest Then intBest = intCount : intBestX = intX : intBestY = intY
                ElseIf Not blnDigitFits(intGrid, intX, intY, intGrid(intX, intY)) Then
                    Return 0
                End If
            Next
        Next
        ' No empty cell was found and no clash, so the grid is a full valid solution. It is cloned
        ' because backtracking above will empty these cells again.
        If intBest = 10 Then
            intGridSetGridList = intGrid.Clone()
            Return 1
        End If
        ' The starting digit is 0 to 8 and the tries rotate from it: with intFirst = 6 the order
        ' is 7, 8, 9, 1 and on to 6. Without random order it is 1 to 9.
        Dim intFound As Integer = 0, intFirst As Integer = If(blnRandomOrder, CInt(Int(Rnd() * 9)), 0)
        For intTry As Integer = 0 To 8
            Dim intDigit As Integer = (intFirst + intTry) Mod 9 + 1
            ' Stops trying once enough solutions are counted. Each deeper call is asked only for
            ' the number still missing, so the total never passes intStopAt: with a stop of 2 and
            ' one found, the next branch looks for one more.
            If intFound < intStopAt AndAlso blnDigitFits(intGrid, intBestX, intBestY, intDigit) Then
                intGrid(intBestX, intBestY) = intDigit
                intFound += intSolve(intGrid, intStopAt - intFound, blnRandomOrder)
                intGrid(intBestX, intBestY) = 0
            End If
        Next
        Return intFound
    End Function

    ' A digit fits a cell when no other cell of its row, column or 3 x 3 box holds it.
    Private Function blnDigitFits(ByVal intGrid(,) As Integer, ByVal intX As Integer, ByVal intY As Integer, ByVal intDigit As Integer) As Boolean
        For intK As Integer = 1 To 9
            ' Walks the box cells with the same counter. For cell (5, 8) and intK = 4, intBoxX = 3
            ' + 0 + 1 = 4 and intBoxY = 6 + 1 + 1 = 8, giving cell (4, 8).
            Dim intBoxX As Integer = ((intX - 1) \ 3) * 3 + (intK - 1) Mod 3 + 1, intBoxY As Integer = ((intY - 1) \ 3) * 3 + (intK - 1) \ 3 + 1
            ' The cell itself is skipped in its row, column and box, so a filled cell can be
            ' checked against its own digit. intSolve relies on this to detect clashes.
            If (intK <> intX AndAlso intGrid(intK, intY) = intDigit) OrElse (intK <> intY AndAlso intGrid(intX, intK) = intDigit) OrElse _
               ((intBoxX <> intX OrElse intBoxY <> intY) AndAlso intGrid(intBoxX, intBoxY) = intDigit) Then Return False
        Next
        Return True
    End Function

    ' The player's grid as it stands, for the solver.
    Private Function intCurrentGrid() As Integer(,)
        ' Copies layer 0 into a 2-D Integer array, the shape the solver and blnDigitFits take, so
        ' they can work on it without touching btCurrentPosition.
        Dim intGrid(9, 9) As Integer
        For intX As Integer = 1 To 9
            For intY As Integer = 1 To 9
                intGrid(intX, intY) = btCurrentPosition(intX, intY, 0)
            Next
        Next
        Return intGrid
    End Function

    ' Draws the grid from the arrays: the style's colours, givens in black and the player's digits
    ' in blue, the selected cell highlighted while the highlight is on.
    Private Sub DrawGrid()
        Using g As Graphics = Graphics.FromImage(picSuDokuGrid.Image), br_Shade As New SolidBrush(clrForeground)
            g.Clear(clrBackground)
            For intX As Integer = 1 To 9
                For intY As Integer = 1 To 9
                    ' Each cell is 26 pixels, so the grid covers 9 * 26 = 234 pixels, matching the
                    ' tap mapping in picSuDokuGrid_MouseDown.
                    Dim rect As New Rectangle((intX - 1) * 26, (intY - 1) * 26, 26, 26)
                    ' Shades boxes whose box column plus box row is odd, a checkerboard: cell (4,
                    ' 1) lies in box (1, 0) and is shaded, while the corner and centre boxes are
                    ' not.
                    If ((intX - 1) \ 3 + (intY - 1) \ 3) Mod 2 = 1 Then g.FillRectangle(br_Shade, rect)
                    ' The selected cell is filled before its border and digit are drawn, so both
                    ' stay visible on top of the highlight.
                    If intX = intCellX AndAlso intY = intCellY AndAlso Not bln_Diode Then g.FillRectangle(Br_Diet1, rect)
                    g.DrawRectangle(pen_Gray, rect)
                    ' Digits the puzzle started with use the black brush and the player's own
                    ' digits the blue one, decided by whether the cell holds a given.
                    If btCurrentPosition(intX, intY, 0) > 0 Then g.DrawString(CStr(btCurrentPosition(intX, intY, 0)), fntSize12, If(btInitialGridPosition(intX, intY) > 0, br_Black, br_PointsBlue), rect.X + 5, rect.Y + 3)
                Next
            Next
            ' The thick box lines at 0, 78, 156 and 234 pixels are drawn as rectangles one pixel
            ' wide, so they stand out from the gray cell lines.
            For intLine As Integer = 0 To 3
                g.DrawRectangle(p_BlackLine, intLine * 78 - 1, 0, 1, 234)
                g.DrawRectangle(p_BlackLine, 0, intLine * 78 - 1, 234, 1)
            Next
        End Using
        ' Drawing went into the bitmap, so the control has to repaint to show it.
        picSuDokuGrid.Invalidate()
    End Sub

    Private Sub picSuDokuGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The clamp keeps taps past the 234-pixel grid inside it: X = 240 gives 240 \ 26 + 1 = 10,
        ' which becomes 9.
        intCellX = Math.Min(e.X \ 26 + 1, 9)
        intCellY = Math.Min(e.Y \ 26 + 1, 9)
        timSnore.Stop()
        timSnore.Start()
        DrawGrid()
    End Sub

    Private Sub picNewKeypad_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        timSnore.Stop()
        timSnore.Start()
        EnterDigit(Math.Min(e.X \ 26 + 1, 9))
    End Sub

    ' The one cell entry: puts intDigit (0 empties) into the selected cell unless it holds a given,
    ' then checks whether the puzzle is solved.
    Private Sub EnterDigit(ByVal intDigit As Integer)
        ' Givens cannot be overwritten. Any other digit is accepted even if it clashes, because
        ' solving is judged only by matching btCorrectAnswer.
        If btInitialGridPosition(intCellX, intCellY) = 0 Then btCurrentPosition(intCellX, intCellY, 0) = intDigit
        CheckSolved()
    End Sub

    ' While play is checked, a grid that matches btCorrectAnswer in every cell is solved.
    Private Sub CheckSolved()
        ' Drawn before the checks, so the newest digit shows even when the puzzle is not yet
        ' solved.
        DrawGrid()
        ' Off while entering an own puzzle and after a solve, so a solved grid cannot be scored
        ' twice.
        If Not bln_AutoCheck Then Return
        For intX As Integer = 1 To 9
            For intY As Integer = 1 To 9
                If btCurrentPosition(intX, intY, 0) <> btCorrectAnswer(intX, intY) Then Return
            Next
        Next
        ' The time is taken before bln_SolvedAllCells is set, because dblTimeTaken returns
        ' dblThermometerTime from then on.
        dblThermometerTime = dblTimeTaken()
        bln_SolvedAllCells = True
        bln_AutoCheck = False
        ' Scoring and the message run on timSolvedIt's tick, after this handler has returned.
        timSolvedIt.Start()
    End Sub

    Private Sub timSolvedIt_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        timSolvedIt.Stop()
        ' A puzzle solved by the player earns its level's points; one finished by Solve It earns none.
        Dim dblPoints As Double = 0
        ' For a Solve It finish, the points stay 0 and nothing is counted, compared or saved; only
        ' the message shows.
        If strHintClickOrSolveIt <> "SolveIt" Then
            ' The level picks the points: level 3 adds 20000, while levels 5 and 6 both add
            ' 320000.
            dblPoints = New Double() {intPointsGivenPerPuzzleType, dblEasyPointPuzzel, dblMediumPointPuzzel, dblHardPointPuzzel, dblVeryHardPointPuzzel, dblVeryHardPointPuzzel}(intPuzzelTypeSlection - 1)
            dblThermometerPoints += dblPoints
            intHypotenuseThermoterSolvedPuzzles += 1
            ' The first solve sets both best and worst. After that a best of "312.5" gives way to
            ' a time of 290, stored as "290".
            If strTime = "" OrElse dblThermometerTime < CDbl(strTime) Then strTime = CStr(dblThermometerTime)
            If strWorstScore = "" OrElse dblThermometerTime > CDbl(strWorstScore) Then strWorstScore = CStr(dblThermometerTime)
            SaveSettings()
            ' Redraws picInfo so the rating bar shows the new total at once.
            timRefreshGrid_Tick(Nothing, Nothing)
        End If
        MessageBox.Show("Solved in " & strTimeTaken(dblThermometerTime) & ". Points earned: " & dblPoints, "SuDoku")
    End Sub

    ' Seconds as m:ss.
    Private Function strTimeTaken(ByVal dblSeconds As Double) As String
        ' 125.7 seconds gives Int(2.095) = 2 minutes and 125 Mod 60 = 5 seconds, shown as 2:05.
        Return String.Format("{0}:{1:00}", Int(dblSeconds / 60), Int(dblSeconds) Mod 60)
    End Function

    Private Sub mnuSolveIt_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Marked before the grid is filled, so the CheckSolved call below leads to a solve worth
        ' no points. An already solved puzzle leaves checking off, so nothing follows.
        strHintClickOrSolveIt = "SolveIt"
        For intX As Integer = 1 To 9
            For intY As Integer = 1 To 9
                btCurrentPosition(intX, intY, 0) = btCorrectAnswer(intX, intY)
            Next
        Next
        CheckSolved()
    End Sub

    Private Sub mnuExitSudoku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#End Region

#Region " Grid tools "

    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        If e.Button Is mnuEraser Then
            EnterDigit(0)
        ElseIf e.Button Is mnuTHint Then
            ' Counted only on cells that are not givens, even when the cell already holds the
            ' right digit.
            If btInitialGridPosition(intCellX, intCellY) = 0 Then dblThermometerHintCount += 1
            ' A hint writes the answer's digit into the selected cell. If it completes the grid,
            ' the solve scores like any other, since strHintClickOrSolveIt is not set.
            EnterDigit(btCorrectAnswer(intCellX, intCellY))
        ElseIf e.Button Is ClockwiseButton Then
            TransformPuzzle(1)
        ElseIf e.Button Is GridStyleButton Then
            ' Cycles through the 14 styles: style 8 goes to 9, and 14 wraps to 1.
            SetGridStyle(intSelectedGridStyle Mod 14 + 1)
        ElseIf e.Button Is NowButton Then
            PauseGame()
        End If
    End Sub

    Private Sub PuzzleForm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs)
        PauseGame()
    End Sub

    Private Sub timSnore_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        PauseGame()
    End Sub

    ' Stops the clock and covers the grid with picBigPause until it is tapped.
    Private Sub PauseGame()
        timSnore.Stop()
        ' An existing pause keeps its start time, so a second pause call, for example Deactivate
        ' after timSnore, does not shorten the span to subtract.
        If picBigPause.Visible Then Return
        dtTimeHasBeenPaused = Now
        picBigPause.Visible = True
        picBigPause.BringToFront()
    End Sub

    Private Sub picBigPause_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        dtTimeResumed = Now
        ' The span is rounded to whole seconds by CInt before it is added.
        intTimeBeenPaused += CInt((dtTimeResumed - dtTimeHasBeenPaused).TotalSeconds)
        picBigPause.Visible = False
        timSnore.Start()
    End Sub

    ' Seconds played since dtTimeStarted, the paused spans left out; fixed once solved.
    Private Function dblTimeTaken() As Double
        If bln_SolvedAllCells Then Return dblThermometerTime
        ' While paused, time runs only to the start of the pause, since that span is subtracted
        ' only on resume. Started 10:00:00, paused at 10:05:00 with 30 seconds of earlier pauses
        ' gives 300 - 30 = 270.
        Return (If(picBigPause.Visible, dtTimeHasBeenPaused, Now) - dtTimeStarted).TotalSeconds - intTimeBeenPaused
    End Function

    Private Sub PuzzleForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Refresh()
    End Sub

    Private Sub mnuStyle1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(1)
    End Sub

    Private Sub mnuStyle2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(2)
    End Sub

    Private Sub mnuStyle3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(3)
    End Sub

    Private Sub mnuStyle4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(4)
    End Sub

    Private Sub mnuStyle5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(5)
    End Sub

    Private Sub mnuStyle6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(6)
    End Sub

    Private Sub mnuStyle7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(7)
    End Sub

    Private Sub mnuStyle8_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(8)
    End Sub

    Private Sub mnuStyle9_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(9)
    End Sub

    Private Sub mnuStyle10_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(10)
    End Sub

    Private Sub mnuStyle11_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(11)
    End Sub

    Private Sub mnuStyle12_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(12)
    End Sub

    Private Sub mnuStyle13_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(13)
    End Sub

    Private Sub mnuStyle14_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SetGridStyle(14)
    End Sub

    ' Chooses grid style intStyle (1 to 14), a pair of colours from the table: the background and
    ' the shading of alternate 3 x 3 boxes.
    Private Sub SetGridStyle(ByVal intStyle As Integer)
        ' Fourteen pairs of colours, background first and shading second, in style order.
        Dim clrStyles() As Color = {Color.White, Color.LightGray, Color.White, Color.LightBlue, Color.White, Color.LightGreen, _
            Color.White, Color.MistyRose, Color.Ivory, Color.Khaki, Color.Honeydew, Color.PaleGreen, Color.AliceBlue, Color.LightSteelBlue, _
            Color.Lavender, Color.Thistle, Color.LightYellow, Color.PeachPuff, Color.Azure, Color.PaleTurquoise, Color.Linen, Color.Wheat, _
            Color.WhiteSmoke, Color.Silver, Color.LemonChiffon, Color.LightSkyBlue, Color.Beige, Color.Pink}
        intSelectedGridStyle = intStyle
        ' Style 8 takes indices 14 and 15, Lavender and Thistle. A style outside 1 to 14 makes
        ' this line throw after intSelectedGridStyle has changed.
        clrBackground = clrStyles(intStyle * 2 - 2)
        clrForeground = clrStyles(intStyle * 2 - 1)
        ' Only the item at position intStyle - 1 in the style menu keeps its check.
        For Each mnu As MenuItem In mnuChangeGridStyle.MenuItems
            mnu.Checked = mnu.Index = intStyle - 1
        Next
        ' Saving here writes every setting, not just the style, which is why Load reads the scores
        ' before calling this method.
        SaveSettings()
        DrawGrid()
    End Sub

    ' Draws the strip of the 8 transforms, the selected one highlighted.
    Private Sub DrawTransforms()
        Using g As Graphics = Graphics.FromImage(picTransforms.Image)
            g.Clear(Color.White)
            For intTransform As Integer = 1 To 8
                ' Same 26-pixel cells as the keypad, so picTransforms_MouseDown can map a tap back
                ' with e.X \ 26 + 1.
                Dim rect As New Rectangle((intTransform - 1) * 26, 0, 25, 25)
                If intTransform = intSelectedTransform Then g.FillRectangle(Br_Diet1, rect)
                g.DrawRectangle(pen_GridBorder, rect)
                g.DrawString(New String() {"↻", "½", "↺", "↔", "↕", "\", "/", "10-"}(intTransform - 1), fntSize9Bold, br_Black, rect.X + 2, 5)
            Next
        End Using
        picTransforms.Invalidate()
    End Sub

    Private Sub picTransforms_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' X = 190 gives 190 \ 26 + 1 = 8. Taps at 208 pixels and beyond are clamped to 8.
        intSelectedTransform = Math.Min(e.X \ 26 + 1, 8)
        SaveSettings()
        DrawTransforms()
        ' Each tap applies the transform again, so tapping transform 1 twice turns the puzzle half
        ' a turn.
        TransformPuzzle(intSelectedTransform)
    End Sub

    ' The one transform routine: applies transform intTransform (1 quarter turn clockwise, 2 half
    ' turn, 3 quarter turn anticlockwise, 4 and 5 mirrors left to right and top to bottom, 6 and 7
    ' mirrors on the diagonals, 8 each digit d to 10 - d) to the givens, the player's digits and the
    ' answer, so that the puzzle stays the same puzzle.
    Private Sub TransformPuzzle(ByVal intTransform As Integer)
        ' The three arrays are copied first because the loop writes into the arrays it reads from.
        ' Reading in place would pick up digits that had already moved.
        Dim intGivens(,) As Integer = btInitialGridPosition.Clone(), intCurrent(,) As Integer = intCurrentGrid(), btAnswer(,) As Byte = btCorrectAnswer.Clone()
        ' Only transform 8 changes digits, 3 becoming 7 for example. Zero stays zero, so empty
        ' cells stay empty.
        Dim Mapped = Function(intDigit As Integer) If(intTransform = 8 AndAlso intDigit > 0, 10 - intDigit, intDigit)
        For intX As Integer = 1 To 9
            For intY As Integer = 1 To 9
                ' The cell whose digit comes to (intX, intY), for each transform in turn.
                Dim intFrom() As Integer = {intY, 10 - intX, 10 - intX, 10 - intY, 10 - intY, intX, 10 - intX, intY, intX, 10 - intY, intY, intX, 10 - intY, 10 - intX, intX, intY}
                ' Transform 1 reads from (intY, 10 - intX), so cell (1, 1) takes the digit of (1,
                ' 9): the bottom-left corner moves to the top left, a quarter turn clockwise.
                Dim intFromX As Integer = intFrom(intTransform * 2 - 2), intFromY As Integer = intFrom(intTransform * 2 - 1)
                btInitialGridPosition(intX, intY) = Mapped(intGivens(intFromX, intFromY))
                btCurrentPosition(intX, intY, 0) = Mapped(intCurrent(intFromX, intFromY))
                btCorrectAnswer(intX, intY) = Mapped(btAnswer(intFromX, intFromY))
            Next
        Next
        DrawGrid()
    End Sub

    Private Sub picNavigation_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        For intStep As Integer = 1 To intNumberOfCells
            ' Steps through the cells in reading order, row by row, wrapping after 81. From cell
            ' (9, 1), index 8, one step gives index 9, which is cell (1, 2).
            Dim intCell As Integer = ((intCellY - 1) * 9 + intCellX - 1 + intStep) Mod intNumberOfCells
            ' Stops at the first empty cell. On a full grid no cell matches and the selection
            ' stays where it is.
            If btCurrentPosition(intCell Mod 9 + 1, intCell \ 9 + 1, 0) = 0 Then
                intCellX = intCell Mod 9 + 1
                intCellY = intCell \ 9 + 1
                Exit For
            End If
        Next
        DrawGrid()
    End Sub

    Private Sub timHighlight_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only the blink is toggled here; the highlight itself is drawn by DrawGrid from intCellX
        ' and intCellY.
        bln_Diode = Not bln_Diode
        DrawGrid()
    End Sub

    Private Sub mnuTapNHold_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.TapAndHold = Not fac_complete.TapAndHold
        ShowOptions()
        SaveSettings()
    End Sub

    ' Shows the options: each item's check, the tap-and-hold menu on the grid while it is on, and
    ' picInfo.
    Private Sub ShowOptions()
        mnuTapNHold.Checked = fac_complete.TapAndHold
        mnuShowTimer.Checked = fac_complete.ShowTimer
        mnuShowScoreAndRating.Checked = fac_complete.ShowScore
        mnuSoundsOnOrOff.Checked = fac_complete.SoundsEnabled
        mnuStartupSound.Checked = fac_complete.StartupSound
        mnuCloseSound.Checked = fac_complete.CloseSound
        mnuTransformSound.Checked = fac_complete.MoveSound
        mnuGridClickSound.Checked = fac_complete.GridSound
        mnuHintSound.Checked = fac_complete.HintSound
        mnuUndoSound.Checked = fac_complete.UndoSound
        ' The context menu is attached only while tap-and-hold is on. Setting it to Nothing
        ' detaches it.
        picSuDokuGrid.ContextMenu = If(fac_complete.TapAndHold, cmContextMenu, Nothing)
        timRefreshGrid_Tick(Nothing, Nothing)
    End Sub

    ' Fills the tap-and-hold menu with the digits that may still go in the selected cell.
    Private Sub cmContextMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Rebuilt at each popup from the grid as it stands. A given cell gets an empty menu.
        cmContextMenu.MenuItems.Clear()
        If btInitialGridPosition(intCellX, intCellY) > 0 Then Return
        For intDigit As Integer = 1 To 9
            ' The cell itself is skipped by blnDigitFits, so its current digit is offered too.
            ' Each item enters the digit read back from its own text.
            If blnDigitFits(intCurrentGrid(), intCellX, intCellY, intDigit) Then cmContextMenu.MenuItems.Add(CStr(intDigit), Sub(mnu As Object, ev As EventArgs) EnterDigit(CInt(mnu.Text)))
        Next
    End Sub

#End Region

#Region " Time and score "

    Private Sub mnuShowTimer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.ShowTimer = Not fac_complete.ShowTimer
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuShowScoreAndRating_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.ShowScore = Not fac_complete.ShowScore
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuColorCodeGameScore_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnuColorCodeGameScore.Checked = Not mnuColorCodeGameScore.Checked
        ShowOptions()
        SaveSettings()
    End Sub

    ' Redraws picInfo: the time taken while the timer is shown, and while the score is, the rating
    ' bar filled in proportion to the total against one million points.
    Private Sub timRefreshGrid_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Capped at 1, so totals past one million draw a full bar and no wider.
        dblProportionOfOneMillion = Math.Min(dblThermometerPoints / dblOneMillionPoints, 1)
        Using g As Graphics = Graphics.FromImage(picInfo.Image)
            g.Clear(Color.White)
            If fac_complete.ShowTimer Then g.DrawString(str_frmMain_TimeLabelHintCount & strTimeTaken(dblTimeTaken()), fntSize9Bold, br_Black, 0, 2)
            If fac_complete.ShowScore Then
                Dim rect As New Rectangle(picInfo.Width - intRatingBarWidth - 2, 3, intRatingBarWidth, 13)
                g.FillRectangle(If(mnuColorCodeGameScore.Checked, br_ThermometerRed, Brushes.White), rect)
                ' The earned part is drawn over the base fill, starting at the bar's left edge.
                g.FillRectangle(If(mnuColorCodeGameScore.Checked, br_ThermometerGreen, br_DarkGrey), rect.X, rect.Y, CInt(intRatingBarWidth * dblProportionOfOneMillion), rect.Height)
                g.DrawRectangle(pen_Black, rect)
            End If
        End Using
        picInfo.Invalidate()
    End Sub

    Private Sub picInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' With no puzzle solved, no times exist yet, so only a notice is shown instead of the
        ' summary.
        If intHypotenuseThermoterSolvedPuzzles = 0 Then
            MessageBox.Show("No puzzle is solved yet.", "SuDoku")
        Else
            MessageBox.Show(strThermometerTotalePossiblePoints1000000 & dblThermometerPoints & vbCrLf & "Proportion of one million = " & dblProportionOfOneMillion & vbCrLf & _
                "Puzzles solved = " & intHypotenuseThermoterSolvedPuzzles & vbCrLf & str_ThermometerActualTimeAtBestWorstLable & vbCrLf & _
                "Best = " & strTimeTaken(strTime) & ", Worst = " & strTimeTaken(strWorstScore), "SuDoku")
        End If
    End Sub

#End Region

#Region " Own SuDoku and export "

    Private Sub mnuEnterNewSuDoku_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EnterOwnSuDoku(True)
    End Sub

    Private Sub btnEnterOwnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        EnterOwnSuDoku(False)
    End Sub

    ' Entering (blnEnter) keeps the puzzle in play in btCurrentPosition's layers 1 to 3 and empties
    ' the grid, so that the keypad enters givens; Cancel puts the kept puzzle back as it was. Entering
    ' again while entering empties the grid and leaves the kept puzzle as it is.
    Private Sub EnterOwnSuDoku(ByVal blnEnter As Boolean)
        For intX As Integer = 1 To 9
            For intY As Integer = 1 To 9
                ' The puzzle in play is kept only when entry mode is not already on, which the
                ' visible OK button marks. Without this check, a second entry would keep the empty
                ' grid instead.
                If blnEnter AndAlso Not btnEnterOwnOk.Visible Then
                    btCurrentPosition(intX, intY, 1) = btCurrentPosition(intX, intY, 0)
                    btCurrentPosition(intX, intY, 2) = btInitialGridPosition(intX, intY)
                    btCurrentPosition(intX, intY, 3) = btCorrectAnswer(intX, intY)
                End If
                ' Entering empties all three grids, so every cell takes a digit from the keypad.
                ' Cancel copies the kept layers back.
                btCurrentPosition(intX, intY, 0) = If(blnEnter, 0, btCurrentPosition(intX, intY, 1))
                btInitialGridPosition(intX, intY) = If(blnEnter, 0, btCurrentPosition(intX, intY, 2))
                btCorrectAnswer(intX, intY) = If(blnEnter, 0, btCurrentPosition(intX, intY, 3))
            Next
        Next
        ' Checking stays off while entering. After Cancel it comes back on unless the kept puzzle
        ' was already solved.
        bln_AutoCheck = Not blnEnter AndAlso Not bln_SolvedAllCells
        btnEnterOwnOk.Visible = blnEnter
        btnEnterOwnCancel.Visible = blnEnter
        DrawGrid()
    End Sub

    Private Sub btnEnterOwnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A stop at 2 is enough to tell none, one and several solutions apart. A grid with a clash
        ' also counts 0.
        Select Case intSolve(intCurrentGrid(), 2)
            Case 0
                MessageBox.Show("This SuDoku has no solution.", "SuDoku")
            ' A count of 2 means at least two solutions, since the solver stops counting there.
            Case 2
                MessageBox.Show("This SuDoku has more than one solution.", "SuDoku")
            Case Else
                btnEnterOwnOk.Visible = False
                btnEnterOwnCancel.Visible = False
                ' With exactly one solution, intGridSetGridList holds it from the call above, and
                ' the entered digits become the givens. The level and its points stay as they
                ' were.
                StartPuzzle(intCurrentGrid(), intGridSetGridList)
        End Select
    End Sub

    ' Writes the puzzle and its solution to SuDoku.txt in the documents folder: nine lines of nine
    ' comma-delimited digits each, 0 for an empty cell, with an empty line between.
    Private Sub mnuExportTextFile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Cleared first, so a second export does not append to the first.
        strExportCommaDelimateTextUnsolved = ""
        strExportCommaDelimateTextSolved = ""
        ' Rows run in the outer loop, so each line is one row: a row might read 5,3,0,0,7,0,0,0,0.
        For intY As Integer = 1 To 9
            For intX As Integer = 1 To 9
                Dim strEnd As String = If(intX < 9, ",", vbCrLf)
                strExportCommaDelimateTextUnsolved &= btInitialGridPosition(intX, intY) & strEnd
                strExportCommaDelimateTextSolved &= btCorrectAnswer(intX, intY) & strEnd
            Next
        Next
        Dim strPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "SuDoku.txt")
        ' Overwrites any earlier SuDoku.txt. The puzzle's nine lines come first, then an extra
        ' line break, then the solution's nine.
        File.WriteAllText(strPath, strExportCommaDelimateTextUnsolved & vbCrLf & strExportCommaDelimateTextSolved)
        MessageBox.Show("The puzzle and its solution are written to " & strPath, "SuDoku")
    End Sub

#End Region

#Region " Options, help and registration "

    Private Sub mnuSoundsOnOrOff_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        bln_SoundOnOrOff = Not bln_SoundOnOrOff
        ' The field and the menu flag are kept equal, so SaveSettings stores the same value that
        ' Load copies back into bln_SoundOnOrOff.
        fac_complete.SoundsEnabled = bln_SoundOnOrOff
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuStartupSound_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.StartupSound = Not fac_complete.StartupSound
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuCloseSound_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.CloseSound = Not fac_complete.CloseSound
        ShowOptions()
        SaveSettings()
    End Sub

    ' GameOptions holds no transform sound of its own: a transform moves the digits.
    Private Sub mnuTransformSound_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.MoveSound = Not fac_complete.MoveSound
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuGridClickSound_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.GridSound = Not fac_complete.GridSound
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuHintSound_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.HintSound = Not fac_complete.HintSound
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuUndoSound_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fac_complete.UndoSound = Not fac_complete.UndoSound
        ShowOptions()
        SaveSettings()
    End Sub

    Private Sub mnuTools_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnuTools_Popup(sender, e)
    End Sub

    Private Sub mnuTools_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mnuLevels() As MenuItem = {mnuSimple, mnuEasy, mnuMedium, mnuHard, mnuVeryHard, mnuSuDokuMaster}
        For Each mnu As MenuItem In mnuLevels
            ' Only the level item at position intPuzzelTypeSlection - 1 keeps its check. Both
            ' Click and Popup refresh it.
            mnu.Checked = Array.IndexOf(mnuLevels, mnu) = intPuzzelTypeSlection - 1
        Next
    End Sub

    Private Sub mnuHelpMain_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnuHelpMain_Popup(sender, e)
    End Sub

    Private Sub mnuHelpMain_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Registration is offered only while the program is not marked registered.
        mnuRegister.Enabled = Not bln_IsOrIsNotRegistered
    End Sub

    Private Sub HelpMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MessageBox.Show("Tap a cell, then a digit on the keypad. Every row, column and 3 x 3 box must hold the digits 1 to 9 once. Tools chooses the level; New starts a puzzle.", "SuDoku")
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MessageBox.Show(My.Application.Info.Title & " " & My.Application.Info.Version.ToString() & If(bln_IsOrIsNotRegistered, "", vbCrLf & "Unregistered"), "SuDoku")
    End Sub

    Private Sub mnuCredits_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MessageBox.Show("Every puzzle is built on the device by the program's own generator.", "SuDoku")
    End Sub

    Private Sub mnuOtherTitles_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        MessageBox.Show("No other titles are installed.", "SuDoku")
    End Sub

    Private Sub mnuRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The device name is shown as the serial in the registration panel.
        lblSerial.Text = Environment.MachineName
        fraRegister.Visible = True
        fraRegister.BringToFront()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        fraRegister.Visible = False
    End Sub

    Private Sub txtRegistrationCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtRegistrationCode.SelectAll()
    End Sub

    ' The program holds no key scheme: every code is refused, and the tries run out.
    Private Sub btnRegisterOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An empty code shows a prompt and uses up no try.
        If txtRegistrationCode.Text.Trim() = "" Then
            MessageBox.Show("Please enter the registration code.", "SuDoku")
            Return
        End If
        intTriesLeft -= 1
        ' After eight tried codes the OK button is disabled.
        btnRegisterOK.Enabled = intTriesLeft > 0
        MessageBox.Show("The registration code is not valid. Tries left: " & intTriesLeft, "SuDoku")
    End Sub

#End Region

#Region " Structures "

    Public Structure CellInfo
        Public Row As Integer
        Public Column As Integer
        Public Value As String
        Public Note As String
    End Structure

    Public Structure ScoreRecord
        Public Name As String
        Public Category As String
        Public Level As String
        Public Solution As String
        Public Puzzle As String
        Public Givens As String
        Public Time As Double
        Public Hint1 As String
        Public Hint2 As String
        Public Hint3 As String
        Public Hint4 As String
        Public Hint5 As String
        Public Hint6 As String
        Public Hint7 As String
        Public Hint8 As String
        Public Hint9 As String
    End Structure

    ''' <summary>
    ''' PuzzleForm_Load and SaveSettings walk these public fields by reflection and store each
    ''' Boolean under its own field name. Renaming a Boolean field therefore changes its key, and
    ''' the old saved value is no longer read. Fields of other types are not stored.
    ''' </summary>
    Public Structure GameOptions
        Public SoundsEnabled As Boolean
        Public ShowHints As Boolean
        Public ShowTimer As Boolean
        Public ShowScore As Boolean
        Public TransformSpeed As Double
        Public FadeSpeed As Double
        Public PulseSpeed As Double
        Public GlowSpeed As Double
        Public ZoomLevel As Double
        Public OffsetX As Double
        Public OffsetY As Double
        Public AutoNotes As Boolean
        Public ConfirmExit As Boolean
        Public LargeText As Boolean
        Public UndoLimit As Integer
        Public ShowGrid As Boolean
        Public ShowCandidates As Boolean
        Public HighlightErrors As Boolean
        Public TapAndHold As Boolean
        Public StartupSound As Boolean
        Public CloseSound As Boolean
        Public GridSound As Boolean
        Public HintSound As Boolean
        Public UndoSound As Boolean
        Public MoveSound As Boolean
        Public ErrorSound As Boolean
        Public VictorySound As Boolean
        Public MusicEnabled As Boolean
        Public KeepOnTop As Boolean
        Public Fullscreen As Boolean
        Public Tag As Object
    End Structure

    Public Structure TextStyle
        Public Font As System.Drawing.Font
        Public Width As Integer
        Public LineSpacing As Integer
    End Structure

#End Region

End Class
End Namespace
