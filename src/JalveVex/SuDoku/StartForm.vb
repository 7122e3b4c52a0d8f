' Builds the start form, applies the UI settings, then registers a deferred startup item.
Namespace JalveVex.SuDoku
Public Partial Class StartForm
   Public Sub New()
      MyBase.New()
      InitializeComponent()
      UIManager.applyUI(Me)
      JalveVex.Shedule.setup_scheduler(StartFormInit.MAIN_DELAY_KEY, 1, New StartFormInit)
   End Sub
End Class
End Namespace
