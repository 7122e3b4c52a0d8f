Namespace My
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.App.Interop.PuzzleForm
        End Sub

        Protected Overrides Sub OnCreateSplashScreen()
            Me.SplashScreen = New Global.JalveVex.SuDoku.StartForm
        End Sub
    End Class
End Namespace
