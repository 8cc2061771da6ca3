' Stand-in for teqc, the outside RINEX translating, editing and QC program, which can't be had
' here. It reads RINEX 2 observation files and does, on their data, the work of the options that
' WinTEQC passes: header edits (+O.c, -O.mo, -O.mn, -O.o, -O.ag, -O.at), the time window (-st,
' -e), decimation (-O.dec), satellite and system drops (-G05, -G7,23, -R, -S, -E), observation
' types (-O.obs), time bins (-tbin), a second input that follows the first, and a QC summary
' (+qc, with +plot the .sn1/.sn2 SNR files). It decodes no binary receiver file.
Module Teqc

    Private Class Epoch
        Public Time As Date
        Public Head As String      ' columns 1-26 of the epoch line: the time as written
        Public Flag As String
        Public Clock As String = ""
        Public Sats As New List(Of String)
        Public Obs As New List(Of String)    ' per satellite: 16 characters per observation type
        Public Types As List(Of String)      ' the observation types of the file it came from
        Public Extra As New List(Of String)  ' records of an event epoch, copied as they are
    End Class

    Private Class Rinex
        Public Header As New List(Of String)
        Public Types As New List(Of String)
        Public Epochs As New List(Of Epoch)
    End Class

    Private msgs As TextWriter = Console.Error

    Function Main(ByVal args As String()) As Integer
        Dim opt As New Dictionary(Of String, String)
        Dim comments As New List(Of String), drops As New List(Of String), inputs As New List(Of String)
        Dim unknown As New List(Of String)
        Dim binArg As String() = Nothing
        Dim i As Integer = 0
        While i < args.Length
            Dim a As String = args(i)
            Select Case a
                Case "+qc", "+plot", "-phc"
                    opt(a) = ""
                Case "+out", "+err", "-O.mo", "-O.mn", "-O.o", "-O.ag", "-O.at", "-st", "-e", "-O.dec", "-O.obs", "-set_mask", "-tr", "-ash", "-lei", "-leica"
                    i += 1
                    If i < args.Length Then opt(a) = args(i)
                Case "+O.c"
                    i += 1
                    If i < args.Length Then comments.Add(args(i))
                Case "-tbin"
                    If i + 2 < args.Length Then binArg = {args(i + 1), args(i + 2)}
                    i += 2
                Case Else
                    If System.Text.RegularExpressions.Regex.IsMatch(a, "^-[GRSEJC][0-9,]*$") Then
                        drops.Add(a.Substring(1))
                    ElseIf a.StartsWith("-") OrElse a.StartsWith("+") Then
                        unknown.Add(a)
                    Else
                        inputs.Add(a)
                    End If
            End Select
            i += 1
        End While

        If opt.ContainsKey("+err") Then msgs = New StreamWriter(opt("+err"), False)
        Try
            For Each a As String In unknown
                msgs.WriteLine("teqc: unknown or unsupported option '" & a & "'")
            Next
            Return Run(opt, comments, drops, inputs, binArg)
        Finally
            msgs.Flush()
            If opt.ContainsKey("+err") Then msgs.Close()
        End Try
    End Function

    Private Function Run(ByVal opt As Dictionary(Of String, String), ByVal comments As List(Of String), ByVal drops As List(Of String),
                         ByVal inputs As List(Of String), ByVal binArg As String()) As Integer
        If inputs.Count = 0 Then
            msgs.WriteLine("teqc: no input file")
            Return 1
        End If
        Dim files As New List(Of Rinex)
        For Each f As String In inputs
            Dim r As Rinex = If(File.Exists(f), Read(f), Nothing)
            If r Is Nothing Then
                ' Real teqc uses -tr, -ash, -lei and -leica, with the argument after each, to
                ' decode that receiver's files. In this stub they only add a note to this message.
                msgs.WriteLine("teqc: '" & f & "' is not a RINEX 2 observation file; this stand-in decodes no receiver data" &
                               If(opt.Keys.Any(Function(k) k = "-tr" OrElse k = "-ash" OrElse k = "-lei" OrElse k = "-leica"), " (receiver option given)", ""))
                Return 1
            End If
            files.Add(r)
        Next

        Dim rnx As Rinex = files(0)
        Dim epochs As List(Of Epoch) = files.SelectMany(Function(r) r.Epochs).ToList()
        If epochs.Count > 0 Then
            If opt.ContainsKey("-st") Then epochs = epochs.Where(Function(ep) ep.Time >= ParseTime(opt("-st"), epochs(0).Time)).ToList()
            If opt.ContainsKey("-e") AndAlso epochs.Count > 0 Then epochs = epochs.Where(Function(ep) ep.Time <= ParseTime(opt("-e"), epochs(0).Time)).ToList()
        End If
        If opt.ContainsKey("-O.dec") Then
            Dim dec As Double = Double.Parse(opt("-O.dec"), Globalization.CultureInfo.InvariantCulture)
            epochs = epochs.Where(Function(ep) Math.Abs(Math.IEEERemainder(ep.Time.TimeOfDay.TotalSeconds, dec)) < 0.001).ToList()
            SetHeader(rnx.Header, "INTERVAL", dec.ToString("0.000", Globalization.CultureInfo.InvariantCulture).PadLeft(10))
        End If
        For Each ep As Epoch In epochs
            For k As Integer = ep.Sats.Count - 1 To 0 Step -1
                If drops.Any(Function(d) Dropped(ep.Sats(k), d)) Then ep.Sats.RemoveAt(k) : ep.Obs.RemoveAt(k)
            Next
        Next
        epochs.RemoveAll(Function(ep) ep.Sats.Count = 0 AndAlso ep.Extra.Count = 0)

        Dim types As List(Of String) = rnx.Types
        If opt.ContainsKey("-O.obs") Then
            Dim keep As String() = opt("-O.obs").ToUpperInvariant().Split({"+"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            types = types.Where(Function(t) keep.Contains(t)).ToList()
        End If
        SetTypes(rnx.Header, types)

        If opt.ContainsKey("+qc") Then
            ' Real teqc's qc also reports multipath, ionospheric and cycle-slip statistics. This
            ' summary counts only epochs, the smallest interval, satellites and filled observation
            ' fields.
            Dim report As String = Qc(inputs(0), rnx, epochs, opt)
            If opt.ContainsKey("+plot") Then
                Snr(inputs(0), ".sn1", "S1", epochs)
                Snr(inputs(0), ".sn2", "S2", epochs)
            End If
            ' Real teqc writes its full qc report to a summary file beside the input and prints a
            ' shorter one. Here the single report goes to +out or to standard output, where the
            ' RINEX would otherwise go.
            Write(opt, report)
            Return 0
        End If

        For Each c As String In comments
            SetHeader(rnx.Header, "COMMENT", c, True)
        Next
        If opt.ContainsKey("-O.mo") Then SetHeader(rnx.Header, "MARKER NAME", opt("-O.mo"))
        If opt.ContainsKey("-O.mn") Then SetHeader(rnx.Header, "MARKER NUMBER", opt("-O.mn"))
        If opt.ContainsKey("-O.o") OrElse opt.ContainsKey("-O.ag") Then
            Dim old As String = HeaderValue(rnx.Header, "OBSERVER / AGENCY")
            Dim obsv As String = If(opt.ContainsKey("-O.o"), opt("-O.o"), Left(old, 20))
            Dim agency As String = If(opt.ContainsKey("-O.ag"), opt("-O.ag"), Mid(old, 21))
            SetHeader(rnx.Header, "OBSERVER / AGENCY", Left(obsv.PadRight(20), 20) & agency)
        End If
        If opt.ContainsKey("-O.at") Then
            SetHeader(rnx.Header, "ANT # / TYPE", Left(HeaderValue(rnx.Header, "ANT # / TYPE").PadRight(20), 20) & opt("-O.at"))
        End If

        If binArg Is Nothing Then
            Write(opt, Render(rnx.Header, types, epochs))
            Return 0
        End If
        Dim binSec As Double = BinSeconds(binArg(0))
        For Each bin In epochs.GroupBy(Function(ep) ep.Time.Date.AddSeconds(Math.Floor(ep.Time.TimeOfDay.TotalSeconds / binSec) * binSec))
            Dim start As Date = bin.Key
            Dim label As String = If(binSec >= 86400, "0", Chr(97 + start.Hour) & If(binSec < 3600, start.ToString("mm"), ""))
            Dim name As String = binArg(1) & start.DayOfYear.ToString("000") & label & "." & start.ToString("yy") & "o"
            File.WriteAllText(name, Render(rnx.Header, types, bin.ToList()))
        Next
        Return 0
    End Function

    Private Sub Write(ByVal opt As Dictionary(Of String, String), ByVal text As String)
        If opt.ContainsKey("+out") Then File.WriteAllText(opt("+out"), text) Else Console.Write(text)
    End Sub

    ' "-G05" drops G05, "-G7,23" drops G07 and G23, "-R" alone drops every GLONASS satellite.
    Private Function Dropped(ByVal sat As String, ByVal d As String) As Boolean
        If sat(0) <> d(0) Then Return False
        If d.Length = 1 Then Return True
        Return d.Substring(1).Split(","c).Any(Function(p) p <> "" AndAlso CInt(p) = CInt(sat.Substring(1)))
    End Function

    ' TIME is yyyyMMddhhmmss or its right-hand part (DDHHMMSS, ...); the missing left-hand digits
    ' come from the first epoch.
    Private Function ParseTime(ByVal text As String, ByVal first As Date) As Date
        Dim full As String = first.ToString("yyyyMMddHHmmss")
        text = text.Trim()
        If text.Length < full.Length Then text = full.Substring(0, full.Length - text.Length) & text
        Return Date.ParseExact(text.Substring(0, 14), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function BinSeconds(ByVal text As String) As Double
        Dim n As Double = Double.Parse(text.TrimEnd("s"c, "m"c, "h"c, "d"c), Globalization.CultureInfo.InvariantCulture)
        Select Case text.Substring(text.Length - 1)
            Case "m" : Return n * 60
            Case "h" : Return n * 3600
            Case "d" : Return n * 86400
        End Select
        Return n
    End Function

    Private Function Read(ByVal path As String) As Rinex
        Dim lines As String() = File.ReadAllLines(path)
        If lines.Length = 0 OrElse Not (Label(lines(0)) = "RINEX VERSION / TYPE" AndAlso Mid(lines(0), 21, 1) = "O") Then Return Nothing
        Dim r As New Rinex()
        Dim i As Integer = 0
        Do
            If i >= lines.Length Then Return Nothing
            r.Header.Add(lines(i))
            If Label(lines(i)) = "# / TYPES OF OBSERV" Then
                For c As Integer = 6 To 54 Step 6
                    Dim t As String = Mid(lines(i), c + 1, 6).Trim()
                    If t <> "" Then r.Types.Add(t.ToUpperInvariant())
                Next
            End If
            i += 1
        Loop Until Label(lines(i - 1)) = "END OF HEADER"

        Dim lastTime As Date
        While i < lines.Length
            Dim line As String = lines(i).PadRight(32)
            i += 1
            If line.Trim() = "" Then Continue While
            Dim ep As New Epoch With {.Head = line.Substring(0, 26), .Flag = line.Substring(28, 1), .Types = r.Types, .Time = lastTime}
            Dim n As Integer = CInt(Val(line.Substring(29, 3)))
            If line.Substring(1, 14).Trim() <> "" Then
                Dim yy As Integer = CInt(line.Substring(1, 2))
                ep.Time = New Date(If(yy < 80, 2000, 1900) + yy, CInt(line.Substring(4, 2)), CInt(line.Substring(7, 2)),
                                   CInt(line.Substring(10, 2)), CInt(line.Substring(13, 2)), 0).AddSeconds(Val(line.Substring(15, 11)))
                lastTime = ep.Time
            End If
            If ep.Flag = "0" OrElse ep.Flag = "1" OrElse ep.Flag = "6" Then
                If line.Length > 68 Then ep.Clock = line.Substring(68)
                Dim satText As String = Mid(line, 33, 36).PadRight(36)
                For c As Integer = 2 To (n + 11) \ 12
                    If i < lines.Length Then satText &= Mid(lines(i), 33, 36).PadRight(36)
                    i += 1
                Next
                Dim perSat As Integer = (r.Types.Count + 4) \ 5
                For s As Integer = 0 To n - 1
                    Dim sat As String = Mid(satText, 3 * s + 1, 3)
                    ep.Sats.Add(If(sat(0) = " "c, "G", sat.Substring(0, 1)) & sat.Substring(1).Replace(" ", "0"))
                    Dim fields As String = ""
                    For k As Integer = 1 To perSat
                        fields &= If(i < lines.Length, lines(i), "").PadRight(80)
                        i += 1
                    Next
                    ep.Obs.Add(fields)
                Next
            Else
                For k As Integer = 1 To n
                    If i < lines.Length Then ep.Extra.Add(lines(i))
                    i += 1
                Next
            End If
            r.Epochs.Add(ep)
        End While
        Return r
    End Function

    Private Function Label(ByVal line As String) As String
        Return Mid(line, 61).Trim()
    End Function

    Private Function Field(ByVal ep As Epoch, ByVal s As Integer, ByVal type As String) As String
        Dim k As Integer = ep.Types.IndexOf(type)
        If k < 0 Then Return Space(16)
        Return Mid(ep.Obs(s), 16 * k + 1, 16).PadRight(16)
    End Function

    Private Function Render(ByVal header As List(Of String), ByVal types As List(Of String), ByVal epochs As List(Of Epoch)) As String
        Dim sb As New System.Text.StringBuilder()
        For Each h As String In header
            sb.AppendLine(h)
        Next
        For Each ep As Epoch In epochs
            Dim n As Integer = If(ep.Extra.Count > 0, ep.Extra.Count, ep.Sats.Count)
            Dim first As String = ep.Head & "  " & ep.Flag & n.ToString().PadLeft(3) & String.Concat(ep.Sats.Take(12))
            sb.AppendLine(If(ep.Clock <> "", first.PadRight(68) & ep.Clock, first))
            For k As Integer = 12 To ep.Sats.Count - 1 Step 12
                sb.AppendLine(Space(32) & String.Concat(ep.Sats.Skip(k).Take(12)))
            Next
            For Each x As String In ep.Extra
                sb.AppendLine(x)
            Next
            For s As Integer = 0 To ep.Sats.Count - 1
                For k As Integer = 0 To Math.Max(types.Count - 1, 0) Step 5
                    Dim line As String = ""
                    For j As Integer = k To Math.Min(k + 4, types.Count - 1)
                        line &= Field(ep, s, types(j))
                    Next
                    sb.AppendLine(line.TrimEnd())
                Next
            Next
        Next
        Return sb.ToString()
    End Function

    Private Function HeaderValue(ByVal header As List(Of String), ByVal name As String) As String
        Dim line As String = header.FirstOrDefault(Function(h) Label(h) = name)
        Return If(line Is Nothing, "", Left(line, 60).TrimEnd())
    End Function

    ' Replaces the header line of that label, or adds it before END OF HEADER.
    Private Sub SetHeader(ByVal header As List(Of String), ByVal name As String, ByVal value As String, Optional ByVal add As Boolean = False)
        Dim line As String = Left(value.PadRight(60), 60) & name
        Dim k As Integer = header.FindIndex(Function(h) Label(h) = name)
        If add OrElse k < 0 Then header.Insert(header.Count - 1, line) Else header(k) = line
    End Sub

    Private Sub SetTypes(ByVal header As List(Of String), ByVal types As List(Of String))
        Dim k As Integer = header.FindIndex(Function(h) Label(h) = "# / TYPES OF OBSERV")
        If k < 0 Then Return
        header.RemoveAll(Function(h) Label(h) = "# / TYPES OF OBSERV")
        For j As Integer = 0 To Math.Max(types.Count - 1, 0) Step 9
            Dim line As String = If(j = 0, types.Count.ToString().PadLeft(6), Space(6))
            For Each t As String In types.Skip(j).Take(9)
                line &= t.PadLeft(6)
            Next
            header.Insert(k + j \ 9, line.PadRight(60) & "# / TYPES OF OBSERV")
        Next
    End Sub

    Private Function Qc(ByVal input As String, ByVal rnx As Rinex, ByVal epochs As List(Of Epoch), ByVal opt As Dictionary(Of String, String)) As String
        Dim obsEpochs As List(Of Epoch) = epochs.Where(Function(ep) ep.Sats.Count > 0).ToList()
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine("QC summary of " & input)
        sb.AppendLine("Observation types : " & String.Join(" ", rnx.Types))
        ' Where real teqc can compute elevations, it leaves data below this mask out of its qc
        ' counts. This stub computes no elevations, so the mask changes no count and is only
        ' echoed.
        sb.AppendLine("Elevation mask    : " & If(opt.ContainsKey("-set_mask"), opt("-set_mask") & " degrees", "not set"))
        sb.AppendLine("Epochs            : " & obsEpochs.Count)
        If obsEpochs.Count > 0 Then
            sb.AppendLine("First epoch       : " & obsEpochs.First().Time.ToString("yyyy-MM-dd HH:mm:ss.fff"))
            sb.AppendLine("Last epoch        : " & obsEpochs.Last().Time.ToString("yyyy-MM-dd HH:mm:ss.fff"))
        End If
        Dim gaps = obsEpochs.Skip(1).Select(Function(ep, k) (ep.Time - obsEpochs(k).Time).TotalSeconds).Where(Function(g) g > 0)
        sb.AppendLine("Interval (s)      : " & If(gaps.Any(), gaps.Min().ToString("0.000", Globalization.CultureInfo.InvariantCulture), "-"))
        Dim sats = obsEpochs.SelectMany(Function(ep) ep.Sats.Select(Function(sat, s) New With {sat, .Count = Enumerable.Range(0, ep.Types.Count).Count(Function(k) Mid(ep.Obs(s), 16 * k + 1, 14).Trim() <> "")})).
                   GroupBy(Function(x) x.sat).OrderBy(Function(g) g.Key).ToList()
        sb.AppendLine("Satellites        : " & sats.Count)
        sb.AppendLine("  SV   epochs  observations")
        For Each g In sats
            sb.AppendLine("  " & g.Key & g.Count().ToString().PadLeft(9) & g.Sum(Function(x) x.Count).ToString().PadLeft(14))
        Next
        Return sb.ToString()
    End Function

    ' One line per epoch with each satellite's signal-to-noise value of that type, written beside
    ' the input as its name up to the first dot plus ext. No such observations, no file.
    Private Sub Snr(ByVal input As String, ByVal ext As String, ByVal type As String, ByVal epochs As List(Of Epoch))
        If Not epochs.Any(Function(ep) ep.Types.Contains(type)) Then Return
        Dim cut As Integer = input.LastIndexOfAny({"/"c, "\"c}) + 1
        Dim dot As Integer = input.IndexOf("."c, cut)
        Dim sb As New System.Text.StringBuilder()
        sb.AppendLine(type & " SNR of " & input)
        For Each ep As Epoch In epochs.Where(Function(x) x.Sats.Count > 0)
            sb.Append(ep.Time.ToString("yyyy-MM-dd HH:mm:ss"))
            For s As Integer = 0 To ep.Sats.Count - 1
                sb.Append("  " & ep.Sats(s) & " " & Left(Field(ep, s, type), 14).Trim().PadLeft(7))
            Next
            sb.AppendLine()
        Next
        File.WriteAllText(If(dot < 0, input, input.Substring(0, dot)) & ext, sb.ToString())
    End Sub
End Module
