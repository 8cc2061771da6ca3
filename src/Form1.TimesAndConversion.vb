' Handles the form's time fields, the trackbars that pick a session window, and batch conversion
' of a directory of receiver files through teqc.exe. Epoch times are read from lines of the loaded
' text in rtbInput (or rtbInput2) and turned into compact yyyyMMddHHmmss strings by parseTime,
' parseTime2 and parseTime3. The trackbar handlers move MM/dd/yyyy HH:mm:ss labels in 15-second
' steps and call DisplaySessionLength, which enables btnExecute only for a window of at least one
' second. convertDir walks a folder, calls convertDirDat for each matching file, and lists the
' results in lvConvertDir with a hidden path column that the selection handler uses to open the
' output. The TextChanged handlers raise the uName, uPoint, uAgency, uObserver, uStart and uStop
' flags, and convertDirDat reads four of these to decide which header options to pass.
Imports Microsoft.Win32
Imports System.IO
Imports System.Net

Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub sTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fFormat As String = ""
        Dim pFormat1 As String = ""
        Dim pFormat2 As String = ""
        Dim pFormat3 As String = ""
        Dim pFormat4 As String = ""
        Dim lastChar As String = ""
        Dim newTime As String = ""
        Dim tstr As String = ""

        fFormat = ""
        pFormat1 = ""
        pFormat2 = ""
        pFormat3 = ""
        pFormat4 = ""
        lastChar = ""
        newTime = ""

        tstr = "test"

        If InStr(tstr, "/") = 2 Then
            tstr = "0" + tstr
        End If

        Dim nPos As Integer = 0

        nPos = InStr(tstr, "/")

        Dim number As String = ""

        number = Mid(tstr, InStr(tstr, "/"), 6)


        nPos = InStr(tstr, "/") + InStr(Mid(tstr, InStr(tstr, "/") + 1, 6), "/")

        nPos = InStr(tstr, "/") + InStr(Mid(tstr, InStr(tstr, "/") + 1, 6), "/") - InStr(tstr, "/")

        If InStr(tstr, "/") + InStr(Mid(tstr, InStr(tstr, "/") + 1, 6), "/") - InStr(tstr, "/") < 3 Then


            tstr = Mid(tstr, 1, 3) + "0" + Mid(tstr, 4, 99)

        End If

        If InStr(tstr, ":") - InStr(tstr, " ") = 2 Then ' we have a single digit hour

            fFormat = "0" + Mid(tstr, 12, 1)

            tstr = Mid(tstr, 1, 10) + "0" + Mid(tstr, 12, 99)

        Else
            fFormat = Mid(tstr, 12, 2)

        End If

        'check for pm

        If InStr(tstr, "PM") <> 0 Then
            fFormat = fFormat + 12
        End If

        ' Once separators, spaces and AM/PM are stripped, the text is expected to read MMddyyyy
        ' followed by hour, minutes and seconds. The fixed Mid offsets below reorder it as yyyy,
        ' MM, dd, then the hour from fFormat, then characters 11 to 14 for minutes and seconds.
        tstr = tstr.Replace(":", "")
        tstr = tstr.Replace("/", "")
        tstr = tstr.Replace(" ", "")
        tstr = tstr.Replace("PM", "")
        tstr = tstr.Replace("AM", "")


        pFormat1 = Mid(tstr, 3, 2)
        pFormat2 = Mid(tstr, 1, 2)
        pFormat3 = Mid(tstr, 5, 4)

        newTime = pFormat3 + pFormat2 + pFormat1 + fFormat + Mid(tstr, 11, 4)

        txtStart.Text = newTime

    End Sub

    ''' <summary>
    ''' The current label value, MM/dd/yyyy HH:mm:ss, is converted by parseTime2 to yyyyMMddHHmmss.
    ''' Writing txtStart.Text raises txtStart_TextChanged, which sets uStart. The label keeps its
    ''' text, so DisplaySessionLength still measures from it.
    ''' </summary>
    Private Sub btnStime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStime.Click
        ''''
        ' button that handles swapping the trackbar with text box for start time
        ''''
        lblStartFormat.Visible = True
        tbStart.Visible = False
        txtStart.Text = parseTime2(lblTBstart.Text)
        lblTBstart.Visible = False
        btnStime.Visible = False
        txtStart.Visible = True
        DisplaySessionLength()
        txtStart.Focus()

    End Sub

    ''' <summary>
    ''' Same swap for the stop time: txtStop receives the compact form, and uStop is set through
    ''' txtStop_TextChanged.
    ''' </summary>
    Private Sub btnEtime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEtime.Click
        ''''
        ' button that handles swapping the trackbar with text box for end time
        ''''
        lblStopFormat.Visible = True
        tbStop.Visible = False
        txtStop.Text = parseTime2(lblTBstop.Text)
        lblTBstop.Visible = False
        btnEtime.Visible = False
        txtStop.Visible = True
        DisplaySessionLength()
        txtStop.Focus()
    End Sub

    Private Sub chkTBIN_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTBIN.CheckedChanged
        ''''
        ' hides or shows combo for csn interval
        ''''
        If chkTBIN.Checked = True Then cmbTBINint.Visible = True
        If chkTBIN.Checked = False Then cmbTBINint.Visible = False
    End Sub
    ''' <summary>
    ''' The preset list is what convertDirDat passes after -O.obs. Unchecking empties the box, so no
    ''' -O.obs option is built.
    ''' </summary>
    Private Sub chkObs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkObs.CheckedChanged
        If chkObs.Checked = True Then
            txtObs.Text = "c1+l1+l2+p2"
        Else
            txtObs.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Downloads a text file and returns characters 17 through 26 of it (Mid is 1-based), so the
    ''' version string must sit at that fixed position. A network error is not caught here and
    ''' reaches the caller.
    ''' </summary>
    Private Function getNewVersion() As String

        Dim TEQCURL As String = "http://teqc.allalia.com/notes.txt"
        Dim request As WebRequest = WebRequest.Create(TEQCURL)

        Dim response As WebResponse = request.GetResponse()
        Dim responseStream As Stream = response.GetResponseStream()
        Dim reader As New StreamReader(responseStream)
        Dim ver As String = reader.ReadToEnd()
        response.Close()

        ver = Mid(ver, 17, 10)

        Return ver

    End Function
    ''' <summary>
    ''' Returns True only when a request to a public web site completes with status 200. Any
    ''' exception, including the WebException raised when there is no connection or the server
    ''' returns an error status, yields False. The request is aborted once the response arrives,
    ''' without reading the body.
    ''' </summary>
    Public Function GotInternet() As Boolean
        Dim bool As Boolean = False
        Try

            Dim httpreq As HttpWebRequest = CType(HttpWebRequest.Create("http://www.google.com"), HttpWebRequest)
            Dim httpresp As HttpWebResponse = CType(httpreq.GetResponse(), HttpWebResponse)
            httpreq.Abort()
            If httpresp.StatusCode = HttpStatusCode.OK Then
                bool = True
            End If
        Catch ex As WebException
            bool = False
        Catch ex As Exception
            bool = False
        End Try

        Return bool
    End Function
    ''' <summary>
    ''' When txtInput is empty the user is asked for an extension filter first. The list is then
    ''' reset and convertDir runs. Only when it reports 1 (at least one file converted) are the
    ''' editing tabs removed and the input button disabled.
    ''' </summary>
    Private Sub btnConvertDIR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvertDIR.Click
        Dim strPrompt As String
        Dim strtitle As String
        Dim response As Object


        If txtInput.Text = "" Then


            'open a prompt and get file extension from user

            strPrompt = "Please enter the file extension, EX: dat or 23o"        ' Set prompt.
            strtitle = "Input File Extension"    ' Set title.
            response = InputBox(strPrompt, strtitle)     ' Get user input.
            If response Is "" Then        ' Evaluate user input.
                ' Cancel was selected.
                Exit Sub
            Else
                ' User chose OK.
                txtInput.Text = response
            End If

        End If


        ' Clearing first means the list shows only results from this run.
        lvConvertDir_init()

        If convertDir() = 1 Then
            ''''
            'hide tabs used to edit teqc parameters
            ''''
            TabControl1.TabPages.Remove(TabPage3)
            TabControl1.TabPages.Remove(TabPage2)
            TabControl1.TabPages.Remove(tabUtilities)
            lvConvertDir.Visible = True
            btnInput.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns gLength characters of rtbInput.Text, starting gOffset characters before the position
    ''' FindMyText reports, with spaces trimmed. Mid is 1-based, so with foundPos 50, gOffset 10 and
    ''' gLength 5 the result is characters 40 to 44.
    ''' </summary>
    Private Function getText(ByVal item As String, ByVal gOffset As Integer, ByVal gLength As Integer) As String
        Dim foundPos As Integer
        Dim aa As String


        foundPos = FindMyText(item)


        aa = Trim(Mid(rtbInput.Text, foundPos - gOffset, gLength))

        Return aa
    End Function
    ''' <summary>
    ''' These handlers only raise flags. convertDirDat adds the point name, number, observer and
    ''' agency options only when the matching flag is 1, that is after the box's text has changed.
    ''' </summary>
    Private Sub txtPoint_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPoint.TextChanged
        uName = 1
    End Sub
    Private Sub txtNumber_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumber.TextChanged
        uPoint = 1
    End Sub
    Private Sub txtStart_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStart.TextChanged
        uStart = 1
    End Sub
    Private Sub txtAgency_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAgency.TextChanged
        uAgency = 1
    End Sub
    Private Sub txtObserver_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtObserver.TextChanged
        uObserver = 1
    End Sub
    Private Sub txtStop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStop.TextChanged
        uStop = 1
    End Sub

    Private Sub btnTEQCDocumentation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://facility.unavco.org/software/teqc/doc/UNAVCO_Teqc_Tutorial.pdf")
    End Sub

    ''' <summary>
    ''' Finds the last epoch line of the loaded text, scanning upward from the bottom. It reads
    ''' rtbInput2 when txtInput2 is filled. The line's time is then returned as yyyyMMddHHmmss.
    ''' </summary>
    Private Function getEndTime() As String

        '''''
        ' formats teqc time 
        ' 2009013021403800 2009/1/30/21/40/38
        '''''
        Dim i As Integer
        Dim temp As String = ""
        Dim temp2 As String = ""

        If txtInput2.Text = "" Then
            For i = rtbInput.Lines.Length - 1 To 2 Step -1
                temp2 = rtbInput.Lines(i)
                ' Epoch lines carry two-character fields at offsets 1, 4, 7, 10, 13 and 16, and
                ' the decimal point of the seconds at index 18. Setting i to 0 ends the downward
                ' loop at the first match.
                If temp2.Length > 18 Then
                    If temp2.Substring(18, 1) = "." Then
                        temp = temp2
                        i = 0
                    End If
                End If
            Next
        Else
            For i = rtbInput2.Lines.Length - 1 To 2 Step -1
                temp2 = rtbInput2.Lines(i)
                If temp2.Length > 18 Then
                    If temp2.Substring(18, 1) = "." Then
                        temp = temp2
                        i = 0
                    End If
                End If
            Next
        End If

        ' When the loop matched, temp2 is the same line as temp. Any non-zero digit among the
        ' seven fraction digits marks a partial second, so the time is rounded up. For ' 09  1 30
        ' 21 40 38.5000000', parseTime3 gives 01/30/2009 21:40:39 and parseTime2 makes
        ' 20090130214039. A whole second goes straight through parseTime, giving 20090130214038.
        If temp2.Substring(19, 7) > "0000000" Then
            temp2 = parseTime3(temp)

            Return parseTime2(temp2)

        End If

        Return parseTime(temp)

    End Function
    Private Function getStartTime() As String


        '''''
        ' formats teqc time 
        ' 2009013021403800 2009/1/30/21/40/38
        ' the start time is the first time after END OF HEADER
        '''''
        Dim i As Integer
        Dim startLine As String = ""
        Dim temp As String = ""
        Dim endHeader As Integer = 0

        For i = 1 To rtbInput.Lines.Length - 1 Step 1
            temp = rtbInput.Lines(i)

            ' endHeader stays 1 once set, so every later line is a candidate and the first one
            ' with a decimal point at index 18 wins. Setting i past the end stops the loop.
            If InStr(temp, "END OF HEADER") > 0 Then endHeader = 1

            If temp.Length > 18 Then
                If temp.Substring(18, 1) = "." And endHeader = 1 Then

                    'there is a "." after the end of the header
                    'so we figure the first time here is the start time

                    startLine = temp
                    i = rtbInput.Lines.Length + 1

                End If

            End If
        Next


        ' parseTime reads up to index 17, so the text must contain such an epoch line; an empty
        ' startLine cannot be parsed.
        Return parseTime(startLine)

    End Function
