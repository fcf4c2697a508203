' Stand-in for the Surfer Scripter program that VHAST's Surfer export (ExportSurfer.SurferMap) runs as
' "<scripter>" -x C:\VTemp\SurferMap.bas. It renders nothing: it checks that the script and the files
' it names exist and writes a text "map" to the plot file named in the map configuration, listing what
' it would draw. In the script, the quoted .dat path is the map configuration (lines: lava, pyroclastic
' and ash contour flags True/False, then the plot file), the first quoted .grd path is the surface and
' the next .grd paths are the contour grids in the order of the flags. Exit code 0 on success, else 1.
Module Program

    Function Main(ByVal args() As String) As Integer
        Try
            Dim i As Integer = Array.FindIndex(args, Function(a) a.ToLowerInvariant() = "-x")
            If i < 0 OrElse i + 1 >= args.Length Then Throw New ArgumentException("usage: Scripter -x <script.bas>")
            Dim script As String = args(i + 1)
            Dim names As List(Of String) = (From m As Match In Regex.Matches(File.ReadAllText(script), """([^""]+\.(grd|dat))""", RegexOptions.IgnoreCase)
                                            Select m.Groups(1).Value).Distinct().ToList()
            Dim config As String = names.FirstOrDefault(Function(n) n.ToLowerInvariant().EndsWith(".dat"))
            Dim grids As List(Of String) = names.Where(Function(n) n.ToLowerInvariant().EndsWith(".grd")).ToList()
            If config Is Nothing OrElse grids.Count = 0 Then Throw New InvalidDataException(script & " names no map configuration (.dat) or no surface grid (.grd)")
            Dim lines() As String = File.ReadAllLines(config)
            If lines.Length < 4 Then Throw New InvalidDataException(config & " holds fewer than 4 lines")
            Dim map As New List(Of String) From {"Map of the Surfer Scripter stand-in (text, not rendered)", "script: " & script, "surface: " & Describe(grids(0))}
            For k As Integer = 1 To Math.Min(grids.Count - 1, 3)
                If lines(k - 1).Trim().Equals("True", StringComparison.OrdinalIgnoreCase) Then map.Add("contours: " & Describe(grids(k)))
            Next
            File.WriteAllLines(lines(3), map)
            Console.WriteLine("Map written to {0}: {1}", lines(3), String.Join("; ", map.Skip(2)))
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("Scripter stand-in: " & ex.Message)
            Return 1
        End Try
    End Function

    ' The grid's name and, for a Surfer-6 binary grid ("DSBB"), its node counts and ranges.
    Private Function Describe(ByVal path As String) As String
        Using r As New BinaryReader(File.OpenRead(path))
            If r.BaseStream.Length < 56 OrElse New String(r.ReadChars(4)) <> "DSBB" Then Return path & " (" & r.BaseStream.Length & " bytes)"
            Dim nx As Short = r.ReadInt16(), ny As Short = r.ReadInt16()
            Dim v(5) As Double
            For k As Integer = 0 To 5
                v(k) = r.ReadDouble()
            Next
            Return String.Format("{0} ({1} x {2} nodes, x {3} to {4}, y {5} to {6}, z {7} to {8})", path, nx, ny, v(0), v(1), v(2), v(3), v(4), v(5))
        End Using
    End Function

End Module
