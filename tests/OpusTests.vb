''' <summary>The OPUS Utilities tab: every report reader, on the reports under tests/data.</summary>
Public Class OpusTests
    ''' <summary>
    ''' Reports are read from the data folder beside the test assembly.
    ''' </summary>
    Private Shared Function Data(ByVal name As String) As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", name)
    End Function

    ''' <summary>
    ''' Joins an item's text and every subitem with |, so one string compares a whole row. A row of
    ''' n empty fields gives n − 1 bars.
    ''' </summary>
    Private Shared Function Row(ByVal lv As ListView, ByVal i As Integer) As String
        Return String.Join("|", lv.Items(i).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
    End Function

    ''' <summary>Ten sessions of the same two baselines (AB01-CD02, AB01-EF03), or of marks AB01 and CD02, one file a session.</summary>
    Private Shared Function TenSessions(ByVal ext As String) As String
        Dim d As String = NewDir(), inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        ' Session k, from 0 to 9, is named 2015070k and shifts some values linearly in k, so the
        ' averages and spreads come out in round figures.
        For k As Integer = 0 To 9
            Dim s As String = "2015070" & k
            ' ext picks the format. vec writes two baseline lines with dx, dy, dz and length in
            ' fixed-width columns, and any other value writes two position lines with latitude,
            ' longitude, height and X, Y, Z. The invariant culture keeps decimal points whatever
            ' the machine's culture is.
            File.WriteAllLines(Path.Combine(d, s & "." & ext), If(ext = "vec", {"VECTORS", "HEADER",
                String.Format(inv, "{0,-9} AB01 CD02{1,16:0.0000}{2,21:0.0000}{3,21:0.0000}{4,20:0.0000}", s & "a", 1000 + 0.01 * k, 2000 + 0.02 * k, 3000 - 0.01 * k, 3741.6574 + 0.002 * k),
                String.Format(inv, "{0,-9} AB01 EF03{1,16:0.0000}{2,21:0.0000}{3,21:0.0000}{4,20:0.0000}", s & "a", 500 + 0.003 * k, 600, 700, 1048.8088 + 0.004 * k)},
                {"POSITIONS", "HEADER",
                String.Format(inv, "AB01       {0}   40 26 {1:00.00000}  -105 10 05.10000   {2,10:0.0000}     {3,13:0.0000}    {4,13:0.0000}    {5,13:0.0000}", s, 46.3 + 0.01 * k, 1620.1 + 0.01 * k, -1288398.1, -4721696.1, 4078625.1),
                String.Format(inv, "CD02       {0}   39 01 02.00000  -104 01 01.00000   {1,10:0.0000}     {2,13:0.0000}    {3,13:0.0000}    {4,13:0.0000}", s, 1500, -1200000, -4700000, 4000000 + 0.02 * k)}))
        Next
        Return d
    End Function

    ''' <summary>A new folder with a copy of one report and a file that is no report.</summary>
    Private Shared Function WithNotes(ByVal folder As String, ByVal report As String) As String
        Dim d As String = NewDir()
        ' The report and plain.txt share the new folder, so the reader meets one report and one
        ' other file.
        File.Copy(Path.Combine(Data(folder), report), Path.Combine(d, report))
        File.WriteAllText(Path.Combine(d, "plain.txt"), "no report here")
        Return d
    End Function

    ''' <summary>
    ''' Returns a new form with the OPUS Utilities tab selected, where most readers here are used.
    ''' </summary>
    Private Shared Function OnTab() As Form1
        Dim w As Form1 = NewForm()
        w.TabControl1.SelectedTab = w.tabUtilities
        Return w
    End Function

    <Fact>
    Public Sub GetTextFilesTabulatesSolutionReports()
        Using w As Form1 = OnTab()
            w.txtDirectory.Text = Data("opus")
            w.btnGetFiles.PerformClick()
            ' Two reports give two rows, and the directory box is emptied after the read.
            Assert.Equal("2 Files Read", w.Label10.Text)
            Assert.True(w.lblgetDatasheet.Visible)
            Assert.Equal("", w.txtDirectory.Text)
            ' Row 1 is site0710's solution. Its fields keep the report's own spacing, such as the
            ' blank before the antenna name and before the coordinates.
            Assert.Equal("site0710.15o| TRM57971.00|1.500|2015/03/12 08:30:00|2015/03/12 10:30:00|40 26 46.30200|0.004|105 10  5.12345|0.006|" &
                         "  512345.67|  987654.32|1620.123(m)|0.015|1637.456(m)|0.020|GEOID12B|95%|4866|0.012|1.2345|0.011,0.012,0.013|" &
                         "AB1234|40 26 44.12345 N          |105 10 01.12345|1620.100", Row(w.ListView1, 1))
            Assert.StartsWith("base0710.15o| AOAD/M_T   |", Row(w.ListView1, 0))
            ' plain.txt still gets a row, with an empty name and all 25 fields blank, placed
            ' before the report's row.
            w.txtDirectory.Text = WithNotes("opus", "site0710.txt")
            w.btnGetFiles.PerformClick()
            Assert.Equal({"", "site0710.15o"}, w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.Equal(String.Join("|", Enumerable.Repeat("", 25)), Row(w.ListView1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyDirectoryBoxAsksForTheFolderAndCancelReadsNothing()
        Using w As Form1 = OnTab()
            ' Cancel answers the folder prompt that an empty directory box brings up. All four
            ' readers then add no rows.
            Reply(Nothing, "Cancel")
            w.btnGetFiles.PerformClick()
            w.Button1.PerformClick()
            w.Button2.PerformClick()
            w.btnGetVectorFiles.PerformClick()
            Assert.Equal(0, w.ListView1.Items.Count)
            Assert.Equal("0 Files Read", w.Label10.Text)
            ' Given a folder, the read goes ahead and the folder is stored as lastDir.
            Reply(Data("opus"))
            w.btnGetFiles.PerformClick()
            Assert.Equal("2 Files Read", w.Label10.Text)
            Assert.Equal(Data("opus"), My.MySettings.Default.lastDir)
        End Using
    End Sub

    <Fact>
    Public Sub GetOutlookMailReadsOnlyOpusSolutionMails()
        Using w As Form1 = OnTab()
            Reply(Nothing, "Cancel")
            ' Cancelling the folder prompt for mail leaves the list empty as well.
            w.btnGetOutlookMail.PerformClick()
            Assert.Equal(0, w.ListView1.Items.Count)
            Reply(Data("mail"))
            w.btnGetOutlookMail.PerformClick()
            Assert.Equal("2 Files Read", w.Label10.Text)
            Assert.Equal("site0710.15o| TRM57971.00|1.500|2015/03/12  08:30:00|2015/03/12  10:30:00|40 26 46.30200|0.004|105 10  5.12345|0.006|" &
                         "512345.678|987654.321|1620.123(m)|0.015|1637.456(m)|0.020|GEOID12|2011|IGS8|0.012|||AB1234|40 26 44.12345 N          |105 10 01.12345|",
                         Row(w.ListView1, 1))
            ' The other mail gives only its file name, followed by 24 empty fields.
            Assert.Equal("base0710.15o" & String.Join("|", Enumerable.Repeat("", 25)), Row(w.ListView1, 0))
            w.btnCopy.PerformClick()
            ' Each copied row ends with a tab, so splitting the third clipboard line yields one
            ' more field than there are columns.
            Assert.Equal(w.ListView1.Columns.Count, Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)(2).Split(CChar(vbTab)).Length - 1)
        End Using
    End Sub

    <Fact>
    Public Sub GetOpusNetResultsReadsGlobalAndRegionalCoordinates()
        Using w As Form1 = OnTab()
            w.txtDirectory.Text = Data("net")
            ' Button1 reads OPUS-Net reports, giving one row of 42 fields with both global and
            ' regional coordinates.
            w.Button1.PerformClick()
            Assert.Equal("1 Files Read", w.Label10.Text)
            Assert.Equal("site0710.15o|2015.1952|-1288398.574|0.010|-4721696.933|0.011|4078625.349|0.012|40 0 23.12345|0.004|105 15 51.54321|0.005|1610.554|0.013|" &
                         "-1288397.858|0.020|-4721698.305|0.021|4078625.563|0.022|40 0 23.10000|0.014|105 15 51.50000|0.015|1611.600|0.023|1628.500|0.030|" &
                         "GEOID12B|546000.123|932000.456|TRM57971.00     NONE|1.500|2015/03/12 08:30:00|2015/03/12 10:30:00|0.013|85%|96%|P041,TMGO,AB12|ALGO,NRC1|AB1234|1234.5",
                         Row(w.ListView1, 0))
            ' As with the solution reports, the non-report file gives a blank first row, here of
            ' 42 empty fields.
            w.txtDirectory.Text = WithNotes("net", "site0710.net")
            w.Button1.PerformClick()
            Assert.Equal({"", "site0710.15o"}, w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Assert.Equal(String.Join("|", Enumerable.Repeat("", 42)), Row(w.ListView1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub GetOpusAdjustmentListsEachStationWithTheRefFrame()
        Using w As Form1 = NewForm()
            Reply(Data("adjust.txt"))
            ' The menu item reads one adjustment file chosen through the dialog and lists one row
            ' per station.
            w.GetOPUSAdjustmentToolStripMenuItem.PerformClick()
            Assert.Equal(2, w.ListView1.Items.Count)
            Assert.Equal("AAAA|40 26 46.30200|0.004|105 10  5.12345|0.006|512345.678|987654.321|1620.123|0.015|1637.456|0.020", Row(w.ListView1, 0))
            Assert.StartsWith("BBBB|39 01 02.00000|", Row(w.ListView1, 1))
            ' The reference frame goes to its own label rather than into the rows.
            Assert.Equal("Ref Frame: NAD_83(2011)(EPOCH:2010.0000)", w.lblReferenceFrame.Text)
            Assert.Equal("adjust.txt", w.lblFileName.Text)
            Assert.Same(w.tabUtilities, w.TabControl1.SelectedTab)
            ' A copy in a new folder is loaded through the button this time, which gives the same
            ' two rows.
            Dim copy As String = Path.Combine(NewDir(), "adjust.txt")
            File.Copy(Data("adjust.txt"), copy)
            Reply(copy)
            w.btnOPadjustment.PerformClick()
            Assert.Equal(2, w.ListView1.Items.Count)
            ' Opening the copy with FileShare.None throws while any handle to it is still open, so
            ' this passes only if the reader closed the file.
            File.Open(copy, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
        End Using
    End Sub

    <Fact>
    Public Sub GetVectorFilesAveragesEachBaselineAndViewStatisticsSwitches()
        Using w As Form1 = OnTab()
            w.txtDirectory.Text = Data("vec")
            ' Four vectors over two baselines give eight rows in ListView2: each baseline's two
            ' sessions, then an Average row and a P2P row.
            w.btnGetVectorFiles.PerformClick()
            Assert.Equal("4 Vectors Read", w.Label10.Text)
            Assert.True(w.ListView2.Visible)
            Assert.Equal(8, w.ListView2.Items.Count)
            Assert.Equal({w.ListView2.Items(1).Text, w.ListView2.Items(1).Text}, {w.ListView2.Items(2).Text, w.ListView2.Items(3).Text})
            Assert.Equal("      3741.8900|Average| | | |1000.1000| |2000.2000| |3000.3000| |3741.7737| ", Row(w.ListView2, 6))
            ' Session rows hold the average minus that session's value. Here 1000.1 − 1000.0 =
            ' 0.100 and 3741.7737 − 3741.6574 ≈ 0.116.
            Assert.Equal("      3741.6574|day071.vec|2015071a |AAAA|BBBB|       1000.0000|0.100|       2000.0000|0.200|       3000.0000|0.300|      3741.6574|0.116", Row(w.ListView2, 4))
            ' ListView1 holds one row per baseline, with each component's average followed by its
            ' spread.
            Assert.Equal({"AAAA|CCCC|500.0500|0.1000|600.1500|0.3000|700.2500|0.5000|1048.9544|0.2912",
                          "AAAA|BBBB|1000.1000|0.2000|2000.2000|0.4000|3000.3000|0.6000|3741.7737|0.2326"}, {Row(w.ListView1, 0), Row(w.ListView1, 1)})
            ' Each click swaps which list is visible and flips the caption. The third click leaves
            ' the statistics list up, so the next read has to bring back ListView2 and its
            ' caption.
            w.btnViewStatsVec.PerformClick()
            Assert.True(w.ListView1.Visible) : Assert.False(w.ListView2.Visible)
            Assert.Equal("View All Points", w.btnViewStatsVec.Text)
            w.btnViewStatsVec.PerformClick()
            Assert.True(w.ListView2.Visible) : Assert.False(w.ListView1.Visible)
            Assert.Equal("View Stats Only", w.btnViewStatsVec.Text)
            w.btnViewStatsVec.PerformClick()
            ' Twenty vectors give two baselines × (10 sessions + Average + P2P) = 24 rows.
            w.txtDirectory.Text = TenSessions("vec")
            w.GetVectorFilesToolStripMenuItem1.PerformClick()
            Assert.Equal("20 Vectors Read", w.Label10.Text)
            Assert.Equal("View Stats Only", w.btnViewStatsVec.Text)
            Assert.Equal(24, w.ListView2.Items.Count)
            ' These follow from TenSessions. The x of AB01-CD02 is 1000 + 0.01k for k = 0..9, so
            ' its mean is 1000 + 0.01 × 4.5 = 1000.0450 and max − min = 0.0900. EF03's y is always
            ' 600, so its spread is 0.
            Assert.Equal({"AB01|EF03|500.0135|0.0270|600.0000|0.0000|700.0000|0.0000|1048.8268|0.0360",
                          "AB01|CD02|1000.0450|0.0900|2000.0900|0.1800|2999.9550|0.0900|3741.6664|0.0180"}, {Row(w.ListView1, 0), Row(w.ListView1, 1)})
            ' The first baseline's ten sessions fill indices 0 to 9, so indices 10 and 11 are its
            ' Average and P2P rows.
            Assert.Equal({"Average", "P2P"}, {w.ListView2.Items(10).SubItems(1).Text, w.ListView2.Items(11).SubItems(1).Text})
            Dim first As ListViewItem = w.ListView2.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = "20150700a" AndAlso i.SubItems(4).Text = "CD02")
            ' For k = 0 the residuals are 1000.045 − 1000 = 0.045, 2000.09 − 2000 = 0.090,
            ' 2999.955 − 3000 = −0.045, and 3741.6664 − 3741.6574 = 0.009 for the length.
            Assert.Equal({"0.045", "0.090", "-0.045", "0.009"}, {first.SubItems(6).Text, first.SubItems(8).Text, first.SubItems(10).Text, first.SubItems(12).Text})
            ' Only the 20 session rows carry a length residual. The Average and P2P rows leave
            ' that field blank or as a single space.
            Assert.Equal(20, w.ListView2.Items.Cast(Of ListViewItem).Count(Function(i) i.SubItems(12).Text <> "" AndAlso i.SubItems(12).Text <> " "))
            w.txtDirectory.Text = Data("opus")
            w.btnGetFiles.PerformClick()
            ' Reading solution reports afterwards brings ListView1 back into view.
            Assert.True(w.ListView1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub GetPositionFilesAveragesEachMarkAndViewStatisticsSwitches()
        Using w As Form1 = OnTab()
            w.txtDirectory.Text = Data("pos")
            w.Button2.PerformClick()
            ' Four positions of two marks give, for each mark, two session rows plus an Avg row
            ' and a P2P row, eight rows in all. The mark name also fills the first column of those
            ' statistics rows.
            Assert.Equal("4 Positions Read", w.Label10.Text)
            Assert.Equal(8, w.ListView2.Items.Count)
            Assert.Equal({"AAAA", "AAAA", "BBBB", "BBBB"}, {w.ListView2.Items(2).Text, w.ListView2.Items(3).Text, w.ListView2.Items(6).Text, w.ListView2.Items(7).Text})
            Assert.Equal("AAAA|AAAA|2015071a|40 26 46.30000|0.10000|-105 10 05.10000|-0.10000| 1620.1000|0.1000|-1288398.1000|-0.1000|-4721696.1000|-0.2000| 4078625.1000|0.3000", Row(w.ListView2, 1))
            Assert.Equal({"AAAA|40 26 46.40000|0.20000|-105 10  5.20000|0.20000|1620.2|0.2000|-1288398.2000|0.2000|-4721696.3000|0.4000|4078625.4000|0.6000",
                          "BBBB|39  1  2.10000|0.20000|-104  1  1.20000|0.40000|1500.1|0.2000|-1200000.1000|0.2000|-4700000.2000|0.4000|4000000.3000|0.6000"},
                         {Row(w.ListView1, 0), Row(w.ListView1, 1)})
            ' The position button starts out as View Statistics, and its captions then alternate
            ' like the vector button's.
            Assert.Equal("View Statistics", w.btnViewStatsPos.Text)
            w.btnViewStatsPos.PerformClick()
            Assert.True(w.ListView1.Visible)
            Assert.Equal("View All Points", w.btnViewStatsPos.Text)
            w.btnViewStatsPos.PerformClick()
            Assert.True(w.ListView2.Visible)
            Assert.Equal("View Stats Only", w.btnViewStatsPos.Text)
            w.txtDirectory.Text = TenSessions("pos")
            w.GetPositionFilesToolStripMenuItem1.PerformClick()
            Assert.Equal("20 Positions Read", w.Label10.Text)
            ' From TenSessions, AB01's latitude seconds are 46.3 + 0.01k, with mean 46.345 and
            ' spread 0.09. CD02's Z is 4000000 + 0.02k, with mean 4000000.09 and spread 0.18.
            ' Values held constant show 0.
            Assert.Equal({"AB01|40 26 46.34500|0.09000|-105 10  5.10000|0.00000|1620.145|0.0900|-1288398.1000|0.0000|-4721696.1000|0.0000|4078625.1000|0.0000",
                          "CD02|39  1  2.00000|0.00000|-104  1  1.00000|0.00000|1500|0.0000|-1200000.0000|0.0000|-4700000.0000|0.0000|4000000.0900|0.1800"},
                         {Row(w.ListView1, 0), Row(w.ListView1, 1)})
            Dim last As ListViewItem = w.ListView2.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = "20150709" AndAlso i.Text = "AB01")
            ' The last session is k = 9, which gives 46.345 − 46.39 = −0.045 in latitude seconds
            ' and 1620.145 − 1620.19 = −0.045 in height, again the average minus the value.
            Assert.Equal({"-0.04500", "-0.0450"}, {last.SubItems(4).Text, last.SubItems(8).Text})
            ' Position statistics rows are labelled Avg rather than Average.
            Assert.Equal({"Avg", "P2P"}, {w.ListView2.Items(10).SubItems(1).Text, w.ListView2.Items(11).SubItems(1).Text})
        End Using
    End Sub

    <Fact>
    Public Sub CopyPutsTheVisibleListOnTheClipboard()
        Using w As Form1 = OnTab()
            Reply(Data("adjust.txt"))
            w.btnOPadjustment.PerformClick()
            w.btnCopy.PerformClick()
            Dim lines As String() = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)
            ' With ListView1 showing, the clipboard starts with the reference frame, then the
            ' column headers, then the rows, with every field followed by a tab.
            Assert.Equal("Ref Frame: NAD_83(2011)(EPOCH:2010.0000)", lines(0))
            Assert.StartsWith("Mark" & vbTab & "Lat" & vbTab & "Acc" & vbTab & "Lon" & vbTab, lines(1))
            Assert.StartsWith("AAAA" & vbTab & "40 26 46.30200" & vbTab, lines(2))
            Assert.EndsWith(vbTab & "0.020" & vbTab, lines(2))
            w.TabControl1.SelectedTab = w.tabUtilities
            w.txtDirectory.Text = Data("vec")
            w.btnGetVectorFiles.PerformClick()
            w.btnCopy.PerformClick()
            lines = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)
            ' With ListView2 showing there is no frame line and the headers come first. The copy
            ' starts at the file column, leaving out ListView2's first column, which holds a
            ' length.
            Assert.StartsWith("File" & vbTab & "Session" & vbTab & "Stn1", lines(0))
            Assert.StartsWith("day071.vec" & vbTab & "2015071a " & vbTab & "AAAA" & vbTab & "CCCC", lines(1))
        End Using
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByThatColumnAndClearEmptiesTheList()
        Using w As Form1 = OnTab()
            Reply(Data("adjust.txt"))
            w.btnOPadjustment.PerformClick()
            ' OnColumnClick is protected, so reflection calls it to raise ColumnClick just as a
            ' header click would.
            Dim click As Reflection.MethodInfo = GetType(ListView).GetMethod("OnColumnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' Column 5 sorts BBBB ahead of AAAA, and column 0 then sorts by mark name.
            click.Invoke(w.ListView1, {New ColumnClickEventArgs(5)})
            Assert.Equal({"BBBB", "AAAA"}, w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            click.Invoke(w.ListView1, {New ColumnClickEventArgs(0)})
            Assert.Equal({"AAAA", "BBBB"}, w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            w.TabControl1.SelectedTab = w.tabUtilities
            w.txtDirectory.Text = Data("pos")
            w.Button2.PerformClick()
            ' Sorting ListView2 by column 1 breaks up the per-mark groups and puts both Avg rows
            ' together. Reading the folder again rebuilds the rows in group order.
            click.Invoke(w.ListView2, {New ColumnClickEventArgs(1)})
            Assert.Equal({"AAAA", "AAAA", "Avg", "Avg", "BBBB", "BBBB", "P2P", "P2P"}, w.ListView2.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            w.txtDirectory.Text = Data("pos")
            w.Button2.PerformClick()
            Assert.Equal({"AAAA", "AAAA", "Avg", "P2P", "BBBB", "BBBB", "Avg", "P2P"}, w.ListView2.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            Assert.Equal({"AAAA", "BBBB"}, w.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ' Clear empties the list, resets the count label and hides the frame label.
            w.btnOClear.PerformClick()
            Assert.Equal(0, w.ListView1.Items.Count)
            Assert.Equal("0 Files Read", w.Label10.Text)
            Assert.False(w.lblReferenceFrame.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnASolutionNeedsTheInternet()
        Using w As Form1 = OnTab()
            w.txtDirectory.Text = Data("opus")
            w.btnGetFiles.PerformClick()
            w.ListView1.Items(0).Selected = True
            ' Double-clicking a selected solution needs a connection, and without one this is the
            ' single message raised.
            Raise(w.ListView1, "OnDoubleClick")
            Assert.Equal("You are not connected to the Internet...", Seen.Single())
        End Using
    End Sub
End Class
