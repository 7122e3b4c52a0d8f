' Runs the UI update once when the scheduler calls it.
Namespace JalveVex.SuDoku
Public Class StartFormInit
   Implements JalveVex.Shedule.IScheduledItem
   
   Public Sub process_time(ByVal t As Date) Implements JalveVex.Shedule.IScheduledItem.process_time
      UIManager.update()
      ' Removing the key StartForm registered stops any later calls.
      JalveVex.Shedule.remove_scheduler(MAIN_DELAY_KEY)
   End Sub
   
   Public Const MAIN_DELAY_KEY As String = "StartForm_Delay_Start_Key"
End Class
End Namespace
