' Stand-in for runpkr00, Trimble's converter of raw .r00/.t0x receiver files to .tgd, which can't
' be had here. "runpkr00 -g -d FILE" writes FILE with its extension replaced by .tgd beside it,
' as a copy of FILE: it decodes nothing, so a RINEX file given as a Trimble file reaches teqc.
Module Runpkr00
    Function Main(ByVal args As String()) As Integer
        Dim inputs As String() = args.Where(Function(a) Not a.StartsWith("-")).ToArray()
        If inputs.Length <> 1 OrElse Not File.Exists(inputs(0)) Then
            Console.Error.WriteLine("runpkr00: usage: runpkr00 -g -d FILE")
            Return 1
        End If
        File.Copy(inputs(0), Path.ChangeExtension(inputs(0), ".tgd"), True)
        Return 0
    End Function
End Module
