' Builds teqc command lines from the form's fields and runs teqc.exe from the program folder to
' edit, convert and quality-check RINEX observation files, then shows the results in the form's
' tabs. getFile1 and getFile2 pick the first and second input and set lblDirectory, the full input
' paths, txtOutput and, through txtOutput_TextChanged, lblOfilename. Receiver files are first
' converted by convertDat, with runpkr00 run before it for the fourth receiver entry. teqcExe,
' btnQC_Click and btnQC2_Click then read those shared fields, wait for teqc to finish, and read
' the output file and teqc.err. Header overrides and start/stop times are passed only when their u
' flags equal 1; getFile1 sets the header flags to 2 and the time flags to 0.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assembles one teqc command in a fixed order: the error file and comments, the time window
    ''' and satellite options, header overrides, extra options, then either +out with the full
    ''' output path or -tbin with a base name, and finally the input file or files. It either runs
    ''' the command directly or writes and runs TEQC.bat.
    ''' </summary>
    Private Sub teqcExe()
        'version of teqcExe able to do both text and .dat files
        'another version of teqc was created to run in the background so the batch file doesn't need
        Dim cmdString As String

        ' Every running process named teqc is ended, not only ones started here, before a new
        ' one starts.
        Dim pArray() As Process = Process.GetProcessesByName("teqc")

        ' An empty array simply skips the loop.
        If Not pArray Is Nothing Then
            For Each pTeqc As Process In pArray
                pTeqc.Kill()
            Next
        End If

        ' Each check shows a message and returns before teqc.err is deleted or anything runs. If
        ' both inputs are empty, the first check catches it.
        If txtInput.Text = "" Then
            MsgBox("Select Input File!")
            Exit Sub
        ElseIf txtInput.Text = txtInput2.Text Then
            MsgBox("Error - Both Input filenames are the same...")
            Exit Sub
        ElseIf txtInput.Text = txtOutput.Text Or _
             txtInput2.Text = txtOutput.Text Then
            MsgBox("Input and Output filenames are the same... change the output filename.")
            Exit Sub
        End If

        ' Removing the old file means the echo step at the end only finds messages from this run.
        If IO.File.Exists(Application.StartupPath & "\teqc.err") Then
            IO.File.Delete(Application.StartupPath & "\teqc.err")
        End If

        cmdString = Application.StartupPath & "\teqc.exe "

        cmdString &= "+err """ & Application.StartupPath & "\teqc.err"""

        ' Only the text after the last dot is compared, in upper case, so "site.dat" and
        ' "site.DAT" both match. A name with no dot is compared whole, because LastIndexOf returns
        ' -1 and the substring then starts at 0.
        If UCase(lblFileName.Text.Substring(lblFileName.Text.LastIndexOf(".") + 1)) = "DAT" Then
            cmdString &= " +O.c ""File converted from .dat with WinTEQC"""
        End If

        ' A .dat input therefore gets two +O.c comments, and any other input gets one.
        cmdString &= " +O.c ""File edited with WinTEQC"""

        ' The times are added only when their flag equals 1. getFile1 sets both flags to 0, so
        ' times it reads from the file are shown but not passed.
        If txtStart.Text <> "" And uStart = 1 Then cmdString &= " -st " & txtStart.Text
        If txtStop.Text <> "" And uStop = 1 Then cmdString &= " -e " & txtStop.Text
        ' The text gets a dash in front, so "G05" becomes " -G05".
        If txtDeleteSVS.Text <> "" Then cmdString &= " -" & txtDeleteSVS.Text 'drop satellites

        ' The marker name is quoted, but the marker number is not, so a number containing spaces
        ' would split into several arguments.
        If txtPoint.Text <> "" And uName = 1 Then cmdString &= " -O.mo """ & txtPoint.Text & """"
        If txtNumber.Text <> "" And uPoint = 1 Then cmdString &= " -O.mn " & txtNumber.Text

        ' The default observer wins over the typed one. Both are quoted, so a name with spaces
        ' stays one argument.
        If chkUseObserver.Checked Then         ' operator
            cmdString &= " -O.o """ & txtDObserver.Text & """"
        ElseIf txtObserver.Text <> "" And uObserver = 1 Then
            cmdString &= " -O.o """ & txtObserver.Text & """"
        End If
        ' The interval and the observables are passed unquoted, exactly as typed.
        If txtEpoch.Text <> "" Then cmdString &= " -O.dec " & txtEpoch.Text 'obs interval

        If chkUseAgency.Checked Then      ' agency
            cmdString &= " -O.ag """ & txtDAgency.Text & """"
        ElseIf txtAgency.Text <> "" And uAgency = 1 Then
            cmdString &= " -O.ag """ & txtAgency.Text & """"
        End If
        If txtObs.Text <> "" Then cmdString &= " -O.obs " & txtObs.Text & " " 'observables
        ' The text is inserted as typed, before the antenna, the -R/-S/-E group and -tbin.
        If txtAdHoc.Text <> "" Then cmdString &= " " & txtAdHoc.Text ' My own code put in here as a way of adding stuff before the -tbin
        ' Index 0 and -1 (nothing selected) both leave the antenna out.
        If cbAntenna.SelectedIndex > 0 Then cmdString &= " -O.at " & """" & cbAntenna.SelectedItem & """"

        ' All three options are added together by the one check box.
        If chkDeleteGlonass.Checked Then
            cmdString &= " -R "
            cmdString &= " -S "
            cmdString &= " -E "
        End If

        ' A second input adds -phc, and its path is appended after the first input's path further
        ' down.
        If txtInput2.Text <> "" Then
            cmdString &= " -phc " 'phase clock
        End If

        ' With -tbin the command gets the interval followed by a quoted base name instead of +out.
        If chkTBIN.Checked = True Then cmdString = cmdString & " -tbin " & cmbTBINint.SelectedItem & " "
        If chkTBIN.Checked = False Then
            ' lblDirectory already ends in a path separator (see getFile1), so plain concatenation
            ' gives the full path.
            cmdString = cmdString & " +out """ & lblDirectory.Text & txtOutput.Text & """ "
        Else
            ' The base name is the folder plus the first four characters of the output name. For
            ' example, "C:\data\" and "site1230.15o.teqc" give "C:\data\site". Mid returns the
            ' whole string if it is shorter than four characters.
            cmdString = cmdString & """" & lblDirectory.Text & Mid(txtOutput.Text, 1, 4) & """ "
            If lblDirectory.Text.Contains(" ") Then
            End If
        End If

        ' The input path goes last, after every option.
        cmdString &= """" & lblFileName.Text & """"

        If txtInput2.Text <> "" Then cmdString = cmdString & " """ & lblfilename2.Text & """"

        ' Run directly only when run-as-batch is off; otherwise the batch file below runs the same
        ' command.
        If RunAsbatToolStripMenuItem.Checked = False Then
            ' Waits until teqc ends, so the output read below is complete.
            Shell(cmdString, vbHide, True)

            ' The command is shown only after teqc has finished.
            If ShowTEQCLineCommandToolStripMenuItem.Checked = True Then
                MsgBox(cmdString)
            End If

            If chkTBIN.Checked = False Then
                ' lblOfilename is the folder plus txtOutput, kept in step by
                ' txtOutput_TextChanged.
                If IO.File.Exists(lblOfilename.Text) Then
                    rtbOutput.LoadFile(lblOfilename.Text, RichTextBoxStreamType.PlainText)
                Else
                    MsgBox("Output file does not exist!")
                End If
                TabPage2.Text = "Output"
            Else
                ' -tbin writes several files under the base name, so no single file is loaded.
                rtbOutput.Text = "Multiple output files created in " & lblDirectory.Text
            End If

            TabControl1.SelectedTab = TabPage2

        End If
        ' The batch file holds the command followed by pause, and it overwrites any earlier
        ' TEQC.bat in the input folder.
        If CreatebatFileToolStripMenuItem.Checked Or RunAsbatToolStripMenuItem.Checked Then
            Dim s As New System.IO.StreamWriter(lblDirectory.Text & "\TEQC.bat")
            s.WriteLine(cmdString & vbCrLf & "pause") '  the command line per above
            s.Close()
        End If
        ' The Wait flag with a 6000 ms timeout makes Shell return when the batch ends or after six
        ' seconds, whichever comes first.
        If RunAsbatToolStripMenuItem.Checked Then
            ' The window is shown, so the user can read teqc's messages and answer the pause.
            Shell(lblDirectory.Text & "\TEQC.bat", vbNormalFocus, True, 6000)
            rtbInput.Text = txtInput.Text & " converted to " & txtOutput.Text
        End If
        ' teqc.err was deleted at the start, so a file found here was written by this run.
        If EchoTEQCMessagesToolStripMenuItem.Checked And IO.File.Exists(Application.StartupPath & "\teqc.err") Then
            Errors.rtbErrors.LoadFile(Application.StartupPath & "\teqc.err", RichTextBoxStreamType.PlainText)

            Errors.Show()
        End If

    End Sub

    ''' <summary>
    ''' End stops the program at once, without raising the forms' closing events.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        End
    End Sub

    Private Sub btnInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInput.Click

        getFile1()

        ' Searching only in direct mode matches getFile1, which loads rtbInput only in that mode.
        If RunAsbatToolStripMenuItem.Checked = False Then Searchtext1("MARKER NAME")
    End Sub

    ''' <summary>
    ''' Opens a first input, fills the shared name fields and, unless run-as-batch is on, converts
    ''' receiver files, loads the text, and reads the header values and the start and stop times.
    ''' </summary>
    Public Sub getFile1()
        Dim strFile As String
        Dim objFile As System.IO.FileInfo

        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.Title = "WinTEQC Open File"

        ' The filter follows cmbReceiver's text. A text that matches none of these leaves the
        ' dialog without a filter.
        If cmbReceiver.Text = "RINEX" Then
            OpenFileDialog1.DefaultExt = "*.13o"
            OpenFileDialog1.Filter = "RINEX Files|*.??o|TEQC Files|*.teqc|All Files|*.*"
        End If
        If cmbReceiver.Text = "Trimble .dat" Then
            OpenFileDialog1.DefaultExt = "*.dat"
            OpenFileDialog1.Filter = ".dat, .tgd|*.dat; *.tgd|.dat, RINEX files|*.dat;*.11o;*.12o;*.13o;*.14o;*.15o;*.16o|RINEX Files|*.15o|All Files|*.*"
        End If
        If cmbReceiver.Text = "Ashtech" Then
            OpenFileDialog1.DefaultExt = "*.*"
            OpenFileDialog1.Filter = "All Files|*.*"
        End If
        If cmbReceiver.Text = "Trimble R/T" Then
            OpenFileDialog1.DefaultExt = "*.t01"
            OpenFileDialog1.Filter = ".R00, .t01, .t02|*.r0*; *.t0*|All Files|*.*"
        End If
        If cmbReceiver.Text = "Leica" Then
            OpenFileDialog1.DefaultExt = "*.m00"
            OpenFileDialog1.Filter = ".m00 Files|*.m00|All Files|*.*"
        End If
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK And OpenFileDialog1.FileName.Length > 0 Then
            If InStr(OpenFileDialog1.FileName, " ") Then 'check for the blank space in the title, causes big errors...
            End If
            btnExecute.Enabled = True
            lblFileName.Text = OpenFileDialog1.FileName 'full filename with directory
            ' For "C:\data\site1230.15o", txtInput becomes "site1230.15o" and lblDirectory becomes
            ' "C:\data\", keeping the trailing separator that teqcExe and the batch paths rely on.
            txtInput.Text = OpenFileDialog1.FileName.Substring(OpenFileDialog1.FileName.LastIndexOfAny({"\"c, IO.Path.DirectorySeparatorChar}) + 1) 'filename w/o dir
            lblDirectory.Text = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOfAny({"\"c, IO.Path.DirectorySeparatorChar}) + 1) 'directory only
            ' The name must contain a dot. "site1230.15o" gives "site1230" + ".15o" + ".teqc" =
            ' "site1230.15o.teqc".
            txtOutput.Text = txtInput.Text.Substring(0, txtInput.Text.LastIndexOf(".")) & IO.Path.GetExtension(lblFileName.Text) & ".teqc"
            lblOfilename.Text = lblDirectory.Text & txtOutput.Text

            If RunAsbatToolStripMenuItem.Checked = False Then

                strFile = OpenFileDialog1.FileName  ' full name with directory
                objFile = New IO.FileInfo(strFile)

                ' vSize comes from the saved settings. A larger file gets this note instead of its
                ' text.
                If objFile.Length > My.Settings.vSize Then
                    rtbInput.Text = strFile & " is very large and will not be shown on this tab."
                End If

                ' For the fourth entry the output name is set to .tgd, so strFile names that file
                ' in the same folder for convertDat. The name is then reset to .teqc, so
                ' "site1230.T01" ends up with output "site1230.teqc" rather than
                ' "site1230.T01.teqc".
                If cmbReceiver.SelectedIndex = 4 Then
                    txtOutput.Text = txtInput.Text.Substring(0, txtInput.Text.LastIndexOf(".") + 1) & "tgd"
                    runpkr00(OpenFileDialog1.FileName, 1)
                    strFile = lblDirectory.Text & txtOutput.Text
                    txtOutput.Text = txtInput.Text.Substring(0, txtInput.Text.LastIndexOf(".") + 1) & "teqc"
                End If

                ' Every entry above 0 is converted to RINEX at the output path, and strFile then
                ' points there, so rtbInput shows the converted text.
                If cmbReceiver.SelectedIndex > 0 Then
                    convertDat(strFile, 1)
                    strFile = lblDirectory.Text & txtOutput.Text
                    ' A file teqc could not convert leaves no output: show teqc's message instead.
                    If Not IO.File.Exists(strFile) Then
                        MsgBox(IO.File.ReadAllText(Application.StartupPath & "\teqc.err"))
                        Exit Sub
                    End If
                End If

                ' A file over the limit keeps the message above instead of its text.
                If objFile.Length <= My.Settings.vSize Then rtbInput.LoadFile(strFile, RichTextBoxStreamType.PlainText)
                TabControl1.SelectedTab = TabPage1
                ' Controls for the second input appear only once a first file has loaded.
                btnInput2.Visible = True
                btnQC2.Visible = True
                txtInput2.Visible = True

                TGOFixToolStripMenuItem.Enabled = True
                cmbReceiver2.Visible = True

                ' Header parsing searches rtbInput's loaded text.
                If objFile.Length < My.Settings.vSize Then
                    If rtbInput.Text.Contains("MARKER NAME") Then
                        txtPoint.Text = getText("MARKER NAME", 59, 30)
                        ' Flag 2 keeps teqcExe, which needs flag 1, from passing the read value
                        ' back as an override.
                        uName = 2
                    End If
                    If rtbInput.Text.Contains("MARKER NUMBER") Then
                        txtNumber.Text = getText("MARKER NUMBER", 59, 30)
                        uPoint = 2
                    End If
                    If rtbInput.Text.Contains("OBSERVER / AGENCY") Then
                        txtObserver.Text = getText("OBSERVER / AGENCY", 59, 20)
                        txtAgency.Text = getText("OBSERVER / AGENCY", 39, 20)
                        uAgency = 2
                        uObserver = 2
                    End If
                    txtStart.Text = getStartTime()
                    ' The start time is cut as a 14-character year, month, day, hour, minute,
                    ' second string. For example, "20150512143000" becomes "05/12/2015 14:30:00".
                    lblTBstart.Text = txtStart.Text.Substring(4, 2) & "/" & txtStart.Text.Substring(6, 2) & "/" & txtStart.Text.Substring(0, 4) & " " & _
                        txtStart.Text.Substring(8, 2) & ":" & txtStart.Text.Substring(10, 2) & ":" & txtStart.Text.Substring(12, 2)
                    lblstartTime.Text = txtStart.Text
                    txtStop.Text = getEndTime()
                    lblTBstop.Text = txtStop.Text.Substring(4, 2) & "/" & txtStop.Text.Substring(6, 2) & "/" & txtStop.Text.Substring(0, 4) & " " & _
                    txtStop.Text.Substring(8, 2) & ":" & txtStop.Text.Substring(10, 2) & ":" & txtStop.Text.Substring(12, 2)
                    lblStopTime.Text = txtStop.Text

                    DisplaySessionLength(True)
                    ' CInt needs lblOccupationTime to hold whole-number text after
                    ' DisplaySessionLength runs.
                    tbStart.Maximum = CInt(lblOccupationTime.Text)
                    tbStop.Maximum = CInt(lblOccupationTime.Text)
                End If

                ' The times just read are kept from teqcExe until the flags become 1.
                uStart = 0
                uStop = 0
            End If

            ' This file is teqc.err in the input folder, not the one in the program folder that
            ' the other methods read.
            If IO.File.Exists(lblDirectory.Text & "teqc.err") Then
                IO.File.Delete(lblDirectory.Text & "teqc.err")
            End If

            My.Settings.lastDir = lblDirectory.Text  'keeps it so you can browse to last directory next time

            My.Settings.Save()
            btnConvertDIR.Visible = False
            btnQC.Enabled = True
            TGOFixToolStripMenuItem.Enabled = True
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns where the text starts in rtbInput. 0 stands both for "not found or empty search" and
    ''' for a match at the very start.
    ''' </summary>
    Public Function FindMyText(ByVal text As String) As Integer

        ' Initialize the return value to zero by default.
        Dim returnValue As Integer = 0

        ' Ensure that a search string has been specified.
        If text.Length > 0 Then

            ' Obtain the location of the search string in rtbInput.
            Dim indexToText As Integer = rtbInput.Find(text)

            ' Determine whether the text was found in rtbInput.
            If indexToText >= 0 Then ' text found

                ' Return the location of the search string in the Rich Edit Control
                returnValue = indexToText
            End If
        End If

        ' RichTextBox.Find also selects the match, so the box is left with the text highlighted.
        Return returnValue

    End Function

    Private Sub txtOutput_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOutput.TextChanged
        ' Every change to txtOutput, including the ones getFile1 and getFile2 make, updates the
        ' output path that teqcExe and the QC buttons read.
        lblOfilename.Text = lblDirectory.Text & txtOutput.Text
    End Sub

    Private Sub btnInput2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInput2.Click
        ' getFile2 always loads rtbInput2 when the file is within the size limit, so the search
        ' runs without a run-as-batch check.
        getFile2()
        Searchtext2("MARKER NAME")
    End Sub

    ''' <summary>
    ''' Opens the second input. It shares lblDirectory and txtOutput with the first, so both are
    ''' overwritten from the second file. The filters follow cmbReceiver, but conversion follows
    ''' cmbReceiver2.
    ''' </summary>
    Private Sub getFile2()
        Dim strFile As String
        Dim objFile As System.IO.FileInfo
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.Title = "TEQC Editor Open File"

        If cmbReceiver.Text = "RINEX" Then
            OpenFileDialog1.DefaultExt = "*.13o"
            OpenFileDialog1.Filter = "RINEX Files|*.??o|TEQC Files|*.teqc|All Files|*.*"
        End If
        If cmbReceiver.Text = "Trimble .dat" Then
            OpenFileDialog1.DefaultExt = "*.dat"
            OpenFileDialog1.Filter = ".dat, .tgd|*.dat; *.tgd|.dat, .11o, .12o, .13o files|*.dat;*.11o;*.12o;*.13o|RiNEX Files|*.11o|All Files|*.*"
        End If
        If cmbReceiver.Text = "Trimble R/T" Then
            OpenFileDialog1.DefaultExt = "*.t01"
            OpenFileDialog1.Filter = ".R00, .T00, .t01, .t02|*.r00;*.t00;*.t01;*.t02|All Files|*.*"
        End If
        If cmbReceiver.Text = "Leica" Then
            OpenFileDialog1.DefaultExt = "*.m00"
            OpenFileDialog1.Filter = ".m00 Files|*.m00|All Files|*.*"
        End If
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK And _
           OpenFileDialog1.FileName.Length > 0 Then

            ' The tab that shows the second file's text goes in second place.
            TabControl1.TabPages.Insert(1, TabPage3)

            txtInput2.Text = OpenFileDialog1.FileName.Substring(OpenFileDialog1.FileName.LastIndexOfAny({"\"c, IO.Path.DirectorySeparatorChar}) + 1) 'filename w/o dir

            lblDirectory.Text = OpenFileDialog1.FileName.Substring(0, OpenFileDialog1.FileName.LastIndexOfAny({"\"c, IO.Path.DirectorySeparatorChar}) + 1) 'directory only

            ' The dot is kept, so "site1240.15o" gives "site1240.teqc".
            txtOutput.Text = txtInput2.Text.Substring(0, txtInput2.Text.LastIndexOf(".") + 1) & "teqc"
            ' teqcExe and btnQC2_Click read this full path.
            lblfilename2.Text = lblDirectory.Text & txtInput2.Text

            strFile = OpenFileDialog1.FileName

            If cmbReceiver2.SelectedIndex = 4 Then
                txtOutput.Text = txtInput2.Text.Substring(0, txtInput2.Text.LastIndexOf(".") + 1) & "tgd"
                runpkr00(OpenFileDialog1.FileName, 2)
                strFile = lblDirectory.Text & txtOutput.Text
                txtOutput.Text = txtInput2.Text.Substring(0, txtInput2.Text.LastIndexOf(".") + 1) & "teqc"

            End If

            ' Conversion follows the second receiver list, as the runpkr00 step above does.
            If cmbReceiver2.SelectedIndex > 0 Then
                convertDat(strFile, 2)
                ' After conversion the dialog's FileName holds the converted path, which is the
                ' file loaded below. strFile still names the file that was passed to convertDat
                ' and is used for the size check.
                OpenFileDialog1.FileName = lblDirectory.Text & txtOutput.Text
                If Not IO.File.Exists(OpenFileDialog1.FileName) Then
                    MsgBox(IO.File.ReadAllText(Application.StartupPath & "\teqc.err"))
                    Exit Sub
                End If
            End If

            objFile = New IO.FileInfo(strFile)
            If objFile.Length > My.Settings.vSize Then
                rtbInput2.Text = strFile & " is very large and will not be shown on this tab."
            End If

            If objFile.Length <= My.Settings.vSize Then
                rtbInput2.LoadFile(OpenFileDialog1.FileName, RichTextBoxStreamType.PlainText)

                TabControl1.SelectedTab = TabPage3

                ' Only the stop time is replaced. The start time from the first file stays.
                txtStop.Text = getEndTime()
                lblTBstop.Text = txtStop.Text.Substring(4, 2) & "/" & txtStop.Text.Substring(6, 2) & "/" & txtStop.Text.Substring(0, 4) & " " & _
                txtStop.Text.Substring(8, 2) & ":" & txtStop.Text.Substring(10, 2) & ":" & txtStop.Text.Substring(12, 2)
                lblStopTime.Text = txtStop.Text

                DisplaySessionLength(True)
                tbStop.Maximum = CInt(lblOccupationTime.Text)
                ' Resetting the flag keeps the new stop time out of teqcExe's -e option.
                uStop = 0
            End If

            If IO.File.Exists(lblDirectory.Text & "teqc.err") Then
                IO.File.Delete(lblDirectory.Text & "teqc.err")
            End If

            My.Settings.lastDir = lblDirectory.Text  'keeps it so you can browse to last directory next time
            My.Settings.Save()

            btnQC2.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Runs teqc quality checking with plot output on the first input. It writes to the same output
    ''' path as teqcExe, then shows the result and any .sn1/.sn2 files found beside it.
    ''' </summary>
    Private Sub btnQC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQC.Click
        Dim cmdString As String
        If txtInput.Text = "" Then
            MsgBox("Select Input File!")
            Exit Sub
        End If

        cmdString = Application.StartupPath & "\teqc.exe +qc +plot "

        cmdString &= "+err """ & Application.StartupPath & "\teqc.err"""
        ' The mask value is passed as typed, unquoted.
        If txtElevMask.Text <> "" Then cmdString = cmdString & " -set_mask " & txtElevMask.Text  'sets the elev mask to X degrees
        cmdString = cmdString & " +out """ & lblDirectory.Text & txtOutput.Text & """ "
        cmdString = cmdString & """" & lblFileName.Text & """"
        Shell(cmdString, vbMinimizedFocus, True)

        If IO.File.Exists(lblOfilename.Text) Then
            rtbOutput.LoadFile(lblOfilename.Text, RichTextBoxStreamType.PlainText)

            ' The base name is cut at the first dot after the folder. For example,
            ' "C:\data\site1230.15o.teqc" gives "C:\data\site1230.sn1".
            If IO.File.Exists(lblOfilename.Text.Substring(0, lblOfilename.Text.IndexOf(".", lblDirectory.Text.Length)) & ".sn1") Then
                ' The SNR tabs go third and fourth, after the output tab.
                TabControl1.TabPages.Insert(2, tabSNR1)
                rtbSNR1.LoadFile(lblOfilename.Text.Substring(0, lblOfilename.Text.IndexOf(".", lblDirectory.Text.Length)) & ".sn1", RichTextBoxStreamType.PlainText)
            End If
            If IO.File.Exists(lblOfilename.Text.Substring(0, lblOfilename.Text.IndexOf(".", lblDirectory.Text.Length)) & ".sn2") Then
                TabControl1.TabPages.Insert(3, tabSNR2)
                rtbSNR2.LoadFile(lblOfilename.Text.Substring(0, lblOfilename.Text.IndexOf(".", lblDirectory.Text.Length)) & ".sn2", RichTextBoxStreamType.PlainText)
            End If
            TabControl1.SelectedTab = TabPage2
        Else
            MsgBox("Output file does not exist!")
        End If

        ' Here the batch file is only written after the run, never executed.
        If CreatebatFileToolStripMenuItem.Checked Then
            Dim s As New System.IO.StreamWriter(lblDirectory.Text & "\TEQC.bat")
            s.WriteLine(cmdString & vbCrLf & "pause") '  the command line per above
            s.Close()
        End If

        If EchoTEQCMessagesToolStripMenuItem.Checked And IO.File.Exists(Application.StartupPath & "\teqc.err") Then
            Errors.rtbErrors.LoadFile(Application.StartupPath & "\teqc.err", RichTextBoxStreamType.PlainText)

            Errors.Show()
        End If

    End Sub

    ''' <summary>
    ''' Same as btnQC_Click for the second input, but without +plot and without the SNR tabs.
    ''' </summary>
    Private Sub btnQC2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQC2.Click
        Dim cmdString As String
        If txtInput2.Text = "" Then
            MsgBox("Select Input File!")
            Exit Sub
        End If

        ' +err rewrites teqc.err, so the check below shows only this run's messages.
        cmdString = Application.StartupPath & "\teqc.exe +qc "
        cmdString &= "+err """ & Application.StartupPath & "\teqc.err"""

        If txtElevMask.Text <> "" Then cmdString = cmdString & " -set_mask " & txtElevMask.Text  'sets the elev mask to X degrees
        cmdString = cmdString & " +out """ & lblDirectory.Text & txtOutput.Text & """ "
        cmdString = cmdString & """" & lblfilename2.Text & """"
        Shell(cmdString, vbMinimizedFocus, True)

        If IO.File.Exists(lblOfilename.Text) Then
            rtbOutput.LoadFile(lblOfilename.Text, RichTextBoxStreamType.PlainText)
            TabControl1.SelectedTab = TabPage2
        Else
            MsgBox("Output file doe not exist!")
        End If

        If CreatebatFileToolStripMenuItem.Checked Then
            Dim s As New System.IO.StreamWriter(lblDirectory.Text & "\TEQC.bat")
            s.WriteLine(cmdString & vbCrLf & "pause") '  the command line per above
            s.Close()
        End If

        If EchoTEQCMessagesToolStripMenuItem.Checked And IO.File.Exists(Application.StartupPath & "\teqc.err") Then
            Errors.rtbErrors.LoadFile(Application.StartupPath & "\teqc.err", RichTextBoxStreamType.PlainText)

            Errors.Show()
        End If

    End Sub

    Private Sub btnTEQCTutorial_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Process.Start with a web address opens it in the system's default handler.
        System.Diagnostics.Process.Start("http://facility.unavco.org/software/teqc/tutorial.html")
    End Sub

    ''' <summary>
    ''' Converts one receiver file to RINEX at the folder plus txtOutput, so callers set txtOutput
    ''' first. inputNum 1 reads cmbReceiver and any other value reads cmbReceiver2. Index 0 adds no
    ''' receiver option, but the callers only call this for indexes above 0.
    ''' </summary>
    Private Sub convertDat(ByVal filein As String, ByVal inputNum As Integer)
        Dim cmd As String
        Dim convertType As String = ""
        cmd = Application.StartupPath & "\teqc.exe "
        cmd = cmd & " +O.c ""File converted to RINEX with WinTEQC"""
        cmd &= " +err """ & Application.StartupPath & "\teqc.err"""
        If inputNum = 1 Then
            ' Index 1 maps to -ash d, 2 to -lei, and 3 and 4 both to -tr d.
            If cmbReceiver.SelectedIndex = 1 Then convertType = " -ash d"
            If cmbReceiver.SelectedIndex = 2 Then convertType = " -lei mdb"
            If cmbReceiver.SelectedIndex = 3 Then convertType = " -tr d"
            If cmbReceiver.SelectedIndex = 4 Then convertType = " -tr d"
        Else
            If cmbReceiver2.SelectedIndex = 1 Then convertType = " -ash d"
            If cmbReceiver2.SelectedIndex = 2 Then convertType = " -lei mdd" 'should be "-lei mdb" but it crashes the program
            If cmbReceiver2.SelectedIndex = 3 Then convertType = " -tr d"
            If cmbReceiver2.SelectedIndex = 4 Then convertType = " -tr d"
        End If

        cmd = cmd & convertType

        cmd = cmd & " +out """ & lblDirectory.Text & txtOutput.Text & """ "
        cmd = cmd & """" & filein & """"
        ' Waiting for teqc to end lets the caller test for the output file right away.
        Shell(cmd, vbMinimizedFocus, True)

    End Sub

    ''' <summary>
    ''' Runs runpkr00.exe from the program folder on the file and waits for it to end, so convertDat
    ''' can read its result right after.
    ''' </summary>
    Private Sub runpkr00(ByVal filein As String, ByVal inputNum As Integer)
        Dim cmd As String
        cmd = Application.StartupPath & "\runpkr00.exe "
        cmd = cmd & "-g -d """ & filein & """"
        Shell(cmd, vbMinimizedFocus, True)
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        clearTEQC()
    End Sub
End Class
