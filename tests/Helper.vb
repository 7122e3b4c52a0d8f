Imports System.Reflection
Imports App.Interop

' WinForms wants one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Helper
    ''' <summary>
    ''' Reaches a private member: calls the method strName with args, or else gives the field
    ''' strName, setting it first when one value is given.
    ''' </summary>
    Function Reach(ByVal obj As Object, ByVal strName As String, ParamArray args() As Object) As Object
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim method As MethodInfo = obj.GetType().GetMethod(strName, flags)
        If method IsNot Nothing Then Return method.Invoke(obj, args)
        Dim field As FieldInfo = obj.GetType().GetField(strName, flags)
        If args.Length = 1 Then field.SetValue(obj, args(0))
        Return field.GetValue(obj)
    End Function

    ''' <summary>
    ''' The game window, shown, with its first puzzle built at level intLevel.
    ''' </summary>
    Function NewGame(Optional ByVal intLevel As Integer = 2) As PuzzleForm
        SaveSetting("SuDoku", "Options", "PuzzleType", CStr(intLevel))
        Dim frm As New PuzzleForm
        frm.Show()
        Reach(frm, "timRandom_Tick", Nothing, EventArgs.Empty)
        Return frm
    End Function

    ''' <summary>
    ''' Taps cell (x, y) of the grid, then digit intDigit of the keypad.
    ''' </summary>
    Sub Tap(ByVal frm As PuzzleForm, ByVal x As Integer, ByVal y As Integer, ByVal intDigit As Integer)
        Reach(frm, "picSuDokuGrid_MouseDown", frm.picSuDokuGrid, New MouseEventArgs(MouseButtons.Left, 1, x * 26 - 13, y * 26 - 13, 0))
        Reach(frm, "picNewKeypad_MouseDown", frm.picNewKeypad, New MouseEventArgs(MouseButtons.Left, 1, intDigit * 26 - 13, 13, 0))
    End Sub

    ''' <summary>
    ''' Runs act and closes the message box it opens; gives back the message.
    ''' </summary>
    Function Answer(ByVal act As Action) As String
        Dim strText As String = Nothing
        Using tim As New Timer With {.Interval = 50}
            AddHandler tim.Tick, Sub()
                                     For Each frm As Form In Application.OpenForms
                                         If frm.GetType().Name = "MessageBoxForm" Then strText = Reach(frm, "msgbox_text") : frm.Close() : Return
                                     Next
                                 End Sub
            tim.Start()
            act()
        End Using
        Return strText
    End Function
End Module
