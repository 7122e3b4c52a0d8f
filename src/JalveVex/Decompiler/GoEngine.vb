' Marks GoFreeze with an empty custom attribute. Creating a GoFreeze suspends a control's layout
' and can show the wait cursor. Disposing it resumes layout and restores the arrow cursor, so it
' suits a Using block.
Imports JalveVex.Decompiler

Namespace JalveVex.Decompiler
Public Class NotDecompile
    Inherits System.Attribute
End Class
End Namespace

Namespace JalveVex.SuDoku

<NotDecompile>
Public Class GoFreeze
   Implements IDisposable
   
   Public Sub New(ByVal ctrl As Control)
      MyClass.New(False, ctrl)
   End Sub
   
   Public Sub New(Optional ByVal showFreeze As Boolean = False,
                   Optional ByVal ctrlParam As Control = Nothing)
      m_Ctrl = ctrlParam
      If m_Ctrl IsNot Nothing Then m_Ctrl.SuspendLayout()
      
      If showFreeze Then System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
   End Sub
   
   
   Public Shadows Sub Dispose() Implements IDisposable.Dispose
      If m_Ctrl IsNot Nothing Then m_Ctrl.ResumeLayout()
      ' This runs whether or not the constructor changed the cursor.
      System.Windows.Forms.Cursor.Current = Cursors.Arrow
   End Sub
   
   Private m_Ctrl As Control
End Class
End Namespace
