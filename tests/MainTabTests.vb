''' <summary>The main tab's jobs, run through teqc's and runpkr00's stand-ins.</summary>
Public Class MainTabTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so dir and start are set up again for every test,
    ''' and every file the tests write goes into dir.
    ''' </summary>
    Private ReadOnly dir As String = NewDir()
    ''' <summary>
    ''' Every generated file counts its epochs from this instant. The expected stop times below
    ''' (08:32:00 for nine epochs, 08:30:30 for three) put the epochs 15 s apart, so the last epoch
    ''' falls (count − 1) × 15 s after start.
    ''' </summary>
    Private ReadOnly start As New Date(2015, 3, 12, 8, 30, 0)

    ''' <summary>
    ''' Writes a RINEX observation file and hands its path to Reply before clicking the first input
    ''' button, so the form comes back with that file loaded. The defaults give nine epochs of a
    ''' mark named SITE.
    ''' </summary>
    Private Function Opened(Optional ByVal name As String = "site0710.15o", Optional ByVal count As Integer = 9, Optional ByVal marker As String = "SITE") As Form1
        Dim w As Form1 = NewForm()
        Reply(Rinex.Write(dir, name, start, count, marker))
        w.btnInput.PerformClick()
        Return w
    End Function

    <Fact>
    Public Sub OpenInputFile1FillsTheFieldsFromTheFile()
        ' The marker name contains spaces, so the test checks that it reaches txtPoint whole.
        Using w As Form1 = Opened(marker:="PT 1001 NORTH")
            Assert.Equal("site0710.15o", w.txtInput.Text)
            ' The directory label ends with a forward slash, not with the separator Path.Combine
            ' would use.
            Assert.Equal(dir & "/", w.lblDirectory.Text)
            Assert.Equal("site0710.15o.teqc", w.txtOutput.Text)
            Assert.Same(w.TabPage1, w.TabControl1.SelectedTab)
            Assert.Contains("END OF HEADER", w.rtbInput.Text)
            Assert.Equal({"PT 1001 NORTH", "40451M123", "JDOE", "NGS"}, {w.txtPoint.Text, w.txtNumber.Text, w.txtObserver.Text, w.txtAgency.Text})
            Assert.Equal("20150312083000", w.txtStart.Text)
            ' Nine epochs 15 s apart last 8 × 15 = 120 s, so the stop time is 08:32:00, and
            ' 08:30:00 to 08:32:00 is the session length on the next line.
            Assert.Equal("20150312083200", w.txtStop.Text)
            Assert.Equal("Session Length: 00:02:00", w.lblSessionLength.Text)
            ' A normal open must raise no message at all.
            Assert.Empty(Seen)
            ' Lowering vSize makes the same file count as too large, so opening it again puts a
            ' notice naming its full path in rtbInput in place of the file's text.
            My.MySettings.Default.vSize = 100
            Reply(Path.Combine(dir, "site0710.15o"))
            w.btnInput.PerformClick()
            Assert.Equal(Path.Combine(dir, "site0710.15o") & " is very large and will not be shown on this tab.", w.rtbInput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SecondMarkerNameIsRemovedOnYesAndMenuOpensWithoutAsking()
        Using w As Form1 = NewForm()
            ' secondMarker gives the header a second marker name line.
            Dim f As String = Rinex.Write(dir, "mult0710.15o", start, 3, secondMarker:=True)
            ' The second reply answers the question about the extra marker with Yes.
            Reply(f) : Reply(Nothing, "Yes")
            w.btnInput.PerformClick()
            Assert.StartsWith("More than one station marker found", Seen.Single())
            ' After Yes, no line containing MARKER is left, not even MARKER NUMBER, while the rest
            ' of the header stays.
            Assert.DoesNotContain("MARKER", w.rtbInput.Text)
            Assert.Contains("END OF HEADER", w.rtbInput.Text)
            ' Seen is reset so that the menu path is judged only on what it adds itself.
            Reset() : Reply(f)
            w.OpenInputFile1ToolStripMenuItem.PerformClick()
            Assert.Empty(Seen)
            ' Opening through the menu asks nothing and keeps MARKER NUMBER.
            Assert.Contains("MARKER NUMBER", w.rtbInput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpenInputFile2ShowsItAndTakesItsStopTime()
        Using w As Form1 = Opened()
            ' The second file starts an hour later with five epochs. 09:30:00 + 4 × 15 s =
            ' 09:31:00 becomes the stop time, and 08:30:00 to 09:31:00 gives 01:01:00.
            Reply(Rinex.Write(dir, "site0711.15o", start.AddHours(1), 5))
            w.btnInput2.PerformClick()
            Assert.Empty(Seen)
            Assert.Equal("site0711.15o", w.txtInput2.Text)
            ' Opening input 2 switches to its own tab, TabPage3.
            Assert.Same(w.TabPage3, w.TabControl1.SelectedTab)
            Assert.Contains("END OF HEADER", w.rtbInput2.Text)
            Assert.Equal("20150312093100", w.txtStop.Text)
            Assert.Equal("Session Length: 01:01:00", w.lblSessionLength.Text)
            ' A third file with two epochs replaces input 2 through the menu item. Its last epoch,
            ' 10:30:15, overwrites the stop time, so input 2 sets txtStop from the file opened
            ' last.
            Reply(Rinex.Write(dir, "site0712.15o", start.AddHours(2), 2))
            w.OpenInpurFile2ToolStripMenuItem.PerformClick()
            Assert.Equal("20150312103015", w.txtStop.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteWritesTheEditsIntoTheOutput()
        Using w As Form1 = Opened()
            w.txtPoint.Text = "NEWPT"
            ' G05 is deleted, so each epoch line checked below lists only G07 and G23.
            w.txtDeleteSVS.Text = "G05"
            w.chkDeleteGlonass.Checked = True
            ' Observation types are joined with plus signs and come out as a count followed by the
            ' upper-case codes.
            w.txtObs.Text = "c1+l1+s1"
            ' The start is given as day, hour, minute and second, and the output then begins at
            ' 08:30:30.
            w.txtStart.Text = "12083030"
            ' Index 1 of the antenna list writes AOAD/M_T with radome NONE.
            w.cbAntenna.SelectedIndex = 1
            ' The default observer replaces the file's observer because chkUseObserver is ticked.
            ' The agency NGS is kept from the file.
            w.txtDObserver.Text = "ME" : w.chkUseObserver.Checked = True
            w.btnExecute.PerformClick()
            Dim o As String = w.rtbOutput.Text
            Assert.Same(w.TabPage2, w.TabControl1.SelectedTab)
            Assert.Contains("NEWPT".PadRight(60) & "MARKER NAME", o)
            ' Each edited output gains a COMMENT header line naming WinTEQC, padded to the 60
            ' columns that come before the label.
            Assert.Contains("File edited with WinTEQC".PadRight(60) & "COMMENT", o)
            Assert.Contains("     3    C1    L1    S1", o)
            Assert.Contains("AOAD/M_T        NONE", o)
            Assert.Contains("ME                  NGS", o)
            ' The new start cuts off the first two epochs, 08:30:00 and 08:30:15.
            Assert.DoesNotContain(" 15  3 12  8 30  0.0000000", o)
            Assert.Contains(" 15  3 12  8 30 30.0000000  0  2G07G23", o)
            ' Nine epochs minus those two leaves 7 epoch lines, each beginning with the year,
            ' month and day.
            Assert.Equal(7, o.Split(CChar(vbLf)).Count(Function(l) l.StartsWith(" 15  3 12")))
            ' The tab shows exactly the file teqc wrote, except for trailing whitespace in the
            ' file.
            Assert.Equal(o, File.ReadAllText(Path.Combine(dir, "site0710.15o.teqc")).TrimEnd())
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteSettingsWriteBatShowMessagesAndTheCommand()
        Using w As Form1 = Opened()
            ' Three menu toggles follow: write TEQC.bat, echo teqc's messages, and show the
            ' command line.
            w.CreatebatFileToolStripMenuItem.PerformClick()
            w.EchoTEQCMessagesToolStripMenuItem.PerformClick()
            w.ShowTEQCLineCommandToolStripMenuItem.PerformClick()
            ' This option is one teqc does not know, so teqc has something to report.
            w.txtAdHoc.Text = "-bogus"
            w.ExecuteToolStripMenuItem.PerformClick()
            ' With the command shown, the single recorded message is the full teqc command line.
            Dim cmd As String = Seen.Single()
            ' The command begins with teqc.exe beside the application plus +err, and it ends with
            ' the quoted input path.
            Assert.StartsWith(Application.StartupPath & "\teqc.exe +err", cmd)
            Assert.EndsWith("""" & Path.Combine(dir, "site0710.15o") & """", cmd)
            ' The batch file holds the command followed by pause. CRLF is turned into LF before
            ' the comparison.
            Assert.Equal(cmd & vbLf & "pause" & vbLf, File.ReadAllText(Path.Combine(dir, "TEQC.bat")).Replace(vbCrLf, vbLf))
            ' teqc's complaint opens in one Errors form, which names the rejected option. Closing
            ' it keeps it out of Application.OpenForms for later tests.
            Dim errs As Errors = Application.OpenForms.OfType(Of Errors).Single()
            Assert.Contains("'-bogus'", errs.rtbErrors.Text)
            errs.Close()
            ' Even with the unknown option, an output with a header is still produced.
            Assert.Contains("MARKER NAME", w.rtbOutput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ExecuteRefusesMissingOrClashingFileNames()
        Using w As Form1 = NewForm()
            ' The three refusals are expected in Seen in this order, so Seen starts empty.
            Reset()
            ' With no input loaded, running Execute from the menu stops at the first message.
            w.ExecuteToolStripMenuItem.PerformClick()
            Reply(Rinex.Write(dir, "site0710.15o", start, 3))
            w.btnInput.PerformClick()
            ' Giving both inputs the same name produces the second message. Clearing input 2 and
            ' copying the input name into the output then produces the third.
            w.txtInput2.Text = w.txtInput.Text
            w.btnExecute.PerformClick()
            w.txtInput2.Text = ""
            w.txtOutput.Text = w.txtInput.Text
            w.btnExecute.PerformClick()
            Assert.Equal({"Select Input File!", "Error - Both Input filenames are the same...",
                          "Input and Output filenames are the same... change the output filename."}, Seen)
        End Using
    End Sub

    <Fact>
    Public Sub SplitWritesOneFilePerBin()
        ' 125 epochs 15 s apart span 124 × 15 = 1860 s, running from 08:30:00 to 09:01:00.
        Using w As Form1 = Opened(count:=125)
            w.chkTBIN.Checked = True
            ' 15-minute bins cut that span into 08:30–08:45, 08:45–09:00 and 09:00–09:01, which
            ' makes three files.
            w.cmbTBINint.SelectedItem = "15m"
            w.btnExecute.PerformClick()
            Assert.Equal("Multiple output files created in " & dir & "/", w.rtbOutput.Text)
            ' The pattern also matches the input file itself, so it is dropped before the sorted
            ' names are compared.
            Dim bins As String() = Directory.GetFiles(dir, "site071*.15o").Select(Function(f) Path.GetFileName(f)).Where(Function(f) f <> "site0710.15o").OrderBy(Function(f) f).ToArray()
            ' Each name carries the hour as a letter in the RINEX hourly style, where a is hour 00
            ' (so i is 08 and j is 09), followed by the bin's starting minute.
            Assert.Equal({"site071i30.15o", "site071i45.15o", "site071j00.15o"}, bins)
            ' The first bin holds 15 min / 15 s = 60 epochs, and the last bin gets the remaining
            ' five.
            Assert.Equal(60, File.ReadLines(Path.Combine(dir, bins(0))).Count(Function(l) l.StartsWith(" 15  3 12")))
        End Using
    End Sub

    <Fact>
    Public Sub QcReportsBothInputsAndShowsSnrTabs()
        Using w As Form1 = Opened()
            ' The elevation mask typed here is echoed in the QC report.
            w.txtElevMask.Text = "10"
            w.btnQC.PerformClick()
            Assert.Contains("Epochs            : 9", w.rtbOutput.Text)
            Assert.Contains("Elevation mask    : 10 degrees", w.rtbOutput.Text)
            Assert.Contains("  G05        9            54", w.rtbOutput.Text)
            ' Running QC adds the SNR tab, whose text lists each epoch's satellites with their SNR
            ' values.
            Assert.Contains(w.tabSNR1, w.TabControl1.TabPages.Cast(Of TabPage))
            Assert.Contains("2015-03-12 08:30:00  G05  45.000  G07  46.000", w.rtbSNR1.Text)
            Assert.Contains("G23  41.000", w.rtbSNR2.Text)
            ' QC2 reports on the second input, with five epochs, under its full path.
            Reply(Rinex.Write(dir, "site0711.15o", start.AddHours(1), 5))
            w.btnInput2.PerformClick()
            w.btnQC2.PerformClick()
            Assert.Contains("QC summary of " & Path.Combine(dir, "site0711.15o"), w.rtbOutput.Text)
            Assert.Contains("Epochs            : 5", w.rtbOutput.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TrackBarsSetTimesAndAnEmptySessionDisablesExecute()
        Using w As Form1 = NewForm()
            ' Before any file is loaded, double-clicking the stop box shows no track bar controls.
            Raise(w.txtStop, "OnDoubleClick")
            Assert.False(w.btnEtime.Visible)
            Reply(Rinex.Write(dir, "site0710.15o", start, 9))
            w.btnInput.PerformClick()
            Raise(w.txtStart, "OnDoubleClick")
            Dim tbStart As TrackBar = Find(Of TrackBar)(w, Function(t) t.Name = "tbStart")
            Assert.True(tbStart.Visible)
            ' The start track bar spans the file's 120 seconds.
            Assert.Equal(120, tbStart.Maximum)
            ' A value of 37 shows as 08:30:30, a whole 15 s epoch rather than 37 s past the start.
            tbStart.Value = 37
            Raise(tbStart, "OnScroll")
            Assert.Equal("03/12/2015 08:30:30", w.lblTBstart.Text)
            w.btnStime.PerformClick()
            Assert.Equal("20150312083030", w.txtStart.Text)
            ' A session from 08:30:30 to 08:32:00 lasts 00:01:30.
            Assert.Equal("Session Length: 00:01:30", w.lblSessionLength.Text)
            Raise(w.txtStop, "OnDoubleClick")
            Dim tbStop As TrackBar = Find(Of TrackBar)(w, Function(t) t.Name = "tbStop")
            tbStop.Value = 90
            Raise(tbStop, "OnScroll")
            w.btnEtime.PerformClick()
            ' The stop now equals the start, which is a zero-length session, so Execute is
            ' disabled and the length label turns red.
            Assert.Equal("20150312083030", w.txtStop.Text)
            Assert.False(w.btnExecute.Enabled)
            Assert.Equal(Color.Red, w.lblSessionLength.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub ConvertAllFilesInADirectory()
        Rinex.Write(dir, "site0710.15o", start, 3)
        Rinex.Write(dir, "site0711.15o", start.AddHours(1), 2)
        ' The folder holds two RINEX files, a .txt file that the 15o extension leaves out, and a
        ' .15o file with no RINEX content.
        File.WriteAllText(Path.Combine(dir, "notes.txt"), "not converted")
        File.WriteAllText(Path.Combine(dir, "bad0712.15o"), "not RINEX")
        Using w As Form1 = NewForm()
            w.txtDObserver.Text = "JANE DOE" : w.chkUseObserver.Checked = True
            ' The replies come in order: the extension to convert, the folder, and OK for the
            ' closing message.
            Reply("15o") : Reply(dir) : Reply(Nothing, "OK")
            w.btnConvertDIR.PerformClick()
            ' Only the two RINEX files count as converted, although the bad file is still listed.
            Assert.Equal("2 files converted...", Seen.Single())
            Assert.Equal({"bad0712.15o", "site0710.15o", "site0711.15o"}, w.lvConvertDir.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(t) t))
            ' Each output swaps the .15o extension for .teqc.
            Assert.True(File.Exists(Path.Combine(dir, "site0711.teqc")))
            ' The first tab is renamed and shows a converted file carrying the converter comment
            ' and the default observer.
            Assert.Equal("Converted File", w.TabControl1.TabPages(0).Text)
            Dim first As ListViewItem = w.lvConvertDir.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = "1")
            Assert.Contains("File converted from 15o with TEQC Editor v1.0", w.rtbInput.Text)
            Assert.Contains("JANE DOE", w.rtbInput.Text)
            Dim bad As ListViewItem = w.lvConvertDir.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "bad0712.15o")
            bad.Selected = True
            ' Selecting the file that produced no output raises this message.
            Assert.Equal("Output file does not exist!", Seen.Last())
            bad.Selected = False
            Dim other As ListViewItem = w.lvConvertDir.Items.Cast(Of ListViewItem).First(Function(i) i IsNot first AndAlso i IsNot bad)
            other.Selected = True
            ' Selecting a converted file shows its output path, joined with a backslash.
            Assert.Equal(dir & "\" & Path.GetFileNameWithoutExtension(other.Text) & ".teqc", w.lblFileName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TrimbleRtRunsRunpkr00ThenTeqcAndNonRinexEndsInTeqcsMessage()
        Using w As Form1 = NewForm()
            ' Receiver index 4 sends a .t01 file through runpkr00 first, which leaves a .tgd file
            ' beside it, and then through teqc.
            w.cmbReceiver.SelectedIndex = 4
            Reply(Rinex.Write(dir, "site0710.t01", start, 3))
            w.btnInput.PerformClick()
            Assert.True(File.Exists(Path.Combine(dir, "site0710.tgd")))
            ' The output name swaps .t01 for .teqc.
            Assert.Equal("site0710.teqc", w.txtOutput.Text)
            Assert.Contains("File converted to RINEX with WinTEQC".PadRight(60) & "COMMENT", w.rtbInput.Text)
            ' Three epochs end at 08:30:00 + 2 × 15 s = 08:30:30.
            Assert.Equal("20150312083030", w.txtStop.Text)
            ' Receivers 1 to 3 each get a file that is not RINEX, and teqc's refusal is the single
            ' message each time.
            For Each receiver As Integer In {1, 2, 3}
                File.WriteAllText(Path.Combine(dir, "raw" & receiver & ".dat"), "binary receiver data")
                Reset() : Reply(Path.Combine(dir, "raw" & receiver & ".dat"))
                w.cmbReceiver.SelectedIndex = receiver
                w.btnInput.PerformClick()
                Assert.Contains("is not a RINEX 2 observation file", Seen.Single())
            Next
            ' Input 2 has its own receiver list and follows the same two paths.
            w.cmbReceiver2.SelectedIndex = 4
            Reply(Rinex.Write(dir, "site0711.t01", start, 2))
            w.btnInput2.PerformClick()
            Assert.True(File.Exists(Path.Combine(dir, "site0711.tgd")))
            Assert.Contains("File converted to RINEX with WinTEQC", w.rtbInput2.Text)
            Reset() : Reply(Path.Combine(dir, "raw1.dat"))
            w.cmbReceiver2.SelectedIndex = 2
            w.btnInput2.PerformClick()
            Assert.Contains("is not a RINEX 2 observation file", Seen.Single())
        End Using
    End Sub

    <Fact>
    Public Sub ClearPutsTheMainTabBack()
        ' The button and both menu items must each reset the tab the same way, each one on a new
        ' form.
        For Each clear As Action(Of Form1) In New Action(Of Form1)() {
                Sub(f) f.btnClear.PerformClick(), Sub(f) f.ClearAllToolStripMenuItem.PerformClick(), Sub(f) f.ClearAllToolStripMenuItem1.PerformClick()}
            Using w As Form1 = Opened()
                ' Input 2 is loaded too, so clearing must also remove TabPage3 and empty
                ' txtInput2.
                Reply(Rinex.Write(dir, "site0711.15o", start.AddHours(1), 2))
                w.btnInput2.PerformClick()
                clear(w)
                Assert.Equal({"", "", "", "", ""}, {w.txtInput.Text, w.txtInput2.Text, w.txtOutput.Text, w.txtPoint.Text, w.rtbInput.Text})
                Assert.Equal("Input File 1", w.lblFileName.Text)
                ' QC and TGO Fix are disabled again until a file is opened.
                Assert.False(w.btnQC.Enabled)
                Assert.False(w.TGOFixToolStripMenuItem.Enabled)
                Assert.DoesNotContain(w.TabPage3, w.TabControl1.TabPages.Cast(Of TabPage))
                Assert.Equal("Session Length:", w.lblSessionLength.Text)
            End Using
        Next
    End Sub
End Class
