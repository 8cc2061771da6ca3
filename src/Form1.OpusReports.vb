' Loads GPS solution reports into ListView1 from one of two sources and copies a list to the
' clipboard as tab-separated text. The first source is mails whose subject contains "OPUS
' solution" in an Outlook folder the user picks; the second is every file in a chosen directory.
' Each report is read line by line, fields are cut from fixed columns or from offsets after a
' label, and one row per report is added in a fixed cell order. The folder picker remembers the
' last directory in the application settings, and double-clicking the start or stop box swaps it
' for a trackbar.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Outlook

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Starts Outlook, logs on to the MAPI namespace and lets the user pick a folder. Each mail
    ''' item whose subject matches adds one row to ListView1.
    ''' </summary>
    Private Sub btnGetOutlookMail_Click(sender As System.Object, e As System.EventArgs) Handles btnGetOutlookMail.Click
        'Purpose:  Load in listview from OPUS solution mails in a picked Outlook folder
        '----------------------------------------------------------


        Dim vPhrase() As String
        Dim numRecords As Integer
        Dim objItems As Outlook.Items
        Dim objMailItem As Outlook.MailItem
        Dim objMAPIFolder As MAPIFolder
        Dim i As Integer
        Dim myOlApp As Outlook.Application
        Dim myNameSpace As Outlook.NameSpace
        Dim folderItem As Outlook.Folder
        '---------------------------------------------------------------------------
        '-------------------------------------
        myOlApp = New Outlook.Application()
        myNameSpace = myOlApp.GetNamespace("mapi")
        myNameSpace.Logon("test", "test", True, True)

        '-------------------------------
        '------- Popup             -----
        '-------------------------------

        objMAPIFolder = myOlApp.GetNamespace("MAPI").PickFolder()

        ' If the picker is cancelled it returns Nothing, and reading Items then throws. The catch
        ' ends the click and leaves the list unchanged.
        Try
            objItems = objMAPIFolder.Items
        Catch ex As System.Exception
            Exit Sub
        End Try

        ' Outlook collections are 1-based, so the loop runs from Count down to 1 and adds rows in
        ' reverse collection order.
        numRecords = objItems.Count
        For i = numRecords To 1 Step -1
            ' Meeting requests, receipts and reports in the folder are not mail items and are passed over.
            objMailItem = TryCast(objItems.Item(i), Outlook.MailItem)

            ' InStr returns 0 when the text is absent, so the subject may hold the phrase
            ' anywhere.
            If objMailItem IsNot Nothing AndAlso InStr(objMailItem.Subject, "OPUS solution") > 0 Then
                ' Each mail starts from empty fields, so a field it lacks stays blank.
                Dim vFile As String = ""
                Dim xstartTime As String = ""
                Dim xstopTime As String = ""
                Dim xarpHeight As String = ""
                Dim xlat As String = ""
                Dim xlatFull As String = ""
                Dim xlon As String = ""
                Dim xlonFull As String = ""
                Dim xellHgt As String = ""
                Dim xortho As String = ""
                Dim xarpHgtRmsFt As String = ""
                Dim xDOPinterp As String = ""
                Dim xM As String = ""
                Dim xave As String = ""
                Dim xmetrics As String = ""
                Dim xpublishedPID As String = ""
                Dim xpublishedLat As String = ""
                Dim xpublishedLon As String = ""
                Dim xpublishedEllHgt As String = ""
                Dim xreceivedTime As String = ""
                Dim xantDome As String = ""
                Dim xsubject As String = ""
                Dim xentryID As String = ""
                Dim xEMAIL As String = ""
                Dim xCC As String = ""
                Dim xBCC As String = ""
                Dim xobsUsed As String = ""
                Dim xnorthing As String = ""
                Dim xeasting As String = ""
                Dim xfixedAmb As String = ""

                Dim strbody As String = objMailItem.Body
                ' The body is split into lines and each field is then read by column position, so
                ' the line layout must match the columns used below.
                vPhrase = strbody.Split(vbCrLf)

                ' Every line is tested against every label, so a later matching line overwrites a
                ' value taken from an earlier one.
                For x = 0 To UBound(vPhrase)

                    ' "FILE:" must start within the first three columns. A "NAV FILE: " label
                    ' placed at column 4 puts "FILE:" at column 8 and is skipped.
                    If InStr(vPhrase(x), "FILE:") > 0 And InStr(vPhrase(x), "FILE:") < 4 Then
                        vFile = Mid(vPhrase(x), 8, 12)
                    End If
                    ' Mid is 1-based and returns a shorter or empty string for short lines, so a
                    ' short line just fails the comparison instead of throwing.
                    If Mid(vPhrase(x), 4, 10) = "ANT NAME: " Then
                        xantDome = Mid(vPhrase(x), 13, 12)
                        xfixedAmb = Mid(vPhrase(x), 79, 4)
                    End If
                    If Mid(vPhrase(x), 4, 10) = "NAV FILE: " Then
                        xobsUsed = Mid(vPhrase(x), 79, 4)
                    End If
                    ' "START: " at column 53 and "STOP: " at column 54 both end at column 59, so
                    ' both times are read from column 60.
                    If Mid(vPhrase(x), 53, 7) = "START: " Then
                        xstartTime = Mid(vPhrase(x), 60, 20)
                    End If
                    If Mid(vPhrase(x), 54, 6) = "STOP: " Then
                        xstopTime = Mid(vPhrase(x), 60, 20)
                    End If
                    ' Each label below ends at column 13: "ARP HEIGHT: " from 2, "LAT: " from 9,
                    ' "W LON: " from 7, "EL HGT: " from 6 and "ORTHO HGT: " from 3. Values begin
                    ' just after that, and the second value is taken from column 36.
                    If Mid(vPhrase(x), 2, 12) = "ARP HEIGHT: " Then
                        xarpHeight = Trim(Mid(vPhrase(x), 14, 12))
                        xarpHgtRmsFt = Trim(Mid(vPhrase(x), 59, 6))
                    End If
                    If Mid(vPhrase(x), 9, 5) = "LAT: " Then
                        xlat = Trim(Mid(vPhrase(x), 16, 14))
                        xlatFull = Trim(Mid(vPhrase(x), 36, 5))
                    End If
                    If Mid(vPhrase(x), 7, 7) = "W LON: " Then
                        xlon = Trim(Mid(vPhrase(x), 15, 15))
                        xlonFull = Trim(Mid(vPhrase(x), 36, 5))
                    End If
                    If Mid(vPhrase(x), 6, 8) = "EL HGT: " Then
                        xellHgt = Trim(Mid(vPhrase(x), 15, 15))
                        xpublishedEllHgt = Trim(Mid(vPhrase(x), 36, 5))
                    End If
                    If Mid(vPhrase(x), 3, 11) = "ORTHO HGT: " Then
                        xortho = Trim(Mid(vPhrase(x), 15, 15))
                        xave = Trim(Mid(vPhrase(x), 36, 5))
                        xM = Trim(Mid(vPhrase(x), 69, 7))
                    End If
                    ' The control point's PID, latitude and longitude are read from the line after
                    ' the marker, not from the marker line itself.
                    If InStr(vPhrase(x), "NEAREST NGS PUBLISHED CONTROL POINT") <> 0 Then
                        xpublishedPID = Mid(vPhrase(x + 1), 2, 6)
                        xpublishedLat = Mid(vPhrase(x + 1), 14, 26)
                        xpublishedLon = Trim(Mid(vPhrase(x + 1), 69, 15))
                    End If

                    ' Northing and easting are read as 12 characters from column 48 of their label
                    ' line.
                    If InStr(vPhrase(x), "Northing (Y) [meters]") <> 0 Then
                        xnorthing = Mid(vPhrase(x), 48, 12)
                    End If

                    If InStr(vPhrase(x), "Easting (X)  [meters]") <> 0 Then
                        xeasting = Mid(vPhrase(x), 48, 12)

                    End If
                Next x


                'Update ListView1 with vFile content, arpHEight, StartTime, StopTime exit
                Dim lvItems = ListView1.Items.Add(vFile)
                ' The cell order must match btnGetFiles_Click so both sources fill the same
                ' columns. The value from column 36 of the EL HGT line goes in the same slot as
                ' the file branch's ellipsoid height deviation.
                lvItems.SubItems.Add(xantDome)

                lvItems.SubItems.Add(xarpHeight)
                lvItems.SubItems.Add(xstartTime)
                lvItems.SubItems.Add(xstopTime)

                lvItems.SubItems.Add(xlat)
                lvItems.SubItems.Add(xlatFull)
                lvItems.SubItems.Add(xlon)
                lvItems.SubItems.Add(xlonFull)
                lvItems.SubItems.Add(xnorthing)
                lvItems.SubItems.Add(xeasting)
                lvItems.SubItems.Add(xellHgt)
                lvItems.SubItems.Add(xpublishedEllHgt)
                lvItems.SubItems.Add(xortho)
                lvItems.SubItems.Add(xave)
                lvItems.SubItems.Add(xM)
                lvItems.SubItems.Add(xfixedAmb)
                lvItems.SubItems.Add(xobsUsed)
                lvItems.SubItems.Add(xarpHgtRmsFt)
                ' No line in this loop sets the DOP or metrics values, so these cells stay blank
                ' for mail rows.
                lvItems.SubItems.Add(xDOPinterp)
                lvItems.SubItems.Add(xmetrics)
                lvItems.SubItems.Add(xpublishedPID)
                lvItems.SubItems.Add(xpublishedLat)
                lvItems.SubItems.Add(xpublishedLon)
                ' No IGS height in a mail: the cell is left blank so the row has every column.
                lvItems.SubItems.Add("")

                xentryID = objMailItem.EntryID
                xreceivedTime = objMailItem.ReceivedTime
                xCC = objMailItem.CC
                xBCC = objMailItem.BCC

            End If

        Next i


        '------ make link available ------
        Label10.Text = ListView1.Items.Count & " Files Read"
        ' Puts focus on the list, shows the datasheet link and raises the form above the Outlook
        ' dialog.
        ListView1.Focus()

        lblgetDatasheet.Visible = True
        Me.BringToFront()
    End Sub

    ''' <summary>
    ''' Builds tab-separated text, with the reference frame first when its label is shown. ListView2
    ''' is copied when visible, without its column 0; otherwise all of ListView1 is copied.
    ''' </summary>
    Private Sub btnCopy_Click(sender As System.Object, e As System.EventArgs) Handles btnCopy.Click
        Dim i, j, k, l As Integer
        Dim strbuf As String = ""
        If lblReferenceFrame.Visible = True Then
            strbuf = lblReferenceFrame.Text & vbCrLf
        End If

        If ListView2.Visible = True Then
            strbuf = strbuf & ListView2.Columns(1).Text
            For i = 2 To ListView2.Columns.Count - 1
                strbuf = strbuf & vbTab & ListView2.Columns(i).Text
            Next i
            strbuf = strbuf & vbCrLf
            ' Every item must have a subitem for each column or SubItems(j) throws, which is why
            ' both loaders fill every cell. Data rows end with a tab before the line break, but
            ' the header row does not.
            For i = 0 To ListView2.Items.Count - 1
                For j = 1 To ListView2.Columns.Count - 1
                    strbuf = strbuf & ListView2.Items.Item(i).SubItems(j).Text & vbTab
                Next j
                strbuf = strbuf & vbCrLf
            Next i
        Else
            strbuf = strbuf & ListView1.Columns(0).Text
            For i = 1 To ListView1.Columns.Count - 1
                strbuf = strbuf & vbTab & ListView1.Columns(i).Text
            Next i
            strbuf = strbuf & vbCrLf
            For i = 0 To ListView1.Items.Count - 1
                For j = 0 To ListView1.Columns.Count - 1
                    strbuf = strbuf & ListView1.Items.Item(i).SubItems(j).Text & vbTab
                Next j
                strbuf = strbuf & vbCrLf
            Next i
        End If

        ' Clears the clipboard first and then places the whole buffer on it as text.
        Clipboard.Clear()
        Clipboard.SetText(strbuf)
    End Sub

    ''' <summary>
    ''' Opens the folder picker when no directory is set and stops if it is still empty. Each file
    ''' in the directory, of any type, then adds one row, so a file with no report fields gives a
    ''' row of blanks after the name.
    ''' </summary>
    Private Sub btnGetFiles_Click(sender As System.Object, e As System.EventArgs) Handles btnGetFiles.Click
        If txtDirectory.Text = "" Then getDirectory()
        If txtDirectory.Text = "" Then Exit Sub

        ' Saves the directory so getDirectory opens there next time.
        My.Settings.lastDir = txtDirectory.Text
        My.Settings.Save()

        '--------------------------------------------------

        clearTEQC()
        Dim di As New IO.DirectoryInfo(txtDirectory.Text)
        Dim diar1 As IO.FileInfo() = di.GetFiles("*.*")
        Dim dra As IO.FileInfo
        '-------------------------------------

        For Each dra In diar1
            ' Each file starts from empty fields, so a field it lacks stays blank.
            Dim xFile As String = ""
            Dim xantenna As String = ""
            Dim xstartTime As String = ""
            Dim xstopTime As String = ""
            Dim xarpHeight As String = ""
            Dim xlat As String = ""
            Dim xlon As String = ""
            Dim xellHgt As String = ""
            Dim xortho As String = ""
            Dim xmetrics As String = ""
            Dim xobsUsed As String = ""
            Dim xM As String = ""
            Dim xave As String = ""
            Dim xfixedAmb As String = ""
            Dim xDOPinterp As String = ""
            Dim xOPUSnumber As String = ""
            Dim xpositionStdLat As String = ""
            Dim xpositionStdLon As String = ""
            Dim xpositionStdEllHt As String = ""
            Dim xARPheightStd As String = ""
            Dim xnorthing As String = ""
            Dim xeasting As String = ""
            Dim xpublishedPID As String = ""
            Dim xpublishedLat As String = ""
            Dim xpublishedLon As String = ""
            Dim xpublishedEllHgt As String = ""

            ' A reader is opened for each file and closed after its row is added.
            Dim objStream As New IO.StreamReader(txtDirectory.Text & "/" & dra.Name)
            Dim strBuffer As String = ""
            ' Some branches below call ReadLine again, so the line they consume is never tested
            ' against the labels itself.
            While Not objStream.EndOfStream
                strBuffer = objStream.ReadLine


                ' The name is taken only when "FILE: " starts within the first four columns.
                ' Example: a label at 4 makes the 12-character name start at column 10.
                If InStr(strBuffer, "FILE: ") <> 0 Then
                    If InStr(strBuffer, "FILE: ") < 5 Then _
                    xFile = Mid(strBuffer, InStr(strBuffer, "FILE: ") + 6, 12)
                End If

                If InStr(strBuffer, "ANT NAME: ") <> 0 Then
                    xantenna = Mid(strBuffer, InStr(strBuffer, "ANT NAME: ") + 9, 12)
                End If

                If InStr(strBuffer, "START: ") <> 0 Then
                    ' The offset lands on the label's trailing space, which Trim removes. Replace
                    ' halves each run of spaces, so a run of two becomes one and a run of three
                    ' becomes two.
                    xstartTime = Trim(Mid(strBuffer, InStr(strBuffer, "START: ") + 6, 21))
                    xstartTime = Replace(xstartTime, "  ", " ")
                End If

                If InStr(strBuffer, "STOP: ") <> 0 Then
                    xstopTime = Trim(Mid(strBuffer, InStr(strBuffer, "STOP: ") + 5, 21))
                    xstopTime = Replace(xstopTime, "  ", " ")
                End If
                'NEAREST NGS PUBLISHED CONTROL POINT
                If InStr(strBuffer, "NEAREST NGS PUBLISHED CONTROL POINT") <> 0 Then
                    ' The marker line is replaced by the next line, so the remaining tests in this
                    ' pass run on the control point line.
                    strBuffer = objStream.ReadLine
                    xpublishedPID = Mid(strBuffer, 1, 6)
                    xpublishedLat = Mid(strBuffer, 13, 26)
                    xpublishedLon = Trim(Mid(strBuffer, 69, 15))
                End If
                If InStr(strBuffer, "Northing (Y) [meters]") <> 0 Then
                    xnorthing = Mid(strBuffer, 48, 11)
                End If
                If InStr(strBuffer, "Easting (X)  [meters]") <> 0 Then
                    xeasting = Mid(strBuffer, 48, 11)
                End If

                ' With "(m)" on the line, the RMS value starts 4 characters after "RMS: " and the
                ' unit is removed. Otherwise it starts 7 characters after. Example: "RMS: " at 40
                ' gives column 44 or 47.
                If InStr(strBuffer, "ARP HEIGHT: ") <> 0 Then
                    xarpHeight = Trim(Mid(strBuffer, InStr(strBuffer, "ARP HEIGHT: ") + 11, 12))
                    If InStr(strBuffer, "(m)") <> 0 Then
                        xARPheightStd = Trim(Mid(strBuffer, InStr(strBuffer, "RMS: ") + 4, 12))
                        xARPheightStd = Replace(xARPheightStd, "(m)", "")
                    Else
                        xARPheightStd = Trim(Mid(strBuffer, InStr(strBuffer, "RMS: ") + 7, 12))
                    End If
                End If

                ' The offsets are relative to each label, so they match the fixed columns of the
                ' mail branch. "LAT: " at 9 gives the value at 16 and the deviation at 36; "W LON:
                ' " at 7 gives 15 and 36.
                If InStr(strBuffer, "LAT: ") <> 0 Then
                    xlat = Trim(Mid(strBuffer, InStr(strBuffer, "LAT: ") + 7, 14))
                    xpositionStdLat = Trim(Mid(strBuffer, InStr(strBuffer, "LAT: ") + 27, 5))

                End If
                If InStr(strBuffer, "W LON: ") <> 0 Then
                    xlon = Trim(Mid(strBuffer, InStr(strBuffer, "W LON: ") + 8, 15))
                    xpositionStdLon = Trim(Mid(strBuffer, InStr(strBuffer, "W LON: ") + 29, 5))
                End If
                ' With "EL HGT: " at 6, the height starts at 15, the deviation at 36 and the
                ' published height at 55.
                If InStr(strBuffer, "EL HGT: ") <> 0 Then
                    xellHgt = Trim(Mid(strBuffer, InStr(strBuffer, "EL HGT: ") + 9, 15))
                    xpositionStdEllHt = Trim(Mid(strBuffer, InStr(strBuffer, "EL HGT: ") + 30, 5))
                    xpublishedEllHgt = Trim(Mid(strBuffer, InStr(strBuffer, "EL HGT: ") + 49, 11))
                End If

                If InStr(strBuffer, "ORTHO HGT: ") <> 0 Then
                    ' The label must start within the first six columns, so "ORTHO HGT: " found
                    ' later in a line is ignored. With the label at 3, the height starts at 15 and
                    ' the next value at 36.
                    If InStr(strBuffer, "ORTHO HGT: ") < 7 Then
                        xortho = Trim(Mid(strBuffer, InStr(strBuffer, "ORTHO HGT: ") + 12, 15))
                        xave = Trim(Mid(strBuffer, InStr(strBuffer, "ORTHO HGT: ") + 33, 5))
                        ' Takes the text between "Computed using " and ")]". Without ")]" after
                        ' the marker the model is left blank. Example: a marker at 40 starts the
                        ' value at 55, and ")]" at 62 gives a length of 7.
                        If InStr(strBuffer, ")]") >= InStr(strBuffer, "Computed using ") + 15 Then xM = Trim(Mid(strBuffer, InStr(strBuffer, "Computed using ") + 15, InStr(strBuffer, ")]") - (InStr(strBuffer, "Computed using ") + 15)))
                    End If
                End If

                ' When the line has no "%", the whole next line is taken untrimmed as the value
                ' and is not tested against the labels.
                If InStr(strBuffer, "OBS USED:") <> 0 Then
                    xobsUsed = Trim(Mid(strBuffer, InStr(strBuffer, "OBS USED:") + 29, 5))
                    If InStr(strBuffer, "%") < 1 Then xobsUsed = objStream.ReadLine
                End If

                ' The fixed ambiguity value is 5 characters starting 23 after "AMB: ", with the
                ' same next-line fallback when no "%" is on the line.
                If InStr(strBuffer, "AMB: ") <> 0 Then
                    xfixedAmb = Trim(Mid(strBuffer, InStr(strBuffer, "AMB: ") + 23, 5))
                    If InStr(strBuffer, "%") < 1 Then xfixedAmb = objStream.ReadLine
                End If

                ' The label has four trailing spaces, and the offset lands on its last space,
                ' which Trim removes.
                If InStr(strBuffer, "dop from interpolation is    ") <> 0 Then
                    xDOPinterp = Trim(Mid(strBuffer, InStr(strBuffer, "dop from interpolation is    ") + 28, 7))
                End If

                ' A line starting "C00" gives three 6-character values from columns 21, 37 and 53,
                ' joined by commas. A later such line overwrites them.
                If Mid(strBuffer, 1, 3) = "C00" Then
                    xmetrics = Trim(Mid(strBuffer, 21, 6)) & "," & Trim(Mid(strBuffer, 37, 6)) & "," & Trim(Mid(strBuffer, 53, 6))
                End If

            End While

            ' Each row has 25 cells, the file name plus 24 subitems, the same count as mail rows.
            Dim lvItems = ListView1.Items.Add(xFile)

            lvItems.SubItems.Add(xantenna)
            lvItems.SubItems.Add(xarpHeight)
            lvItems.SubItems.Add(xstartTime)
            lvItems.SubItems.Add(xstopTime)
            lvItems.SubItems.Add(xlat)
            lvItems.SubItems.Add(xpositionStdLat)
            lvItems.SubItems.Add(xlon)
            lvItems.SubItems.Add(xpositionStdLon)
            lvItems.SubItems.Add(xnorthing)
            lvItems.SubItems.Add(xeasting)
            lvItems.SubItems.Add(xellHgt)
            lvItems.SubItems.Add(xpositionStdEllHt)
            lvItems.SubItems.Add(xortho)
            lvItems.SubItems.Add(xave)
            lvItems.SubItems.Add(xM)
            lvItems.SubItems.Add(xfixedAmb)
            lvItems.SubItems.Add(xobsUsed)
            lvItems.SubItems.Add(xARPheightStd)
            lvItems.SubItems.Add(xDOPinterp)
            lvItems.SubItems.Add(xmetrics)
            lvItems.SubItems.Add(xpublishedPID)
            lvItems.SubItems.Add(xpublishedLat)
            lvItems.SubItems.Add(xpublishedLon)
            lvItems.SubItems.Add(xpublishedEllHgt)


            '-------- parse
            objStream.Close()
        Next dra

        ' Clears the directory so the next click opens the picker again. Then updates the file
        ' count and shows the datasheet link.
        txtDirectory.Text = ""
        Label10.Text = ListView1.Items.Count & " Files Read"
        lblgetDatasheet.Visible = True

    End Sub


    ''' <summary>
    ''' Double-clicking the directory box opens the same picker used by btnGetFiles_Click.
    ''' </summary>
    Private Sub txtDirectory_DoubleClick(sender As Object, e As System.EventArgs) Handles txtDirectory.DoubleClick
        getDirectory()

    End Sub

    ''' <summary>
    ''' The picker starts at the saved last directory. Cancelling leaves txtDirectory unchanged.
    ''' </summary>
    Private Sub getDirectory()

        Dim DialogResult As DialogResult
        FolderBrowserDialog1.SelectedPath = My.Settings.lastDir
        DialogResult = FolderBrowserDialog1.ShowDialog
        If DialogResult = Windows.Forms.DialogResult.OK Then
            txtDirectory.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Asks for an output folder starting at C:\ under the desktop root, then shows the chosen path
    ''' in a message box and in Label4.
    ''' </summary>
    Private Sub getOutputDirectory()

        Dim scdlg As New FolderBrowserDialog()
        scdlg.RootFolder = Environment.SpecialFolder.Desktop
        scdlg.SelectedPath = "C:\"
        scdlg.Description = "Select Output Files Path"
        Dim path As String
        If scdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            path = scdlg.SelectedPath
        End If
        MsgBox(path)
        Label4.Text = path
    End Sub

    ''' <summary>
    ''' Clears the TEQC state, reinitialises ListView1 and resets the count label.
    ''' </summary>
    Private Sub btnOClear_Click(sender As System.Object, e As System.EventArgs) Handles btnOClear.Click
        clearTEQC()
        listview1_init(1)
        Label10.Text = ListView1.Items.Count & " Files Read"

    End Sub

    '--------------------------------------------------
    '        Adjust the times?
    '--------------------------------------------------
    Private Sub txtStart_DoubleClick(sender As Object, e As EventArgs) Handles txtStart.DoubleClick
        ' Needs an input file to be loaded. The trackbar runs from 0 to the value in
        ' lblOccupationTime, which must convert to an Integer or the assignment throws.
        If txtInput.Text = "" Then Exit Sub


        tbStart.Minimum = 0
        tbStart.Maximum = lblOccupationTime.Text
        tbStart.Visible = True
        btnStime.Visible = True

        txtStart.Visible = False
        lblTBstart.Visible = True
        ' txtStart must hold at least 14 characters laid out as year (0-3), month (4-5), day
        ' (6-7), hour, minute and second. They are shown as month/day/year hour:minute:second, and
        ' shorter text makes Substring throw.
        lblTBstart.Text = txtStart.Text.Substring(4, 2) & "/" & txtStart.Text.Substring(6, 2) & "/" & txtStart.Text.Substring(0, 4) & " " _
                        & txtStart.Text.Substring(8, 2) & ":" & txtStart.Text.Substring(10, 2) & ":" & txtStart.Text.Substring(12, 2)
        tbStart.Focus()
        lblStartFormat.Visible = False
    End Sub

    ''' <summary>
    ''' Does the same as the start handler for the stop time, with its own trackbar, label and
    ''' button, and the same 14-character layout rule.
    ''' </summary>
    Private Sub txtStop_DoubleClick(sender As Object, e As EventArgs) Handles txtStop.DoubleClick
        If txtInput.Text = "" Then Exit Sub
        tbStop.Minimum = 0
        tbStop.Maximum = lblOccupationTime.Text
        tbStop.Visible = True

        btnEtime.Visible = True
        txtStop.Visible = False
        lblTBstop.Visible = True
        lblTBstop.Text = txtStop.Text.Substring(4, 2) & "/" & txtStop.Text.Substring(6, 2) & "/" & txtStop.Text.Substring(0, 4) & " " _
                        & txtStop.Text.Substring(8, 2) & ":" & txtStop.Text.Substring(10, 2) & ":" & txtStop.Text.Substring(12, 2)
        tbStop.Focus()
        lblStopFormat.Visible = False

    End Sub
End Class
