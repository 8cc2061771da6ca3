''' <summary>
''' Sizes rtbFullScreen to the form's outer size minus fixed 24 and 70 pixel margins, on first load
''' and on every resize.
''' </summary>
Public Class frmInputOutput

    Private Sub frmInputOutput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rtbFullScreen.Width = Me.Width - 24
        rtbFullScreen.Height = Me.Height - 70
    End Sub

    Private Sub frmInputOutput_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Repeats the load-time sizing so the box keeps following the form as it changes size.
        rtbFullScreen.Width = Me.Width - 24
        rtbFullScreen.Height = Me.Height - 70
    End Sub
End Class
