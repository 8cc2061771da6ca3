Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.txtStart = New System.Windows.Forms.TextBox()
        Me.txtStop = New System.Windows.Forms.TextBox()
        Me.lblStop = New System.Windows.Forms.Label()
        Me.txtDeleteSVS = New System.Windows.Forms.TextBox()
        Me.lblDeleteSVS = New System.Windows.Forms.Label()
        Me.txtPoint = New System.Windows.Forms.TextBox()
        Me.lblPoint = New System.Windows.Forms.Label()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.lblInput = New System.Windows.Forms.Label()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.rtbInput = New System.Windows.Forms.RichTextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnInput = New System.Windows.Forms.Button()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblDirectory = New System.Windows.Forms.Label()
        Me.chkDeleteGlonass = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.rtbInput2 = New System.Windows.Forms.RichTextBox()
        Me.lblfilename2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblOfilename = New System.Windows.Forms.Label()
        Me.rtbOutput = New System.Windows.Forms.RichTextBox()
        Me.tabUtilities = New System.Windows.Forms.TabPage()
        Me.btnViewStatsVec = New System.Windows.Forms.Button()
        Me.btnViewStatsPos = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblReferenceFrame = New System.Windows.Forms.Label()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.btnGetVectorFiles = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnOPadjustment = New System.Windows.Forms.Button()
        Me.lblgetDatasheet = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnOClear = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDirectory = New System.Windows.Forms.TextBox()
        Me.btnGetFiles = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.btnGetOutlookMail = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.cbAgencies = New System.Windows.Forms.ComboBox()
        Me.btnBBSave = New System.Windows.Forms.Button()
        Me.btnClearBBFiles = New System.Windows.Forms.Button()
        Me.btnCorrect = New System.Windows.Forms.Button()
        Me.btnGetGfile = New System.Windows.Forms.Button()
        Me.btnGetBfile = New System.Windows.Forms.Button()
        Me.lblGfile = New System.Windows.Forms.Label()
        Me.lblBfile = New System.Windows.Forms.Label()
        Me.rtbGfile = New System.Windows.Forms.RichTextBox()
        Me.rtbBfile = New System.Windows.Forms.RichTextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbeHTDatumCode = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbGeoidHeightCode = New System.Windows.Forms.ComboBox()
        Me.rtbBFile2 = New System.Windows.Forms.RichTextBox()
        Me.btnBFileGetFile = New System.Windows.Forms.Button()
        Me.txtBFileFileName = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbOHTDatumCode = New System.Windows.Forms.ComboBox()
        Me.cmbOHTCodes = New System.Windows.Forms.ComboBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.tabSNR1 = New System.Windows.Forms.TabPage()
        Me.rtbSNR1 = New System.Windows.Forms.RichTextBox()
        Me.tabSNR2 = New System.Windows.Forms.TabPage()
        Me.rtbSNR2 = New System.Windows.Forms.RichTextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.txtEpoch = New System.Windows.Forms.TextBox()
        Me.lblDecimate = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblStartFormat = New System.Windows.Forms.Label()
        Me.lblStopFormat = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtElevMask = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnInput2 = New System.Windows.Forms.Button()
        Me.txtInput2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnQC = New System.Windows.Forms.Button()
        Me.btnQC2 = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtAgency = New System.Windows.Forms.TextBox()
        Me.txtObserver = New System.Windows.Forms.TextBox()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.txtAdHoc = New System.Windows.Forms.TextBox()
        Me.cmbTBINint = New System.Windows.Forms.ComboBox()
        Me.chkTBIN = New System.Windows.Forms.CheckBox()
        Me.chkObs = New System.Windows.Forms.CheckBox()
        Me.txtDAgency = New System.Windows.Forms.TextBox()
        Me.txtDObserver = New System.Windows.Forms.TextBox()
        Me.chkUseAgency = New System.Windows.Forms.CheckBox()
        Me.chkUseObserver = New System.Windows.Forms.CheckBox()
        Me.cbAntenna = New System.Windows.Forms.ComboBox()
        Me.btnConvertDIR = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnStime = New System.Windows.Forms.Button()
        Me.btnEtime = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbReceiver = New System.Windows.Forms.ComboBox()
        Me.cmbReceiver2 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblWinTEQC = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSessionLength = New System.Windows.Forms.Label()
        Me.lblAntennaType = New System.Windows.Forms.Label()
        Me.tbStart = New System.Windows.Forms.TrackBar()
        Me.lblTBstart = New System.Windows.Forms.Label()
        Me.tbStop = New System.Windows.Forms.TrackBar()
        Me.lblTBstop = New System.Windows.Forms.Label()
        Me.lblOccupationTime = New System.Windows.Forms.Label()
        Me.lblstartTime = New System.Windows.Forms.Label()
        Me.lblStopTime = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lvConvertDir = New System.Windows.Forms.ListView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInputFile1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenInpurFile2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExecuteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowTEQCLineCommandToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EchoTEQCMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreatebatFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetAntennaListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunAsbatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TGOFixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReconcileBGFilesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubmitToOPUSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPUSUtilitiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetVectorFilesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetPositionFilesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetOPUSAdjustmentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TEQCOnlieTutorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TEQCDocumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WinTEQCWebSiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReleaseNotesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblBuild = New System.Windows.Forms.Label()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.tabUtilities.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.tabSNR1.SuspendLayout()
        Me.tabSNR2.SuspendLayout()
        CType(Me.tbStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbStop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExecute
        '
        Me.btnExecute.Enabled = False
        Me.btnExecute.Location = New System.Drawing.Point(25, 393)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(77, 38)
        Me.btnExecute.TabIndex = 0
        Me.btnExecute.Text = "Execute"
        Me.ToolTip1.SetToolTip(Me.btnExecute, "Will run TEQC")
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(199, 393)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(77, 38)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(21, 115)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(58, 13)
        Me.lblStart.TabIndex = 2
        Me.lblStart.Text = "Start Time:"
        '
        'txtStart
        '
        Me.txtStart.Location = New System.Drawing.Point(79, 111)
        Me.txtStart.Name = "txtStart"
        Me.txtStart.Size = New System.Drawing.Size(93, 20)
        Me.txtStart.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtStart, resources.GetString("txtStart.ToolTip"))
        '
        'txtStop
        '
        Me.txtStop.Location = New System.Drawing.Point(79, 140)
        Me.txtStop.Name = "txtStop"
        Me.txtStop.Size = New System.Drawing.Size(93, 20)
        Me.txtStop.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtStop, resources.GetString("txtStop.ToolTip"))
        '
        'lblStop
        '
        Me.lblStop.AutoSize = True
        Me.lblStop.Location = New System.Drawing.Point(21, 143)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(58, 13)
        Me.lblStop.TabIndex = 4
        Me.lblStop.Text = "Stop Time:"
        '
        'txtDeleteSVS
        '
        Me.txtDeleteSVS.Location = New System.Drawing.Point(79, 192)
        Me.txtDeleteSVS.Name = "txtDeleteSVS"
        Me.txtDeleteSVS.Size = New System.Drawing.Size(93, 20)
        Me.txtDeleteSVS.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtDeleteSVS, "enter the satellite numbers to be deleted (ex. 7,23)")
        '
        'lblDeleteSVS
        '
        Me.lblDeleteSVS.AutoSize = True
        Me.lblDeleteSVS.Location = New System.Drawing.Point(14, 196)
        Me.lblDeleteSVS.Name = "lblDeleteSVS"
        Me.lblDeleteSVS.Size = New System.Drawing.Size(65, 13)
        Me.lblDeleteSVS.TabIndex = 6
        Me.lblDeleteSVS.Text = "Delete SVS:"
        Me.lblDeleteSVS.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblDeleteSVS, "Enter SVS#(s) to be deleted  seperated by comma")
        '
        'txtPoint
        '
        Me.txtPoint.Location = New System.Drawing.Point(79, 166)
        Me.txtPoint.Name = "txtPoint"
        Me.txtPoint.Size = New System.Drawing.Size(93, 20)
        Me.txtPoint.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtPoint, "enter the new point name")
        '
        'lblPoint
        '
        Me.lblPoint.AutoSize = True
        Me.lblPoint.Location = New System.Drawing.Point(14, 170)
        Me.lblPoint.Name = "lblPoint"
        Me.lblPoint.Size = New System.Drawing.Size(65, 13)
        Me.lblPoint.TabIndex = 8
        Me.lblPoint.Text = "Point Name:"
        '
        'txtInput
        '
        Me.txtInput.Location = New System.Drawing.Point(79, 30)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(93, 20)
        Me.txtInput.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txtInput, "cLick [Browse] for input file")
        '
        'lblInput
        '
        Me.lblInput.AutoSize = True
        Me.lblInput.Location = New System.Drawing.Point(9, 34)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(69, 13)
        Me.lblInput.TabIndex = 10
        Me.lblInput.Text = "Input File #1:"
        Me.lblInput.Visible = False
        '
        'txtOutput
        '
        Me.txtOutput.Location = New System.Drawing.Point(79, 84)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.Size = New System.Drawing.Size(93, 20)
        Me.txtOutput.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtOutput, "change as desired")
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Location = New System.Drawing.Point(18, 88)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(61, 13)
        Me.lblOutput.TabIndex = 12
        Me.lblOutput.Text = "Output File:"
        '
        'rtbInput
        '
        Me.rtbInput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbInput.Location = New System.Drawing.Point(12, 34)
        Me.rtbInput.Name = "rtbInput"
        Me.rtbInput.ReadOnly = True
        Me.rtbInput.Size = New System.Drawing.Size(626, 346)
        Me.rtbInput.TabIndex = 14
        Me.rtbInput.Text = ""
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnInput
        '
        Me.btnInput.Location = New System.Drawing.Point(9, 28)
        Me.btnInput.Name = "btnInput"
        Me.btnInput.Size = New System.Drawing.Size(55, 20)
        Me.btnInput.TabIndex = 15
        Me.btnInput.Text = "Get File:"
        Me.btnInput.UseVisualStyleBackColor = True
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(9, 12)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(62, 13)
        Me.lblFileName.TabIndex = 16
        Me.lblFileName.Text = "Input File 1:"
        '
        'lblDirectory
        '
        Me.lblDirectory.AutoSize = True
        Me.lblDirectory.Location = New System.Drawing.Point(388, 28)
        Me.lblDirectory.Name = "lblDirectory"
        Me.lblDirectory.Size = New System.Drawing.Size(0, 13)
        Me.lblDirectory.TabIndex = 17
        '
        'chkDeleteGlonass
        '
        Me.chkDeleteGlonass.AutoSize = True
        Me.chkDeleteGlonass.Location = New System.Drawing.Point(177, 195)
        Me.chkDeleteGlonass.Name = "chkDeleteGlonass"
        Me.chkDeleteGlonass.Size = New System.Drawing.Size(72, 17)
        Me.chkDeleteGlonass.TabIndex = 19
        Me.chkDeleteGlonass.Text = "GPS Only"
        Me.ToolTip1.SetToolTip(Me.chkDeleteGlonass, "if clicked on, will delete Glonass and Galileo observations")
        Me.chkDeleteGlonass.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.tabUtilities)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.tabSNR1)
        Me.TabControl1.Controls.Add(Me.tabSNR2)
        Me.TabControl1.Location = New System.Drawing.Point(303, 58)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(667, 417)
        Me.TabControl1.TabIndex = 20
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.rtbInput)
        Me.TabPage1.Controls.Add(Me.lblFileName)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(659, 391)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Input1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.rtbInput2)
        Me.TabPage3.Controls.Add(Me.lblfilename2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(659, 391)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Input2"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'rtbInput2
        '
        Me.rtbInput2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbInput2.Location = New System.Drawing.Point(12, 34)
        Me.rtbInput2.Name = "rtbInput2"
        Me.rtbInput2.ReadOnly = True
        Me.rtbInput2.Size = New System.Drawing.Size(633, 346)
        Me.rtbInput2.TabIndex = 19
        Me.rtbInput2.Text = ""
        '
        'lblfilename2
        '
        Me.lblfilename2.AutoSize = True
        Me.lblfilename2.Location = New System.Drawing.Point(9, 12)
        Me.lblfilename2.Name = "lblfilename2"
        Me.lblfilename2.Size = New System.Drawing.Size(62, 13)
        Me.lblfilename2.TabIndex = 18
        Me.lblfilename2.Text = "Input File 2:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblOfilename)
        Me.TabPage2.Controls.Add(Me.rtbOutput)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(659, 391)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Output"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblOfilename
        '
        Me.lblOfilename.AutoSize = True
        Me.lblOfilename.Location = New System.Drawing.Point(9, 12)
        Me.lblOfilename.Name = "lblOfilename"
        Me.lblOfilename.Size = New System.Drawing.Size(61, 13)
        Me.lblOfilename.TabIndex = 17
        Me.lblOfilename.Text = "Output File:"
        '
        'rtbOutput
        '
        Me.rtbOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbOutput.Location = New System.Drawing.Point(12, 34)
        Me.rtbOutput.Name = "rtbOutput"
        Me.rtbOutput.ReadOnly = True
        Me.rtbOutput.Size = New System.Drawing.Size(630, 346)
        Me.rtbOutput.TabIndex = 15
        Me.rtbOutput.Text = ""
        '
        'tabUtilities
        '
        Me.tabUtilities.Controls.Add(Me.btnViewStatsVec)
        Me.tabUtilities.Controls.Add(Me.btnViewStatsPos)
        Me.tabUtilities.Controls.Add(Me.Button2)
        Me.tabUtilities.Controls.Add(Me.lblReferenceFrame)
        Me.tabUtilities.Controls.Add(Me.ListView2)
        Me.tabUtilities.Controls.Add(Me.btnGetVectorFiles)
        Me.tabUtilities.Controls.Add(Me.Button1)
        Me.tabUtilities.Controls.Add(Me.btnOPadjustment)
        Me.tabUtilities.Controls.Add(Me.lblgetDatasheet)
        Me.tabUtilities.Controls.Add(Me.Label14)
        Me.tabUtilities.Controls.Add(Me.btnOClear)
        Me.tabUtilities.Controls.Add(Me.Label10)
        Me.tabUtilities.Controls.Add(Me.Label9)
        Me.tabUtilities.Controls.Add(Me.txtDirectory)
        Me.tabUtilities.Controls.Add(Me.btnGetFiles)
        Me.tabUtilities.Controls.Add(Me.btnCopy)
        Me.tabUtilities.Controls.Add(Me.ListView1)
        Me.tabUtilities.Controls.Add(Me.btnGetOutlookMail)
        Me.tabUtilities.Location = New System.Drawing.Point(4, 22)
        Me.tabUtilities.Name = "tabUtilities"
        Me.tabUtilities.Size = New System.Drawing.Size(659, 391)
        Me.tabUtilities.TabIndex = 3
        Me.tabUtilities.Text = "OPUS Utilities"
        Me.tabUtilities.UseVisualStyleBackColor = True
        '
        'btnViewStatsVec
        '
        Me.btnViewStatsVec.Location = New System.Drawing.Point(541, 29)
        Me.btnViewStatsVec.Name = "btnViewStatsVec"
        Me.btnViewStatsVec.Size = New System.Drawing.Size(101, 24)
        Me.btnViewStatsVec.TabIndex = 87
        Me.btnViewStatsVec.Text = "View Statistics"
        Me.btnViewStatsVec.UseVisualStyleBackColor = True
        Me.btnViewStatsVec.Visible = False
        '
        'btnViewStatsPos
        '
        Me.btnViewStatsPos.Location = New System.Drawing.Point(541, 29)
        Me.btnViewStatsPos.Name = "btnViewStatsPos"
        Me.btnViewStatsPos.Size = New System.Drawing.Size(101, 24)
        Me.btnViewStatsPos.TabIndex = 86
        Me.btnViewStatsPos.Text = "View Statistics"
        Me.btnViewStatsPos.UseVisualStyleBackColor = True
        Me.btnViewStatsPos.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(379, 45)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(156, 26)
        Me.Button2.TabIndex = 55
        Me.Button2.Text = "Get Position Files"
        Me.ToolTip1.SetToolTip(Me.Button2, "Tabulates .vec files from OPUS-Projects")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblReferenceFrame
        '
        Me.lblReferenceFrame.AutoSize = True
        Me.lblReferenceFrame.Location = New System.Drawing.Point(125, 81)
        Me.lblReferenceFrame.Name = "lblReferenceFrame"
        Me.lblReferenceFrame.Size = New System.Drawing.Size(92, 13)
        Me.lblReferenceFrame.TabIndex = 54
        Me.lblReferenceFrame.Text = "Reference Frame:"
        Me.lblReferenceFrame.Visible = False
        '
        'ListView2
        '
        Me.ListView2.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView2.CausesValidation = False
        Me.ListView2.FullRowSelect = True
        Me.ListView2.Location = New System.Drawing.Point(24, 97)
        Me.ListView2.MultiSelect = False
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(596, 284)
        Me.ListView2.TabIndex = 53
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.Visible = False
        '
        'btnGetVectorFiles
        '
        Me.btnGetVectorFiles.Location = New System.Drawing.Point(379, 13)
        Me.btnGetVectorFiles.Name = "btnGetVectorFiles"
        Me.btnGetVectorFiles.Size = New System.Drawing.Size(156, 26)
        Me.btnGetVectorFiles.TabIndex = 52
        Me.btnGetVectorFiles.Text = "Get Vector Files"
        Me.ToolTip1.SetToolTip(Me.btnGetVectorFiles, "Tabulates .vec files from OPUS-Projects")
        Me.btnGetVectorFiles.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(235, 45)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(133, 27)
        Me.Button1.TabIndex = 51
        Me.Button1.Text = "Get OPUS-Net Results "
        Me.ToolTip1.SetToolTip(Me.Button1, "Tabulate OPUS-NET Results - provide extensino and directory")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnOPadjustment
        '
        Me.btnOPadjustment.Location = New System.Drawing.Point(235, 13)
        Me.btnOPadjustment.Name = "btnOPadjustment"
        Me.btnOPadjustment.Size = New System.Drawing.Size(133, 27)
        Me.btnOPadjustment.TabIndex = 50
        Me.btnOPadjustment.Text = "Get OPUS Adjustment"
        Me.ToolTip1.SetToolTip(Me.btnOPadjustment, "Tabulate Adjustment results")
        Me.btnOPadjustment.UseVisualStyleBackColor = True
        '
        'lblgetDatasheet
        '
        Me.lblgetDatasheet.AutoSize = True
        Me.lblgetDatasheet.Location = New System.Drawing.Point(376, 81)
        Me.lblgetDatasheet.Name = "lblgetDatasheet"
        Me.lblgetDatasheet.Size = New System.Drawing.Size(267, 13)
        Me.lblgetDatasheet.TabIndex = 49
        Me.lblgetDatasheet.Text = "DoubleClick on Solution to Get Closest NGS Datasheet"
        Me.lblgetDatasheet.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(423, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(0, 13)
        Me.Label14.TabIndex = 48
        '
        'btnOClear
        '
        Me.btnOClear.Location = New System.Drawing.Point(128, 45)
        Me.btnOClear.Name = "btnOClear"
        Me.btnOClear.Size = New System.Drawing.Size(98, 27)
        Me.btnOClear.TabIndex = 47
        Me.btnOClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.btnOClear, "Clears all tabs")
        Me.btnOClear.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(21, 82)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "0 Files Read"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(420, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Directory:"
        Me.Label9.Visible = False
        '
        'txtDirectory
        '
        Me.txtDirectory.Location = New System.Drawing.Point(478, 3)
        Me.txtDirectory.Name = "txtDirectory"
        Me.txtDirectory.Size = New System.Drawing.Size(157, 20)
        Me.txtDirectory.TabIndex = 45
        Me.txtDirectory.Visible = False
        '
        'btnGetFiles
        '
        Me.btnGetFiles.Location = New System.Drawing.Point(24, 45)
        Me.btnGetFiles.Name = "btnGetFiles"
        Me.btnGetFiles.Size = New System.Drawing.Size(98, 27)
        Me.btnGetFiles.TabIndex = 44
        Me.btnGetFiles.Text = "Get Text Files"
        Me.ToolTip1.SetToolTip(Me.btnGetFiles, "Tabulates the output from OPUS")
        Me.btnGetFiles.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(128, 13)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(98, 27)
        Me.btnCopy.TabIndex = 43
        Me.btnCopy.Text = "Copy"
        Me.ToolTip1.SetToolTip(Me.btnCopy, "Puts results into paste buffer to paste into Excel")
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.CausesValidation = False
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(24, 98)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(596, 284)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 42
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'btnGetOutlookMail
        '
        Me.btnGetOutlookMail.Location = New System.Drawing.Point(24, 13)
        Me.btnGetOutlookMail.Name = "btnGetOutlookMail"
        Me.btnGetOutlookMail.Size = New System.Drawing.Size(98, 27)
        Me.btnGetOutlookMail.TabIndex = 41
        Me.btnGetOutlookMail.Text = "Get Outlook Mail"
        Me.ToolTip1.SetToolTip(Me.btnGetOutlookMail, "tabulates OPUS results from your Outlook EMail Application")
        Me.btnGetOutlookMail.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.cbAgencies)
        Me.TabPage4.Controls.Add(Me.btnBBSave)
        Me.TabPage4.Controls.Add(Me.btnClearBBFiles)
        Me.TabPage4.Controls.Add(Me.btnCorrect)
        Me.TabPage4.Controls.Add(Me.btnGetGfile)
        Me.TabPage4.Controls.Add(Me.btnGetBfile)
        Me.TabPage4.Controls.Add(Me.lblGfile)
        Me.TabPage4.Controls.Add(Me.lblBfile)
        Me.TabPage4.Controls.Add(Me.rtbGfile)
        Me.TabPage4.Controls.Add(Me.rtbBfile)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(659, 391)
        Me.TabPage4.TabIndex = 4
        Me.TabPage4.Text = "Blue Book Files"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'cbAgencies
        '
        Me.cbAgencies.FormattingEnabled = True
        Me.cbAgencies.Location = New System.Drawing.Point(348, 174)
        Me.cbAgencies.Name = "cbAgencies"
        Me.cbAgencies.Size = New System.Drawing.Size(289, 21)
        Me.cbAgencies.TabIndex = 21
        Me.cbAgencies.Visible = False
        '
        'btnBBSave
        '
        Me.btnBBSave.Location = New System.Drawing.Point(515, 8)
        Me.btnBBSave.Name = "btnBBSave"
        Me.btnBBSave.Size = New System.Drawing.Size(93, 20)
        Me.btnBBSave.TabIndex = 20
        Me.btnBBSave.Text = "Save"
        Me.btnBBSave.UseVisualStyleBackColor = True
        '
        'btnClearBBFiles
        '
        Me.btnClearBBFiles.Location = New System.Drawing.Point(416, 8)
        Me.btnClearBBFiles.Name = "btnClearBBFiles"
        Me.btnClearBBFiles.Size = New System.Drawing.Size(93, 20)
        Me.btnClearBBFiles.TabIndex = 19
        Me.btnClearBBFiles.Text = "Clear Files"
        Me.btnClearBBFiles.UseVisualStyleBackColor = True
        '
        'btnCorrect
        '
        Me.btnCorrect.Location = New System.Drawing.Point(317, 8)
        Me.btnCorrect.Name = "btnCorrect"
        Me.btnCorrect.Size = New System.Drawing.Size(93, 20)
        Me.btnCorrect.TabIndex = 18
        Me.btnCorrect.Text = "Reconcile Files"
        Me.btnCorrect.UseVisualStyleBackColor = True
        '
        'btnGetGfile
        '
        Me.btnGetGfile.Location = New System.Drawing.Point(14, 174)
        Me.btnGetGfile.Name = "btnGetGfile"
        Me.btnGetGfile.Size = New System.Drawing.Size(67, 20)
        Me.btnGetGfile.TabIndex = 17
        Me.btnGetGfile.Text = "Get G-File:"
        Me.btnGetGfile.UseVisualStyleBackColor = True
        '
        'btnGetBfile
        '
        Me.btnGetBfile.Location = New System.Drawing.Point(16, 8)
        Me.btnGetBfile.Name = "btnGetBfile"
        Me.btnGetBfile.Size = New System.Drawing.Size(65, 20)
        Me.btnGetBfile.TabIndex = 16
        Me.btnGetBfile.Text = "Get B-File:"
        Me.btnGetBfile.UseVisualStyleBackColor = True
        '
        'lblGfile
        '
        Me.lblGfile.AutoSize = True
        Me.lblGfile.Location = New System.Drawing.Point(83, 178)
        Me.lblGfile.Name = "lblGfile"
        Me.lblGfile.Size = New System.Drawing.Size(37, 13)
        Me.lblGfile.TabIndex = 3
        Me.lblGfile.Text = "G-File:"
        '
        'lblBfile
        '
        Me.lblBfile.AutoSize = True
        Me.lblBfile.Location = New System.Drawing.Point(82, 12)
        Me.lblBfile.Name = "lblBfile"
        Me.lblBfile.Size = New System.Drawing.Size(36, 13)
        Me.lblBfile.TabIndex = 2
        Me.lblBfile.Text = "B-File:"
        '
        'rtbGfile
        '
        Me.rtbGfile.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbGfile.Location = New System.Drawing.Point(14, 197)
        Me.rtbGfile.Name = "rtbGfile"
        Me.rtbGfile.Size = New System.Drawing.Size(624, 184)
        Me.rtbGfile.TabIndex = 1
        Me.rtbGfile.Text = ""
        '
        'rtbBfile
        '
        Me.rtbBfile.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbBfile.Location = New System.Drawing.Point(14, 31)
        Me.rtbBfile.Name = "rtbBfile"
        Me.rtbBfile.Size = New System.Drawing.Size(628, 140)
        Me.rtbBfile.TabIndex = 0
        Me.rtbBfile.Text = ""
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label19)
        Me.TabPage5.Controls.Add(Me.cmbeHTDatumCode)
        Me.TabPage5.Controls.Add(Me.Label18)
        Me.TabPage5.Controls.Add(Me.cmbGeoidHeightCode)
        Me.TabPage5.Controls.Add(Me.rtbBFile2)
        Me.TabPage5.Controls.Add(Me.btnBFileGetFile)
        Me.TabPage5.Controls.Add(Me.txtBFileFileName)
        Me.TabPage5.Controls.Add(Me.Label8)
        Me.TabPage5.Controls.Add(Me.Label3)
        Me.TabPage5.Controls.Add(Me.cmbOHTDatumCode)
        Me.TabPage5.Controls.Add(Me.cmbOHTCodes)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(659, 391)
        Me.TabPage5.TabIndex = 5
        Me.TabPage5.Text = "BFile Import"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 101)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(141, 13)
        Me.Label19.TabIndex = 90
        Me.Label19.Text = "Ellipsoid Height Datum Code"
        '
        'cmbeHTDatumCode
        '
        Me.cmbeHTDatumCode.FormattingEnabled = True
        Me.cmbeHTDatumCode.Items.AddRange(New Object() {"A NORTH AMERICAN DATUM OF 1983", "B INTERNATIONAL TERRESTRIAL REFERENCE FRAME OF 1989", "C NATIONAL EARTH ORIENTATION SERVICE (NEOS ANNUAL REPORT FOR 1990)", "D INTERNATIONAL TERRESTRIAL REFERENCE FRAME OF 1994 (ITRF 94)", "E INTERNATIONAL TERRESTRIAL REFERENCE FRAME OF 1996 (ITRF 96)", "F INTERNATIONAL TERRESTRIAL REFERENCE FRAME OF 1997 (ITRF 97)", "G INTERNATIONAL TERRESTRIAL REFERENCE FRAME OF 2000 (ITRF 00)", "Z ANY OTHER DATUM. SPECIFY IN COMMENTS."})
        Me.cmbeHTDatumCode.Location = New System.Drawing.Point(174, 93)
        Me.cmbeHTDatumCode.Name = "cmbeHTDatumCode"
        Me.cmbeHTDatumCode.Size = New System.Drawing.Size(445, 21)
        Me.cmbeHTDatumCode.TabIndex = 89
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(3, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(97, 13)
        Me.Label18.TabIndex = 88
        Me.Label18.Text = "Geoid Height Code"
        '
        'cmbGeoidHeightCode
        '
        Me.cmbGeoidHeightCode.FormattingEnabled = True
        Me.cmbGeoidHeightCode.Items.AddRange(New Object() {"P OSU78 GEOID MODEL", "F G96SSS GEOID MODEL", "Q OSU86F GEOID MODEL", "G EGM96 GEOID MODEL", "B OSU89B GEOID MODEL", "H CARIBBEAN GEOID MODEL", "C GEOID90 GEOID MODEL", "J MEXICO97 GEOID MODEL", "D GEOID93 GEOID MODEL", "T GEOID99", "E GEOID96 GEOID MODEL", "U G99SSS", "V GEOIDX-US HYBRID GEOID", "W GEOID03", "X USGG2003", "Y GEOID06", "Z USGG2006", "1 USGG2009", "2 GEOID09", "3 EGM08", "4 USGG2012", "5 GEOID12A"})
        Me.cmbGeoidHeightCode.Location = New System.Drawing.Point(175, 66)
        Me.cmbGeoidHeightCode.Name = "cmbGeoidHeightCode"
        Me.cmbGeoidHeightCode.Size = New System.Drawing.Size(444, 21)
        Me.cmbGeoidHeightCode.TabIndex = 87
        '
        'rtbBFile2
        '
        Me.rtbBFile2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbBFile2.Location = New System.Drawing.Point(9, 153)
        Me.rtbBFile2.Name = "rtbBFile2"
        Me.rtbBFile2.ReadOnly = True
        Me.rtbBFile2.Size = New System.Drawing.Size(630, 215)
        Me.rtbBFile2.TabIndex = 86
        Me.rtbBFile2.Text = ""
        '
        'btnBFileGetFile
        '
        Me.btnBFileGetFile.Location = New System.Drawing.Point(70, 127)
        Me.btnBFileGetFile.Name = "btnBFileGetFile"
        Me.btnBFileGetFile.Size = New System.Drawing.Size(74, 20)
        Me.btnBFileGetFile.TabIndex = 85
        Me.btnBFileGetFile.Text = "Get csv File:"
        Me.btnBFileGetFile.UseVisualStyleBackColor = True
        '
        'txtBFileFileName
        '
        Me.txtBFileFileName.Location = New System.Drawing.Point(175, 123)
        Me.txtBFileFileName.Name = "txtBFileFileName"
        Me.txtBFileFileName.Size = New System.Drawing.Size(444, 20)
        Me.txtBFileFileName.TabIndex = 84
        Me.ToolTip1.SetToolTip(Me.txtBFileFileName, "cLick [Browse] for input file")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 13)
        Me.Label8.TabIndex = 83
        Me.Label8.Text = "Ortometric Height Codes"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(157, 13)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "Orthometric Height Datum Code"
        '
        'cmbOHTDatumCode
        '
        Me.cmbOHTDatumCode.FormattingEnabled = True
        Me.cmbOHTDatumCode.Items.AddRange(New Object() {"29 - NATIONAL GEODETIC VERTICAL DATUM OF 1929", "88 - NORTH AMERICAN VERTICAL DATUM OF 1988", "55 - INTERNATIONAL GREAT LAKES DATUM OF 1955", "85 - INTERNATIONAL GREAT LAKES DATUM OF 1985", "AS -AMERICAN SAMOA DATUM OF 2002", "LT - LOCAL TIDAL DATUM", "NM -NORTHERN MARIANAS VERTICAL DATUM OF 2003", "PR - PUERTO RICO VERTICAL DATUM OF 2002", "VI - VIRGIN ISLANDS VERTICAL DATUM OF 2009", "00 - (zero zero) ANY OTHER DATUM. SPECIFY IN COMMENTS."})
        Me.cmbOHTDatumCode.Location = New System.Drawing.Point(175, 37)
        Me.cmbOHTDatumCode.Name = "cmbOHTDatumCode"
        Me.cmbOHTDatumCode.Size = New System.Drawing.Size(444, 21)
        Me.cmbOHTDatumCode.TabIndex = 1
        '
        'cmbOHTCodes
        '
        Me.cmbOHTCodes.FormattingEnabled = True
        Me.cmbOHTCodes.Items.AddRange(New Object() {"A - OHT ESTABLISHED USING FGCS LEVELING SPECIFICATIONS AND PROCEDURES, ADJUSTED HEIGHT DETERMINED USING NGS VERTICAL NETWORK BRANCH PROCEDURES, LEVELING DATA ARE IN THE NGSIDB.", resources.GetString("cmbOHTCodes.Items"), "C - OHT ESTABLISHED USING FGCS LEVELING SPECIFICATIONS AND PROCEDURES, ADJUSTED HEIGHT IS 'POSTED'. SEE EXPLANATION IN THE FOOTNOTE (*) BELOW.", "D - OHT ESTABLISHED BY DATUM TRANSFORMATIONS.", "F - OHT ESTABLISHED BY FLY-LEVELING.", "G - OHT ESTABLISHED FROM GPS-OBSERVED HEIGHTS WITH DECIMETER ACCURACY.", "H - OHT ESTABLISHED USING FGCS LEVELING SPECIFICATIONS AND PROCEDURES EXCEPT FOR THE TWO-MARK LEVELING TIE REQUIREMENT. (HORIZONTAL FIELD PARTY LEVEL TIES, SOME STATE DOTS, SOME GPS LEVEL TIES.)", "J - OHT ESTABLISHED FROM GPS-OBSERVED HEIGHTS TIED TO METER ACCURACY CONTROL.", "K - OHT ESTABLISHED FROM GPS-OBSERVED HEIGHTS, ACCORDING TO THE 2CM/5CM ELLIPSOID HEIGHT STANDARDS AND A HIGH RESOLUTION NATIONAL GEOID MODEL.", "L - OHT ESTABLISHED USING LEVELING RESET SPECIFICATIONS AND PROCEDURES.", "M - OHT ESTABLISHED BY SCALING FROM A CONTOURED MAP.", "P - OHT ESTABLISHED BY PHOTOGRAMMETRY.", "R - OHT ESTABLISHED BY RECIPROCAL VERTICAL ANGLES.", "T - OHT ESTABLISHED BY LEVELING BETWEEN CONTROL POINTS WHICH", "ARE NOT BENCH MARKS.", "V OHT ESTABLISHED BY NON-RECIPROCAL VERTICAL ANGLES."})
        Me.cmbOHTCodes.Location = New System.Drawing.Point(175, 8)
        Me.cmbOHTCodes.Name = "cmbOHTCodes"
        Me.cmbOHTCodes.Size = New System.Drawing.Size(444, 21)
        Me.cmbOHTCodes.TabIndex = 0
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.WebBrowser1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(659, 391)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Homepage"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(3, 3)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(653, 385)
        Me.WebBrowser1.TabIndex = 0
        '
        'tabSNR1
        '
        Me.tabSNR1.Controls.Add(Me.rtbSNR1)
        Me.tabSNR1.Location = New System.Drawing.Point(4, 22)
        Me.tabSNR1.Name = "tabSNR1"
        Me.tabSNR1.Size = New System.Drawing.Size(659, 391)
        Me.tabSNR1.TabIndex = 7
        Me.tabSNR1.Text = "L! SNR"
        Me.tabSNR1.UseVisualStyleBackColor = True
        '
        'rtbSNR1
        '
        Me.rtbSNR1.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbSNR1.Location = New System.Drawing.Point(9, 22)
        Me.rtbSNR1.Name = "rtbSNR1"
        Me.rtbSNR1.ReadOnly = True
        Me.rtbSNR1.Size = New System.Drawing.Size(630, 346)
        Me.rtbSNR1.TabIndex = 16
        Me.rtbSNR1.Text = ""
        '
        'tabSNR2
        '
        Me.tabSNR2.Controls.Add(Me.rtbSNR2)
        Me.tabSNR2.Location = New System.Drawing.Point(4, 22)
        Me.tabSNR2.Name = "tabSNR2"
        Me.tabSNR2.Size = New System.Drawing.Size(659, 391)
        Me.tabSNR2.TabIndex = 8
        Me.tabSNR2.Text = "L2 SNR"
        Me.tabSNR2.UseVisualStyleBackColor = True
        '
        'rtbSNR2
        '
        Me.rtbSNR2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbSNR2.Location = New System.Drawing.Point(9, 23)
        Me.rtbSNR2.Name = "rtbSNR2"
        Me.rtbSNR2.ReadOnly = True
        Me.rtbSNR2.Size = New System.Drawing.Size(630, 346)
        Me.rtbSNR2.TabIndex = 17
        Me.rtbSNR2.Text = ""
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(199, 436)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(102, 23)
        Me.btnBrowse.TabIndex = 85
        Me.btnBrowse.Text = "test"
        Me.btnBrowse.UseVisualStyleBackColor = True
        Me.btnBrowse.Visible = False
        '
        'txtEpoch
        '
        Me.txtEpoch.Location = New System.Drawing.Point(79, 245)
        Me.txtEpoch.Name = "txtEpoch"
        Me.txtEpoch.Size = New System.Drawing.Size(93, 20)
        Me.txtEpoch.TabIndex = 22
        Me.ToolTip1.SetToolTip(Me.txtEpoch, "enter epoch interval (must be larger than original interval)")
        '
        'lblDecimate
        '
        Me.lblDecimate.AutoSize = True
        Me.lblDecimate.Location = New System.Drawing.Point(23, 249)
        Me.lblDecimate.Name = "lblDecimate"
        Me.lblDecimate.Size = New System.Drawing.Size(56, 13)
        Me.lblDecimate.TabIndex = 21
        Me.lblDecimate.Text = "Epoch Int:"
        Me.lblDecimate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(176, 249)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Sec"
        '
        'lblStartFormat
        '
        Me.lblStartFormat.AutoSize = True
        Me.lblStartFormat.Location = New System.Drawing.Point(178, 115)
        Me.lblStartFormat.Name = "lblStartFormat"
        Me.lblStartFormat.Size = New System.Drawing.Size(71, 13)
        Me.lblStartFormat.TabIndex = 24
        Me.lblStartFormat.Text = "DDHHMMSS"
        '
        'lblStopFormat
        '
        Me.lblStopFormat.AutoSize = True
        Me.lblStopFormat.Location = New System.Drawing.Point(178, 146)
        Me.lblStopFormat.Name = "lblStopFormat"
        Me.lblStopFormat.Size = New System.Drawing.Size(71, 13)
        Me.lblStopFormat.TabIndex = 25
        Me.lblStopFormat.Text = "DDHHMMSS"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(178, 461)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Degrees"
        Me.Label4.Visible = False
        '
        'txtElevMask
        '
        Me.txtElevMask.Location = New System.Drawing.Point(79, 457)
        Me.txtElevMask.Name = "txtElevMask"
        Me.txtElevMask.Size = New System.Drawing.Size(93, 20)
        Me.txtElevMask.TabIndex = 27
        Me.ToolTip1.SetToolTip(Me.txtElevMask, "enter the elevation mask")
        Me.txtElevMask.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 461)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Elev Mask:"
        Me.Label5.Visible = False
        '
        'btnInput2
        '
        Me.btnInput2.Location = New System.Drawing.Point(9, 58)
        Me.btnInput2.Name = "btnInput2"
        Me.btnInput2.Size = New System.Drawing.Size(55, 20)
        Me.btnInput2.TabIndex = 33
        Me.btnInput2.Text = "Get File:"
        Me.btnInput2.UseVisualStyleBackColor = True
        Me.btnInput2.Visible = False
        '
        'txtInput2
        '
        Me.txtInput2.Location = New System.Drawing.Point(79, 56)
        Me.txtInput2.Name = "txtInput2"
        Me.txtInput2.Size = New System.Drawing.Size(93, 20)
        Me.txtInput2.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.txtInput2, "cLick [Browse] for 2nd input file (used to splice two files)")
        Me.txtInput2.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Input File #2:"
        Me.Label7.Visible = False
        '
        'btnQC
        '
        Me.btnQC.Enabled = False
        Me.btnQC.Location = New System.Drawing.Point(258, 30)
        Me.btnQC.Name = "btnQC"
        Me.btnQC.Size = New System.Drawing.Size(32, 20)
        Me.btnQC.TabIndex = 34
        Me.btnQC.Text = "QC"
        Me.ToolTip1.SetToolTip(Me.btnQC, "Will run the input file through TEQC QC function and display on output tab")
        Me.btnQC.UseVisualStyleBackColor = True
        '
        'btnQC2
        '
        Me.btnQC2.Enabled = False
        Me.btnQC2.Location = New System.Drawing.Point(258, 56)
        Me.btnQC2.Name = "btnQC2"
        Me.btnQC2.Size = New System.Drawing.Size(32, 20)
        Me.btnQC2.TabIndex = 35
        Me.btnQC2.Text = "QC"
        Me.btnQC2.UseVisualStyleBackColor = True
        Me.btnQC2.Visible = False
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(112, 393)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(77, 38)
        Me.btnClear.TabIndex = 38
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'txtAgency
        '
        Me.txtAgency.Location = New System.Drawing.Point(79, 273)
        Me.txtAgency.Name = "txtAgency"
        Me.txtAgency.Size = New System.Drawing.Size(93, 20)
        Me.txtAgency.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.txtAgency, "enter the agency name")
        '
        'txtObserver
        '
        Me.txtObserver.Location = New System.Drawing.Point(79, 298)
        Me.txtObserver.Name = "txtObserver"
        Me.txtObserver.Size = New System.Drawing.Size(93, 20)
        Me.txtObserver.TabIndex = 49
        Me.ToolTip1.SetToolTip(Me.txtObserver, "enter the observer's name")
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(197, 167)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(69, 20)
        Me.txtNumber.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.txtNumber, "enter the new point number")
        '
        'txtObs
        '
        Me.txtObs.Location = New System.Drawing.Point(79, 218)
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(93, 20)
        Me.txtObs.TabIndex = 59
        Me.ToolTip1.SetToolTip(Me.txtObs, "specify the observables required separated by a '+' (Ex c1+l1+l2+p2)  L1, L2, C1, " & _
        "P2, P1, D1, and D2")
        '
        'txtAdHoc
        '
        Me.txtAdHoc.Location = New System.Drawing.Point(79, 354)
        Me.txtAdHoc.Name = "txtAdHoc"
        Me.txtAdHoc.Size = New System.Drawing.Size(194, 20)
        Me.txtAdHoc.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.txtAdHoc, "enter in any teqc command not listed above")
        '
        'cmbTBINint
        '
        Me.cmbTBINint.FormattingEnabled = True
        Me.cmbTBINint.Items.AddRange(New Object() {"15m", "30m", "60m", "2h", "3h", "4h", "6h", "8h", "12h", "24h"})
        Me.cmbTBINint.Location = New System.Drawing.Point(230, 84)
        Me.cmbTBINint.Name = "cmbTBINint"
        Me.cmbTBINint.Size = New System.Drawing.Size(67, 21)
        Me.cmbTBINint.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.cmbTBINint, "select observation duration")
        Me.cmbTBINint.Visible = False
        '
        'chkTBIN
        '
        Me.chkTBIN.AutoSize = True
        Me.chkTBIN.Location = New System.Drawing.Point(186, 88)
        Me.chkTBIN.Name = "chkTBIN"
        Me.chkTBIN.Size = New System.Drawing.Size(46, 17)
        Me.chkTBIN.TabIndex = 52
        Me.chkTBIN.Text = "Split"
        Me.ToolTip1.SetToolTip(Me.chkTBIN, "split input file into smaller files")
        Me.chkTBIN.UseVisualStyleBackColor = True
        '
        'chkObs
        '
        Me.chkObs.AutoSize = True
        Me.chkObs.Location = New System.Drawing.Point(178, 221)
        Me.chkObs.Name = "chkObs"
        Me.chkObs.Size = New System.Drawing.Size(95, 17)
        Me.chkObs.TabIndex = 57
        Me.chkObs.Text = "CA+L1+L2+P2"
        Me.ToolTip1.SetToolTip(Me.chkObs, "check to obmit all observations other than CA, L1, L2, and P2")
        Me.chkObs.UseVisualStyleBackColor = True
        '
        'txtDAgency
        '
        Me.txtDAgency.Location = New System.Drawing.Point(179, 274)
        Me.txtDAgency.Name = "txtDAgency"
        Me.txtDAgency.Size = New System.Drawing.Size(93, 20)
        Me.txtDAgency.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.txtDAgency, "enter the agency name")
        '
        'txtDObserver
        '
        Me.txtDObserver.Location = New System.Drawing.Point(179, 299)
        Me.txtDObserver.Name = "txtDObserver"
        Me.txtDObserver.Size = New System.Drawing.Size(93, 20)
        Me.txtDObserver.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.txtDObserver, "enter the observer's name")
        '
        'chkUseAgency
        '
        Me.chkUseAgency.AutoSize = True
        Me.chkUseAgency.Location = New System.Drawing.Point(275, 280)
        Me.chkUseAgency.Name = "chkUseAgency"
        Me.chkUseAgency.Size = New System.Drawing.Size(15, 14)
        Me.chkUseAgency.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me.chkUseAgency, "if clicked on, will delete Glonass and Galileo observations")
        Me.chkUseAgency.UseVisualStyleBackColor = True
        '
        'chkUseObserver
        '
        Me.chkUseObserver.AutoSize = True
        Me.chkUseObserver.Location = New System.Drawing.Point(275, 305)
        Me.chkUseObserver.Name = "chkUseObserver"
        Me.chkUseObserver.Size = New System.Drawing.Size(15, 14)
        Me.chkUseObserver.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.chkUseObserver, "if clicked on, will delete Glonass and Galileo observations")
        Me.chkUseObserver.UseVisualStyleBackColor = True
        '
        'cbAntenna
        '
        Me.cbAntenna.FormattingEnabled = True
        Me.cbAntenna.Location = New System.Drawing.Point(79, 325)
        Me.cbAntenna.Name = "cbAntenna"
        Me.cbAntenna.Size = New System.Drawing.Size(193, 21)
        Me.cbAntenna.TabIndex = 73
        Me.ToolTip1.SetToolTip(Me.cbAntenna, "select antenna type from list - created from ant_info.003")
        '
        'btnConvertDIR
        '
        Me.btnConvertDIR.Location = New System.Drawing.Point(9, 54)
        Me.btnConvertDIR.Name = "btnConvertDIR"
        Me.btnConvertDIR.Size = New System.Drawing.Size(280, 23)
        Me.btnConvertDIR.TabIndex = 62
        Me.btnConvertDIR.Text = "Convert All Files in a Directory"
        Me.ToolTip1.SetToolTip(Me.btnConvertDIR, "All files in selected directory must me raw GPS files that TEQC can convert")
        Me.btnConvertDIR.UseVisualStyleBackColor = True
        '
        'btnStime
        '
        Me.btnStime.Location = New System.Drawing.Point(179, 111)
        Me.btnStime.Name = "btnStime"
        Me.btnStime.Size = New System.Drawing.Size(66, 20)
        Me.btnStime.TabIndex = 44
        Me.btnStime.Text = "Done"
        Me.btnStime.UseVisualStyleBackColor = True
        Me.btnStime.Visible = False
        '
        'btnEtime
        '
        Me.btnEtime.Location = New System.Drawing.Point(178, 141)
        Me.btnEtime.Name = "btnEtime"
        Me.btnEtime.Size = New System.Drawing.Size(66, 20)
        Me.btnEtime.TabIndex = 45
        Me.btnEtime.Text = "Done"
        Me.btnEtime.UseVisualStyleBackColor = True
        Me.btnEtime.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(33, 277)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 13)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "Agency:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(26, 302)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "Observer:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(180, 170)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 13)
        Me.Label13.TabIndex = 51
        Me.Label13.Text = "#:"
        '
        'cmbReceiver
        '
        Me.cmbReceiver.FormattingEnabled = True
        Me.cmbReceiver.Items.AddRange(New Object() {"RINEX", "Ashtech", "Leica", "Trimble .dat", "Trimble R/T"})
        Me.cmbReceiver.Location = New System.Drawing.Point(174, 30)
        Me.cmbReceiver.Name = "cmbReceiver"
        Me.cmbReceiver.Size = New System.Drawing.Size(81, 21)
        Me.cmbReceiver.TabIndex = 54
        '
        'cmbReceiver2
        '
        Me.cmbReceiver2.FormattingEnabled = True
        Me.cmbReceiver2.Items.AddRange(New Object() {"RINEX", "Ashtech", "Leica", "Trimble .dat", "Trimble R/T"})
        Me.cmbReceiver2.Location = New System.Drawing.Point(174, 55)
        Me.cmbReceiver2.Name = "cmbReceiver2"
        Me.cmbReceiver2.Size = New System.Drawing.Size(81, 21)
        Me.cmbReceiver2.TabIndex = 55
        Me.cmbReceiver2.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(7, 222)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(72, 13)
        Me.Label15.TabIndex = 58
        Me.Label15.Text = "Observations:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(36, 358)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 60
        Me.Label16.Text = "AdHoc:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblWinTEQC
        '
        Me.lblWinTEQC.AutoSize = True
        Me.lblWinTEQC.BackColor = System.Drawing.Color.Transparent
        Me.lblWinTEQC.Font = New System.Drawing.Font("Modern No. 20", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWinTEQC.ForeColor = System.Drawing.Color.DarkRed
        Me.lblWinTEQC.Location = New System.Drawing.Point(5, 437)
        Me.lblWinTEQC.Name = "lblWinTEQC"
        Me.lblWinTEQC.Size = New System.Drawing.Size(108, 24)
        Me.lblWinTEQC.TabIndex = 36
        Me.lblWinTEQC.Text = "WinTEQC"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(272, 258)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(26, 13)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "Use"
        '
        'lblSessionLength
        '
        Me.lblSessionLength.AutoSize = True
        Me.lblSessionLength.Location = New System.Drawing.Point(299, 43)
        Me.lblSessionLength.Name = "lblSessionLength"
        Me.lblSessionLength.Size = New System.Drawing.Size(83, 13)
        Me.lblSessionLength.TabIndex = 71
        Me.lblSessionLength.Text = "Session Length:"
        '
        'lblAntennaType
        '
        Me.lblAntennaType.AutoSize = True
        Me.lblAntennaType.Location = New System.Drawing.Point(2, 330)
        Me.lblAntennaType.Name = "lblAntennaType"
        Me.lblAntennaType.Size = New System.Drawing.Size(77, 13)
        Me.lblAntennaType.TabIndex = 72
        Me.lblAntennaType.Text = "Antenna Type:"
        Me.lblAntennaType.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tbStart
        '
        Me.tbStart.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.tbStart.LargeChange = 300
        Me.tbStart.Location = New System.Drawing.Point(9, 137)
        Me.tbStart.Maximum = 100
        Me.tbStart.Name = "tbStart"
        Me.tbStart.Size = New System.Drawing.Size(287, 45)
        Me.tbStart.SmallChange = 15
        Me.tbStart.TabIndex = 74
        Me.tbStart.Tag = ""
        Me.tbStart.TickFrequency = 300
        Me.tbStart.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.tbStart.Visible = False
        '
        'lblTBstart
        '
        Me.lblTBstart.AutoSize = True
        Me.lblTBstart.Location = New System.Drawing.Point(69, 115)
        Me.lblTBstart.Name = "lblTBstart"
        Me.lblTBstart.Size = New System.Drawing.Size(45, 13)
        Me.lblTBstart.TabIndex = 75
        Me.lblTBstart.Text = "Label19"
        Me.lblTBstart.Visible = False
        '
        'tbStop
        '
        Me.tbStop.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.tbStop.LargeChange = 300
        Me.tbStop.Location = New System.Drawing.Point(11, 95)
        Me.tbStop.Maximum = 100
        Me.tbStop.Name = "tbStop"
        Me.tbStop.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbStop.Size = New System.Drawing.Size(287, 45)
        Me.tbStop.SmallChange = 15
        Me.tbStop.TabIndex = 76
        Me.tbStop.Tag = ""
        Me.tbStop.TickFrequency = 300
        Me.tbStop.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.tbStop.Visible = False
        '
        'lblTBstop
        '
        Me.lblTBstop.AutoSize = True
        Me.lblTBstop.Location = New System.Drawing.Point(69, 144)
        Me.lblTBstop.Name = "lblTBstop"
        Me.lblTBstop.Size = New System.Drawing.Size(45, 13)
        Me.lblTBstop.TabIndex = 77
        Me.lblTBstop.Text = "Label19"
        Me.lblTBstop.Visible = False
        '
        'lblOccupationTime
        '
        Me.lblOccupationTime.AutoSize = True
        Me.lblOccupationTime.Location = New System.Drawing.Point(839, 42)
        Me.lblOccupationTime.Name = "lblOccupationTime"
        Me.lblOccupationTime.Size = New System.Drawing.Size(88, 13)
        Me.lblOccupationTime.TabIndex = 78
        Me.lblOccupationTime.Text = "Occupation Time"
        Me.lblOccupationTime.Visible = False
        '
        'lblstartTime
        '
        Me.lblstartTime.AutoSize = True
        Me.lblstartTime.Location = New System.Drawing.Point(808, 38)
        Me.lblstartTime.Name = "lblstartTime"
        Me.lblstartTime.Size = New System.Drawing.Size(62, 13)
        Me.lblstartTime.TabIndex = 79
        Me.lblstartTime.Text = "lblStartTime"
        Me.lblstartTime.Visible = False
        '
        'lblStopTime
        '
        Me.lblStopTime.AutoSize = True
        Me.lblStopTime.Location = New System.Drawing.Point(808, 54)
        Me.lblStopTime.Name = "lblStopTime"
        Me.lblStopTime.Size = New System.Drawing.Size(62, 13)
        Me.lblStopTime.TabIndex = 80
        Me.lblStopTime.Text = "lblStopTime"
        Me.lblStopTime.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(299, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "Current Directory:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(205, 258)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 66
        Me.Label17.Text = "Defaults"
        '
        'lvConvertDir
        '
        Me.lvConvertDir.Location = New System.Drawing.Point(11, 79)
        Me.lvConvertDir.MultiSelect = False
        Me.lvConvertDir.Name = "lvConvertDir"
        Me.lvConvertDir.Size = New System.Drawing.Size(281, 107)
        Me.lvConvertDir.TabIndex = 82
        Me.lvConvertDir.UseCompatibleStateImageBehavior = False
        Me.lvConvertDir.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.UtilitiesToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(982, 24)
        Me.MenuStrip1.TabIndex = 83
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenInputFile1ToolStripMenuItem, Me.OpenInpurFile2ToolStripMenuItem, Me.ClearAllToolStripMenuItem1, Me.ExecuteToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenInputFile1ToolStripMenuItem
        '
        Me.OpenInputFile1ToolStripMenuItem.Name = "OpenInputFile1ToolStripMenuItem"
        Me.OpenInputFile1ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.OpenInputFile1ToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.OpenInputFile1ToolStripMenuItem.Text = "Open Input File 1"
        '
        'OpenInpurFile2ToolStripMenuItem
        '
        Me.OpenInpurFile2ToolStripMenuItem.Name = "OpenInpurFile2ToolStripMenuItem"
        Me.OpenInpurFile2ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.OpenInpurFile2ToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.OpenInpurFile2ToolStripMenuItem.Text = "Open Input File 2"
        '
        'ClearAllToolStripMenuItem1
        '
        Me.ClearAllToolStripMenuItem1.Name = "ClearAllToolStripMenuItem1"
        Me.ClearAllToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ClearAllToolStripMenuItem1.Size = New System.Drawing.Size(206, 22)
        Me.ClearAllToolStripMenuItem1.Text = "Clear All"
        '
        'ExecuteToolStripMenuItem
        '
        Me.ExecuteToolStripMenuItem.Name = "ExecuteToolStripMenuItem"
        Me.ExecuteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExecuteToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ExecuteToolStripMenuItem.Text = "Execute"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesToolStripMenuItem, Me.ShowTEQCLineCommandToolStripMenuItem, Me.EchoTEQCMessagesToolStripMenuItem, Me.CreatebatFileToolStripMenuItem, Me.GetAntennaListToolStripMenuItem, Me.FileSizeToolStripMenuItem, Me.RunAsbatToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Checked = True
        Me.CheckForUpdatesToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check For Updates"
        '
        'ShowTEQCLineCommandToolStripMenuItem
        '
        Me.ShowTEQCLineCommandToolStripMenuItem.Name = "ShowTEQCLineCommandToolStripMenuItem"
        Me.ShowTEQCLineCommandToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.ShowTEQCLineCommandToolStripMenuItem.Text = "Show TEQC Line Command"
        '
        'EchoTEQCMessagesToolStripMenuItem
        '
        Me.EchoTEQCMessagesToolStripMenuItem.Name = "EchoTEQCMessagesToolStripMenuItem"
        Me.EchoTEQCMessagesToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.EchoTEQCMessagesToolStripMenuItem.Text = "Echo TEQC Messages"
        '
        'CreatebatFileToolStripMenuItem
        '
        Me.CreatebatFileToolStripMenuItem.Name = "CreatebatFileToolStripMenuItem"
        Me.CreatebatFileToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.CreatebatFileToolStripMenuItem.Text = "Create .bat File"
        '
        'GetAntennaListToolStripMenuItem
        '
        Me.GetAntennaListToolStripMenuItem.Name = "GetAntennaListToolStripMenuItem"
        Me.GetAntennaListToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.GetAntennaListToolStripMenuItem.Text = "Get Antenna List"
        '
        'FileSizeToolStripMenuItem
        '
        Me.FileSizeToolStripMenuItem.Name = "FileSizeToolStripMenuItem"
        Me.FileSizeToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.FileSizeToolStripMenuItem.Text = "File Size"
        '
        'RunAsbatToolStripMenuItem
        '
        Me.RunAsbatToolStripMenuItem.Name = "RunAsbatToolStripMenuItem"
        Me.RunAsbatToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.RunAsbatToolStripMenuItem.Text = "Run as .bat"
        '
        'UtilitiesToolStripMenuItem
        '
        Me.UtilitiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TGOFixToolStripMenuItem, Me.ClearAllToolStripMenuItem, Me.ReconcileBGFilesToolStripMenuItem, Me.SubmitToOPUSToolStripMenuItem, Me.OPUSUtilitiesToolStripMenuItem})
        Me.UtilitiesToolStripMenuItem.Name = "UtilitiesToolStripMenuItem"
        Me.UtilitiesToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.UtilitiesToolStripMenuItem.Text = "Utilities"
        '
        'TGOFixToolStripMenuItem
        '
        Me.TGOFixToolStripMenuItem.Enabled = False
        Me.TGOFixToolStripMenuItem.Name = "TGOFixToolStripMenuItem"
        Me.TGOFixToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.TGOFixToolStripMenuItem.Text = "TGO Fix"
        '
        'ClearAllToolStripMenuItem
        '
        Me.ClearAllToolStripMenuItem.Name = "ClearAllToolStripMenuItem"
        Me.ClearAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ClearAllToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ClearAllToolStripMenuItem.Text = "Clear All"
        '
        'ReconcileBGFilesToolStripMenuItem
        '
        Me.ReconcileBGFilesToolStripMenuItem.Name = "ReconcileBGFilesToolStripMenuItem"
        Me.ReconcileBGFilesToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ReconcileBGFilesToolStripMenuItem.Text = "Reconcile B-G Files"
        '
        'SubmitToOPUSToolStripMenuItem
        '
        Me.SubmitToOPUSToolStripMenuItem.Name = "SubmitToOPUSToolStripMenuItem"
        Me.SubmitToOPUSToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SubmitToOPUSToolStripMenuItem.Text = "Submit to OPUS"
        Me.SubmitToOPUSToolStripMenuItem.Visible = False
        '
        'OPUSUtilitiesToolStripMenuItem
        '
        Me.OPUSUtilitiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetVectorFilesToolStripMenuItem1, Me.GetPositionFilesToolStripMenuItem1, Me.GetOPUSAdjustmentToolStripMenuItem})
        Me.OPUSUtilitiesToolStripMenuItem.Name = "OPUSUtilitiesToolStripMenuItem"
        Me.OPUSUtilitiesToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.OPUSUtilitiesToolStripMenuItem.Text = "OPUS Utilities"
        '
        'GetVectorFilesToolStripMenuItem1
        '
        Me.GetVectorFilesToolStripMenuItem1.Name = "GetVectorFilesToolStripMenuItem1"
        Me.GetVectorFilesToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.GetVectorFilesToolStripMenuItem1.Text = "Get Vector Files"
        '
        'GetPositionFilesToolStripMenuItem1
        '
        Me.GetPositionFilesToolStripMenuItem1.Name = "GetPositionFilesToolStripMenuItem1"
        Me.GetPositionFilesToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.GetPositionFilesToolStripMenuItem1.Text = "Get Position Files"
        '
        'GetOPUSAdjustmentToolStripMenuItem
        '
        Me.GetOPUSAdjustmentToolStripMenuItem.Name = "GetOPUSAdjustmentToolStripMenuItem"
        Me.GetOPUSAdjustmentToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.GetOPUSAdjustmentToolStripMenuItem.Text = "Get OPUS Adjustment"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TEQCOnlieTutorialToolStripMenuItem, Me.TEQCDocumentationToolStripMenuItem, Me.WinTEQCWebSiteToolStripMenuItem, Me.ReleaseNotesToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'TEQCOnlieTutorialToolStripMenuItem
        '
        Me.TEQCOnlieTutorialToolStripMenuItem.Name = "TEQCOnlieTutorialToolStripMenuItem"
        Me.TEQCOnlieTutorialToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.TEQCOnlieTutorialToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.TEQCOnlieTutorialToolStripMenuItem.Text = "TEQC On-Line Tutorial"
        '
        'TEQCDocumentationToolStripMenuItem
        '
        Me.TEQCDocumentationToolStripMenuItem.Name = "TEQCDocumentationToolStripMenuItem"
        Me.TEQCDocumentationToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.TEQCDocumentationToolStripMenuItem.Text = "TEQC Documentation"
        '
        'WinTEQCWebSiteToolStripMenuItem
        '
        Me.WinTEQCWebSiteToolStripMenuItem.Name = "WinTEQCWebSiteToolStripMenuItem"
        Me.WinTEQCWebSiteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.WinTEQCWebSiteToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.WinTEQCWebSiteToolStripMenuItem.Text = "WinTEQC WebSite"
        '
        'ReleaseNotesToolStripMenuItem
        '
        Me.ReleaseNotesToolStripMenuItem.Name = "ReleaseNotesToolStripMenuItem"
        Me.ReleaseNotesToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.ReleaseNotesToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.ReleaseNotesToolStripMenuItem.Text = "Release Notes"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.AboutToolStripMenuItem.Text = "About - EULA"
        '
        'lblBuild
        '
        Me.lblBuild.AutoSize = True
        Me.lblBuild.BackColor = System.Drawing.Color.Transparent
        Me.lblBuild.Location = New System.Drawing.Point(119, 441)
        Me.lblBuild.Name = "lblBuild"
        Me.lblBuild.Size = New System.Drawing.Size(39, 13)
        Me.lblBuild.TabIndex = 84
        Me.lblBuild.Text = "Label3"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(982, 481)
        Me.Controls.Add(Me.lblBuild)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lvConvertDir)
        Me.Controls.Add(Me.tbStart)
        Me.Controls.Add(Me.btnStime)
        Me.Controls.Add(Me.lblTBstart)
        Me.Controls.Add(Me.lblTBstop)
        Me.Controls.Add(Me.btnEtime)
        Me.Controls.Add(Me.lblStopTime)
        Me.Controls.Add(Me.lblstartTime)
        Me.Controls.Add(Me.lblOccupationTime)
        Me.Controls.Add(Me.tbStop)
        Me.Controls.Add(Me.cbAntenna)
        Me.Controls.Add(Me.lblAntennaType)
        Me.Controls.Add(Me.lblSessionLength)
        Me.Controls.Add(Me.chkUseObserver)
        Me.Controls.Add(Me.chkUseAgency)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.txtDObserver)
        Me.Controls.Add(Me.txtDAgency)
        Me.Controls.Add(Me.btnConvertDIR)
        Me.Controls.Add(Me.txtAdHoc)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtObs)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.chkObs)
        Me.Controls.Add(Me.cmbReceiver2)
        Me.Controls.Add(Me.btnInput2)
        Me.Controls.Add(Me.cmbReceiver)
        Me.Controls.Add(Me.cmbTBINint)
        Me.Controls.Add(Me.chkTBIN)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.txtObserver)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtAgency)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.lblWinTEQC)
        Me.Controls.Add(Me.btnQC2)
        Me.Controls.Add(Me.btnQC)
        Me.Controls.Add(Me.txtInput2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtElevMask)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblStopFormat)
        Me.Controls.Add(Me.lblStartFormat)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtEpoch)
        Me.Controls.Add(Me.lblDecimate)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.chkDeleteGlonass)
        Me.Controls.Add(Me.lblDirectory)
        Me.Controls.Add(Me.btnInput)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.lblInput)
        Me.Controls.Add(Me.txtPoint)
        Me.Controls.Add(Me.lblPoint)
        Me.Controls.Add(Me.txtDeleteSVS)
        Me.Controls.Add(Me.lblDeleteSVS)
        Me.Controls.Add(Me.txtStop)
        Me.Controls.Add(Me.txtStart)
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.lblStop)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WinTEQC"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.tabUtilities.ResumeLayout(False)
        Me.tabUtilities.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.tabSNR1.ResumeLayout(False)
        Me.tabSNR2.ResumeLayout(False)
        CType(Me.tbStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbStop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
