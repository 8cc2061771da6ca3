Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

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
        Dim avgLength As Double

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
            Dim vecSession As String = ""
            Dim vecStn1 As String = ""
            Dim vecStn2 As String = ""
            Dim vecDX As String = ""
            Dim vecDY As String = ""
            Dim vecDZ As String = ""
            Dim vecLength As String = ""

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
                    vecSession = Mid(line, 1, 9)
                    vecStn1 = Mid(line, 11, 4)
                    vecStn2 = Mid(line, 16, 4)
                    vecDX = Mid(line, 20, 16)
                    vecDY = Mid(line, 41, 16)
                    vecDZ = Mid(line, 62, 16)
                    vecLength = Mid(line, 83, 15)
                    ' The item text and column 8 are both vecLength. The statistics later
                    ' read this field from column 0.
                    Dim lvitem As ListViewItem = ListView1.Items.Add(vecLength)
                    lvitem.SubItems.Add(file.Name)
                    lvitem.SubItems.Add(vecSession)
                    lvitem.SubItems.Add(vecStn1)
                    lvitem.SubItems.Add(vecStn2)
                    lvitem.SubItems.Add(vecDX)
                    lvitem.SubItems.Add(vecDY)
                    lvitem.SubItems.Add(vecDZ)
                    lvitem.SubItems.Add(vecLength)
                Loop
                sr.Close()

            Next
            ' With the box emptied, the next run prompts for a folder again.
            txtDirectory.Text = "" 'Clean up the textbox
            Label10.Text = (ListView1.Items.Count & " Vectors Read")
            ListView1.Sort()


            'Data within listview1 should be finished at this point.
            'Use the data to start setting listview2 data.

            'Setup variables so that showing the average vectors is succesful
            Dim vecCounter As Integer 'This is used to count the rows in listview2
            Dim vecIndex As Integer 'This is used to count the vectors of one location
            Dim newvecStn1 As String = ""
            Dim newvecStn2 As String = ""
            Dim avgDX As Double, avgDY As Double, avgDZ As Double
            Dim p2pLength As Double
            Dim p2pDX As Double
            Dim p2pDY As Double
            Dim p2pDZ As Double
            Dim resLength As Double, resDX As Double
            Dim resDY As Double, resDZ As Double
            Dim dxArray() As Double
            Dim dyArray() As Double
            Dim dzArray() As Double
            Dim lengthArray() As Double



            ListView2.Visible = True
            Dim value As Double
            Dim vecP2PDX As Double, vecP2PDY As Double, vecP2PLength As Double
            Dim vecP2PDZ As Double

            Dim vecCount As Integer = 0 'Counts the number of vectors
            vecCounter = 0 'Counts the number of rows in listview2
            For Each aVec As ListViewItem In ListView1.Items
                vecCount += 1 'Increase the counter for the number of vectors being compared

                ' A group ends only when columns 3 and 4 differ from the previous row's, so
                ' vectors of one location must be adjacent in ListView1's order. The previous
                ' group is closed before the current row is added, which keeps the current row
                ' out of its statistics.
                If aVec.SubItems(3).Text <> newvecStn1 Or aVec.SubItems(4).Text <> newvecStn2 Then
                    'Condition for when new receiver location is added
                    'Display average first
                    If newvecStn1 <> "" Then
                        'Stop and find average here if newvecStn1 has a value
                        avgDX = avgDX / vecIndex 'vecIndex is the count of 
                        avgDY = avgDY / vecIndex 'the number of vectors between each location
                        avgDZ = avgDZ / vecIndex
                        avgLength = avgLength / vecIndex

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
                        ' All four arrays always have the same length, so lengthArray.Count
                        ' bounds each of these loops.
                        For index As Integer = 0 To lengthArray.Count - 1
                            value += dxArray(index)
                        Next
                        ' vecIndex is at least 1 here because a row is always added before a
                        ' group can close, so this never divides by zero. For example, 2.0,
                        ' 2.2 and 2.6 give 6.8 / 3 = 2.2667.
                        avgDX = (value / vecIndex)
                        lvwAverage1.SubItems.Add(avgDX.ToString("F4"))
                        lvwAverage1.SubItems.Add(" ")

                        value = 0
                        For index As Integer = 0 To lengthArray.Count - 1
                            value += dyArray(index)
                        Next
                        avgDY = (value / vecIndex)
                        lvwAverage1.SubItems.Add(avgDY.ToString("F4"))
                        lvwAverage1.SubItems.Add(" ")

                        value = 0
                        For index As Integer = 0 To lengthArray.Count - 1
                            value += dzArray(index)
                        Next
                        avgDZ = (value / vecIndex)
                        lvwAverage1.SubItems.Add(avgDZ.ToString("F4"))
                        lvwAverage1.SubItems.Add(" ")

                        value = 0
                        For index As Integer = 0 To lengthArray.Count - 1
                            value += lengthArray(index)
                        Next
                        avgLength = (value / vecIndex)
                        lvwAverage1.SubItems.Add(avgLength.ToString("F4"))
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
                        vecP2PDX = dxArray.Max() - dxArray.Min()
                        ListItem2.SubItems.Add(vecP2PDX.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecP2PDY = dyArray.Max() - dyArray.Min()
                        ListItem2.SubItems.Add(vecP2PDY.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecP2PDZ = dzArray.Max() - dzArray.Min()
                        ListItem2.SubItems.Add(vecP2PDZ.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecP2PLength = lengthArray.Max() - lengthArray.Min()
                        ListItem2.SubItems.Add(vecP2PLength.ToString("F4"))
                        ListItem2.SubItems.Add(" ")

                        vecCounter += 1
                        For j As Integer = 0 To lengthArray.Count - 1
                            value += lengthArray(j)
                            ' Each deviation is the average minus the vector's own value, so a
                            ' value above the average shows as negative: an average of 2.2667
                            ' and a value of 2.6 give -0.333. Columns 6, 8, 10 and 12 hold the
                            ' deviations of the values in columns 5, 7, 9 and 11.
                            resLength = avgLength - lengthArray(j)
                            resDX = avgDX - dxArray(j)
                            resDY = avgDY - dyArray(j)
                            resDZ = avgDZ - dzArray(j)

                            ' Each closed group's vector rows sit just above its Average and
                            ' P2P rows. With n vectors and vecCounter rows so far, vector j is
                            ' at row vecCounter - 2 - n + j. For example, n = 3 and vecCounter
                            ' = 5 give rows 0, 1 and 2. This holds only while ListView2 keeps
                            ' insertion order and vecCounter equals its row count, so sorting
                            ' ListView2 must wait until every deviation is written.
                            ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(6).Text = resDX.ToString("F3")
                            ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(8).Text = resDY.ToString("F3")
                            ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(10).Text = resDZ.ToString("F3")
                            ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(12).Text = resLength.ToString("F3")
                        Next

                        vecIndex = 0 'set this to 0 to count again and set the arrays 
                        ' Each array is left with one zero element. The next row's ReDim
                        ' Preserve at index 0 overwrites it, so no zero enters the next
                        ' group's statistics.
                        ReDim lengthArray(vecIndex), dxArray(vecIndex), dyArray(vecIndex), dzArray(vecIndex)
                        avgDX = 0
                        avgDY = 0
                        avgDZ = 0
                        avgLength = 0
                    End If
                End If


                'listview2 needs some additions in order to show P2P and Max and Min values
                newvecStn1 = aVec.SubItems(3).Text
                newvecStn2 = aVec.SubItems(4).Text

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
                avgDX = avgDX + aVec.SubItems(5).Text
                avgDY = avgDY + aVec.SubItems(6).Text
                avgDZ = avgDZ + aVec.SubItems(7).Text
                avgLength = avgLength + aVec.SubItems(8).Text

                'First store past data and ReDim for one additional amount of space 
                ReDim Preserve lengthArray(vecIndex), dxArray(vecIndex), dyArray(vecIndex), dzArray(vecIndex)

                ' Multiplying by 1 converts the text to Double. Column 0 holds the same text
                ' as column 8, so this array carries the values shown in column 11.
                lengthArray(vecIndex) = aVec.SubItems(0).Text * 1
                dxArray(vecIndex) = aVec.SubItems(5).Text * 1
                dyArray(vecIndex) = aVec.SubItems(6).Text * 1
                dzArray(vecIndex) = aVec.SubItems(7).Text * 1
                vecIndex = vecIndex + 1
                vecCounter = vecCounter + 1

                'vecCount tells which vector is where in the list
                If vecCount = ListView1.Items.Count Then
                    avgDX = avgDX / vecIndex 'vecIndex is the count of 
                    avgDY = avgDY / vecIndex 'the number of vectors between each location
                    avgDZ = avgDZ / vecIndex
                    avgLength = avgLength / vecIndex

                    Dim lvwAverage1 As ListViewItem
                    ' In this branch the item text comes from the group's last vector.
                    lvwAverage1 = ListView2.Items.Add(aVec.SubItems(0).Text)

                    lvwAverage1.BackColor = Color.Bisque
                    lvwAverage1.SubItems.Add("Average")
                    lvwAverage1.SubItems.Add(" ")
                    lvwAverage1.SubItems.Add(" ")
                    lvwAverage1.SubItems.Add(" ")
                    value = 0
                    For index As Integer = 0 To lengthArray.Count - 1
                        value += dxArray(index)
                    Next
                    avgDX = (value / vecIndex)
                    lvwAverage1.SubItems.Add(avgDX.ToString("F4"))
                    lvwAverage1.SubItems.Add(" ")

                    value = 0
                    For index As Integer = 0 To lengthArray.Count - 1
                        value += dyArray(index)
                    Next
                    avgDY = (value / vecIndex)
                    lvwAverage1.SubItems.Add(avgDY.ToString("F4"))
                    lvwAverage1.SubItems.Add(" ")

                    value = 0
                    For index As Integer = 0 To lengthArray.Count - 1
                        value += dzArray(index)
                    Next
                    avgDZ = (value / vecIndex)
                    lvwAverage1.SubItems.Add(avgDZ.ToString("F4"))
                    lvwAverage1.SubItems.Add(" ")

                    value = 0
                    For index As Integer = 0 To lengthArray.Count - 1
                        value += lengthArray(index)
                    Next
                    avgLength = (value / vecIndex)
                    lvwAverage1.SubItems.Add(avgLength.ToString("F4"))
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
                    vecP2PDX = dxArray.Max() - dxArray.Min()
                    ListItem2.SubItems.Add(vecP2PDX.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecP2PDY = dyArray.Max() - dyArray.Min()
                    ListItem2.SubItems.Add(vecP2PDY.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecP2PDZ = dzArray.Max() - dzArray.Min()
                    ListItem2.SubItems.Add(vecP2PDZ.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecP2PLength = lengthArray.Max() - lengthArray.Min()
                    ListItem2.SubItems.Add(vecP2PLength.ToString("F4"))
                    ListItem2.SubItems.Add(" ")

                    vecCounter += 1
                    For j As Integer = 0 To lengthArray.Count - 1
                        value += lengthArray(j)
                        resLength = avgLength - lengthArray(j)
                        resDX = avgDX - dxArray(j)
                        resDY = avgDY - dyArray(j)
                        resDZ = avgDZ - dzArray(j)
                        ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(6).Text = resDX.ToString("F3")
                        ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(8).Text = resDY.ToString("F3")
                        ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(10).Text = resDZ.ToString("F3")
                        ListView2.Items.Item(vecCounter - 2 - (lengthArray.Count - j)).SubItems(12).Text = resLength.ToString("F3")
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
                    ' Column 11 goes to p2pLength, and columns 5, 7 and 9 go to p2pDX, p2pDY
                    ' and p2pDZ. The summary pairs each average with the P2P of the same
                    ' column.
                    p2pLength = vAvgVector.SubItems(11).Text
                    p2pDX = vAvgVector.SubItems(5).Text
                    p2pDY = vAvgVector.SubItems(7).Text
                    p2pDZ = vAvgVector.SubItems(9).Text
                    Dim lvitem As ListViewItem = ListView1.Items.Add(newvecStn1)
                    lvitem.SubItems.Add(newvecStn2)
                    lvitem.SubItems.Add(avgDX.ToString("F4"))
                    lvitem.SubItems.Add(p2pDX.ToString("F4"))
                    lvitem.SubItems.Add(avgDY.ToString("F4"))
                    lvitem.SubItems.Add(p2pDY.ToString("F4"))
                    lvitem.SubItems.Add(avgDZ.ToString("F4"))
                    lvitem.SubItems.Add(p2pDZ.ToString("F4"))
                    lvitem.SubItems.Add(avgLength)
                    lvitem.SubItems.Add(p2pLength.ToString("F4"))

                ElseIf vAvgVector.SubItems(1).Text = "Average" Then
                    ' Averages are read back from their F4 text, so they carry only four
                    ' decimals.
                    avgLength = vAvgVector.SubItems(11).Text
                    avgDX = vAvgVector.SubItems(5).Text
                    avgDY = vAvgVector.SubItems(7).Text
                    avgDZ = vAvgVector.SubItems(9).Text
                Else
                    newvecStn1 = vAvgVector.SubItems(3).Text
                    newvecStn2 = vAvgVector.SubItems(4).Text
                End If

            Next

            btnViewStatsVec.Visible = True

        End If
    End Sub 'getvectorfiles

End Class