#Region "Time Formats"
    ''' <summary>
    ''' Builds yyyyMMddHHmmss from an epoch line. The two-character fields at offsets 1, 4, 7, 10,
    ''' 13 and 16 are trimmed, padded to two digits and joined, with '20' put before the two-digit
    ''' year. ' 09  1 30 21 40 38.0000000' yields 20090130214038.
    ''' </summary>
    Private Function parseTime(ByVal mTime As String) As String
        Dim newTime As String
        Dim pPoint As String

        pPoint = Trim(mTime.Substring(1, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint

        newTime = "20" + pPoint

        pPoint = Trim(mTime.Substring(4, 2))

        If pPoint.Length = 1 Then pPoint = "0" + pPoint

        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(7, 2))

        If pPoint.Length = 1 Then pPoint = "0" + pPoint

        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(10, 2))

        If pPoint.Length = 1 Then pPoint = "0" + pPoint

        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(13, 2))

        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(16, 2))

        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime + pPoint
        Return newTime
    End Function
    ''' <summary>
    ''' Turns 'MM/dd/yyyy HH:mm:ss' text, the format the trackbar labels and parseTime3 produce,
    ''' into yyyyMMddHHmmss. It takes the year at offset 6, the month at 0 and the day at 3, then
    ''' hour, minute and second at 11, 14 and 17. '01/30/2009 21:40:38' becomes 20090130214038.
    ''' </summary>
    Private Function parseTime2(ByVal mTime As String) As String
        Dim newTime As String
        Dim pPoint As String

        pPoint = Trim(mTime.Substring(6, 4))
        newTime = pPoint

        pPoint = Trim(mTime.Substring(0, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(3, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(11, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(14, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime + pPoint

        pPoint = Trim(mTime.Substring(17, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime + pPoint

        Return newTime
    End Function
    ''' <summary>
    ''' Reads the same epoch fields as parseTime but builds 'MM/dd/yyyy HH:mm:ss' and drops the
    ''' fraction. It then adds one second through a Date so that carries roll over: 12/31/2009
    ''' 23:59:59 becomes 01/01/2010 00:00:00.
    ''' </summary>
    Private Function parseTime3(ByVal mTime As String) As String


        Dim pPoint As String
        Dim newTime As String
        Dim myDateTime As Date

        pPoint = Trim(mTime.Substring(4, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = pPoint & "/"

        pPoint = Trim(mTime.Substring(7, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime & pPoint & "/"

        pPoint = Trim(mTime.Substring(1, 2))
        newTime = newTime & "20" & pPoint & " "

        pPoint = Trim(mTime.Substring(10, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime & pPoint & ":"

        pPoint = Trim(mTime.Substring(13, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime & pPoint & ":"

        pPoint = Trim(mTime.Substring(16, 2))
        If pPoint.Length = 1 Then pPoint = "0" + pPoint
        newTime = newTime & pPoint


        myDateTime = CDate(newTime)
        myDateTime = myDateTime + System.TimeSpan.FromSeconds(1)
        newTime = myDateTime.ToString("MM/dd/yyyy HH:mm:ss")

        Return newTime
    End Function
#End Region
#Region "Observer and Data Collector"
    ''' <summary>
    ''' Saved at once so the default agency persists across restarts. convertDirDat uses it in place
    ''' of txtAgency while chkUseAgency is checked.
    ''' </summary>
    Private Sub txtDAgency_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDAgency.LostFocus
        My.Settings.dAgency = Me.txtDAgency.Text
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Saved the same way; convertDirDat uses it in place of txtObserver while chkUseObserver is
    ''' checked.
    ''' </summary>
    Private Sub txtDObserver_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDObserver.LostFocus
        My.Settings.dObserver = Me.txtDObserver.Text
        My.Settings.Save()
    End Sub
#End Region

    ''' <summary>
    ''' Measures lblTBstop minus lblTBstart, so both labels must hold text CDate can parse. Anything
    ''' under one second, including equal or reversed times, turns the label red and disables
    ''' btnExecute. With ctime set, the total seconds also go to lblOccupationTime, for example 5400
    ''' for a 01:30:00 session.
    ''' </summary>
    Private Sub DisplaySessionLength(Optional ByVal ctime As Boolean = False)
        Dim d1 As Date
        Dim length As System.TimeSpan
        Dim tmpTime As Double

        d1 = CDate(lblTBstart.Text)


        length = CDate(lblTBstop.Text).Subtract(d1)

        If length.TotalSeconds < 1 Then
            lblSessionLength.BorderStyle = BorderStyle.FixedSingle
            lblSessionLength.BackColor = System.Drawing.Color.Red
            btnExecute.Enabled = False
        Else
            lblSessionLength.BorderStyle = BorderStyle.None
            lblSessionLength.BackColor = System.Drawing.Color.Gainsboro
            btnExecute.Enabled = True
        End If


        lblSessionLength.Text = "Session Length: " & length.ToString




        If ctime = True Then lblOccupationTime.Text = length.TotalSeconds.ToString
    End Sub

    Private Sub cbAntenna_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAntenna.SelectedIndexChanged

    End Sub

    Private Sub tbStart_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbStart.Scroll
        Dim d1 As Date
        Dim myTime As String
        Dim tempString As String

        tempString = lblstartTime.Text
        ' lblstartTime holds yyyyMMddHHmmss. The substrings are rearranged so CDate can read them:
        ' 20090130214038 becomes 01/30/2009 21:40:38.
        d1 = CDate(tempString.Substring(4, 2) + "/" + tempString.Substring(6, 2) + "/" + tempString.Substring(0, 4) + " " + tempString.Substring(8, 2) + ":" + tempString.Substring(10, 2) + ":" + tempString.Substring(12, 2))
        ' The track bar counts seconds from the start time and is snapped to a multiple of 15
        ' seconds. For example, a value of 37 gives 37/15 = 2.47, which
        ' rounds to 2, so 30 seconds are added.
        d1 = d1.Add(TimeSpan.FromSeconds(Math.Round(tbStart.Value * (1 / 15)) / (1 / 15)))
        myTime = d1.ToString("MM/dd/yyyy HH:mm:ss")

        lblTBstart.Text = myTime

        DisplaySessionLength()
    End Sub

    ''' <summary>
    ''' Mirror of tbStart_Scroll: the trackbar value counts seconds back from the stop time in
    ''' lblStopTime, snapped to 15 seconds. A value of 52 gives 52/15 = 3.47, rounded to 3, so the
    ''' stop moves 45 seconds earlier.
    ''' </summary>
    Private Sub tbStop_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbStop.Scroll
        Dim d1 As Date
        Dim myTime As String
        Dim tempString As String

        tempString = lblStopTime.Text

        d1 = CDate(tempString.Substring(4, 2) + "/" + tempString.Substring(6, 2) + "/" + tempString.Substring(0, 4) + " " + tempString.Substring(8, 2) + ":" + tempString.Substring(10, 2) + ":" + tempString.Substring(12, 2))

        d1 = d1.Subtract(TimeSpan.FromSeconds(Math.Round(tbStop.Value * (1 / 15)) / (1 / 15)))

        myTime = d1.ToString("MM/dd/yyyy HH:mm:ss")

        lblTBstop.Text = myTime
        DisplaySessionLength()
    End Sub

    ''' <summary>
    ''' Rounds seconds to the nearest multiple of 15 and returns it as text, so 7 gives 0 and 8
    ''' gives 15. Only 0 has one character, so it is padded to '00'.
    ''' </summary>
    Private Function rndoff(ByVal mSec As Integer) As String

        rndoff = Math.Round(mSec * (1 / 15), 0) / (1 / 15)

        If rndoff.Length = 1 Then rndoff = rndoff + "0"

    End Function
    ''' <summary>
    ''' Reads ant_info.003 from the working directory. The first nine lines are skipped. Each later
    ''' non-empty line that does not start with a space contributes its first 20 characters, so such
    ''' lines must be at least 20 long. The blank first item lets the user pick no antenna, which
    ''' convertDirDat treats as no -O.at option.
    ''' </summary>
    Private Sub getAntenna()

        Dim a As String = ""
        cbAntenna.Items.Clear()
        cbAntenna.Items.Add("")
        If File.Exists("ant_info.003") Then

            Dim c_ant_infoFile As System.IO.StreamReader
            c_ant_infoFile = File.OpenText("ant_info.003")
            Dim ctr As Integer = 1
            For temp As Integer = ctr To 9 Step 1
                a = c_ant_infoFile.ReadLine
                ctr += 1
            Next

            a = c_ant_infoFile.ReadLine

            Do Until a Is Nothing
                If a.Length > 0 Then
                    If a.Substring(0, 1) <> " " Then

                        cbAntenna.Items.Add(a.Substring(0, 20))

                    End If
                End If

                a = c_ant_infoFile.ReadLine
            Loop
            c_ant_infoFile.Close()
        Else
            MsgBox("Antenna File Not Found!")
            cbAntenna.Visible = False
            lblAntennaType.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' Downloads ant_info.003 into the application folder and returns True on success. DoEvents
    ''' lets the wait cursor show before the blocking download, and the cursor is reset on both
    ''' paths.
    ''' </summary>
    Private Function downloadAntenna() As Boolean
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Try
            Dim Client As New WebClient()
            Client.DownloadFile("http://www.ngs.noaa.gov/cgi-bin/showdoc.prl?Data=GPS/ant_info.003", Application.StartupPath() & "/ant_info.003")
            MessageBox.Show("Done")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Download Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
            Return False
        End Try
        Me.Cursor = Cursors.Default
        Return True
    End Function
#Region "Convert Entire Directory to TEQC Format"
    ''' <summary>
    ''' Returns 1 when at least one file was converted, and 0 when no directory was chosen or
    ''' nothing converted. Every file except those with a .teqc extension (any case) goes to
    ''' convertDirDat. When txtInput is filled, only files with that extension are converted.
    ''' </summary>
    Private Function convertDir() As Integer

        Dim strPath As String
        Dim strEx As String
        Dim realEx As String

        Dim ctr As Integer = 0
        Dim aa As String

        If txtDirectory.Text = "" Then
            getDirectory()
        End If

        'no dirctory selected
        If txtDirectory.Text = "" Then
            lvConvertDir.Visible = False
            Return 0
        End If

        Dim dir As New System.IO.DirectoryInfo(txtDirectory.Text)
        Dim files() As System.IO.FileInfo
        Dim file As System.IO.FileInfo

        Dim listviewitem As ListViewItem

        ' get  a list of files in directory
        files = dir.GetFiles("*.*")

        ' loop through the file array and load data to listview
        For Each file In files
            ''''
            ' checks for file extention of possible GPS File
            ' if blank we conver all files other then teqc
            ' if given we convert all instances of file extension
            ' ignores files with .tEQC extension meaing that
            '    file is already converted
            ''''
            realEx = file.Name.Substring(file.Name.LastIndexOf(".") + 1, file.Name.Length - file.Name.LastIndexOf(".") - 1)
            ' realEx is the text after the last dot. For site0300.09o it is 09o, and strPath is
            ' site0300.
            If UCase(realEx) <> "TEQC" Then
                If (txtInput.Text <> "" And UCase(realEx) = UCase(txtInput.Text)) Or txtInput.Text = "" Then
                    strPath = file.Name.Substring(0, file.Name.LastIndexOf("."))
                    ' ctr is a running total, so the # column shows the cumulative count, not this
                    ' file's result, which is kept in converted.
                    Dim converted As Integer = convertDirDat(Me.txtDirectory.Text, strPath, realEx)
                    ctr = ctr + converted

                    listviewitem = lvConvertDir.Items.Add(strPath + "." + realEx)
                    listviewitem.SubItems.Add(ctr)
                    listviewitem.SubItems.Add(txtDirectory.Text & "\" & strPath & "." & realEx)

                    ' ctr reaches 1 only on the first successful file, so that conversion is the
                    ' one shown in the editor.
                    If ctr = 1 And converted = 1 Then
                        rtbInput.LoadFile(txtDirectory.Text & "\" & strPath & ".TEQC", RichTextBoxStreamType.PlainText)
                        lblFileName.Text = txtDirectory.Text & "\" & strPath & ".teqc"
                    End If
                End If
            End If
        Next

        ''' save last path
        My.Settings.lastDir = Me.txtDirectory.Text
        My.Settings.Save()

        MsgBox(ctr & " files converted...")
        If ctr = 0 Then
            Return 0
        End If
        ' Tab 0 is renamed only after a run that converted something.
        TabControl1.TabPages.Item(0).Text = "Converted File"

        lblDirectory.Text = txtDirectory.Text
        lblSessionLength.Text = " "

        Return 1

    End Function

    ''' <summary>
    ''' Builds one teqc command line from the form fields and runs it, writing the output next to
    ''' the input as name.teqc. Options are appended in a fixed order, with the output option and
    ''' the input path last. Receiver indexes 1 to 4 add a format flag; any other index adds none.
    ''' </summary>
    Public Function convertDirDat(ByVal fileDir As String, ByVal fileName As String, ByVal fileExt As String) As Integer
        ''''
        ' this function converts binary files to TEQC.
        ' it converts the file by calling teqc.exe
        ' it returns 1 if a non-empty teqc file was created, else 0
        ''''
        Dim c_args As String
        Dim c_file As System.IO.StreamWriter
        Dim cmdFile As String = ""
        Dim teqcstring As String


        Dim rtt As String
        Dim rttLoaded As Integer

        c_args = Application.StartupPath + "\teqc.exe "

        If cmbReceiver.SelectedIndex = 1 Then cmdFile = " -ash d"
        If cmbReceiver.SelectedIndex = 2 Then cmdFile = " -leica d"
        If cmbReceiver.SelectedIndex = 3 Then cmdFile = " -tr d"
        If cmbReceiver.SelectedIndex = 4 Then cmdFile = " -tr d"

        c_args += cmdFile
        c_args = c_args + " +O.c " + Chr(34) + "File converted from " & fileExt & " with TEQC Editor v1.0" + Chr(34)

        c_args = c_args + " +O.c " + Chr(34) + "File edited with TEQC Editor v1.0" + Chr(34)

        'delete satellites from TEQC file
        If txtDeleteSVS.Text <> "" Then
            ' The satellite text is appended right after -G with no space.
            c_args = c_args + " -G" + txtDeleteSVS.Text
        End If

        '''''
        ' update point name and number
        '''''

        If txtPoint.Text <> "" And uName = 1 Then
            c_args = c_args + " -O.mo " + Chr(34) + txtPoint.Text + Chr(34)
        End If


        If txtNumber.Text <> "" And uPoint = 1 Then
            c_args = c_args + " -O.mn " + txtNumber.Text
        End If

        ' A checked default checkbox takes precedence over the per-file box, and the default value
        ' is quoted even when empty.
        If chkUseObserver.Checked = True Then
            c_args = c_args + " -O.o " + Chr(34) + txtDObserver.Text + Chr(34)
        Else
            If txtObserver.Text <> "" And uObserver = 1 Then
                c_args = c_args + " -O.o " + Chr(34) + txtObserver.Text + Chr(34)
            End If
        End If

        If txtEpoch.Text <> "" Then
            c_args = c_args + " -O.dec " + txtEpoch.Text
        End If

        If chkUseAgency.Checked = True Then
            c_args = c_args + " -O.ag " + Chr(34) + txtDAgency.Text + Chr(34)
        Else
            If txtAgency.Text <> "" And uAgency = 1 Then
                c_args = c_args + " -O.ag " + Chr(34) + txtAgency.Text + Chr(34)
            End If
        End If

        If txtObs.Text <> "" Then
            c_args = c_args + " -O.obs " + txtObs.Text + " "
        End If

        If txtAdHoc.Text <> "" Then
            ' Ad hoc text is passed unquoted, so it may hold several extra options.
            c_args = c_args + " " + txtAdHoc.Text
        End If

        ' Index 0 is the blank entry getAntenna adds, meaning no antenna.
        If Me.cbAntenna.SelectedIndex > 0 Then
            c_args = c_args + " -O.at " & Chr(34) & cbAntenna.SelectedItem & Chr(34)
        End If

        If chkDeleteGlonass.Checked = True Then
            c_args = c_args + " -R "
            c_args = c_args + " -S "
            c_args = c_args + " -E "
        End If
        ' Paths are wrapped in quotes (Chr 34) so directories with spaces stay one argument. For
        ' C:\gps, site0300 and 09o this adds +out "C:\gps\site0300.teqc" "C:\gps\site0300.09o".
        c_args = c_args + " +out " + Chr(34) + fileDir & "" & "\" & fileName & ".teqc" & Chr(34) + " "
        c_args = c_args + Chr(34) + fileDir & "" & "\" & fileName + "." + fileExt + Chr(34)
        ' Waits until teqc ends before the output file is checked.
        Shell(c_args, AppWinStyle.MinimizedFocus, True)


        ' A missing or zero-length output counts as a failure. An empty file is deleted, so the
        ' list selection handler reports it as absent instead of opening a blank file.
        Dim myFile As New System.IO.FileInfo(fileDir & "\" & fileName & ".teqc")
        Dim fileSize As Long = 0
        If myFile.Exists Then fileSize = myFile.Length

        If Not System.IO.File.Exists(fileDir & "" + "\" + fileName & ".teqc") Or fileSize = 0 Then
            If fileSize = 0 And System.IO.File.Exists(fileDir & "" + "\" + fileName & ".teqc") Then
                '''
                '' teqc created an empty file, so 
                ' remove it
                '''
                System.IO.File.Delete(fileDir & "" + "\" + fileName & ".teqc")
            End If
            Return 0
        End If

        Return 1

    End Function
    ''' <summary>
    ''' Clear removes columns as well as items, so the three columns are rebuilt on each run. The
    ''' path column has width 0, hiding the full path that the selection handler reads from
    ''' SubItems(2).
    ''' </summary>
    Private Sub lvConvertDir_init()

        lvConvertDir.Clear()
        lvConvertDir.View = View.Details
        lvConvertDir.AllowColumnReorder = True
        lvConvertDir.GridLines = True
        lvConvertDir.Scrollable = True


        lvConvertDir.Columns.Add("File", 85, HorizontalAlignment.Left)
        lvConvertDir.Columns.Add("#", 85, HorizontalAlignment.Left)
        lvConvertDir.Columns.Add("path", 0, HorizontalAlignment.Left)

    End Sub
    Private Sub lvConvertDir_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvConvertDir.SelectedIndexChanged

        If lvConvertDir.SelectedItems.Count > 0 Then

            ' The output name is rebuilt from the hidden path by replacing everything after the
            ' last dot with teqc.
            Dim item As String = lvConvertDir.SelectedItems(0).SubItems(2).Text


            item = item.Substring(0, item.LastIndexOf(".")) + ".teqc"
            ' A file that failed to convert has no output to open.
            If File.Exists(item) Then
                rtbInput.LoadFile(item, RichTextBoxStreamType.PlainText)
                lblFileName.Text = item
            Else
                MsgBox("Output file does not exist!")
            End If
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Opens a web page for the selected row only when GotInternet succeeds, passing the text of
    ''' SubItems(21) as the query value. The row therefore needs at least 22 columns.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        If GotInternet() Then
            If ListView1.SelectedItems.Count > 0 Then
                Dim item As ListViewItem = Me.ListView1.SelectedItems(0)
                System.Diagnostics.Process.Start("http://nweb.ngs.noaa.gov/cgi-bin/ds_mark.prl?PidBox=" & item.SubItems(21).Text)
            End If
        Else
            MsgBox("You are not connected to the Internet...")
        End If

    End Sub

    ''' <summary>
    ''' Process.Start with a web address opens it in the default browser; the other menu handlers
    ''' work the same way.
    ''' </summary>
    Private Sub TEQCOnlieTutorialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TEQCOnlieTutorialToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.unavco.org/software/data-processing/teqc/tutorial/tutorial.html")
    End Sub

    Private Sub TEQCDocumentationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TEQCDocumentationToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.unavco.org/software/data-processing/teqc/doc/UNAVCO_Teqc_Tutorial.pdf")
    End Sub

    Private Sub WinTEQCWebSiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinTEQCWebSiteToolStripMenuItem.Click
        ''''
        ' open win teqc web site
        ''''
        System.Diagnostics.Process.Start("http://teqc.allalia.com")
    End Sub
End Class
