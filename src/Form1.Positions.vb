' Reads fixed-width position lines from every .pos file in a chosen directory, then summarises
' each mark's repeated positions. GetPosFiles fills ListView1 with the raw fields and copies each
' run of rows sharing a mark into ListView2. It follows each run with an Avg row, a P2P range row
' and per-row deviations from the mean, then walks ListView2 to build one summary row per mark
' back in ListView1. Latitude and longitude are averaged as signed seconds through dmsTOsecs and
' shown again as DMS text through secsTOdms. The remaining handlers start the loading routines or
' install column-click sorting.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three passes in fixed order: read files into ListView1, group and summarise into
    ''' ListView2, then collect summaries into ListView1. The passes share the locals declared
    ''' below, so a value left by one pass is what the next pass starts from.
    ''' </summary>
    Private Sub GetPosFiles()
        Dim sec, yAvg, xAvg, hb, zAvg, locLat, locLon As Double
        Dim locLatX, locLonX As String
        ' Parallel arrays for the group being built, one slot per position row. Latitude and
        ' longitude are held in signed seconds and the rest as read. They stay Nothing until the
        ' first row grows them, and count1 is the number of filled slots.
        Dim latArray(), lonArray(), hbArray(), xArray(), yArray(), zArray() As Double
        Dim latDev, lonDev, hbDev, xDev, yDev, zDev As Double
        Dim tot As Integer
        Dim markName As String
        Dim locSession As String = ""
        Dim locLatDms As String = ""
        Dim locLonDms As String = ""
        Dim locMark As String = ""
        Dim locHeight As String = ""
        Dim locX As String = ""
        Dim locY As String = ""
        Dim locZ As String = ""
        Dim locSVS As ListViewItem
        Dim locSVS_No_Rows As ListViewItem
        Dim count1 As Integer = 0
        ' h counts the rows added to ListView2 and drives the back-indexing of deviations. It
        ' starts at 0, so ListView2 must be empty when grouping begins. k is the loop index every
        ' sum reuses.
        Dim k, h As Integer
        Dim Max As Double
        Dim locRow, allSVs As ListViewItem

        ' An empty directory box first asks getDirectory for one; if the box is still empty
        ' afterwards, the method stops before any list is touched.
        If txtDirectory.Text = "" Then
            getDirectory()
        End If

        If txtDirectory.Text = "" Then
            Exit Sub
        End If

        ' The directory is saved to the settings before any file is read, so it is kept even if
        ' parsing a later line throws.
        My.Settings.lastDir = txtDirectory.Text
        My.Settings.Save()
        clearTEQC()
        btnViewStatsPos.Text = "View Statistics"
        Width = 1300
        TabControl1.Width = 950
        ListView2.Width = 900
        ListView1.Width = 900
        TabControl1.SelectedIndex = 2
        listview1_init(4)

        Dim d1 As New IO.DirectoryInfo(txtDirectory.Text)
        ' GetFiles with a pattern searches only this directory, not its subdirectories.
        Dim d2 As IO.FileInfo() = d1.GetFiles("*.pos")
        Dim d3 As IO.FileInfo

        For Each d3 In d2

            Dim sr As New System.IO.StreamReader(txtDirectory.Text & "/" & d3.Name)
            Dim strLine As String = ""
            'Skip the two header lines
            strLine = sr.ReadLine()
            strLine = sr.ReadLine()
            ' Each line after the two headers is one position; a file with two or fewer lines is
            ' already at its end here, so nothing is added for it.
            While sr.EndOfStream = False

                strLine = sr.ReadLine()
                'Parse the string
                locMark = Mid(strLine, 1, 4)
                ' Fields are cut at fixed 1-based columns; Mid returns an empty string when a line
                ' is shorter than a field's start column, so a short line gives blank fields here
                ' and only fails later at numeric conversion.
                locSession = Mid(strLine, 12, 8)
                locLatDms = Mid(strLine, 23, 14)
                locLonDms = Mid(strLine, 39, 16)
                locHeight = Mid(strLine, 58, 10)
                locX = Mid(strLine, 73, 13)
                locY = Mid(strLine, 90, 13)
                locZ = Mid(strLine, 107, 13)

                ' ListView1 gets the eight raw text fields of each line in file order: mark,
                ' session, latitude, longitude, height, X, Y and Z.
                locSVS = ListView1.Items.Add(locMark)
                locSVS.SubItems.Add(locSession)
                locSVS.SubItems.Add(locLatDms)
                locSVS.SubItems.Add(locLonDms)
                locSVS.SubItems.Add(locHeight)
                locSVS.SubItems.Add(locX)
                locSVS.SubItems.Add(locY)
                locSVS.SubItems.Add(locZ)

            End While
            sr.Close()
        Next d3
        ' Clearing the box makes the next run ask for a directory again, while the path stays in
        ' the settings.
        txtDirectory.Text = ""
        Label10.Text = ListView1.Items.Count & " Positions Read"
        locMark = ""
        locSession = ""
        ListView2.Visible = True
        tot = 0
        h = 0
        ' Grouping pass: each ListView1 row is copied into ListView2 and its values stored in the
        ' group arrays until the mark changes or the last row is reached.
        For Each locSVS_No_Rows In ListView1.Items
            tot = tot + 1

            ' Rows are grouped by the text of the first column, so positions of one mark must be
            ' adjacent in ListView1. A change of text closes the previous group.
            If locSVS_No_Rows.SubItems(0).Text <> locMark Then

                If locMark <> "" Then
                    locSVS = ListView2.Items.Add(locMark)
                    locSVS.BackColor = Color.Bisque
                    locSVS.SubItems.Add("Avg")
                    locSVS.SubItems.Add(" ")
                    ' Each mean is the sum divided by count1, which equals the array length
                    ' because both grow together; the loops over lonArray's length cover the other
                    ' arrays too, as all six always have the same length.
                    sec = 0
                    For k = 0 To latArray.Count - 1
                        sec = sec + latArray(k)
                    Next
                    ' Example: latitudes of 144930 and 144932 seconds sum to 289862, so locLat is
                    ' 144931, which secsTOdms shows as "40 15 31.00000".
                    locLat = sec / count1
                    locLatX = secsTOdms(locLat)
                    locSVS.SubItems.Add(locLatX)
                    locSVS.SubItems.Add(" ")
                    sec = 0
                    For k = 0 To lonArray.Count - 1
                        sec = sec + lonArray(k)
                    Next
                    locLon = sec / count1
                    locLonX = secsTOdms(locLon)
                    locSVS.SubItems.Add(locLonX)
                    locSVS.SubItems.Add(" ")
                    sec = 0
                    For k = 0 To lonArray.Count - 1
                        sec = sec + hbArray(k)
                    Next
                    hb = sec / count1
                    locSVS.SubItems.Add(hb.ToString("F4"))
                    locSVS.SubItems.Add(" ")
                    sec = 0
                    For k = 0 To lonArray.Count - 1
                        sec = sec + xArray(k)
                    Next
                    xAvg = sec / count1
                    locSVS.SubItems.Add(xAvg.ToString("F4"))
                    locSVS.SubItems.Add(" ")
                    sec = 0
                    For k = 0 To lonArray.Count - 1
                        sec = sec + yArray(k)
                    Next
                    yAvg = sec / count1
                    locSVS.SubItems.Add(yAvg.ToString("F4"))
                    locSVS.SubItems.Add(" ")
                    sec = 0
                    For k = 0 To lonArray.Count - 1
                        sec = sec + zArray(k)
                    Next
                    zAvg = sec / count1
                    locSVS.SubItems.Add(zAvg.ToString("F4"))
                    locSVS.SubItems.Add(" ")
                    h = h + 1
                    'Peak 2 Peak
                    locSVS = ListView2.Items.Add(locMark)
                    locSVS.BackColor = Color.Beige
                    locSVS.SubItems.Add("P2P")
                    locSVS.SubItems.Add(" ")
                    ' Peak-to-peak is the spread within the group. An array holding one position
                    ' gives 0.
                    Max = latArray.Max() - latArray.Min()
                    ' Latitude and longitude ranges are in seconds of arc, written with five
                    ' decimals; the other ranges keep four.
                    locSVS.SubItems.Add(Max.ToString("F5"))
                    locSVS.SubItems.Add(" ")
                    Max = lonArray.Max() - lonArray.Min()
                    locSVS.SubItems.Add(Max.ToString("F5"))
                    locSVS.SubItems.Add(" ")
                    Max = hbArray.Max() - hbArray.Min()
                    locSVS.SubItems.Add(Max.ToString("F4"))
                    locSVS.SubItems.Add(" ")
                    Max = xArray.Max() - xArray.Min()
                    locSVS.SubItems.Add(Max.ToString("F4"))
                    locSVS.SubItems.Add(" ")
                    Max = yArray.Max() - yArray.Min()
                    locSVS.SubItems.Add(Max.ToString("F4"))
                    locSVS.SubItems.Add(" ")
                    Max = zArray.Max() - zArray.Min()
                    locSVS.SubItems.Add(Max.ToString("F4"))
                    locSVS.SubItems.Add(" ")

                    h = h + 1

                    ' Deviation from mean
                    sec = 0
                    For k = 0 To latArray.Count - 1
                        sec = sec + latArray(k)
                        latDev = locLat - latArray(k)
                        lonDev = locLon - lonArray(k)
                        hbDev = hb - hbArray(k)
                        xDev = xAvg - xArray(k)
                        yDev = yAvg - yArray(k)
                        zDev = zAvg - zArray(k)
                        ' h is the number of rows added to ListView2 so far, and the Avg and P2P
                        ' rows have just raised it by 2, so this index reaches back to the k-th
                        ' position row of the closed group. With a group of 3 position rows at 0..2, h
                        ' is 5 here: k=0 gives 5-2-3=0 and k=2 gives 2. Every row added must bump
                        ' h, or these writes land on the wrong rows.
                        ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(4).Text = latDev.ToString("F5")
                        ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(6).Text = lonDev.ToString("F5")
                        ' The deviations go into the blank slots 4, 6, 8, 10, 12 and 14 that each
                        ' position row reserved with empty subitems when it was added.
                        ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(8).Text = hbDev.ToString("F4")
                        ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(10).Text = xDev.ToString("F4")
                        ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(12).Text = yDev.ToString("F4")
                        ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(14).Text = zDev.ToString("F4")
                    Next

                    'Reset counter & Arrays to zero
                    count1 = 0
                    ' ReDim to index 0 leaves one zero slot, which the ReDim Preserve below
                    ' overwrites with the new group's first row because count1 is 0 again.
                    ReDim latArray(count1)
                    ReDim lonArray(count1)
                    ReDim hbArray(count1)
                    ReDim xArray(count1)
                    ReDim yArray(count1)
                    ReDim zArray(count1)
                    xAvg = 0
                    yAvg = 0
                    zAvg = 0
                    locLatX = CStr(0)

                End If
            End If

            ' locMark is updated only after the close-group check, so that check always compares
            ' against the previous row's mark.
            locMark = locSVS_No_Rows.SubItems(0).Text

            ' Position row layout in ListView2: the mark in columns 0 and 1, the session in 2,
            ' then each value in an odd column from 3 to 13 followed by an empty slot for its
            ' deviation. The Avg and P2P rows use the same odd columns, which the final pass
            ' reads.
            locSVS = ListView2.Items.Add(locSVS_No_Rows.SubItems(0).Text)

            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(0).Text)
            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(1).Text)
            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(2).Text)
            locSVS.SubItems.Add("")
            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(3).Text)
            locSVS.SubItems.Add("")
            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(4).Text)
            locSVS.SubItems.Add("")
            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(5).Text)
            locSVS.SubItems.Add("")
            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(6).Text)
            locSVS.SubItems.Add("")
            locSVS.SubItems.Add(locSVS_No_Rows.SubItems(7).Text)
            locSVS.SubItems.Add("")

            xAvg = xAvg + CDbl(locSVS_No_Rows.SubItems(5).Text)
            yAvg = yAvg + CDbl(locSVS_No_Rows.SubItems(6).Text)
            zAvg = zAvg + CDbl(locSVS_No_Rows.SubItems(7).Text)
            locLatX = locLatX + locSVS_No_Rows.SubItems(7).Text

            ' Each array grows by one slot for this row, and Preserve keeps the group's earlier
            ' values.
            ReDim Preserve latArray(count1)
            ReDim Preserve lonArray(count1)
            ReDim Preserve hbArray(count1)
            ReDim Preserve xArray(count1)
            ReDim Preserve yArray(count1)
            ReDim Preserve zArray(count1)

            ' dmsTOsecs turns the DMS text into signed seconds so latitudes and longitudes can be
            ' summed and averaged as plain numbers.
            latArray(count1) = dmsTOsecs(locSVS_No_Rows.SubItems(2).Text) * 1
            lonArray(count1) = dmsTOsecs(locSVS_No_Rows.SubItems(3).Text) * 1
            ' Multiplying the text by 1 makes Visual Basic convert it to a Double under loose
            ' typing; non-numeric text throws an InvalidCastException here.
            hbArray(count1) = (locSVS_No_Rows.SubItems(4).Text) * 1
            xArray(count1) = (locSVS_No_Rows.SubItems(5).Text) * 1
            yArray(count1) = (locSVS_No_Rows.SubItems(6).Text) * 1
            zArray(count1) = (locSVS_No_Rows.SubItems(7).Text) * 1

            count1 = count1 + 1
            ' Raised for the position row just added, keeping h equal to ListView2's row count.
            h = h + 1

            ' Only the last row of ListView1 reaches this, and no later change of mark will close its
            ' group, so the final group is summarised here.
            If tot = ListView1.Items.Count Then

                ' If the last row starts a new mark, the previous group has already been closed
                ' above and this block summarises a one-row group, whose ranges and deviations all
                ' come out 0.
                locSVS = ListView2.Items.Add(locSVS_No_Rows.SubItems(0).Text)
                locSVS.BackColor = Color.Bisque
                locSVS.SubItems.Add("Avg")
                locSVS.SubItems.Add(" ")

                sec = 0
                For k = 0 To latArray.Count - 1
                    sec = sec + latArray(k)
                Next
                locLat = sec / count1
                locLatX = secsTOdms(locLat)
                locSVS.SubItems.Add(locLatX)
                locSVS.SubItems.Add(" ")
                sec = 0
                For k = 0 To lonArray.Count - 1
                    sec = sec + lonArray(k)
                Next
                locLon = sec / count1
                locLonX = secsTOdms(locLon)
                locSVS.SubItems.Add(locLonX)
                locSVS.SubItems.Add(" ")
                sec = 0
                For k = 0 To latArray.Count - 1
                    sec = sec + hbArray(k)
                Next
                hb = sec / count1
                locSVS.SubItems.Add(hb.ToString("F4"))
                locSVS.SubItems.Add(" ")
                sec = 0
                For k = 0 To latArray.Count - 1
                    sec = sec + xArray(k)
                Next
                xAvg = sec / count1
                locSVS.SubItems.Add(xAvg.ToString("F4"))
                locSVS.SubItems.Add(" ")
                sec = 0
                For k = 0 To latArray.Count - 1
                    sec = sec + yArray(k)
                Next
                yAvg = sec / count1
                locSVS.SubItems.Add(yAvg.ToString("F4"))
                locSVS.SubItems.Add(" ")
                sec = 0
                For k = 0 To latArray.Count - 1
                    sec = sec + zArray(k)
                Next
                zAvg = sec / count1
                locSVS.SubItems.Add(zAvg.ToString("F4"))
                locSVS.SubItems.Add(" ")
                sec = 0
                For k = 0 To latArray.Count - 1
                    sec = sec + latArray(k)
                Next
                ' The final group's Avg row gets two extra subitems, the mean latitude in raw
                ' seconds stored into locLatX as text and a blank; the final pass reads no column
                ' past 13, so it ignores them.
                locLatX = sec / count1
                locSVS.SubItems.Add(locLatX)
                locSVS.SubItems.Add(" ")

                h = h + 1
                'Peak 2 Peak
                locSVS = ListView2.Items.Add(locSVS_No_Rows.SubItems(0).Text)
                locSVS.BackColor = Color.Beige
                locSVS.SubItems.Add("P2P")
                locSVS.SubItems.Add(" ")
                Max = latArray.Max() - latArray.Min()
                locSVS.SubItems.Add(Max.ToString("F5"))
                locSVS.SubItems.Add(" ")
                Max = lonArray.Max() - lonArray.Min()
                locSVS.SubItems.Add(Max.ToString("F5"))
                locSVS.SubItems.Add(" ")
                Max = hbArray.Max() - hbArray.Min()
                locSVS.SubItems.Add(Max.ToString("F4"))
                locSVS.SubItems.Add(" ")
                Max = xArray.Max() - xArray.Min()
                locSVS.SubItems.Add(Max.ToString("F4"))
                locSVS.SubItems.Add(" ")
                Max = yArray.Max() - yArray.Min()
                locSVS.SubItems.Add(Max.ToString("F4"))
                locSVS.SubItems.Add(" ")
                Max = zArray.Max() - zArray.Min()
                locSVS.SubItems.Add(Max.ToString("F4"))
                locSVS.SubItems.Add(" ")
                h = h + 1

                ' Deviation from mean
                sec = 0
                For k = 0 To latArray.Count - 1
                    sec = sec + latArray(k)
                    latDev = locLat - latArray(k)
                    lonDev = locLon - lonArray(k)
                    hbDev = hb - hbArray(k)
                    xDev = xAvg - xArray(k)
                    yDev = yAvg - yArray(k)
                    zDev = zAvg - zArray(k)

                    ' Same back-indexing as the group closed above. h must match ListView2's row
                    ' count for the final group's position rows to receive their deviations.
                    ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(4).Text = latDev.ToString("F5")
                    ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(6).Text = lonDev.ToString("F5")
                    ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(8).Text = hbDev.ToString("F4")
                    ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(10).Text = xDev.ToString("F4")
                    ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(12).Text = yDev.ToString("F4")
                    ListView2.Items(h - 2 - (latArray.Count - k)).SubItems(14).Text = zDev.ToString("F4")
                Next

            End If

        Next

        ' ListView2 has no sort order and no comparer here, so the rows keep the order they were added in.
        ListView2.Sort()

        listview1_init(5)
        ' ListView1, now holding the layout set by listview1_init(5), is hidden while the summary
        ' rows are added to it.
        ListView1.Visible = False
        ListView2.Visible = True

        ' This pass relies on each P2P row coming after its Avg row. The Avg branch holds the
        ' averages and the plain branch holds the mark, and the P2P branch writes them out as one
        ' summary row.
        For Each locRow In ListView2.Items
            If locRow.SubItems(1).Text = "P2P" Then

                ' The P2P row's odd columns hold the ranges, parsed back to numbers here. The
                ' means come from the Avg row met just before it, and the mark comes from the last
                ' position row before that.
                latDev = CDbl(locRow.SubItems(3).Text)
                lonDev = CDbl(locRow.SubItems(5).Text)
                hbDev = CDbl(locRow.SubItems(7).Text)
                xDev = CDbl(locRow.SubItems(9).Text)
                yDev = CDbl(locRow.SubItems(11).Text)
                zDev = CDbl(locRow.SubItems(13).Text)

                ' Summary row order: the mark, then each mean followed by its range. The height
                ' mean goes through CStr without a fixed number of decimals, unlike the others.
                allSVs = ListView1.Items.Add(markName)
                allSVs.SubItems.Add(locLatX)
                allSVs.SubItems.Add(latDev.ToString("F5"))
                allSVs.SubItems.Add(locLonX)
                allSVs.SubItems.Add(lonDev.ToString("F5"))
                allSVs.SubItems.Add(CStr(hb))
                allSVs.SubItems.Add(hbDev.ToString("F4"))
                allSVs.SubItems.Add(xAvg.ToString("F4"))
                allSVs.SubItems.Add(xDev.ToString("F4"))
                allSVs.SubItems.Add(yAvg.ToString("F4"))
                allSVs.SubItems.Add(yDev.ToString("F4"))
                allSVs.SubItems.Add(zAvg.ToString("F4"))
                allSVs.SubItems.Add(zDev.ToString("F4"))

            Else
                If locRow.SubItems(1).Text = "Avg" Then

                    ' Latitude and longitude means are kept as the DMS text shown in the Avg row;
                    ' the other means are parsed back to numbers so they can be reformatted.
                    locLatX = locRow.SubItems(3).Text
                    locLonX = locRow.SubItems(5).Text
                    hb = CDbl(locRow.SubItems(7).Text)
                    xAvg = CDbl(locRow.SubItems(9).Text)
                    yAvg = CDbl(locRow.SubItems(11).Text)
                    zAvg = CDbl(locRow.SubItems(13).Text)
                Else
                    ' Any other row is a position row, whose column 0 holds the mark of the group
                    ' being walked.
                    markName = locRow.SubItems(0).Text
                End If
            End If
        Next
        ' The statistics button is shown only once a load has finished.
        btnViewStatsPos.Visible = True


    End Sub

    ''' <summary>
    ''' Parses text of the form degrees, space, minutes, space, seconds into signed seconds. Degrees
    ''' and minutes are converted to Integer, so a fraction there is rounded away. For "40 15 30.5"
    ''' the result is 30.5 + 15*60 + 40*3600 = 144930.5. Text without both spaces makes Mid receive
    ''' a length of -1 and throw.
    ''' </summary>
    Function dmsTOsecs(ByVal txtdms As String) As Double

        Dim deg As Integer = Mid(Trim(txtdms), 1, InStr(Trim(txtdms), " ") - 1)
        Dim mins As String = Mid(Trim(txtdms), InStr(Trim(txtdms), " ") + 1, 99)
        Dim mins1 As Integer = Mid(Trim(mins), 1, InStr(Trim(mins), " ") - 1)

        ' The sign is read from the text, not from deg, so "-0 30 0" still comes out negative: -(0
        ' + 1800 + 0) = -1800.
        If Mid(Trim(txtdms), 1, 1) = "-" Then
            dmsTOsecs = (CDbl(Mid(Trim(mins), InStr(Trim(mins), " ") + 1, 99)) + (mins1 * 60) + (Math.Abs(deg) * 3600)) * -1
        Else
            dmsTOsecs = CDbl(Mid(Trim(mins), InStr(Trim(mins), " ") + 1, 99)) + (mins1 * 60) + (deg * 3600)
        End If

    End Function
    ''' <summary>
    ''' Inverse of dmsTOsecs: the absolute value is split into whole degrees, whole minutes and a
    ''' seconds remainder with five decimals. For 144930.5, d is about 40.25847 and m about
    ''' 15.50833, giving "40 15 30.50000".
    ''' </summary>
    Function secsTOdms(ByVal txtdms As Double) As String
        Dim d As Double = Math.Abs(txtdms / 3600)
        Dim m As Double = (d - Int(d)) * 60
        Dim s As Double = (m - Int(m)) * 60
        ' Minutes are padded to two characters with a leading space, so 5 minutes becomes " 5".
        Dim lat1 As String = Int(m).ToString
        If lat1.Length = 1 Then
            lat1 = " " & lat1
        End If
        Dim lat2 As String = s.ToString("F5")
        ' A decimal point before position 3 means one-digit seconds, so "7.25000" becomes "
        ' 7.25000".
        If InStr(Trim(lat2), ".") < 3 Then
            lat2 = " " & lat2
        End If
        ' The sign comes from the text form of the input, since d, m and s were all taken from the
        ' absolute value. -1800 gives "-0 30  0.00000", which dmsTOsecs reads back as -1800.
        If Mid(Trim(txtdms), 1, 1) = "-" Then
            secsTOdms = "-" & Int(d) & " " & lat1 & " " & lat2
        Else
            secsTOdms = Int(d) & " " & lat1 & " " & lat2
        End If

    End Function

    Private Sub ListView1_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Setting ListViewItemSorter sorts the list at once with a comparer built for the clicked
        ' column and keeps later additions sorted.
        ListView1.ListViewItemSorter = New ListViewItemComparer(e.Column)
    End Sub

    Private Sub ListView2_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView2.ColumnClick
        ' The comparer stays on ListView2 after the click, while the grouping in GetPosFiles
        ' depends on rows staying in the order they were added.
        ListView2.ListViewItemSorter = New ListViewItemComparer(e.Column)
    End Sub

    Private Sub GetVectorFilesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        GetVectorFiles()
    End Sub


    Private Sub txtDeleteSVS_LostFocus(sender As Object, e As EventArgs) Handles txtDeleteSVS.LostFocus
        ' Upper-cases whatever was typed once the box loses focus.
        txtDeleteSVS.Text = txtDeleteSVS.Text.ToUpper
    End Sub

    Private Sub GetPositionFilesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Starts the same directory load and grouping as the other position-file triggers.
        GetPosFiles()
    End Sub


    Private Sub GetVectorFilesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles GetVectorFilesToolStripMenuItem1.Click
        GetVectorFiles()
    End Sub

    Private Sub GetPositionFilesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles GetPositionFilesToolStripMenuItem1.Click
        ' Position-files menu entry; runs the full load, including the directory prompt when the
        ' box is empty.
        GetPosFiles()
    End Sub

    Private Sub GetOPUSAdjustmentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GetOPUSAdjustmentToolStripMenuItem.Click
        ' Delegates to open_Adjustment; nothing in this handler depends on its result.
        open_Adjustment()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Button2 is a third trigger for the same position-file load.
        GetPosFiles()
    End Sub

End Class
