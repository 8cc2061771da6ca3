<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    <Fact>
    Public Sub ProgramStartsWithShippedListsAndSettings()
        ' Relative file names the program opens then resolve against the folder the test binaries
        ' run from.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Defaults()
        ' Non-default values are set before start, so the asserts show the form reads settings on
        ' opening: 2500 in the File Size text and echo checked.
        My.MySettings.Default.vSize = 2500
        My.MySettings.Default.echoTEQC = True
        Dim antennas As String() = Nothing, agencies As String() = Nothing : Dim sizeText As String = "" : Dim echo, showCmd As Boolean
        ' The entry point blocks in the message loop, so a UI-thread timer checks every 200 ms for
        ' a visible Form1, stops itself, copies what the asserts need and closes the form, which
        ' ends the loop.
        Dim t As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler t.Tick, Sub()
                               Dim f As Form1 = Application.OpenForms.OfType(Of Form1).FirstOrDefault()
                               If f Is Nothing OrElse Not f.Visible Then Return
                               t.Stop()
                               antennas = f.cbAntenna.Items.Cast(Of String).ToArray()
                               agencies = f.cbAgencies.Items.Cast(Of String).ToArray()
                               sizeText = f.FileSizeToolStripMenuItem.Text
                               echo = f.EchoTEQCMessagesToolStripMenuItem.Checked
                               showCmd = f.ShowTEQCLineCommandToolStripMenuItem.Checked
                               f.Close()
                           End Sub
        GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        Assert.Equal({"", "AOAD/M_T        NONE", "ASH701945E_M    NONE", "LEIAX1202GG     NONE", "TRM41249.00     NONE", "TRM57971.00     NONE"}, antennas)
        Assert.Contains("NGS   NATIONAL GEODETIC SURVEY", agencies)
        Assert.Equal(6, agencies.Length)
        Assert.Equal("File Size (2500)", sizeText)
        Assert.True(echo)
        Assert.False(showCmd)
    End Sub
End Class
