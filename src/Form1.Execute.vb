' Each click of the Execute button calls teqcExe, with no arguments or checks beforehand.
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions 'for regex
Imports System.Windows.Forms
Imports Outlook = Microsoft.Office.Interop.Outlook

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Handles clause subscribes this to btnExecute's Click event automatically.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        teqcExe()  'execute teqc
    End Sub

End Class
