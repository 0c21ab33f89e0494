''' <summary>
''' When the form loads, sets its client size to 278 by 244 and its name.
''' </summary>
Public Class Form1
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.ClientSize = New System.Drawing.Size(278, 244)
        Me.Name = "Form1"
        Me.ResumeLayout(False)
    End Sub


End Class
