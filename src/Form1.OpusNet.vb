' Reads every file in a chosen folder as a fixed-layout text report and fills one ListView row per
' file with values picked from it. Button1_Click is the main path: it asks for or reuses a folder,
' saves it to settings, scans each file line by line for known labels, and takes each value at a
' fixed column offset from its label. Some sections span several lines, so the reader is advanced
' by a set number of lines to reach each value. The other handlers open the About box, browse to
' the OPUS submission page, edit or toggle saved settings, or hand off to GetVectorFiles.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.SqlTypes


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Files As IO.FileInfo()


        ' If the box is empty after getDirectory has been offered, the second check ends the
        ' handler without reading anything.
        If txtDirectory.Text = "" Then getDirectory()
        If txtDirectory.Text = "" Then Exit Sub

        ' The folder is saved to settings before any file is opened, so it is kept even if reading
        ' fails later.
        My.Settings.lastDir = txtDirectory.Text
        My.Settings.Save()

        listview1_init(2)

        Dim DirInfo As New System.IO.DirectoryInfo(txtDirectory.Text)
        ' The pattern "*.*" matches every file in the top folder only, and each one is read as a
        ' report whatever its content.
        Files = DirInfo.GetFiles("*.*")
        For Each file As FileInfo In Files
            ' Each file starts from empty fields, so a label it lacks leaves that value blank.
            Dim tb_File As String = ""
            Dim tb_Antenna As String = ""
            Dim tb_Antenna_Height As String = ""
            Dim tb_cors As String = ""
            Dim tb_Epoch As String = ""
            Dim tb_Fixed_X As String = ""
            Dim tb_Fixed_X_rms_m As String = ""
            Dim tb_Fixed_Y As String = ""
            Dim tb_Fixed_Y_rms_m As String = ""
            Dim tb_Fixed_Z As String = ""
            Dim tb_Fixed_Z_rms_m As String = ""
            Dim tb_Fixed_Lat_N As String = ""
            Dim tb_Fixed_Lat_N_rms_m As String = ""
            Dim tb_Fixed_Lon_W As String = ""
            Dim tb_Fixed_Lon_W_rms_m As String = ""
            Dim tb_Fixed_Ellips_Height_m As String = ""
            Dim tb_Fixed_Ellips_Height_rms_m As String = ""
            Dim tb_Spiral_X As String = ""
            Dim tb_Spiral_X_rms_m As String = ""
            Dim tb_Spiral_Y As String = ""
            Dim tb_Spiral_Y_rms_m As String = ""
            Dim tb_Spiral_Z As String = ""
            Dim tb_Spiral_Z_rms_m As String = ""
            Dim tb_Spiral_Lat_N As String = ""
            Dim tb_Spiral_Lat_N_rms_m As String = ""
            Dim tb_Spiral_Lon_W As String = ""
            Dim tb_Spiral_Lon_W_rms_m As String = ""
            Dim tb_Spiral_Ellips_Height_m As String = ""
            Dim tb_Spiral_Ellips_Height_rms_m As String = ""
            Dim tb_Spiral_OrthometricHeight_m As String = ""
            Dim tb_Spiral_OrthometricHeight_rms_m As String = ""
            Dim tb_Geoid_Model As String = ""
            Dim tb_SPC_Coords_Northings As String = ""
            Dim tb_SPC_Coords_Eastings As String = ""
            Dim tb_PC_PID As String = ""
            Dim tb_Site_Start As String = ""
            Dim tb_Site_End As String = ""
            Dim tb_GPS_rms As String = ""
            Dim tb_Obs_fixed As String = ""
            Dim tb_Obs_used As String = ""
            Dim tb_Igs_rinex As String = ""
            Dim tb_pc_dist As String = ""

            ' The path is built by joining the folder text and the file name with "/".
            Dim FILE_NAME As String = txtDirectory.Text + "/" + file.Name
            Dim objReader As New System.IO.StreamReader(FILE_NAME)

            Dim sLine As String = ""

            Do Until objReader.EndOfStream = True
                sLine = objReader.ReadLine()
                ' InStr returns 0 when the label is absent, which If treats as False. The second
                ' test keeps only a label that starts in the first four columns, so the same words
                ' later in a line are ignored.
                If InStr(sLine, "RINEX FILE") Then
                    If InStr(sLine, "RINEX FILE") < 5 Then
                        ' Values sit at a fixed distance from the start of their label: a label
                        ' found at column 2 yields the 12 characters from column 18.
                        tb_File = Mid(sLine, InStr(sLine, "RINEX FILE") + 16, 12)
                    End If
                End If

                If InStr(sLine, "ANT NAME ") Then
                    tb_Antenna = Mid(sLine, InStr(sLine, "ANT NAME ") + 16, 21)
                End If

                If InStr(sLine, "ARP HEIGHT ") Then
                    tb_Antenna_Height = Trim(Mid(sLine, InStr(sLine, "ARP HEIGHT ") + 16, 5))
                End If
                ' This test and the STOP test match anywhere in the line, so any later line
                ' holding these words overwrites the earlier value.
                If InStr(sLine, "START ") Then
                    tb_Site_Start = Trim(Mid(sLine, InStr(sLine, "START ") + 16, 20))
                    ' Replace makes one pass, so a run of four spaces becomes two rather than one.
                    tb_Site_Start = Replace(tb_Site_Start, "  ", " ")
                End If
                If InStr(sLine, "STOP ") Then
                    tb_Site_End = Trim(Mid(sLine, InStr(sLine, "STOP ") + 16, 20))
                    tb_Site_End = Replace(tb_Site_End, "  ", " ")
                End If
                If InStr(sLine, "OVERALL RMS ") Then
                    tb_GPS_rms = Trim(Mid(sLine, InStr(sLine, "OVERALL RMS ") + 16, 5))
                    tb_GPS_rms = Replace(tb_GPS_rms, "  ", " ")
                End If
                If InStr(sLine, "# FIXED AMB") Then
                    ' This label and OBS USED use an offset of 15 rather than 16 and read only 3
                    ' characters.
                    tb_Obs_fixed = Trim(Mid(sLine, InStr(sLine, "# FIXED AMB") + 15, 3))
                    tb_Obs_fixed = Replace(tb_Obs_fixed, "  ", " ")
                End If
                If InStr(sLine, "OBS USED ") Then
                    tb_Obs_used = Trim(Mid(sLine, InStr(sLine, "OBS USED ") + 15, 3))
                    tb_Obs_used = Replace(tb_Obs_used, "  ", " ")
                End If

                If InStr(sLine, "CORS          :") Then
                    ' Takes the text between the first "[" and the first "]" on the line. Single
                    ' spaces then become commas, so "[A B C]" yields "A,B,C".
                    tb_cors = Trim(Mid(sLine, InStr(sLine, "[") + 1, InStr(sLine, "]") - InStr(sLine, "[") - 1))
                    tb_cors = Replace(tb_cors, " ", ",")
                End If
                If InStr(sLine, "IGS           :") Then
                    tb_Igs_rinex = Trim(Mid(sLine, InStr(sLine, "[") + 1, InStr(sLine, "]") - InStr(sLine, "[") - 1))
                    tb_Igs_rinex = Replace(tb_Igs_rinex, " ", ",")
                End If
                ' Inside this section the reader is moved forward by fixed counts. EPOCH is on the
                ' third line after the header, X is two lines after that, and Y and Z are on the
                ' next two lines. LAT, W Lon and EL HGT each come two lines after the one before.
                ' The lines skipped here are never tested against the other labels.
                If InStr(sLine, "COMPUTED COORDINATES -- GLOBAL") Then
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Epoch = Trim(Mid(sLine, InStr(sLine, "EPOCH") + 16, 16))

                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Fixed_X = Trim(Mid(sLine, InStr(sLine, "X") + 16, 16))
                    ' Each coordinate line holds a value 16 columns after its label and its rms 36
                    ' columns after it.
                    tb_Fixed_X_rms_m = Trim(Mid(sLine, InStr(sLine, "X") + 36, 8))

                    sLine = objReader.ReadLine()
                    tb_Fixed_Y = Trim(Mid(sLine, InStr(sLine, "Y") + 16, 16))
                    tb_Fixed_Y_rms_m = Trim(Mid(sLine, InStr(sLine, "Y") + 36, 8))

                    sLine = objReader.ReadLine()
                    tb_Fixed_Z = Trim(Mid(sLine, InStr(sLine, "Z") + 16, 16))
                    tb_Fixed_Z_rms_m = Trim(Mid(sLine, InStr(sLine, "Z") + 36, 8))

                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Fixed_Lat_N = Trim(Mid(sLine, InStr(sLine, "LAT ") + 16, 16))
                    tb_Fixed_Lat_N_rms_m = Trim(Mid(sLine, InStr(sLine, "LAT ") + 36, 8))
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    ' Longitude is read from 17 columns after its label for 18 characters, and its
                    ' rms is 9 characters wide. This differs from the other coordinates.
                    tb_Fixed_Lon_W = Trim(Mid(sLine, InStr(sLine, "W Lon ") + 17, 18))
                    tb_Fixed_Lon_W_rms_m = Trim(Mid(sLine, InStr(sLine, "W Lon ") + 36, 9))
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Fixed_Ellips_Height_m = Trim(Mid(sLine, InStr(sLine, "EL HGT ") + 16, 16))
                    ' sLine still holds the EL HGT line when this block ends, so the checks below
                    ' still run against that line.
                    tb_Fixed_Ellips_Height_rms_m = Trim(Mid(sLine, InStr(sLine, "EL HGT ") + 36, 8))
                End If

                ' This section repeats the global layout except that X is on the fifth line after
                ' the header. It also reads one more line for the orthometric height and its rms.
                If InStr(sLine, "COMPUTED COORDINATES -- REGIONAL") Then
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Spiral_X = Trim(Mid(sLine, InStr(sLine, "X") + 16, 16))
                    tb_Spiral_X_rms_m = Trim(Mid(sLine, InStr(sLine, "X") + 36, 8))
                    sLine = objReader.ReadLine()
                    tb_Spiral_Y = Trim(Mid(sLine, InStr(sLine, "Y") + 16, 16))
                    tb_Spiral_Y_rms_m = Trim(Mid(sLine, InStr(sLine, "Y") + 36, 8))
                    sLine = objReader.ReadLine()
                    tb_Spiral_Z = Trim(Mid(sLine, InStr(sLine, "Z") + 16, 16))
                    tb_Spiral_Z_rms_m = Trim(Mid(sLine, InStr(sLine, "Z") + 36, 8))
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Spiral_Lat_N = Trim(Mid(sLine, InStr(sLine, "LAT ") + 16, 16))
                    tb_Spiral_Lat_N_rms_m = Trim(Mid(sLine, InStr(sLine, "LAT ") + 36, 8))
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Spiral_Lon_W = Trim(Mid(sLine, InStr(sLine, "W Lon ") + 17, 18))
                    tb_Spiral_Lon_W_rms_m = Trim(Mid(sLine, InStr(sLine, "W Lon ") + 36, 9))
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_Spiral_Ellips_Height_m = Trim(Mid(sLine, InStr(sLine, "EL HGT ") + 16, 16))
                    tb_Spiral_Ellips_Height_rms_m = Trim(Mid(sLine, InStr(sLine, "EL HGT ") + 36, 8))
                    sLine = objReader.ReadLine()
                    tb_Spiral_OrthometricHeight_m = Trim(Mid(sLine, InStr(sLine, "ORTHO HGT ") + 16, 17))
                    tb_Spiral_OrthometricHeight_rms_m = Trim(Mid(sLine, InStr(sLine, "ORTHO HGT ") + 36, 8))
                End If
                If InStr(sLine, "GEOID MODEL") Then
                    tb_Geoid_Model = Trim(Mid(sLine, InStr(sLine, "GEOID MODEL") + 16, 20))
                    tb_Geoid_Model = Replace(tb_Geoid_Model, "  ", " ")
                End If
                ' NORTHING is on the third line after this header and EASTING on the line right
                ' after it.
                If InStr(sLine, "STATE PLANE COORDINATES") Then
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_SPC_Coords_Northings = Trim(Mid(sLine, InStr(sLine, "NORTHING") + 16, 14))
                    sLine = objReader.ReadLine()
                    tb_SPC_Coords_Eastings = Trim(Mid(sLine, InStr(sLine, "EASTING") + 16, 14))
                End If

                ' PID and DIST are both on the second line after this header. Each is read 5
                ' columns after its label: 6 characters for the PID and 10 for the distance.
                If InStr(sLine, "NEAREST NGS PUBLISHED CONTROL POINT") Then
                    sLine = objReader.ReadLine()
                    sLine = objReader.ReadLine()
                    tb_PC_PID = Trim(Mid(sLine, InStr(sLine, "PID:") + 5, 6))
                    tb_pc_dist = Trim(Mid(sLine, InStr(sLine, "DIST:") + 5, 10))
                End If
            Loop

            Dim lvi As ListViewItem
            ' The file value becomes the row text, and each SubItems.Add fills the next column.
            ' Changing the order here moves values into different columns.
            lvi = ListView1.Items.Add(tb_File)
            lvi.SubItems.Add(tb_Epoch)
            lvi.SubItems.Add(tb_Fixed_X)
            lvi.SubItems.Add(tb_Fixed_X_rms_m)
            lvi.SubItems.Add(tb_Fixed_Y)
            lvi.SubItems.Add(tb_Fixed_Y_rms_m)
            lvi.SubItems.Add(tb_Fixed_Z)
            lvi.SubItems.Add(tb_Fixed_Z_rms_m)
            lvi.SubItems.Add(tb_Fixed_Lat_N)
            lvi.SubItems.Add(tb_Fixed_Lat_N_rms_m)
            lvi.SubItems.Add(tb_Fixed_Lon_W)
            lvi.SubItems.Add(tb_Fixed_Lon_W_rms_m)
            lvi.SubItems.Add(tb_Fixed_Ellips_Height_m)
            lvi.SubItems.Add(tb_Fixed_Ellips_Height_rms_m)
            lvi.SubItems.Add(tb_Spiral_X)
            lvi.SubItems.Add(tb_Spiral_X_rms_m)
            lvi.SubItems.Add(tb_Spiral_Y)
            lvi.SubItems.Add(tb_Spiral_Y_rms_m)
            lvi.SubItems.Add(tb_Spiral_Z)
            lvi.SubItems.Add(tb_Spiral_Z_rms_m)
            lvi.SubItems.Add(tb_Spiral_Lat_N)
            lvi.SubItems.Add(tb_Spiral_Lat_N_rms_m)
            lvi.SubItems.Add(tb_Spiral_Lon_W)
            lvi.SubItems.Add(tb_Spiral_Lon_W_rms_m)
            lvi.SubItems.Add(tb_Spiral_Ellips_Height_m)
            lvi.SubItems.Add(tb_Spiral_Ellips_Height_rms_m)
            lvi.SubItems.Add(tb_Spiral_OrthometricHeight_m)
            lvi.SubItems.Add(tb_Spiral_OrthometricHeight_rms_m)
            lvi.SubItems.Add(tb_Geoid_Model)
            lvi.SubItems.Add(tb_SPC_Coords_Northings)
            lvi.SubItems.Add(tb_SPC_Coords_Eastings)
            lvi.SubItems.Add(tb_Antenna)
            lvi.SubItems.Add(tb_Antenna_Height)
            lvi.SubItems.Add(tb_Site_Start)
            lvi.SubItems.Add(tb_Site_End)
            lvi.SubItems.Add(tb_GPS_rms)
            lvi.SubItems.Add(tb_Obs_fixed)
            lvi.SubItems.Add(tb_Obs_used)
            lvi.SubItems.Add(tb_cors)
            lvi.SubItems.Add(tb_Igs_rinex)
            lvi.SubItems.Add(tb_PC_PID)
            lvi.SubItems.Add(tb_pc_dist)

            objReader.Close()


        Next

        ' Clearing the box makes the next click go through getDirectory again.
        txtDirectory.Text = ""
        ' The label counts every row now in ListView1.
        Label10.Text = ListView1.Items.Count & " Files Read"
        lblgetDatasheet.Visible = True
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub

    Private Sub SubmitToOPUSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SubmitToOPUSToolStripMenuItem.Click
        ' Loads the OPUS submission page into the embedded browser.
        WebBrowser1.Navigate("https://www.ngs.noaa.gov/OPUS/")
    End Sub

    Private Sub FileSizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileSizeToolStripMenuItem.Click
        Dim msg As String = "Enter the size at which we no longer display filr in windows..."
        Dim caption As String = "File Size"
        Dim tmp As String = My.Settings.vSize
        Dim input
        ' InputBox returns an empty string when cancelled or left blank, so the stored size is
        ' kept in that case.
        input = InputBox(msg, caption, tmp)
        If input = "" Then input = tmp
        My.Settings.vSize = input
        My.Settings.Save()
        ' The menu text is rebuilt from the saved setting, so it shows the value now in force.
        FileSizeToolStripMenuItem.Text = "File Size (" & My.Settings.vSize & ")"

    End Sub

    Private Sub RunAsbatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunAsbatToolStripMenuItem.Click
        ' The check mark and the runBat setting are flipped together and saved at once, so they
        ' stay in step across restarts.
        If RunAsbatToolStripMenuItem.Checked = False Then
            RunAsbatToolStripMenuItem.Checked = True
            My.Settings.runBat = True
        Else
            RunAsbatToolStripMenuItem.Checked = False
            My.Settings.runBat = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub btnGetVectorFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetVectorFiles.Click
        ' The click only hands the work to GetVectorFiles.
        GetVectorFiles()
    End Sub

End Class
