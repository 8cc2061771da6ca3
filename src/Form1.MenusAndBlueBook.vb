Imports Microsoft.Office.Interop
Imports System.Net
Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The update check runs only when this click turns the option on; turning it off just clears
    ''' the setting. The check compares the day part of the exe's last write time with the date text
    ''' from getNewVersion. For example, an exe written today at 15:00 against a server date of
    ''' today is not older, so no download is offered.
    ''' </summary>
    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        Dim appLoc As DateTime
        Dim serverLoc As DateTime

        Dim appDate As String
        Dim serverDate As String
        Dim response As MsgBoxResult
        Dim newversion As DialogResult

        If CheckForUpdatesToolStripMenuItem.Checked Then
            CheckForUpdatesToolStripMenuItem.Checked = False
            My.Settings.chkUpdates = False
        Else
            CheckForUpdatesToolStripMenuItem.Checked = True
            My.Settings.chkUpdates = True
            If GotInternet() Then

                ' The date comes from a fixed file name in the startup folder, so a renamed
                ' executable makes GetLastWriteTime report a placeholder date rather than the real
                ' one.
                appLoc = System.IO.File.GetLastWriteTime(Application.StartupPath & "\TEQC_Editor.exe")
                appDate = appLoc.ToShortDateString

                serverDate = getNewVersion()
                serverLoc = DateTime.Parse(serverDate)
                ' appDate has already lost its time of day through ToShortDateString, so only
                ' whole days count. Both strings are parsed with the current culture.
                If DateTime.Parse(appDate) < DateTime.Parse(serverDate) Then
                    newversion = MessageBox.Show("Do you want to download new version of TEQC_Editor?", "New TEQC_Editor Version Exists", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If newversion = Windows.Forms.DialogResult.Yes Then
                        ' End stops the application at once, right after the browser is asked to
                        ' open the download.
                        System.Diagnostics.Process.Start("http://teqc.example/TEQC_Editor.zip")
                        End
                    End If
                Else
                    response = MsgBox("New Version Not Found...")
                End If
            End If
        End If
        ' This save runs in both toggle directions and whether or not the internet check passed.
        My.Settings.Save()
    End Sub

    Private Sub ReleaseNotesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReleaseNotesToolStripMenuItem.Click
        ' The notes file is opened through the shell, so whichever program is associated with .txt
        ' shows it.
        System.Diagnostics.Process.Start(Application.StartupPath + "/notes.txt")
    End Sub


    ''' <summary>
    ''' The notice is shown first, but the download still runs when a connection exists. The file is
    ''' stored as ant_info.004 in the startup folder, replacing any earlier copy. A failed download
    ''' throws out of this handler.
    ''' </summary>
    Private Sub GetAntennaListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetAntennaListToolStripMenuItem.Click
        MsgBox("Not Yet Functional...")
        Dim response As MsgBoxResult
        If GotInternet() Then
            Dim Client As New System.Net.WebClient
            Client.DownloadFile("http://www.ngs.noaa.gov/ANTCAL/LoadFile?file=ant_info.003", Application.StartupPath & "\ant_info.004")
        Else
            response = MsgBox("Not Connected to the Internet...")
        End If

    End Sub


    Private Sub TGOFixToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TGOFixToolStripMenuItem.Click
        tgoFix()

    End Sub

    Private Sub ClearAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem.Click
        clearTEQC()
    End Sub

    Private Sub ReconcileBGFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReconcileBGFilesToolStripMenuItem.Click
        ' This puts the reconcile page first among the tabs and brings it to the front.
        TabControl1.TabPages.Insert(0, TabPage4)
        TabControl1.SelectedTab = TabPage4
    End Sub

    Private Sub btnGetBfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetBfile.Click
        Dim dlg As New OpenFileDialog

        dlg.Title = "TEQC Editor Open B-File"

        ' A cancelled dialog leaves FileName empty, so the length test also rejects that case.
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK And dlg.FileName.Length > 0 Then

            lblBfile.Text = dlg.FileName
            Dim fileNAme As String = dlg.FileName
            rtbBfile.LoadFile(fileNAme, RichTextBoxStreamType.PlainText)
            ' The agency list is shown only once a B-file has been loaded, and
            ' btnClearBBFiles_Click hides it again.
            cbAgencies.Visible = True
        End If
    End Sub

    Private Sub btnGetGfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetGfile.Click
        Dim dlg As New OpenFileDialog

        dlg.Title = "TEQC Editor Open G-File"

        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK And dlg.FileName.Length > 0 Then

            lblGfile.Text = dlg.FileName
            Dim fileNAme As String = dlg.FileName
            rtbGfile.LoadFile(fileNAme, RichTextBoxStreamType.PlainText)
        End If

    End Sub

    ''' <summary>
    ''' Every G line from the fourth onward that starts with "F" must be at least 74 characters
    ''' long. The 0-based fields it uses are: base code at 59-62, offset code at 63, station at
    ''' 64-67 and second station at 70-73. A non-empty B line shorter than 9 characters, or a "25"
    ''' line shorter than 24, throws.
    ''' </summary>
    Private Sub btnCorrect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorrect.Click

        Dim semste As String = ""
        Dim semp4offset As String = ""
        Dim offsetbase As String = ""
        Dim offsetCode As String = ""
        ' Markup left by a saved web page is removed before the lines are read.
        rtbBfile.Text = rtbBfile.Text.Replace("<pre>", "")
        rtbBfile.Text = rtbBfile.Text.Replace("</pre>", "")
        rtbBfile.Text = rtbBfile.Text.Replace("&gt;", "")

        rtbGfile.Text = rtbGfile.Text.Replace("<pre>", "")
        rtbGfile.Text = rtbGfile.Text.Replace("</pre>", "")
        rtbGfile.Text = rtbGfile.Text.Replace("&gt;", "")
        ' Lines returns a new array each time, so edits go into bline and gLine and reach the
        ' boxes only when they are assigned back at the end.
        Dim bline As String() = rtbBfile.Lines
        Dim gLine As String() = rtbGfile.Lines

        ' The first three G lines are never examined.
        For x = 3 To rtbGfile.Lines.Length - 1
            If gLine(x).Length > 0 Then
                If gLine(x).Substring(0, 1) = "F" Then
                    semste = gLine(x).Substring(64, 4)
                    semp4offset = gLine(x).Substring(70, 4)
                    offsetbase = gLine(x).Substring(59, 4)
                    offsetCode = gLine(x).Substring(63, 1)
                    For y = 0 To rtbBfile.Lines.Length - 1
                        If bline(y).Length > 0 Then
                            If bline(y).Substring(7, 2) = "25" Then
                                ' A "25" B record matches only when its base code (15-18) and
                                ' station code (20-23) match the F line and character 34 of the
                                ' record below it equals the offset code. A last or short record
                                ' below it matches nothing.
                                If bline(y).Substring(15, 4) = offsetbase AndAlso bline(y).Substring(20, 4) = semste AndAlso y < UBound(bline) AndAlso Mid(bline(y + 1), 35, 1) = offsetCode Then
                                    ' The rewrite keeps characters 0-57, then adds the B record's
                                    ' character 14, the base code, the B record's character 19 and
                                    ' the station, for a total of 68 characters. Anything after
                                    ' index 67 is dropped, and the offset code at 63 is
                                    ' overwritten. If several B records match, the last one wins.
                                    gLine(x) = gLine(x).Substring(0, 58) + bline(y).Substring(14, 1) + offsetbase + bline(y).Substring(19, 1) + semste
                                End If
                            End If
                        End If
                    Next

                    ' This second pass uses the second-station value captured before the first
                    ' rewrite. Substring(0, 68) therefore works both on an unchanged line and on a
                    ' line already cut to 68 characters. A match appends 10 characters, for a
                    ' total of 78.
                    For z = 0 To rtbBfile.Lines.Length - 1
                        If bline(z).Length > 0 Then
                            If bline(z).Substring(7, 2) = "25" Then
                                If bline(z).Substring(15, 4) = offsetbase AndAlso bline(z).Substring(20, 4) = semp4offset AndAlso z < UBound(bline) AndAlso Mid(bline(z + 1), 35, 1) = offsetCode Then
                                    gLine(x) = gLine(x).Substring(0, 68) + bline(z).Substring(14, 1) + offsetbase + bline(z).Substring(19, 1) + semp4offset
                                End If
                            End If
                        End If
                    Next

                End If
            End If

        Next


        ' The B-file text differs from the loaded file only by the markup removed above.
        rtbBfile.Lines = bline
        rtbGfile.Lines = gLine

    End Sub


    ''' <summary>
    ''' This resets both panes to the state before any file was loaded.
    ''' </summary>
    Private Sub btnClearBBFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearBBFiles.Click
        rtbBfile.Clear()
        rtbGfile.Clear()
        lblBfile.Text = "B-File:"
        lblGfile.Text = "G-File:"
        cbAgencies.Visible = False
    End Sub

    Private Sub btnBBSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBBSave.Click
        ' These are relative names, so the files go to the current working directory and replace
        ' any earlier copies there.
        rtbBfile.SaveFile("B-FILE.TXT", RichTextBoxStreamType.PlainText)
        rtbGfile.SaveFile("G-FILE.TXT", RichTextBoxStreamType.PlainText)


    End Sub

    ''' <summary>
    ''' contrib.dat is read from the working directory. The loop below reads nine lines and keeps
    ''' the ninth, so the first eight are skipped. A file with fewer than nine lines yields no
    ''' agencies. Lines that are empty or start with a space are left out, and clearing the list
    ''' first stops repeat calls from adding duplicates.
    ''' </summary>
    Private Sub getAgencies()
        Dim contribline As String = ""
        cbAgencies.Items.Clear()
        If System.IO.File.Exists("contrib.dat") = True Then
            Dim file As System.IO.StreamReader
            file = System.IO.File.OpenText("contrib.dat")

            For z = 1 To 9
                contribline = file.ReadLine
            Next

            While Not contribline Is Nothing

                If contribline.Length > 0 Then
                    If Not contribline.Substring(0, 1) = " " Then
                        cbAgencies.Items.Add(contribline)
                    End If
                End If
                contribline = file.ReadLine
            End While
            file.Close()
        Else
            MsgBox("Agency File Not Found!")
            cbAgencies.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The check mark and the stored setting are flipped together and saved at once, so the choice
    ''' survives a restart.
    ''' </summary>
    Private Sub ShowTEQCLineCommandToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTEQCLineCommandToolStripMenuItem.Click
        If Not ShowTEQCLineCommandToolStripMenuItem.Checked = True Then
            ShowTEQCLineCommandToolStripMenuItem.Checked = True
            My.Settings.showcommandline = True
        Else
            ShowTEQCLineCommandToolStripMenuItem.Checked = False
            My.Settings.showcommandline = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Same toggle-and-save pattern as the command-line option, applied to the echo setting.
    ''' </summary>
    Private Sub EchoTEQCMessagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EchoTEQCMessagesToolStripMenuItem.Click
        If Not EchoTEQCMessagesToolStripMenuItem.Checked = True Then
            EchoTEQCMessagesToolStripMenuItem.Checked = True
            My.Settings.echoTEQC = True
        Else
            EchoTEQCMessagesToolStripMenuItem.Checked = False
            My.Settings.echoTEQC = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CreatebatFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreatebatFileToolStripMenuItem.Click
        If Not CreatebatFileToolStripMenuItem.Checked = True Then
            CreatebatFileToolStripMenuItem.Checked = True
            My.Settings.createBat = True
        Else
            CreatebatFileToolStripMenuItem.Checked = False
            My.Settings.createBat = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub OpenInputFile1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInputFile1ToolStripMenuItem.Click
        getFile1()
    End Sub

    Private Sub OpenInpurFile2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInpurFile2ToolStripMenuItem.Click
        getFile2()
    End Sub

    Private Sub ClearAllToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearAllToolStripMenuItem1.Click
        clearTEQC()
    End Sub

    Private Sub ExecuteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExecuteToolStripMenuItem.Click
        teqcExe()
    End Sub

    ''' <summary>
    ''' End terminates the process directly, without the form's normal closing sequence.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    ''' <summary>
    ''' The chosen file is appended line by line to whatever rtbBFile2 already holds. Because the
    ''' loop appends before testing for Nothing, one extra empty line is added at the end. This
    ''' preview is only temporary: readCSV clears the box and re-reads the file from
    ''' txtBFileFileName. A read failure reports the error and returns before any conversion.
    ''' </summary>
    Private Sub getBFileInput()
        Dim objReader As System.IO.StreamReader
        Dim strPath As String = ""
        Dim line As String
        Dim dlg As New OpenFileDialog

        dlg.Title = "TEQC Editor Open File"

        dlg.DefaultExt = "*.*"
        dlg.Filter = "All Files|*.*|.txt Files|*.txt"

        Dim dummystr As String = "                                                                                "
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK And dlg.FileName.Length > 0 Then
            strPath = dlg.FileName
            txtBFileFileName.Text = dlg.FileName

            Try
                objReader = New System.IO.StreamReader(strPath)
                Do
                    line = objReader.ReadLine()
                    rtbBFile2.Text = rtbBFile2.Text & line & Chr(13) & Chr(10)
                Loop Until line Is Nothing
                objReader.Close()

            Catch ex As Exception
                MsgBox("The file could not be read:")
                MsgBox(ex.Message)
                Exit Sub
            End Try
            readCSV()
        End If
    End Sub


    ''' <summary>
    ''' Each row needs at least nine fields: ID, name, latitude, its hemisphere, longitude, its
    ''' hemisphere, then orthometric, ellipsoid and geoid heights. A shorter row throws. Sequence
    ''' numbers step by 10 across both record types, so row one gets 000010 (*80*) and 000020
    ''' (*86*), and row two gets 000030 and 000040.
    ''' </summary>
    Private Sub readCSV()
        Dim fileName As String
        Using Reader As New Microsoft.VisualBasic.FileIO.TextFieldParser(txtBFileFileName.Text)
            Dim currentRow As String()
            Dim siteiD As String = ""
            Dim sitename As String = ""
            Dim lat As String = ""
            Dim latCardinal As String = ""
            Dim lon As String = ""
            Dim lonCardinal As String = ""
            Dim oHT As String = ""
            Dim gHT As String = ""
            Dim eHT As String = ""
            Dim recordCount As Integer = 10
            Dim subrecordCount As Integer = 1000
            Reader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            Reader.Delimiters = New String() {","}

            rtbBFile2.Text = ""

            'Loop through rows in the file.
            While Not Reader.EndOfData

                'Read in the fields for the current row.
                currentRow = Reader.ReadFields()
                siteiD = currentRow(0)
                sitename = currentRow(1)
                lat = getlat(currentRow(2))
                latCardinal = currentRow(3)
                lon = getlon(currentRow(4))
                lonCardinal = currentRow(5)
                oHT = currentRow(6)
                eHT = currentRow(7)
                gHT = currentRow(8)

                write80(recordCount.ToString("000000"), rJustifyPnt(siteiD), currentRow(1), lat, currentRow(3), lon, currentRow(5))
                recordCount = recordCount + 10
                write86(recordCount.ToString("000000"), rJustifyPnt(siteiD), currentRow(6), currentRow(7), currentRow(8))
                recordCount = recordCount + 10
                subrecordCount = subrecordCount + 1
            End While
        End Using

        ' Every occurrence of the extension text in the path is replaced, so "C:\data\sites.csv"
        ' becomes "C:\data\sites.bfil". A path with no extension makes Replace throw, because an
        ' empty search string is rejected.
        fileName = txtBFileFileName.Text.Replace(Path.GetExtension(txtBFileFileName.Text), ".bfil")
        rtbBFile2.SaveFile(fileName, RichTextBoxStreamType.PlainText)
    End Sub

    ''' <summary>
    ''' The Mid statement overwrites characters in place and never changes the template's length. A
    ''' value longer than its width is cut off, and a shorter one leaves the template's spaces after
    ''' it. So the name fills columns 15-44, latitude 45-55, longitude 57-68, and "ST" sits at
    ''' 77-78.
    ''' </summary>
    Private Sub write80(ByVal seq As String, ByVal ssn As String, ByVal pnt As String, ByVal lat As String, ByVal latH As String, ByVal lon As String, ByVal lonH As String)
        Dim recordString As String = "      *80*                                                                      "
        Mid(recordString, 1, 6) = seq
        Mid(recordString, 11, 4) = ssn
        Mid(recordString, 15, 30) = pnt
        Mid(recordString, 45, 11) = lat
        Mid(recordString, 56, 1) = latH
        Mid(recordString, 57, 12) = lon
        Mid(recordString, 69, 1) = lonH
        Mid(recordString, 77, 2) = "ST"
        rtbBFile2.Text = rtbBFile2.Text & recordString & Chr(13) & Chr(10)
    End Sub

    ''' <summary>
    ''' The six-digit sequence only replaces columns 1-6 even though eight are allowed. Heights are
    ''' right-justified into seven columns: orthometric at 17-23, geoid at 36-42 and ellipsoid at
    ''' 46-52. The datum codes come from the current combo box selections; the orthometric code
    ''' takes two characters, the other two take one.
    ''' </summary>
    Private Sub write86(ByVal seq As String, ByVal ssn As String, ByVal oHT As String, ByVal eHT As String, ByVal gHT As String)
        Dim recordString As String = "      *86*                                                                      "
        Mid(recordString, 1, 8) = seq
        Mid(recordString, 11, 4) = ssn
        oHT = rJustify(oHT)
        Mid(recordString, 17, 7) = oHT
        Mid(recordString, 28, 2) = Mid(cmbOHTDatumCode.SelectedItem, 1, 2)
        gHT = rJustify(gHT)
        Mid(recordString, 36, 7) = gHT
        Mid(recordString, 43, 2) = Mid(cmbGeoidHeightCode.SelectedItem, 1, 1)
        eHT = rJustify(eHT)
        Mid(recordString, 46, 7) = eHT
        Mid(recordString, 56, 2) = Mid(cmbeHTDatumCode.SelectedItem, 1, 1)
        rtbBFile2.Text = rtbBFile2.Text & recordString & Chr(13) & Chr(10)
    End Sub

    ''' <summary>
    ''' The value is formatted to three decimals and the point is removed, so it becomes
    ''' thousandths. For example, "12.5" becomes "12.500", then "12500", then "  12500", and "-1.2"
    ''' ends as "  -1200". Longer results are not shortened here; the Mid width in write86 cuts
    ''' them. Text that is not a number throws in CDbl.
    ''' </summary>
    Private Function rJustify(ByVal value As String) As String
        'Right justifies string before placing into .bfil file.
        value = CDbl(value).ToString("0.000")
        Dim decimalspot As Integer = Len(value) - InStr(1, value, ".")

        If decimalspot = 0 Then value = value + "000"
        If decimalspot = 1 Then value = value + "00"
        If decimalspot = 2 Then value = value + "0"

        value = value.Replace(".", "")

        Do While Len(value) < 7
            value = " " + value
        Loop
        Return value
    End Function

    ''' <summary>
    ''' "7" becomes "0007". CInt rounds any fraction, and non-numeric text throws. Five or more
    ''' digits are kept here and cut to four when write80 or write86 places them.
    ''' </summary>
    Private Function rJustifyPnt(ByVal value As String) As String
        value = CInt(value).ToString("0000")
        Return value
    End Function


    Private Sub btnBFileGetFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBFileGetFile.Click
        getBFileInput()
    End Sub

    ''' <summary>
    ''' The input expects degrees, minutes and seconds split by single dashes or spaces. For
    ''' example, "38-53-12.345" gives deg "38", min "53", sec "12.345", and the result is
    ''' "385312345". Seconds with one integer digit get a leading zero ("2.5" becomes "025").
    ''' Seconds with no point get five zeros appended. Text with no separator throws in Substring.
    ''' </summary>
    Private Function getlat(ByVal value As String) As String
        value = value.Replace("-", " ")
        value = value.Replace("  ", " ")
        Dim deg As String = Trim(value.Substring(0, value.IndexOf(" ")))
        Dim min, sec As String
        Dim dpos As Integer = InStr(1, value, " ")
        Dim dpos2 As Integer = InStr(dpos + 1, value, " ")
        min = Trim(value.Substring(dpos, dpos2 - dpos - 1))
        sec = Trim(value.Substring(dpos2, Len(value) - dpos2))
        If InStr(1, sec, ".") < 3 And InStr(1, sec, ".") > 0 Then sec = "0" & Trim(sec)
        If InStr(1, sec, ".") = 0 Then sec = Trim(sec) & "00000"

        sec = sec.Replace(".", "")
        If Len(Trim(min)) = 1 Then min = "0" & Trim(min)
        Return deg & min & sec
    End Function

    ''' <summary>
    ''' The parsing is the same as for latitude, but two-digit degrees are padded to three. For
    ''' example, "77-02-05.1" gives "077", "02" and "051", so the result is "07702051".
    ''' </summary>
    Private Function getlon(ByVal value As String) As String
        value = value.Replace("-", " ")
        value = value.Replace("  ", " ")
        Dim deg As String = Trim(value.Substring(0, value.IndexOf(" ")))
        Dim min As String
        Dim sec As String
        Dim dpos As Integer = InStr(1, value, " ")
        Dim dpos2 As Integer = InStr(dpos + 1, value, " ")
        min = Trim(value.Substring(dpos, dpos2 - dpos - 1))
        sec = Trim(value.Substring(dpos2, Len(value) - dpos2))
        If InStr(1, sec, ".") < 3 And InStr(1, sec, ".") > 0 Then sec = "0" & Trim(sec)
        If InStr(1, sec, ".") = 0 Then sec = Trim(sec) & "00000"

        sec = sec.Replace(".", "")
        If Len(Trim(min)) = 1 Then min = "0" & Trim(min)
        If Len(Trim(deg)) = 2 Then deg = "0" & Trim(deg)
        Return deg & min & sec
    End Function

    ''' <summary>
    ''' This shows the source path and its extension, then saves the converted records under the
    ''' same .bfil name that readCSV builds.
    ''' </summary>
    Private Sub btnSaveBFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(txtBFileFileName.Text)
        Dim fileName As String = txtBFileFileName.Text.Replace(Path.GetExtension(txtBFileFileName.Text), ".bfil")
        MsgBox(Path.GetExtension(txtBFileFileName.Text))
        rtbBFile2.SaveFile(fileName, RichTextBoxStreamType.PlainText)
    End Sub

    ''' <summary>
    ''' A cancelled dialog ends the method before anything is cleared. Each report line that
    ''' contains a label adds a fixed-column slice followed by a comma. Only the ORTHO HGT value
    ''' ends a CSV row, so the output rows follow the order of labels in the report. Longitudes are
    ''' taken only from lines labelled "W LON:".
    ''' </summary>
    Private Sub OPUSProjects2CSV()
        Dim strline As String
        Dim siteid As String = " "
        Dim sitelat As String = " "
        Dim sitelon As String = " "
        Dim sitename As String = " "
        Dim outFilename As String
        Dim objReader As System.IO.StreamReader
        Dim strPath As String

        OpenFileDialog1.Filter = "Text files (*.txt)|*.txt"
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
        Else
            Exit Sub
        End If

        rtbOutput.Refresh()
        rtbOutput.Clear()
        strPath = OpenFileDialog1.FileName
        objReader = System.IO.File.OpenText(strPath)
        strline = objReader.ReadLine

        rtbOutput.Text = "Site,Lat, Lon,Ellip Hgt,Ortho Hgt" + Chr(10)
        rtbInput.LoadFile(strPath, RichTextBoxStreamType.PlainText)
        lblFileName.Text = strPath

        Do Until strline Is Nothing

            If InStr(1, strline, "SITE:") <> 0 Then rtbOutput.Text = rtbOutput.Text + Mid(strline, 13, 4) + ","
            If InStr(1, strline, "MARK:") <> 0 Then rtbOutput.Text = rtbOutput.Text + Mid(strline, 13, 4) + ","
            If InStr(1, strline, "LAT:") <> 0 Then rtbOutput.Text = rtbOutput.Text + Trim(Mid(strline, 16, 15)) + ","
            If InStr(1, strline, "W LON:") <> 0 Then rtbOutput.Text = rtbOutput.Text + Trim(Mid(strline, 15, 16)) + ","
            If InStr(1, strline, "EL HGT:") <> 0 Then rtbOutput.Text = rtbOutput.Text + Trim(Mid(strline, 20, 10)) + ","
            If InStr(1, strline, "ORTHO HGT:") <> 0 Then rtbOutput.Text = rtbOutput.Text + Trim(Mid(strline, 20, 10)) + Chr(10)
            strline = objReader.ReadLine
        Loop
        objReader.Close()

        outFilename = lblFileName.Text.Replace(Path.GetExtension(lblFileName.Text), ".csv")

        ' Any earlier CSV with the same name is deleted before the new text is saved.
        If IO.File.Exists(outFilename) Then
            IO.File.Delete(outFilename)
        End If

        rtbOutput.Refresh()
        rtbOutput.SaveFile(outFilename, RichTextBoxStreamType.PlainText)

        lblOfilename.Text = outFilename
        TabControl1.SelectedTab = TabPage2
    End Sub

    Private Sub OPUSProjectsCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OPUSProjects2CSV()
    End Sub

    ''' <summary>
    ''' The saved CSV opens in its associated program through the shell. If the label does not hold
    ''' a usable path, Process.Start throws.
    ''' </summary>
    Private Sub lblOfilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOfilename.Click
        Dim StartEx As System.Diagnostics.ProcessStartInfo
        StartEx = New System.Diagnostics.ProcessStartInfo
        With StartEx
            .FileName = lblOfilename.Text
            .UseShellExecute = True
        End With
        System.Diagnostics.Process.Start(StartEx)
    End Sub
End Class
