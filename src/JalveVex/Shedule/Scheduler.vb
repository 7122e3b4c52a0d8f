Namespace JalveVex.Shedule
' Work that the scheduler runs at the times it is set up for.
Public Interface IScheduledItem
   Sub process_time(ByVal t As Date)
End Interface

Public Module Scheduler
   Private m_Timers As New Dictionary(Of String, Timer)
   
   ' Calls item.process_time(Now) every intervalSeconds seconds, on a Windows Forms timer of the
   ' calling thread, until remove_scheduler(key).
   Public Sub setup_scheduler(ByVal key As String, ByVal intervalSeconds As Integer, ByVal item As IScheduledItem)
      remove_scheduler(key)
      Dim tim As New Timer With {.Interval = intervalSeconds * 1000}
      AddHandler tim.Tick, Sub() item.process_time(Now)
      m_Timers(key) = tim
      tim.Start()
   End Sub
   
   Public Sub remove_scheduler(ByVal key As String)
      If Not m_Timers.ContainsKey(key) Then Return
      m_Timers(key).Dispose()
      m_Timers.Remove(key)
   End Sub
End Module
End Namespace
