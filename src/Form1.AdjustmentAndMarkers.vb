' Reads a user-chosen adjustment report text file, takes each station's name, coordinates, heights
' and accuracies from fixed character columns, and adds one ListView1 row per station. Parsed
' values are kept in locals that are never reset between stations, so a station whose report lacks
' a field shows the previous station's value. Other members count a marker string in either of two
' rich text boxes and can strip "MARKER" lines, toggle which of two list views is visible, and
' send an HTTP request that returns body text or an error message.
Imports System.IO
Imports System.Text
Imports System.Net
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '  open_Adjustment
    '
    ' This subroutine goes through the  lines and looks for the station info
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub open_Adjustment()
        clearTEQC()
        listview1OPadjustment_init()
        TabControl1.SelectedIndex = 2
        Dim reader As System.IO.StreamReader
        Dim line, SiteName, Northing, Easting, LonAcc, LatAcc, ElHgtAcc, ElHgt, _
        OrthoAcc, OrthoHgt, File_Path, Longitude, Latitude As String
        SiteName = ""
        Latitude = ""
        LonAcc = ""
        LatAcc = ""
        ElHgtAcc = ""
        OrthoAcc = ""
        Longitude = ""
        ElHgt = ""
        Northing = ""
        Easting = ""
        OrthoHgt = ""
        OpenFileDialog1.Filter = "Text files (*.txt)|*.txt"
        ' open file
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then Else Exit Sub

        File_Path = OpenFileDialog1.FileName
        reader = File.OpenText(File_Path)
        ' The first line is read before the loop. Each pass parses the current line, then reads
        ' the next one and checks it for "COMBINED FACTOR", so a row is emitted as soon as the
        ' line after the last parsed field holds that text.
        line = reader.ReadLine
        ' LastIndexOfAny returns -1 when there is no backslash or path separator, so +1 gives 0 and the whole path is
        ' shown.
        lblFileName.Text = File_Path.Substring(File_Path.LastIndexOfAny({"\"c, IO.Path.DirectorySeparatorChar}) + 1)
        While Not line Is Nothing
            ' Mid is 1-based, so tags are expected from column 2 after one leading character. Mid
            ' on a line shorter than the start returns an empty string, so short or blank lines
            ' simply fail every test.
            If Mid(line, 2, 11) = "REF FRAME: " Then
                lblReferenceFrame.Text = "Ref Frame: " & Trim(Mid(line, 20, 40))
                lblReferenceFrame.Visible = True
            End If
            If Mid(line, 2, 6) = "MARK: " Then
                SiteName = Trim(Mid(line, 13, 4))
            End If
            If Mid(line, 2, 5) = "LAT: " Then
                ' Latitude occupies columns 17 to 30 and its accuracy columns 37 to 41. The
                ' longitude, height and ortho tags below use the same accuracy columns.
                Latitude = Trim(Mid(line, 17, 14))
                LatAcc = Trim(Mid(line, 37, 5))
            End If
            If Mid(line, 2, 7) = "W LON: " Then
                Longitude = Trim(Mid(line, 16, 15))
                LonAcc = Trim(Mid(line, 37, 5))
            End If
            If Mid(line, 2, 8) = "EL HGT: " Then
                ElHgt = Trim(Mid(line, 22, 9))
                ElHgtAcc = Trim(Mid(line, 37, 5))
            End If
            If Mid(line, 2, 11) = "ORTHO HGT: " Then
                OrthoHgt = Trim(Mid(line, 22, 9))
                OrthoAcc = Trim(Mid(line, 37, 5))
            End If
            If Mid(line, 2, 12) = "NORTHING (Y)" Then
                ' Unlike the other fields, northing and easting are not trimmed, so padding inside
                ' columns 40 to 51 stays in the cell.
                Northing = Mid(line, 40, 12)
            End If
            If Mid(line, 2, 11) = "EASTING (X)" Then
                Easting = Mid(line, 40, 12)
            End If
            line = reader.ReadLine

            ' At end of file line is Nothing, and InStr then returns 0, so no extra row is added
            ' after the loop ends.
            If InStr(1, line, "COMBINED FACTOR") <> 0 Then
                'display the information read
                Dim lvItem As ListViewItem = ListView1.Items.Add(SiteName)
                lvItem.SubItems.Add(Latitude)
                lvItem.SubItems.Add(LatAcc)
                lvItem.SubItems.Add(Longitude)
                lvItem.SubItems.Add(LonAcc)
                lvItem.SubItems.Add(Northing)
                lvItem.SubItems.Add(Easting)
                lvItem.SubItems.Add(ElHgt)
                lvItem.SubItems.Add(ElHgtAcc)
                lvItem.SubItems.Add(OrthoHgt)
                lvItem.SubItems.Add(OrthoAcc)
            End If

        End While
        reader.Close()

    End Sub

    Private Sub btnOPadjustment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOPadjustment.Click
        open_Adjustment()
    End Sub

    Private Sub Searchtext1(ByVal textToFind As String)
        Dim intPos As Integer
        Dim cnt As Integer = 0

        ' Find returns -1 when there is no match, which ends the loop. Each later search starts
        ' one character after the previous hit, so overlapping matches are each counted.
        intPos = rtbInput.Find(textToFind, RichTextBoxFinds.MatchCase)
        Do Until intPos < 0

            intPos = rtbInput.Find(textToFind, intPos + 1, RichTextBoxFinds.MatchCase)
            cnt = cnt + 1
        Loop

        If cnt > 1 Then
            If MsgBox("More than one station marker found...  Do you want to remove the existing Marker records?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Call RemoveLines(1)

            End If
        End If

    End Sub
    Private Sub Searchtext2(ByVal textToFind As String)
        Dim intPos As Integer
        Dim cnt As Integer = 0

        intPos = rtbInput2.Find(textToFind, RichTextBoxFinds.MatchCase)
        Do Until intPos < 0

            ' Counts as in Searchtext1, but over rtbInput2.
            intPos = rtbInput2.Find(textToFind, intPos + 1, RichTextBoxFinds.MatchCase)
            cnt = cnt + 1
        Loop

        If cnt > 1 Then
            If MsgBox("More than one station marker found...  Do you want to remove the existing Marker records?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Call RemoveLines2(1)

            End If
        End If

    End Sub

    Private Sub RemoveLines(ByVal iStart)

        Dim strLines As New List(Of String)()
        strLines = rtbInput.Lines.ToList

        Dim strRegex As String = "MARKER"
        Dim i As Integer
        ' The loop walks backwards so RemoveAt never shifts an index not yet visited. The match is
        ' a case-sensitive search for the literal "MARKER" anywhere in the line.
        For i = strLines.Count - 1 To iStart Step -1
            If Regex.IsMatch(strLines(i), strRegex) Then
                strLines.RemoveAt(i)
            End If
        Next

        ' Assigning Lines replaces the whole box text with the kept lines.
        rtbInput.Lines = strLines.ToArray


    End Sub

    Private Sub RemoveLines2(ByVal iStart)

        Dim strLines As New List(Of String)()
        strLines = rtbInput2.Lines.ToList

        Dim strRegex As String = "MARKER"
        Dim i As Integer
        ' Same backward removal as RemoveLines, applied to rtbInput2.
        For i = strLines.Count - 1 To iStart Step -1
            If Regex.IsMatch(strLines(i), strRegex) Then
                strLines.RemoveAt(i)
            End If
        Next

        rtbInput2.Lines = strLines.ToArray


    End Sub

    ''' <summary>
    ''' One handler serves three buttons. Only the clicked button's text changes, so the other two
    ''' keep their old captions.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click, btnViewStatsPos.Click, btnViewStatsVec.Click

        ' The clicked button's text always names the view the next click will show.
        If ListView1.Visible = True Then
            ListView2.Visible = True
            CType(sender, Button).Text = "View Stats Only"
            ListView1.Visible = False
        Else
            ListView1.Visible = True
            CType(sender, Button).Text = "View All Points"
            ListView2.Visible = False
        End If

    End Sub

    Public Function WRequest(ByVal URL As String, _
                   ByVal method As String, _
                   ByVal POSTdata As String) As String

        Dim responseData As String = ""

        Try
            ' A new cookie container is made for each call, so no cookies carry over between
            ' requests.
            Dim cookies As New CookieContainer()

            Dim hwrequest As HttpWebRequest = _
                    DirectCast(WebRequest.Create(URL), HttpWebRequest)

            hwrequest.CookieContainer = cookies
            hwrequest.Accept = "*/*"
            hwrequest.AllowAutoRedirect = True
            hwrequest.UserAgent = "http_requester/0.1"
            ' Timeout is in milliseconds, so 60000 gives 60 seconds.
            hwrequest.Timeout = 60000
            hwrequest.Method = method
            ' The comparison is case-sensitive, so the body is written only when method is exactly
            ' "POST".
            If hwrequest.Method = "POST" Then
                hwrequest.ContentType = "application/x-www-form-urlencoded"
                ' ASCIIEncoding turns each non-ASCII character into "?", so POSTdata should
                ' already be URL-encoded ASCII.
                Dim encoding As New ASCIIEncoding() 'Use UTF8Encoding for XML
                Dim postByteArray() As Byte = encoding.GetBytes(POSTdata)
                hwrequest.ContentLength = postByteArray.Length
                Dim postStream As Stream = hwrequest.GetRequestStream()
                postStream.Write(postByteArray, 0, postByteArray.Length)
                postStream.Close()
            End If


            Dim hwresponse As HttpWebResponse = DirectCast(hwrequest.GetResponse(), HttpWebResponse)
            ' GetResponse throws for most error statuses, and the Catch below handles those. A
            ' non-OK status that does not throw leaves responseData as an empty string.
            If hwresponse.StatusCode = HttpStatusCode.OK Then
                Dim responseStream As StreamReader = _
                  New StreamReader(hwresponse.GetResponseStream())

                responseData = responseStream.ReadToEnd()

            End If
            hwresponse.Close()


        Catch e As Exception
            ' The error text is returned in place of a body, so callers can tell a failure only by
            ' this prefix.
            responseData = "An error occurred: " & e.Message
        End Try

        Return responseData


    End Function

End Class
