''' <summary>
''' Shows teqc's message file; Form1 fills rtbErrors and shows the form's default instance.
''' </summary>
Public Class Errors
    Inherits System.Windows.Forms.Form

    Friend WithEvents rtbErrors As System.Windows.Forms.RichTextBox

    Public Sub New()
        rtbErrors = New System.Windows.Forms.RichTextBox()
        rtbErrors.Dock = DockStyle.Fill
        rtbErrors.ReadOnly = True
        rtbErrors.Font = New System.Drawing.Font("Courier New", 9.0!)
        ClientSize = New System.Drawing.Size(600, 300)
        Controls.Add(rtbErrors)
        Text = "TEQC Messages"
    End Sub
End Class
