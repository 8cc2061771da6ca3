Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Module 'View Vectors' "

#Region " 1. GetVectorFiles() "

    ''' <summary>
    ''' Reads every .vec file in the chosen folder into ListView1. Then builds vector, Average
    ''' and P2P rows per location in ListView2 and refills ListView1 with one summary row per
    ''' location.
    ''' </summary>
    Private Sub GetVectorFiles()
        'Reads the vector files of the selected directory and lists the average
        'and P2P values for each receiver location.

        Dim vecFilesInfo() As System.IO.FileInfo
        Dim dir As System.IO.DirectoryInfo
        Dim file As System.IO.FileInfo
        Dim strDir As String
        Dim averageGL1FL2 As Double

        If txtDirectory.Text = "" Then
            'If no directory has been selected, force user to select directory
            getDirectory()
        End If
        ' If the box is still empty after the prompt, nothing is read and the settings stay
        ' unchanged.
        If txtDirectory.Text = "" Then
            'Do nothing
        Else
            'Continue on because a directory has been selected
            My.Settings.lastDir = txtDirectory.Text
            ' Persists the folder in user settings so it survives a restart.
            My.Settings.Save()
            Call clearTEQC() 'Resets the display and the control from previous data

            btnViewStatsVec.Text = "View Stats Only"
            Me.Width = 1300
            TabControl1.Width = 950
            ListView2.Width = 900
            ListView1.Width = 900
            TabControl1.SelectedIndex = 2
            Call listview1_init(3)
            strDir = ""
            Dim vecReceiver As String = ""
            Dim antType As String = ""
            Dim sysType As String = ""
            Dim timeStart As String = ""
            Dim timeEnd As String = ""
            Dim sampleInt As String = ""
            Dim timeDuration As String = ""

            dir = New System.IO.DirectoryInfo(txtDirectory.Text)
            vecFilesInfo = dir.GetFiles("*.vec")

            For Each file In vecFilesInfo
                Dim sr As New StreamReader(txtDirectory.Text + "/" + file.Name)

                Dim line As String = ""
                ' The first two lines of every file are header and are never parsed. A file
                ' with two lines or fewer adds no rows.
                line = sr.ReadLine() 'Line 1
                line = sr.ReadLine() 'Line 2

                Do While Not sr.EndOfStream
                    line = sr.ReadLine()
                    ' These are fixed-width fields with 1-based positions 1-9, 11-14, 16-19,
                    ' 20-35, 41-56, 62-77 and 83-97. Characters between them are skipped. Mid
                    ' returns a shorter or empty string for a short line rather than failing.
                    vecReceiver = Mid(line, 1, 9)
                    antType = Mid(line, 11, 4)
                    sysType = Mid(line, 16, 4)
                    timeStart = Mid(line, 20, 16)
                    timeEnd = Mid(line, 41, 16)
                    sampleInt = Mid(line, 62, 16)
                    timeDuration = Mid(line, 83, 15)
                    ' The item text and column 8 are both timeDuration. The statistics later
                    ' read this field from column 0.
                    Dim lvitem As ListViewItem = ListView1.Items.Add(timeDuration)
                    lvitem.SubItems.Add(file.Name)
                    lvitem.SubItems.Add(vecReceiver)
                    lvitem.SubItems.Add(antType)
                    lvitem.SubItems.Add(sysType)
                    lvitem.SubItems.Add(timeStart)
                    lvitem.SubItems.Add(timeEnd)
                    lvitem.SubItems.Add(sampleInt)
                    lvitem.SubItems.Add(timeDuration)
                Loop
                sr.Close()

            Next
            ' With the box emptied, the next run prompts for a folder again.
            txtDirectory.Text = "" 'Clean up the textbox
            Label10.Text = (ListView1.Items.Count & " Vectors Read")
            ListView1.Sort()


            'Second module in View Stats will average and build stats for 
            '   displaying the vectors.

            'Data within listview1 should be finished at this point.
            'Use the data to start setting listview2 data.

            'Setup variables so that showing the average vectors is succesful
            Dim vecCounter As Integer 'This is used to count the rows in listview2
            Dim vecIndex As Integer 'This is used to count the vectors of one location
            Dim newvecRecvLLo As String = ""
            Dim newvecStaLo As String = ""
            Dim vSum As Double, vCnt As Double, vAverage As Double
            Dim GL1FL2 As Double
            Dim GL2FL1 As Double
            Dim GL5FL1 As Double
            Dim GL6FL2 As Double
            Dim timeDur As String
            Dim timeDifGL1FL2 As Double, timeDifGL2FL1 As Double
            Dim timeDifGL5FL1 As Double, timeDifGL6FL2 As Double
            Dim GL1FL2Array() As Double
            Dim GL2FL1Array() As Double
            Dim GL5FL1Array() As Double
            Dim timedistArray() As Double



            ListView2.Visible = True
            Dim value As Double
            Dim vecP2PGL1FL2 As Double, vecP2PGL2FL1 As Double, vecP2Ptdist As Double
            Dim vecP2PGL5FL1 As Double, vecP2PGL6FL2 As Double

            Dim vecCount As Integer = 0 'Counts the number of vectors
            vecCounter = 0 'Counts the number of rows in listview2
            For Each aVec As ListViewItem In ListView1.Items
                vecCount += 1 'Increase the counter for the number of vectors being compared

                ' A group ends only when columns 3 and 4 differ from the previous row's, so
                ' vectors of one location must be adjacent in ListView1's order. The previous
                ' group is closed before the current row is added, which keeps the current row
                ' out of its statistics.
                If aVec.SubItems(3).Text <> newvecRecvLLo Or aVec.SubItems(4).Text <> newvecStaLo Then
                    'Condition for when new receiver location is added
                    'Display average first
                    If newvecRecvLLo <> "" Then
                        'Stop and find average here if newvecRecvLLo has a value
                        timeDur = aVec.SubItems(6).Text
                        'CODE for display average goes here
                        vSum = vSum / vecIndex 'vecIndex is the count of 
                        vCnt = vCnt / vecIndex 'the number of vectors between each location
                        vAverage = vAverage / vecIndex
                        averageGL1FL2 = averageGL1FL2 / vecIndex

                        Dim lvwAverage1 As ListViewItem
                        ' The Average and P2P rows take their item text from the closed group's
                        ' last row, not from the current row, which belongs to the next location.
                        lvwAverage1 = ListView2.Items.Add(ListView2.Items(ListView2.Items.Count - 1).Text)
                        lvwAverage1.BackColor = Color.Bisque

                        lvwAverage1.SubItems.Add("Average")
                        lvwAverage1.SubItems.Add(" ")
                        lvwAverage1.SubItems.Add(" ")
                        lvwAverage1.SubItems.Add(" ")
                        value = 0
                        ' All four arrays always have the same length, so timedistArray.Count
                        ' bounds each of these loops.
                        For index As Integer = 0 To timedistArray.Count - 1
                            value += GL1FL2Array(index)
                        Next
                        ' vecIndex is at least 1 here because a row is always added before a
                        ' group can close, so this never divides by zero. For example, 2.0,
                        ' 2.2 and 2.6 give 6.8 / 3 = 2.2667.
                        vSum = (value / vecIndex)
                        lvwAverage1.SubItems.Add(vSum.ToString("F4"))
                        lvwAverage1.SubItems.Add(" ")

                        value = 0
                        For index As Integer = 0 To timedistArray.Count - 1
                            value += GL2FL1Array(index)
                        Next
                        vCnt = (value / vecIndex)
                        lvwAverage1.SubItems.Add(vCnt.ToString("F4"))
                        lvwAverage1.SubItems.Add(" ")

                        value = 0
                        For index As Integer = 0 To timedistArray.Count - 1
                            value += GL5FL1Array(index)
                        Next
                        vAverage = (value / vecIndex)
                        lvwAverage1.SubItems.Add(vAverage.ToString("F4"))
                        lvwAverage1.SubItems.Add(" ")

                        value = 0
                        For index As Integer = 0 To timedistArray.Count - 1
                            value += timedistArray(index)
                        Next
                        averageGL1FL2 = (value / vecIndex)
                        lvwAverage1.SubItems.Add(averageGL1FL2.ToString("F4"))
                        lvwAverage1.SubItems.Add(" ")
                        vecCounter += 1

                        'Find max and min values for lvwP2P1
                        Dim ListItem2 As ListViewItem
                        ListItem2 = ListView2.Items.Add(lvwAverage1.Text)


                        ListItem2.BackColor = Color.Beige

                        ListItem2.SubItems.Add("P2P")
                        ListItem2.SubItems.Add(" ")
                        ListItem2.SubItems.Add(" ")
                        ListItem2.SubItems.Add(" ")
                        ' Peak-to-peak is the group's maximum minus its minimum: 2.0, 2.2 and
                        ' 2.6 give 0.6000. The arrays always hold at least one value here.
                        vecP2PGL1FL2 = GL1FL2Array.Max() - GL1FL2Array.Min()
                        ListItem2.SubItems.Add(vecP2PGL1FL2.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecP2PGL2FL1 = GL2FL1Array.Max() - GL2FL1Array.Min()
                        ListItem2.SubItems.Add(vecP2PGL2FL1.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecP2PGL5FL1 = GL5FL1Array.Max() - GL5FL1Array.Min()
                        ListItem2.SubItems.Add(vecP2PGL5FL1.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecP2Ptdist = timedistArray.Max() - timedistArray.Min()
                        ListItem2.SubItems.Add(vecP2Ptdist.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecCounter += 1
                        For j As Integer = 0 To timedistArray.Count - 1
                            value += timedistArray(j)
                            ' Each deviation is the average minus the vector's own value, so a
                            ' value above the average shows as negative: an average of 2.2667
                            ' and a value of 2.6 give -0.333. Columns 6, 8, 10 and 12 hold the
                            ' deviations of the values in columns 5, 7, 9 and 11.
                            timeDifGL1FL2 = averageGL1FL2 - timedistArray(j)
                            timeDifGL2FL1 = vSum - GL1FL2Array(j)
                            timeDifGL5FL1 = vCnt - GL2FL1Array(j)
                            timeDifGL6FL2 = vAverage - GL5FL1Array(j)

                            ' Each closed group's vector rows sit just above its Average and
                            ' P2P rows. With n vectors and vecCounter rows so far, vector j is
                            ' at row vecCounter - 2 - n + j. For example, n = 3 and vecCounter
                            ' = 5 give rows 0, 1 and 2. This holds only while ListView2 keeps
                            ' insertion order and vecCounter equals its row count, so sorting
                            ' ListView2 must wait until every deviation is written.
                            ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(6).Text = timeDifGL2FL1.ToString("F3")
                            ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(8).Text = timeDifGL5FL1.ToString("F3")
                            ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(10).Text = timeDifGL6FL2.ToString("F3")
                            ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(12).Text = timeDifGL1FL2.ToString("F3")
                        Next

                        vecIndex = 0 'set this to 0 to count again and set the arrays 
                        ' Each array is left with one zero element. The next row's ReDim
                        ' Preserve at index 0 overwrites it, so no zero enters the next
                        ' group's statistics.
                        ReDim timedistArray(vecIndex), GL1FL2Array(vecIndex), GL2FL1Array(vecIndex), GL5FL1Array(vecIndex)
                        vSum = 0
                        vCnt = 0
                        vAverage = 0
                        averageGL1FL2 = 0
                    End If
                End If


                'listview2 needs some additions in order to show P2P and Max and Min values
                newvecRecvLLo = aVec.SubItems(3).Text
                newvecStaLo = aVec.SubItems(4).Text

                Dim lvwVectors As ListViewItem
                lvwVectors = ListView2.Items.Add(aVec.SubItems(0).Text)
                lvwVectors.SubItems.Add(aVec.SubItems(1).Text)
                lvwVectors.SubItems.Add(aVec.SubItems(2).Text)
                lvwVectors.SubItems.Add(aVec.SubItems(3).Text)
                lvwVectors.SubItems.Add(aVec.SubItems(4).Text)
                lvwVectors.SubItems.Add(aVec.SubItems(5).Text)
                lvwVectors.SubItems.Add("")
                lvwVectors.SubItems.Add(aVec.SubItems(6).Text)
                lvwVectors.SubItems.Add("")
                lvwVectors.SubItems.Add(aVec.SubItems(7).Text)
                lvwVectors.SubItems.Add("")
                lvwVectors.SubItems.Add(aVec.SubItems(8).Text)
                lvwVectors.SubItems.Add("")
                ' Adding text to a Double relies on Option Strict Off. Text that is not a
                ' number, including an empty field from a short line, throws
                ' InvalidCastException.
                vSum = vSum + aVec.SubItems(5).Text
                vCnt = vCnt + aVec.SubItems(6).Text
                vAverage = vAverage + aVec.SubItems(7).Text
                averageGL1FL2 = averageGL1FL2 + aVec.SubItems(8).Text

                'First store past data and ReDim for one additional amount of space 
                ReDim Preserve timedistArray(vecIndex), GL1FL2Array(vecIndex), GL2FL1Array(vecIndex), GL5FL1Array(vecIndex)

                ' Multiplying by 1 converts the text to Double. Column 0 holds the same text
                ' as column 8, so this array carries the values shown in column 11.
                timedistArray(vecIndex) = aVec.SubItems(0).Text * 1
                GL1FL2Array(vecIndex) = aVec.SubItems(5).Text * 1
                GL2FL1Array(vecIndex) = aVec.SubItems(6).Text * 1
                GL5FL1Array(vecIndex) = aVec.SubItems(7).Text * 1
                vecIndex = vecIndex + 1
                vecCounter = vecCounter + 1

                'vecCount tells which vector is where in the list
                If vecCount = ListView1.Items.Count Then
                    timeDur = aVec.SubItems(6).Text
                    'CODE for display average goes here
                    vSum = vSum / vecIndex 'vecIndex is the count of 
                    vCnt = vCnt / vecIndex 'the number of vectors between each location
                    vAverage = vAverage / vecIndex
                    averageGL1FL2 = averageGL1FL2 / vecIndex

                    Dim lvwAverage1 As ListViewItem
                    ' In this branch the item text comes from the group's last vector.
                    lvwAverage1 = ListView2.Items.Add(aVec.SubItems(0).Text)

                    lvwAverage1.BackColor = Color.Bisque
                    lvwAverage1.SubItems.Add("Average")
                    lvwAverage1.SubItems.Add(" ")
                    lvwAverage1.SubItems.Add(" ")
                    lvwAverage1.SubItems.Add(" ")
                    value = 0
                    For index As Integer = 0 To timedistArray.Count - 1
                        value += GL1FL2Array(index)
                    Next
                    vSum = (value / vecIndex)
                    lvwAverage1.SubItems.Add(vSum.ToString("F4"))
                    lvwAverage1.SubItems.Add(" ")

                    value = 0
                    For index As Integer = 0 To timedistArray.Count - 1
                        value += GL2FL1Array(index)
                    Next
                    vCnt = (value / vecIndex)
                    lvwAverage1.SubItems.Add(vCnt.ToString("F4"))
                    lvwAverage1.SubItems.Add(" ")

                    value = 0
                    For index As Integer = 0 To timedistArray.Count - 1
                        value += GL5FL1Array(index)
                    Next
                    vAverage = (value / vecIndex)
                    lvwAverage1.SubItems.Add(vAverage.ToString("F4"))
                    lvwAverage1.SubItems.Add(" ")

                    value = 0
                    For index As Integer = 0 To timedistArray.Count - 1
                        value += timedistArray(index)
                    Next
                    averageGL1FL2 = (value / vecIndex)
                    lvwAverage1.SubItems.Add(averageGL1FL2.ToString("F4"))
                    lvwAverage1.SubItems.Add(" ")
                    vecCounter += 1

                    'Find max and min values for lvwP2P1
                    Dim ListItem2 As ListViewItem
                    ListItem2 = ListView2.Items.Add(aVec.SubItems(0).Text)

                    ListItem2.BackColor = Color.Beige
                    ListItem2.SubItems.Add("P2P")
                    ListItem2.SubItems.Add(" ")
                    ListItem2.SubItems.Add(" ")
                    ListItem2.SubItems.Add(" ")
                    vecP2PGL1FL2 = GL1FL2Array.Max() - GL1FL2Array.Min()
                    ListItem2.SubItems.Add(vecP2PGL1FL2.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecP2PGL2FL1 = GL2FL1Array.Max() - GL2FL1Array.Min()
                    ListItem2.SubItems.Add(vecP2PGL2FL1.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecP2PGL5FL1 = GL5FL1Array.Max() - GL5FL1Array.Min()
                    ListItem2.SubItems.Add(vecP2PGL5FL1.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecP2Ptdist = timedistArray.Max() - timedistArray.Min()
                    ListItem2.SubItems.Add(vecP2Ptdist.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecCounter += 1
                    For j As Integer = 0 To timedistArray.Count - 1
                        value += timedistArray(j)
                        timeDifGL1FL2 = averageGL1FL2 - timedistArray(j)
                        timeDifGL2FL1 = vSum - GL1FL2Array(j)
                        timeDifGL5FL1 = vCnt - GL2FL1Array(j)
                        timeDifGL6FL2 = vAverage - GL5FL1Array(j)
                        ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(6).Text = timeDifGL2FL1.ToString("F3")
                        ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(8).Text = timeDifGL5FL1.ToString("F3")
                        ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(10).Text = timeDifGL6FL2.ToString("F3")
                        ListView2.Items.Item(vecCounter - 2 - (timedistArray.Count - j)).SubItems(12).Text = timeDifGL1FL2.ToString("F3")
                    Next
                End If

            Next 'Goes to the next vector in ListView1
            'End section for all listview2's data to be created

            ListView2.Sort()


            'Once everything else is finished, then we can use the data within listview2 
            'to display the vectors that are being desired.


            'The second pass for the stat output of vectors

            ListView2.Visible = True
            'Now start setting up for a second pass through listview2
            Call listview1_init(6) 'Setup to use specifically for stats
            ListView1.Visible = False
            ListView2.Visible = True

            ' Rows are read in the order they were added. A vector row sets the location, an
            ' Average row loads the averages, and a P2P row writes one summary row from the
            ' most recent of both. Each P2P row therefore needs its own Average row and a
            ' vector row of the same location before it.
            For Each vAvgVector As ListViewItem In ListView2.Items

                If vAvgVector.SubItems(1).Text = "P2P" Then
                    ' Column 11 goes to GL1FL2, and columns 5, 7 and 9 go to GL2FL1, GL5FL1
                    ' and GL6FL2. The summary pairs each average with the P2P of the same
                    ' column.
                    GL1FL2 = vAvgVector.SubItems(11).Text
                    GL2FL1 = vAvgVector.SubItems(5).Text
                    GL5FL1 = vAvgVector.SubItems(7).Text
                    GL6FL2 = vAvgVector.SubItems(9).Text
                    Dim lvitem As ListViewItem = ListView1.Items.Add(newvecRecvLLo)
                    lvitem.SubItems.Add(newvecStaLo)
                    lvitem.SubItems.Add(vSum.ToString("F4"))
                    lvitem.SubItems.Add(GL2FL1.ToString("F4"))
                    lvitem.SubItems.Add(vCnt.ToString("F4"))
                    lvitem.SubItems.Add(GL5FL1.ToString("F4"))
                    lvitem.SubItems.Add(vAverage.ToString("F4"))
                    lvitem.SubItems.Add(GL6FL2.ToString("F4"))
                    lvitem.SubItems.Add(averageGL1FL2)
                    lvitem.SubItems.Add(GL1FL2.ToString("F4"))

                ElseIf vAvgVector.SubItems(1).Text = "Average" Then
                    ' Averages are read back from their F4 text, so they carry only four
                    ' decimals.
                    averageGL1FL2 = vAvgVector.SubItems(11).Text
                    vSum = vAvgVector.SubItems(5).Text
                    vCnt = vAvgVector.SubItems(7).Text
                    vAverage = vAvgVector.SubItems(9).Text
                Else
                    newvecRecvLLo = vAvgVector.SubItems(3).Text
                    newvecStaLo = vAvgVector.SubItems(4).Text
                End If

            Next

            btnViewStatsVec.Visible = True

        End If
    End Sub 'getvectorfiles

#End Region '1. GetVectorFiles

#End Region 'view vectors

#Region " Windows Controls "

#End Region 'end windows controls

End Class
