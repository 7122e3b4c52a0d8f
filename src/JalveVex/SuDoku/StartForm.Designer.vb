Namespace JalveVex.SuDoku
Partial Class StartForm
   Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

   Friend WithEvents lblTitle As System.Windows.Forms.Label

   Private Sub InitializeComponent()
      Me.lblTitle = New System.Windows.Forms.Label
      Me.lblTitle.Dock = DockStyle.Fill
      Me.lblTitle.Font = New Font("", 20, FontStyle.Bold)
      Me.lblTitle.Text = "SuDoku"
      Me.lblTitle.TextAlign = ContentAlignment.MiddleCenter
      Me.ClientSize = New Size(240, 120)
      Me.Controls.Add(Me.lblTitle)
      Me.FormBorderStyle = FormBorderStyle.None
      Me.StartPosition = FormStartPosition.CenterScreen
      Me.Text = "SuDoku"
   End Sub

#End Region

End Class
End Namespace
