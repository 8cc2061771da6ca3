Imports System.Net

''' <summary>Utilities, Settings, Help and the public web request.</summary>
Public Class UtilityTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test writes into its own new temp folder.
    ''' </summary>
    Private ReadOnly dir As String = NewDir()

    <Fact>
    Public Sub TgoFixWritesYearShiftedObservationAndNavigationFiles()
        Dim nav As String() = {
            "     2.10           N: GPS NAV DATA                         RINEX VERSION / TYPE",
            "                                                            END OF HEADER"}
        ' Two navigation records, each an epoch line and five lines of four D-format numbers; the
        ' fifth holds the GPS week, 1625 then 1623, so the week lines end up at indexes 7 and 13.
        For Each week As String In {" 1.625000000000D+03", " 1.623000000000D+03"}
            nav = nav.Concat({" 5 11  3 12  8  0  0.0-1.234567890123D-04-1.136868377216D-12 0.000000000000D+00"}).ToArray()
            For k As Integer = 1 To 5
                nav = nav.Concat({"   " & String.Concat(Enumerable.Repeat(If(k = 5, week, " 1.000000000000D+00"), 4))}).ToArray()
            Next
        Next
        File.WriteAllLines(Path.Combine(dir, "site.11n"), nav)
        Using w As Form1 = NewForm()
            Assert.False(w.TGOFixToolStripMenuItem.Enabled)
            ' Three epochs on 2011-03-12 at 08:30:00, 08:30:15 and 08:30:30; the name site.11o
            ' carries the two-digit year.
            Reply(Rinex.Write(dir, "site.11o", New Date(2011, 3, 12, 8, 30, 0), 3))
            w.btnInput.PerformClick()
            ' The fix is expected to write site.05o and site.05n with the year moved from 2011
            ' back to 2005 in header and epoch times.
            w.TGOFixToolStripMenuItem.PerformClick()
            Dim obs As String = File.ReadAllText(Path.Combine(dir, "site.05o"))
            Assert.Contains("  2005     3    12     8    30    0.0000000     GPS", obs)
            Assert.Contains(" 05  3 12  8 30 15.0000000  0  4G05G07R12G23", obs)
            Assert.DoesNotContain(" 11  3 12", obs)
            Assert.Equal(obs.TrimEnd(), w.rtbInput.Text.TrimEnd())
            Assert.Equal(Path.Combine(dir, "site.05o"), w.lblFileName.Text)
            Assert.Equal("site.05o", w.txtInput.Text)
            Dim nav05 As String() = File.ReadAllLines(Path.Combine(dir, "site.05n"))
            Assert.StartsWith(" 5 05  3 12  8  0  0.0", nav05(2))
            ' Only the third field, the GPS week, is lowered: 1625 to 1312 and 1623 to 1310, 313
            ' weeks each, the 2191 days from 2005-03-12 to 2011-03-12.
            Assert.Equal("    1.625000000000D+03 1.625000000000D+03 1.312000000000D+03 1.625000000000D+03", nav05(7))
            Assert.Equal("    1.623000000000D+03 1.623000000000D+03 1.310000000000D+03 1.623000000000D+03", nav05(13))
            Assert.Same(w.TabPage2, w.TabControl1.SelectedTab)
            ' The fourth line of the first record is expected to pass through unchanged.
            Assert.Equal(nav(6), nav05(6))
            Assert.Equal(String.Join(vbLf, nav05).TrimEnd(), w.rtbOutput.Text.TrimEnd())
            Assert.False(w.TGOFixToolStripMenuItem.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReconcileBGFilesRewritesTheFLinesFromTheBFile()
        Dim b As String = Path.Combine(dir, "job.b"), g As String = Path.Combine(dir, "job.g")
        ' *25* records hold station pairs; the *27* record after each has a letter in column 35: X
        ' for the first two pairs, Y for the third, and the last pair has no *27* after it.
        File.WriteAllLines(b, {"000010*AA*JOB", "000020*25*    A1001B2002", "000030*27*".PadRight(34) & "X",
                               "000040*25*    C1001D3003", "000050*27*".PadRight(34) & "X", "000060*25*    E1001F2002", "000070*27*".PadRight(34) & "Y",
                               "000080*25*    Q1001R2002"})
        ' The F line's data starts at column 60: 1001, X, 2002, then 3003.
        Dim fLine As String = "F".PadRight(59) & "1001X2002  3003" & "      "
        File.WriteAllLines(g, {"<pre>G HEADER 1", "G HEADER 2", "G HEADER 3", fLine, "B NOT AN F LINE", "</pre>"})
        Using w As Form1 = NewForm()
            w.ReconcileBGFilesToolStripMenuItem.PerformClick()
            Assert.Same(w.TabPage4, w.TabControl1.SelectedTab)
            Assert.Same(w.TabPage4, w.TabControl1.TabPages(0))
            ' Mono keeps showing the page that was first before the insert: the user clicks
            ' another tab, then Blue Book Files.
            w.TabControl1.SelectedIndex = 1 : w.TabControl1.SelectedIndex = 0
            ' Each Reply queues the path the next open dialog will receive, before the click that
            ' shows it.
            Reply(b) : w.btnGetBfile.PerformClick()
            Reply(g) : w.btnGetGfile.PerformClick()
            Assert.Equal(b, w.lblBfile.Text)
            Assert.True(w.cbAgencies.Visible)
            w.btnCorrect.PerformClick()
            ' Expected: the first 58 columns kept, then the pairs of the two *25* records followed
            ' by X, in order; the Y pair and the last pair are left out.
            Assert.Equal(fLine.Substring(0, 58) & "A1001B2002C1001D3003", w.rtbGfile.Lines(3))
            Assert.Equal("B NOT AN F LINE", w.rtbGfile.Lines(4))
            Assert.Equal("G HEADER 1", w.rtbGfile.Lines(0))
            ' The <pre> tag on the first line and the closing </pre> line are expected gone from
            ' the loaded text.
            Assert.DoesNotContain("</pre>", w.rtbGfile.Text)
            ' Save writes G-FILE.TXT and B-FILE.TXT to the working directory, so that is pointed
            ' at the test folder first.
            Environment.CurrentDirectory = dir
            w.btnBBSave.PerformClick()
            Assert.Equal(w.rtbGfile.Text.TrimEnd(), File.ReadAllText(Path.Combine(dir, "G-FILE.TXT")).TrimEnd())
            Assert.Equal(File.ReadAllText(b).TrimEnd(), File.ReadAllText(Path.Combine(dir, "B-FILE.TXT")).TrimEnd())
            w.btnClearBBFiles.PerformClick()
            Assert.Equal({"", "", "B-File:", "G-File:"}, {w.rtbBfile.Text, w.rtbGfile.Text, w.lblBfile.Text, w.lblGfile.Text})
            Assert.False(w.cbAgencies.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub BFileImportWritesStationRecordsWithTheChosenDatumCodes()
        Dim csv As String = Path.Combine(dir, "sites.csv")
        ' Latitude and longitude are degrees-minutes-seconds with hemisphere; heights are in
        ' meters with three decimals.
        File.WriteAllLines(csv, {"7,STATION ONE,40-26-46.302,N,105-10-5.1,W,1637.456,1620.123,-17.333"})
        Using w As Form1 = NewForm()
            w.TabControl1.SelectedTab = w.TabPage5
            ' The datum and geoid choices are set before loading, the step that builds the
            ' records.
            w.cmbOHTDatumCode.SelectedIndex = 1
            w.cmbGeoidHeightCode.SelectedItem = "2 GEOID09"
            w.cmbeHTDatumCode.SelectedIndex = 0
            Reply(csv)
            w.btnBFileGetFile.PerformClick()
            Dim rec As String() = w.rtbBFile2.Lines
            ' Coordinates lose their separators: 40-26-46.302 becomes 402646302 and 105-10-5.1
            ' becomes 10510051, with seconds padded to two digits.
            Assert.Equal("000010*80*0007STATION ONE                   402646302  N10510051    W       ST  ", rec(0))
            ' Heights lose the decimal point: 1637.456 becomes 1637456 and 1620.123 becomes
            ' 1620123; -17.333 becomes -17333, followed by 2 from the chosen "2 GEOID09".
            Assert.Equal("000020*86*0007  1637456    88       -173332  1620123   A                        ", rec(1))
            ' The same records are written to sites.bfil beside the csv file.
            Assert.Equal(rec.Take(2), File.ReadAllLines(Path.Combine(dir, "sites.bfil")).Take(2))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsMenuFlipsAndSavesEachChoice()
        Using w As Form1 = NewForm()
            ' After Defaults each of these five options starts unchecked, and one click checks it.
            For Each item As ToolStripMenuItem In {w.CheckForUpdatesToolStripMenuItem, w.ShowTEQCLineCommandToolStripMenuItem,
                                                  w.EchoTEQCMessagesToolStripMenuItem, w.CreatebatFileToolStripMenuItem, w.RunAsbatToolStripMenuItem}
                Assert.False(item.Checked)
                item.PerformClick()
                Assert.True(item.Checked)
            Next
            Reply("5000")
            w.FileSizeToolStripMenuItem.PerformClick()
            Assert.Equal("File Size (5000)", w.FileSizeToolStripMenuItem.Text)
            ' An empty entry leaves the saved size at 5000.
            Reply("")
            w.FileSizeToolStripMenuItem.PerformClick()
            Assert.Equal(5000L, My.MySettings.Default.vSize)
            Assert.True(My.MySettings.Default.runBat)
            w.GetAntennaListToolStripMenuItem.PerformClick()
            ' NewForm cleared Seen, so these are all the message boxes shown by the clicks above,
            ' in order.
            Assert.Equal({"Not Yet Functional...", "Not Connected to the Internet..."}, Seen)
        End Using
        ' Made without NewForm so the saved settings are not reset; it must show every choice
        ' saved above.
        Using again As New Form1()
            again.Show()
            Assert.True(again.CheckForUpdatesToolStripMenuItem.Checked)
            Assert.True(again.ShowTEQCLineCommandToolStripMenuItem.Checked)
            Assert.True(again.EchoTEQCMessagesToolStripMenuItem.Checked)
            Assert.True(again.CreatebatFileToolStripMenuItem.Checked)
            Assert.True(again.RunAsbatToolStripMenuItem.Checked)
            Assert.Equal("File Size (5000)", again.FileSizeToolStripMenuItem.Text)
            again.ShowTEQCLineCommandToolStripMenuItem.PerformClick()
            ' One click unchecks the option and changes the setting at once.
            Assert.False(My.MySettings.Default.showcommandline)
        End Using
    End Sub

    <Fact>
    Public Sub DefaultAgencyAndObserverAreSavedAndReplaceTheFilesValues()
        Using w As Form1 = NewForm()
            ' Raising LostFocus by reflection acts as the user leaving the box; the second form
            ' shows both values were saved.
            w.txtDAgency.Text = "USGS" : Raise(w.txtDAgency, "OnLostFocus")
            w.txtDObserver.Text = "ME" : Raise(w.txtDObserver, "OnLostFocus")
        End Using
        Using w As New Form1()
            w.Show()
            Assert.Equal({"USGS", "ME"}, {w.txtDAgency.Text, w.txtDObserver.Text})
            ' Rinex.Write puts observer JDOE and agency NGS in the header, which the default
            ' values must replace.
            Reply(Rinex.Write(dir, "site0710.15o", New Date(2015, 3, 12, 8, 30, 0), 3))
            w.btnInput.PerformClick()
            w.chkUseAgency.Checked = True
            w.chkUseObserver.Checked = True
            w.btnExecute.PerformClick()
            ' The observer fills the first 20 columns, the agency follows, and the label starts at
            ' column 61.
            Assert.Contains("ME                  USGS".PadRight(60) & "OBSERVER / AGENCY", w.rtbOutput.Text)
            ' New text in the boxes, with no LostFocus, is used by the next Execute.
            w.txtDObserver.Text = "JANE DOE" : w.txtDAgency.Text = "NGS BOULDER"
            w.btnExecute.PerformClick()
            Assert.Contains("JANE DOE            NGS BOULDER".PadRight(60) & "OBSERVER / AGENCY", w.rtbOutput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductNameAndVersion()
        Using w As Form1 = NewForm()
            w.AboutToolStripMenuItem.PerformClick()
            Dim about As AboutBox1 = Application.OpenForms.OfType(Of AboutBox1).Single()
            ' My.Application.Info describes the program that runs: here, the test runner.
            Dim info As New ApplicationServices.AssemblyInfo(Reflection.Assembly.GetEntryAssembly())
            Assert.Equal(info.ProductName, about.lblProductName.Text)
            Assert.Equal("Version " & info.Version.ToString(), about.lblVersion.Text)
            about.OKButton.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of AboutBox1))
        End Using
    End Sub

    <Fact>
    Public Sub WRequestGetsAndPostsAndReportsARefusedConnection()
        ' Port 0 makes the system pick a free port; the probe is stopped at once so HttpListener
        ' can bind it.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim url As String = "http://127.0.0.1:" & port & "/"
        Dim received As New List(Of String)
        Using listener As New HttpListener()
            listener.Prefixes.Add(url)
            listener.Start()
            ' Serves exactly two requests, recording each method and body and answering "reply 1"
            ' then "reply 2".
            Dim server As New Threading.Thread(
                Sub()
                    For k As Integer = 1 To 2
                        Dim ctx As HttpListenerContext = listener.GetContext()
                        Using r As New StreamReader(ctx.Request.InputStream)
                            received.Add(ctx.Request.HttpMethod & " " & r.ReadToEnd())
                        End Using
                        Dim body As Byte() = Text.Encoding.ASCII.GetBytes("reply " & k)
                        ctx.Response.OutputStream.Write(body, 0, body.Length)
                        ctx.Response.Close()
                    Next
                End Sub)
            server.Start()
            Using w As Form1 = NewForm()
                Assert.Equal("reply 1", w.WRequest(url, "GET", ""))
                Assert.Equal("reply 2", w.WRequest(url, "POST", "name=SITE&id=7"))
                ' Join makes sure both requests are recorded before received is read on this
                ' thread.
                server.Join()
                Assert.Equal({"GET ", "POST name=SITE&id=7"}, received)
                listener.Stop()
                ' With the listener stopped the connection is refused, and WRequest returns an
                ' error text rather than throwing.
                Assert.StartsWith("An error occurred: ", w.WRequest(url, "GET", ""))
            End Using
        End Using
    End Sub
End Class
