' Resets the main form, runs a two-step rewrite of an observation file and its matching nav file
' under new names, prepares the form on load, and builds the column layouts of the two result list
' views. clearTEQC and Form1_Load both remove the same four tab pages and call listview1_init(1),
' so either path leaves the same single-input layout. tgoFix calls obsCorrection, which writes the
' new observation file and then calls correctNav while lblFileName still holds the old name. Both
' rewrites derive their names from that label and turn the two characters before its last
' character into a new two-digit code.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Collections.Generic
Imports System.Linq
Imports Microsoft.Office.Interop
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the form back into its starting single-input state: fixed widths, second-input controls
    ''' hidden, text boxes emptied and the extra tab pages removed.
    ''' </summary>
    Private Sub clearTEQC()
        Me.Width = 990
        TabControl1.Width = 667
        ListView2.Width = 633

        btnBrowse.Visible = False

        btnViewStatsPos.Visible = False
        btnViewStatsVec.Visible = False
        lblReferenceFrame.Text = "Ref Frame:"
        lblReferenceFrame.Visible = False

        TabControl1.TabPages(0).Text = "Input1"

        btnInput.Enabled = True
        btnQC.Enabled = False
        btnQC2.Enabled = False

        lvConvertDir.Visible = False
        btnConvertDIR.Visible = True


        chkDeleteGlonass.Checked = False
        chkObs.Checked = False
        txtAdHoc.Text = ""
        chkTBIN.Checked = False
        txtObs.Text = ""
        txtElevMask.Text = ""
        Label10.Text = "0 Files Read"
        txtNumber.Text = ""
        txtOutput.Text = ""
        txtInput.Text = ""
        txtInput2.Text = ""
        lblFileName.Text = "Input File 1"
        lblfilename2.Text = "Input File 2:"
        lblOfilename.Text = "Output File:"
        txtDeleteSVS.Text = ""
        txtEpoch.Text = ""
        txtPoint.Text = ""
        txtStart.Text = ""
        txtStop.Text = ""
        rtbInput.Text = ""
        rtbInput2.Text = ""
        txtInput2.Visible = False
        btnQC2.Visible = False

        Label7.Visible = False
        btnInput2.Visible = False
        rtbOutput.Text = ""

        TGOFixToolStripMenuItem.Enabled = False

        cmbReceiver2.Visible = False
        btnQC2.Visible = False

        ' Form1_Load removes the same four pages, so after a reset they come back only when other
        ' code adds them.
        TabControl1.TabPages.Remove(TabPage3)
        TabControl1.TabPages.Remove(TabPage4)
        TabControl1.TabPages.Remove(tabSNR1)
        TabControl1.TabPages.Remove(tabSNR2)
        ' ListView1.Clear inside listview1_init empties the items, so the label below always reads
        ' "0 Files Read".
        listview1_init(1)
        Label10.Text = CStr(ListView1.Items.Count) & " Files Read"

        txtObserver.Text = ""
        txtAgency.Text = ""
        tbStart.Value = 0
        ' cbAntenna must already hold at least one item, or setting index 0 throws.
        cbAntenna.SelectedIndex = 0
        lblStartFormat.Visible = True
        ' The text boxes for start and stop are shown and the trackbar controls hidden, so times
        ' are typed rather than picked.
        tbStart.Visible = False
        lblTBstart.Visible = False
        btnStime.Visible = False
        txtStart.Visible = True
        lblStopFormat.Visible = True
        tbStop.Visible = False
        lblTBstop.Visible = False
        btnEtime.Visible = False
        txtStop.Visible = True
        lblSessionLength.Text = "Session Length:"
        lblSessionLength.BorderStyle = BorderStyle.None
        lblSessionLength.BackColor = Color.Gainsboro
        TGOFixToolStripMenuItem.Enabled = False
        rtbBFile2.Text = ""
        txtBFileFileName.Text = ""

    End Sub


    ''' <summary>
    ''' Disables the menu item after the rewrite so the same file is not shifted a second time from
    ''' the menu.
    ''' </summary>
    Private Sub tgoFix()
        Call obsCorrection()
        TGOFixToolStripMenuItem.Enabled = False
    End Sub

    Private Sub obsCorrection()
        Dim obsWeek As String = "0"
        Dim newLine As String
        Dim month As Integer
        Dim newMonth As Integer
        Dim pmonth As String
        Dim iline As StreamReader
        Dim oline As StreamWriter
        Dim oName As String

        ' Swaps the last character of the name in the label for "o", so "site.11n" becomes
        ' "site.11o".
        oName = Mid(lblFileName.Text, 1, lblFileName.Text.Length - 1) & "o"
        If Not (File.Exists(oName)) Then
            MsgBox("Observation File Does Not Exist")
        Else
            iline = New StreamReader(oName)
            ' The two characters before the last one: "site.11o" gives "11".
            pmonth = Mid(oName, oName.Length - 2, 2)
            ' String arithmetic converts implicitly: "11" gives 11 - 6 = 5 and "12" gives 12 - 5 =
            ' 7; any other pair leaves obsWeek as "0".
            If pmonth = "11" Then
                obsWeek = pmonth - 6
                newMonth = month - 6
            End If
            If pmonth = "12" Then
                obsWeek = pmonth - 5
            End If
            ' Padding to two characters gives "05", "07" or "00".
            If obsWeek.Length = 1 Then
                obsWeek = "0" & obsWeek
            End If
            ' Replaces the two characters before the last one, so "site.11o" is written as
            ' "site.05o"; the source stays open for reading under its old name.
            oName = Mid(oName, 1, oName.Length - 3) & obsWeek & "o"
            ' False overwrites any file already at the new name.
            oline = New StreamWriter(oName, False)

            ' The loop count and the "TIME OF" test come from rtbInput, while the text written
            ' comes from the file, so rtbInput must hold the same lines as the file in the same
            ' order.
            For Count As Integer = 0 To rtbInput.Lines.Count - 1
                newLine = iline.ReadLine()
                ' This match is case-sensitive. The four characters from column 3 are read as a
                ' year: for "2011", pmonth becomes "11" and "2011" is replaced with "2005" on that
                ' line.
                If (InStr(rtbInput.Lines(Count), "TIME OF ", vbBinaryCompare) > 0) Then
                    month = Mid(rtbInput.Lines(Count), 3, 4)
                    newMonth = month - 6
                    pmonth = Mid(CStr(month), 3, 2)
                    newLine = newLine.Replace(CStr(month), CStr(newMonth))
                End If
                ' A line whose columns 2-3 equal pmonth and whose column 4 is a space gets a space
                ' plus obsWeek in columns 1-3, keeping everything from column 4; " 11  1 15"
                ' becomes " 05  1 15". pmonth may have been reset above by an earlier "TIME OF"
                ' line.
                If Mid(newLine, 4, 1) = " " And Mid(newLine, 2, 2) = pmonth Then
                    newLine = " " & obsWeek & Mid(newLine, 4, newLine.Length - 3)
                End If
                oline.WriteLine(newLine)
            Next
            ' Closing the writer before LoadFile makes sure the whole new file is on disk when it
            ' is read back.
            oline.Close()
            iline.Close()
            ' rtbInput now shows the rewritten file rather than the original.
            rtbInput.LoadFile(oName, RichTextBoxStreamType.PlainText)
            ' Has to run before the label is updated, because correctNav builds the nav file name
            ' from the old value in lblFileName.
            Call correctNav()
            lblFileName.Text = oName
            ' Shows only the part after the last backslash or path separator.
            txtInput.Text = lblFileName.Text.Substring(lblFileName.Text.LastIndexOfAny({"\"c, IO.Path.DirectorySeparatorChar}) + 1)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the nav file matching the current label into a new file, renaming the epoch header
    ''' lines and shifting one numeric field five lines below each of them.
    ''' </summary>
    Private Sub correctNav()
        Dim pmonth As String
        Dim obsWeek As String = "0"
        Dim gpsEpoch As Integer
        Dim nName As String
        Dim newTime As Double
        Dim SVclkbias As String

        ' Same name rule as the observation file, ending in "n" instead.
        nName = Mid(lblFileName.Text, 1, lblFileName.Text.Length - 1) & "n"
        If Not (File.Exists(nName)) Then
            MsgBox("Nav File Does Not Exist")
        Else
            ' The loop below reads its lines from rtbOutput, not from the file.
            rtbOutput.LoadFile(nName, RichTextBoxStreamType.PlainText)
            ' pmonth and obsWeek follow the same mapping as in obsCorrection, so both new files
            ' share one code.
            pmonth = Mid(nName, nName.Length - 2, 2)
            ' gpsEpoch stays 0 for any pair other than "11" or "12", so the subtraction below
            ' leaves the value unchanged and only its formatting is rewritten.
            If pmonth = "11" Then
                obsWeek = pmonth - 6
                gpsEpoch = 313
            End If
            If pmonth = "12" Then
                obsWeek = pmonth - 5
                gpsEpoch = 216
            End If
            If obsWeek.Length = 1 Then
                obsWeek = "0" & obsWeek
            End If
            nName = Mid(nName, 1, nName.Length - 3) & obsWeek & "n"
            Dim oline As New StreamWriter(nName, False)

            Dim newLine2 As String
            ' Starting at 9999 means no line is edited before the first header match.
            Dim whatLine As Integer = 9999
            For Count As Integer = 0 To rtbOutput.Lines.Count - 1
                newLine2 = rtbOutput.Lines(Count)
                ' A header is a line with a space in column 9 and pmonth in columns 4-5; those two
                ' columns become obsWeek, keeping columns 1-3 and everything from column 6.
                If Mid(newLine2, 9, 1) = " " And Mid(newLine2, 4, 2) = pmonth Then
                    newLine2 = Mid(newLine2, 1, 3) & obsWeek & Mid(newLine2, 6, newLine2.Length - 3)
                    ' Restarts the line counter at the header.
                    whatLine = 1
                End If
                ' Because whatLine rises by one after every written line, it reaches 6 on the
                ' fifth line after a header; 999 then stops further edits until the next header.
                If whatLine = 6 Then
                    ' Worked case: ".312313000000" reads as 0.312313; with "6" in column 60 and
                    ' gpsEpoch 313 the subtraction is 313 × 10^-6 = 0.000313, leaving 0.312.
                    newTime = Mid(newLine2, 44, 13)
                    newTime = newTime - (gpsEpoch * 10 ^ -Mid(newLine2, 60, 1))
                    ' Twelve decimals, as in the field, so "0.312000000000" gives the 13 columns read.
                    SVclkbias = newTime.ToString("F12")
                    ' Drops the leading "0" so the text fills the 13 columns read.
                    SVclkbias = Mid(SVclkbias, 2, SVclkbias.Length - 1)
                    ' Keeps columns 1-43 and everything from column 57, and puts the new text in
                    ' place of columns 44-56.
                    newLine2 = Mid(newLine2, 1, 43) & SVclkbias & Mid(newLine2, 57, newLine2.Length - 56)
                    whatLine = 999
                End If
                oline.WriteLine(newLine2)
                whatLine += 1
            Next
            ' Brings the tab holding rtbOutput to the front so the rewritten nav file is visible.
            TabControl1.SelectTab(TabPage2)
            oline.Close()
            ' Reloads rtbOutput from the new file once the writer is closed.
            rtbOutput.LoadFile(nName, RichTextBoxStreamType.PlainText)
        End If
    End Sub

    ''' <summary>
    ''' Sets up the form on startup: removes optional tabs, copies saved settings into the menu
    ''' checks, optionally offers a newer download, then fills lists, combos and defaults.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' These four pages are removed until a feature that needs them adds them back, matching
        ' clearTEQC.
        TabControl1.TabPages.Remove(TabPage3)
        TabControl1.TabPages.Remove(TabPage4)
        TabControl1.TabPages.Remove(tabSNR1)
        TabControl1.TabPages.Remove(tabSNR2)
        WebBrowser1.Navigate("http://teqc.example")
        ' Each menu check mirrors a saved setting, so choices persist between runs.
        Me.FileSizeToolStripMenuItem.Text = "File Size (" & My.Settings.vSize & ")"
        Me.CheckForUpdatesToolStripMenuItem.Checked = My.Settings.chkUpdates
        Me.ShowTEQCLineCommandToolStripMenuItem.Checked = My.Settings.showcommandline
        Me.EchoTEQCMessagesToolStripMenuItem.Checked = My.Settings.echoTEQC
        Me.CreatebatFileToolStripMenuItem.Checked = My.Settings.createBat
        Me.RunAsbatToolStripMenuItem.Checked = My.Settings.runBat

        'some variables
        Dim zz As String = System.IO.File.GetLastWriteTime(Application.StartupPath & "\WinTEQC.exe").ToShortDateString
        Dim iDate As Date
        Dim intDate As String
        ' The update check runs only when its menu item is checked and GotInternet reports a
        ' connection.
        If Me.CheckForUpdatesToolStripMenuItem.Checked Then     'Check Updates
            If GotInternet() = True Then
                intDate = getNewVersion()
                ' The text from getNewVersion must parse as a date in the current culture, or
                ' Date.Parse throws here.
                iDate = Date.Parse(intDate)
                ' A negative result means the executable's last-write date is earlier than the
                ' published date.
                If DateTime.Compare(DateTime.Parse(zz), DateTime.Parse(intDate)) < 0 Then
                    If MessageBox.Show("Do you want to download new version of TEQC_Editor?", "New TEQC_Editor Version Exists", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' Opens the download in the default handler; the following End ends the
                        ' program at once, so the rest of the load never runs.
                        System.Diagnostics.Process.Start("http://teqc.example/TEQC_Editor.zip")
                        End
                    End If
                End If
            End If
        End If
        ' Shows the executable's last-write date as the build, with slashes turned into dots.
        lblBuild.Text = "(build: " & zz.Replace("/", ".") & ")"
        zz = System.IO.File.GetCreationTime(Application.StartupPath & "\TEQC_Editor.exe").ToShortDateString

        ' Layout 1 is the single-file table, the same one clearTEQC restores.
        listview1_init(1)
        ' Each of these combo boxes must already contain items, since setting index 0 on an empty
        ' list throws.
        cmbTBINint.SelectedIndex = 0
        cmbReceiver.SelectedIndex = 0
        cmbReceiver2.SelectedIndex = 0

        ' Default agency and observer come from saved settings.
        txtDAgency.Text = My.Settings.dAgency
        txtDObserver.Text = My.Settings.dObserver
        Call getAgencies()
        Call getAntenna()
        ' The directory label starts at the process's current directory.
        lblDirectory.Text = My.Computer.FileSystem.CurrentDirectory  'initialize to current directory
        lblSessionLength.Text = "Session Length: 0"
    End Sub

    ''' <summary>
    ''' Rebuilds the result tables for one layout. Types 1-4 also clear ListView2 and its column-click
    ''' sorter, while types 5 and 6 keep its items. ListView1 is shown and ListView2 hidden here, so a
    ''' caller using the type 3 or 4 columns must show it. Any type outside 1-6 leaves ListView1 with no columns.
    ''' </summary>
    Private Sub listview1_init(ByVal lType As Integer)
        ListView1.Clear()
        ' Values below 1 also clear ListView2, since the test is only "less than 5".
        If lType < 5 Then
            ListView2.Clear()
            ListView2.ListViewItemSorter = Nothing
        End If

        ' ListView2 is hidden for every type, including 3 and 4 where it also receives columns.
        ListView2.Visible = False
        ListView1.Visible = True
        ListView1.View = View.Details
        ListView1.AllowColumnReorder = True
        ListView1.GridLines = True
        ListView1.Scrollable = True
        ListView2.View = View.Details
        ListView2.AllowColumnReorder = True
        ListView2.GridLines = True
        ListView2.Scrollable = True

        ' Each type adds its own ordered column set, and code filling rows must add subitems in
        ' the same order.
        If lType = 1 Then
            ListView1.Columns.Add("File", 85, HorizontalAlignment.Left)
            ListView1.Columns.Add("Antenna", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("HI", 40, HorizontalAlignment.Left)
            ListView1.Columns.Add("Start", 120, HorizontalAlignment.Left)
            ListView1.Columns.Add("Stop", 120, HorizontalAlignment.Left)
            ListView1.Columns.Add("Lat", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("Lon", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("Northing", 105, HorizontalAlignment.Right)
            ListView1.Columns.Add("Easting", 105, HorizontalAlignment.Right)
            ListView1.Columns.Add("El Hgt", 60, HorizontalAlignment.Right)
            ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("Ortho", 60, HorizontalAlignment.Right)
            ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("Geoid Model", 70, HorizontalAlignment.Left)
            ListView1.Columns.Add("%Amb", 45, HorizontalAlignment.Right)
            ListView1.Columns.Add("%Used", 45, HorizontalAlignment.Right)
            ListView1.Columns.Add("RMS", 45, HorizontalAlignment.Right)
            ListView1.Columns.Add("iDOP", 45, HorizontalAlignment.Right)
            ListView1.Columns.Add("Res", 45, HorizontalAlignment.Right)
            ListView1.Columns.Add("PID", 85, HorizontalAlignment.Left)
            ListView1.Columns.Add("Mark", 145, HorizontalAlignment.Left)
            ListView1.Columns.Add("Distance", 95, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS h", 60, HorizontalAlignment.Left)
        End If
        If lType = 2 Then
            ListView1.Columns.Add("RINEX", 85, HorizontalAlignment.Left)
            ListView1.Columns.Add("EPOCH", 80, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS-X (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS-Y (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS-Z (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS-Lat", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS-Lon", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS-eHGT (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("NAD-X (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("NAD-Y (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("NAD-Z (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("NAD83-Lat", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("NAD83-Lon", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("NAD-eHGT (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("NAD-oHGT (m)", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Acc (m)", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("Geoid Model", 70, HorizontalAlignment.Left)
            ListView1.Columns.Add("Northing (m)", 105, HorizontalAlignment.Right)
            ListView1.Columns.Add("Easting (m)", 105, HorizontalAlignment.Right)
            ListView1.Columns.Add("Antenna", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("HI (m)", 40, HorizontalAlignment.Left)
            ListView1.Columns.Add("Start", 120, HorizontalAlignment.Left)
            ListView1.Columns.Add("Stop", 120, HorizontalAlignment.Left)
            ListView1.Columns.Add("RMS", 45, HorizontalAlignment.Left)
            ListView1.Columns.Add("Fixed", 30, HorizontalAlignment.Left)
            ListView1.Columns.Add("OBS", 30, HorizontalAlignment.Left)
            ListView1.Columns.Add("CORS Sta", 80, HorizontalAlignment.Left)
            ListView1.Columns.Add("IGS Sta", 80, HorizontalAlignment.Left)
            ListView1.Columns.Add("Nearest Mark", 35, HorizontalAlignment.Left)
            ListView1.Columns.Add("Dist (m)", 35, HorizontalAlignment.Left)
        End If
        If lType = 3 Then
            ' A zero-width first column keeps the visible data in subitems 1 onward, with the item
            ' text itself hidden.
            ListView1.Columns.Add("", 0, HorizontalAlignment.Left)
            ListView1.Columns.Add("File", 90, HorizontalAlignment.Left)
            ListView1.Columns.Add("Session", 60, HorizontalAlignment.Left)
            ListView1.Columns.Add("Stn1", 70, HorizontalAlignment.Left)
            ListView1.Columns.Add("Stn2", 70, HorizontalAlignment.Left)
            ListView1.Columns.Add("DX", 90, HorizontalAlignment.Right)
            ListView1.Columns.Add("DY", 95, HorizontalAlignment.Right)
            ListView1.Columns.Add("DZ", 95, HorizontalAlignment.Right)
            ListView1.Columns.Add("Length", 95, HorizontalAlignment.Right)
            ' ListView2's first column is also zero-width, so its visible columns start at "File".
            ListView2.Columns.Add("Length", 0, HorizontalAlignment.Left)
            ListView2.Columns.Add("File", 90, HorizontalAlignment.Left)
            ListView2.Columns.Add("Session", 60, HorizontalAlignment.Left)
            ListView2.Columns.Add("Stn1", 55, HorizontalAlignment.Left)
            ListView2.Columns.Add("Stn2", 55, HorizontalAlignment.Left)
            ListView2.Columns.Add("DX", 90, HorizontalAlignment.Right)
            ListView2.Columns.Add("RX", 50, HorizontalAlignment.Right)
            ListView2.Columns.Add("DY", 90, HorizontalAlignment.Right)
            ListView2.Columns.Add("RY", 50, HorizontalAlignment.Right)
            ListView2.Columns.Add("DZ", 90, HorizontalAlignment.Right)
            ListView2.Columns.Add("RZ", 50, HorizontalAlignment.Right)
            ListView2.Columns.Add("Length", 95, HorizontalAlignment.Right)
            ListView2.Columns.Add("RL", 50, HorizontalAlignment.Right)
        End If
        If lType = 4 Then
            ListView1.Columns.Add("Mark", 50, HorizontalAlignment.Left)
            ListView1.Columns.Add("Session", 60, HorizontalAlignment.Left)
            ListView1.Columns.Add("Lat", 100, HorizontalAlignment.Right)
            ListView1.Columns.Add("Lon", 100, HorizontalAlignment.Right)
            ListView1.Columns.Add("Height", 70, HorizontalAlignment.Right)
            ListView1.Columns.Add("DX", 90, HorizontalAlignment.Right)
            ListView1.Columns.Add("DY", 95, HorizontalAlignment.Right)
            ListView1.Columns.Add("DZ", 95, HorizontalAlignment.Right)

            ' Same hidden first column as in ListView1 for type 3.
            ListView2.Columns.Add("", 0, HorizontalAlignment.Left)
            ListView2.Columns.Add("Mark", 50, HorizontalAlignment.Left)
            ListView2.Columns.Add("Session", 60, HorizontalAlignment.Left)
            ListView2.Columns.Add("Lat", 100, HorizontalAlignment.Right)
            ListView2.Columns.Add("RLat", 60, HorizontalAlignment.Right)
            ListView2.Columns.Add("Lon", 100, HorizontalAlignment.Right)
            ListView2.Columns.Add("RLon", 60, HorizontalAlignment.Right)
            ListView2.Columns.Add("Height", 70, HorizontalAlignment.Right)
            ListView2.Columns.Add("Rh", 50, HorizontalAlignment.Right)
            ListView2.Columns.Add("X", 90, HorizontalAlignment.Right)
            ListView2.Columns.Add("RX", 50, HorizontalAlignment.Right)
            ListView2.Columns.Add("Y", 95, HorizontalAlignment.Right)
            ListView2.Columns.Add("RY", 50, HorizontalAlignment.Right)
            ListView2.Columns.Add("Z", 95, HorizontalAlignment.Right)
            ListView2.Columns.Add("RZ", 50, HorizontalAlignment.Right)
        End If
        ' Types 5 and 6 build only ListView1, keeping ListView2's rows and columns as they were.
        If lType = 5 Then   'init network solution
            ListView1.Columns.Add("Mark", 50, HorizontalAlignment.Left)
            ListView1.Columns.Add("Avg Lat", 100, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 60, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg Lon", 100, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 60, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg Height", 70, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 50, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg X", 90, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 50, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg Y", 95, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 50, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg Z", 95, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 50, HorizontalAlignment.Right)
        End If
        If lType = 6 Then   'init baseline compare
            ListView1.Columns.Add("From", 50, HorizontalAlignment.Left)
            ListView1.Columns.Add("To", 50, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg DX", 90, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 60, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg DY", 90, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 50, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg DZ", 90, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 50, HorizontalAlignment.Right)
            ListView1.Columns.Add("Avg Length", 90, HorizontalAlignment.Right)
            ListView1.Columns.Add("P2P", 60, HorizontalAlignment.Right)
        End If
        ' The datasheet label is hidden after every layout change.
        lblgetDatasheet.Visible = False
    End Sub

    ''' <summary>
    ''' Builds a ListView1 layout of the mark and position columns of layout 1 only; unlike
    ''' listview1_init it leaves ListView2 and the visibility of both views untouched.
    ''' </summary>
    Private Sub listview1OPadjustment_init()
        ListView1.Clear()
        ListView1.View = View.Details
        ListView1.AllowColumnReorder = True
        ListView1.GridLines = True
        ListView1.Scrollable = True

        ListView1.Columns.Add("Mark", 85, HorizontalAlignment.Left)
        ListView1.Columns.Add("Lat", 90, HorizontalAlignment.Left)
        ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)
        ListView1.Columns.Add("Lon", 90, HorizontalAlignment.Left)
        ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)
        ListView1.Columns.Add("Northing", 105, HorizontalAlignment.Right)
        ListView1.Columns.Add("Easting", 105, HorizontalAlignment.Right)
        ListView1.Columns.Add("El Hgt", 60, HorizontalAlignment.Right)
        ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)
        ListView1.Columns.Add("Ortho", 60, HorizontalAlignment.Right)
        ListView1.Columns.Add("Acc", 45, HorizontalAlignment.Left)

        lblgetDatasheet.Visible = False
    End Sub
End Class
