' Defines the main Windows Forms window as one part of a partial class, holding six public integer
' counters and the designer-managed controls. The constructor zeroes the counters before
' InitializeComponent builds the controls, so designer setup runs with all counters at zero. The
' controls are WithEvents fields, so Handles clauses bind to their events. Dispose releases the
' component container and then always passes control to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are Integer fields, so they already default to zero. Being Public, any code holding a
    ''' reference to the form can read or change them.
    ''' </summary>
    Public uStart, uStop, uAgency, uPoint, uName, uObserver As Integer

    ''' <summary>
    ''' The counters are reset before InitializeComponent, so any event fired while the controls are
    ''' being created already sees zeros.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        uStart = 0 : uStop = 0 : uAgency = 0 : uPoint = 0 : uName = 0 : uObserver = 0
        InitializeComponent()


    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if releasing the components throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left alone. The Nothing check covers forms whose designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control detaches the old handlers and
    ''' attaches them to the new one. Friend limits access to this assembly.
    ''' </summary>
    Friend WithEvents OpenInputFile1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInpurFile2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearAllToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExecuteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents cmbOHTCodes As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbOHTDatumCode As System.Windows.Forms.ComboBox
    Friend WithEvents rtbBFile2 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnBFileGetFile As System.Windows.Forms.Button
    Friend WithEvents txtBFileFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbGeoidHeightCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbeHTDatumCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btnOPadjustment As System.Windows.Forms.Button
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubmitToOPUSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabSNR1 As System.Windows.Forms.TabPage
    Friend WithEvents rtbSNR1 As System.Windows.Forms.RichTextBox
    Friend WithEvents tabSNR2 As System.Windows.Forms.TabPage
    Friend WithEvents rtbSNR2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RunAsbatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGetVectorFiles As System.Windows.Forms.Button
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents lblReferenceFrame As System.Windows.Forms.Label
    Friend WithEvents OPUSUtilitiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetVectorFilesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetPositionFilesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetOPUSAdjustmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btnViewStatsPos As System.Windows.Forms.Button
    Friend WithEvents btnViewStatsVec As System.Windows.Forms.Button

End Class
