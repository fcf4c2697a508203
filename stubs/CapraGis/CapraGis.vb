' Stand-in for the CAPRA-GIS program, the host program that VHAST's Tools menu starts from the path
' in CPRApp.dat (Main.EjecutarCAPRAGISToolStripMenuItem_Click). It does no GIS work: it only shows that
' it was started, printing its arguments and adding them to CapraGis.log beside it, and exits.
Module Program

    Function Main(ByVal args() As String) As Integer
        Dim line As String = String.Format("{0:yyyy-MM-dd HH:mm:ss} CAPRA-GIS stand-in started with {1} argument(s): {2}", Date.Now, args.Length, String.Join(" ", args))
        Console.WriteLine(line)
        IO.File.AppendAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "CapraGis.log"), line & vbCrLf)
        Return 0
    End Function

End Module
