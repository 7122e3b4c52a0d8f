Namespace JalveVex.SuDoku
Public Module UIManager
   Private m_Forms As New List(Of Form)
   
   ' Gives a form the program's look and remembers it for update.
   Public Sub applyUI(ByVal frm As Form)
      frm.BackColor = Color.FromArgb(57, 54, 200)
      frm.ForeColor = Color.White
      m_Forms.Add(frm)
   End Sub
   
   ' Refreshes the remembered forms that are still open.
   Public Sub update()
      m_Forms.RemoveAll(Function(frm) frm.IsDisposed)
      For Each frm As Form In m_Forms
         frm.Refresh()
      Next
   End Sub
End Module
End Namespace
