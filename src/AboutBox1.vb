''' <summary>
''' The about box: product name, version, copyright and description from the assembly's
''' information, and an OK button that closes it.
''' </summary>
Public Class AboutBox1
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblProductName As New Label()
    Friend WithEvents lblVersion As New Label()
    Friend WithEvents lblCopyright As New Label()
    Friend WithEvents txtDescription As New TextBox()
    Friend WithEvents OKButton As New Button()

    Public Sub New()
        ' Labels stack 26 pixels apart: tops 12, 38 and 64 leave top at 90, so the description
        ' sits at 90, the button at 180 and the client height is 215.
        Dim top As Integer = 12
        For Each lbl As Label In New Label() {lblProductName, lblVersion, lblCopyright}
            lbl.SetBounds(12, top, 360, 20)
            Controls.Add(lbl)
            top += 26
        Next
        txtDescription.Multiline = True
        txtDescription.ReadOnly = True
        txtDescription.SetBounds(12, top, 360, 80)
        OKButton.Text = "OK"
        ' The button's right edge, 297 + 75 = 372, lines up with the 360-wide controls that start
        ' at 12.
        OKButton.SetBounds(297, top + 90, 75, 25)
        Controls.Add(txtDescription)
        Controls.Add(OKButton)
        ' Enter clicks OKButton, so the Click handler closes the box.
        AcceptButton = OKButton
        ClientSize = New Size(384, top + 125)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
    End Sub

    ''' <summary>
    ''' Texts are filled at Load from the assembly's information, not in the constructor.
    ''' </summary>
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "About " & My.Application.Info.Title
        lblProductName.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
        txtDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Close()
    End Sub
End Class
