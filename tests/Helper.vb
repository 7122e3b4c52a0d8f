Imports System.Reflection

' WinForms wants one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Helper
    ' Calls the private method strName (a handler given no arguments gets Nothing and EventArgs.Empty),
    ' or else gives the field strName, setting it first when one value is given.
    Function Reach(ByVal obj As Object, ByVal strName As String, ParamArray args() As Object) As Object
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim method As MethodInfo = obj.GetType().GetMethod(strName, flags)
        If method IsNot Nothing Then Return method.Invoke(obj, If(args.Length < method.GetParameters().Length, {Nothing, EventArgs.Empty}, args))
        Dim field As FieldInfo = obj.GetType().GetField(strName, flags)
        If args.Length = 1 Then field.SetValue(obj, args(0))
        Return field.GetValue(obj)
    End Function

    ' The game window, shown, with its first puzzle built at level intLevel.
    Function NewGame(Optional ByVal intLevel As Integer = 2) As PuzzleForm
        SaveSetting("SuDoku", "Options", "PuzzleType", CStr(intLevel))
        Dim frm As New PuzzleForm
        frm.Show()
        Reach(frm, "timRandom_Tick")
        Return frm
    End Function

    ' Taps cell pt of the grid, then digit intDigit of the keypad when one is given.
    Sub Tap(ByVal frm As PuzzleForm, ByVal pt As Point, Optional ByVal intDigit As Integer = 0)
        Reach(frm, "picSuDokuGrid_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Left, 1, pt.X * 26 - 13, pt.Y * 26 - 13, 0))
        If intDigit > 0 Then Reach(frm, "picNewKeypad_MouseDown", Nothing, New MouseEventArgs(MouseButtons.Left, 1, intDigit * 26 - 13, 13, 0))
    End Sub

    ' A grid array of the form as (1 to 9, 1 to 9); of btCurrentPosition, its digits.
    Function Cells(ByVal frm As PuzzleForm, ByVal strArray As String) As Integer(,)
        Dim arr As Array = Reach(frm, strArray), intGrid(9, 9) As Integer
        For intCell As Integer = 0 To 80
            Dim x As Integer = intCell Mod 9 + 1, y As Integer = intCell \ 9 + 1
            intGrid(x, y) = If(arr.Rank = 3, arr.GetValue(x, y, 0), arr.GetValue(x, y))
        Next
        Return intGrid
    End Function

    ' The first cell in reading order that holds a given, or that is empty.
    Function FindCell(ByVal frm As PuzzleForm, ByVal blnGiven As Boolean) As Point
        Dim intGivens(,) As Integer = Cells(frm, "btInitialGridPosition")
        Dim intCell As Integer = Enumerable.Range(0, 81).First(Function(c) (intGivens(c Mod 9 + 1, c \ 9 + 1) > 0) = blnGiven)
        Return New Point(intCell Mod 9 + 1, intCell \ 9 + 1)
    End Function

    ' Fills every empty cell but the last with its answer; gives back the last.
    Function FillAllButOne(ByVal frm As PuzzleForm) As Point
        Dim intAnswer(,) As Integer = Cells(frm, "btCorrectAnswer"), btCurrent(,,) As Byte = Reach(frm, "btCurrentPosition")
        Dim intLast As Integer = Enumerable.Range(0, 81).Last(Function(c) btCurrent(c Mod 9 + 1, c \ 9 + 1, 0) = 0)
        For intCell As Integer = 0 To intLast - 1
            btCurrent(intCell Mod 9 + 1, intCell \ 9 + 1, 0) = intAnswer(intCell Mod 9 + 1, intCell \ 9 + 1)
        Next
        Return New Point(intLast Mod 9 + 1, intLast \ 9 + 1)
    End Function

    ' Runs the handler strName of frm and closes the message box it opens; gives back the message.
    Function Answer(ByVal frm As PuzzleForm, ByVal strName As String) As String
        Dim strText As String = Nothing
        Using tim As New Timer With {.Interval = 50}
            AddHandler tim.Tick, Sub()
                                     For Each frmOpen As Form In Application.OpenForms
                                         If frmOpen.GetType().Name = "MessageBoxForm" Then strText = Reach(frmOpen, "msgbox_text") : frmOpen.Close() : Return
                                     Next
                                 End Sub
            tim.Start()
            Reach(frm, strName, frm, If(strName.EndsWith("MouseDown"), Nothing, EventArgs.Empty))
        End Using
        Return strText
    End Function
End Module
