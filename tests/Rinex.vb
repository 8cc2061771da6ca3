''' <summary>Writes small RINEX 2.11 observation files for the tests.</summary>
Public Module Rinex
    ''' <summary>
    ''' Pads the content to 60 columns so the label starts in column 61, where RINEX 2 header labels
    ''' go; longer content is not cut and would push the label right.
    ''' </summary>
    Private Function H(ByVal content As String, ByVal label As String) As String
        Return content.PadRight(60) & label
    End Function

    ''' <summary>count epochs every step seconds from start; each of sats has C1 L1 L2 P2 S1 S2.</summary>
    Public Function Write(ByVal dir As String, ByVal name As String, ByVal start As Date, ByVal count As Integer,
                          Optional ByVal marker As String = "SITE", Optional ByVal interval As Integer = 15,
                          Optional ByVal secondMarker As Boolean = False) As String
        ' The epoch line lists all four satellites in this order: one GLONASS among three GPS.
        Dim sats As String() = {"G05", "G07", "R12", "G23"}
        Dim L As New List(Of String) From {
            H("     2.11           OBSERVATION DATA    M (MIXED)", "RINEX VERSION / TYPE"),
            H(marker, "MARKER NAME"), H("40451M123", "MARKER NUMBER"),
            H("JDOE                NGS", "OBSERVER / AGENCY"),
            H("9876                TRM57971.00     NONE", "ANT # / TYPE"),
            H("     6    C1    L1    L2    P2    S1    S2", "# / TYPES OF OBSERV"),
            H("    15.000", "INTERVAL"),
            H(String.Format("  {0:yyyy}{1,6}{2,6}{3,6}{4,6}{5,13:0.0000000}     GPS", start, start.Month, start.Day, start.Hour, start.Minute, CDbl(start.Second)), "TIME OF FIRST OBS")}
        ' Adds a second MARKER NAME line after the others, so the header carries that label twice.
        If secondMarker Then L.Add(H("OTHER", "MARKER NAME"))
        L.Add(H("", "END OF HEADER"))
        For k As Integer = 0 To count - 1
            Dim t As Date = start.AddSeconds(interval * k)
            ' For start 2011-03-12 08:30:00 and k = 1 this gives " 11  3 12  8 30 15.0000000  0
            ' 4G05G07R12G23": two-digit year, epoch flag 0, satellite count, then the satellites.
            L.Add(String.Format(" {0:yy} {1,2} {2,2} {3,2} {4,2} {5,10:0.0000000}  0{6,3}{7}", t, t.Month, t.Day, t.Hour, t.Minute, CDbl(t.Second), sats.Length, String.Concat(sats)))
            For j As Integer = 0 To sats.Length - 1
                ' Values vary by satellite j and epoch k; for j = 1, k = 2, C1 is 20000003.123 and
                ' S1 is 46.
                Dim v As Double() = {20000000.123 + j + k, 100000.456 + k, 80000.789 + k, 20000001.5 + k, 45 + j, 38 + j}
                ' Each value fills 14 columns with three decimals plus two blanks, so five fit on
                ' a line and S2 goes on a continuation line.
                Dim f As String() = v.Select(Function(x) x.ToString("0.000", Globalization.CultureInfo.InvariantCulture).PadLeft(14) & "  ").ToArray()
                L.Add(String.Concat(f.Take(5)).TrimEnd())
                L.Add(f(5).TrimEnd())
            Next
        Next
        Dim p As String = Path.Combine(dir, name)
        File.WriteAllLines(p, L)
        Return p
    End Function
End Module
