' Stands in for the outside programs that syveZo starts with Process.Start: Windows Explorer (explorer.exe,
' asked to open a folder or file once a job has written it) and the companion program syveZo v2
' (syveZoV2.exe, started with "PREMAAT <date>" or "REMESAS_TODO <date>").
' Each start adds one line, the arguments it was given, to <name it was started as>.txt (explorer.txt,
' syveZoV2.txt) in the folder $SYVEZO_PROGRAMAS_OUT, or beside the program when that is not set.
Module Program
    Sub Main(args As String())
        Dim programa = IO.Path.GetFileNameWithoutExtension(Environment.ProcessPath)
        Dim carpeta = If(Environment.GetEnvironmentVariable("SYVEZO_PROGRAMAS_OUT"), AppContext.BaseDirectory)
        IO.Directory.CreateDirectory(carpeta)
        ' Two starts at once (a file and its folder) write one after the other.
        For intento = 1 To 100
            Try
                Using fichero As New IO.StreamWriter(New IO.FileStream(IO.Path.Combine(carpeta, programa & ".txt"), IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.None))
                    fichero.WriteLine(String.Join(" ", args))
                End Using
                Exit For
            Catch ex As IO.IOException
                Threading.Thread.Sleep(20)
            End Try
        Next
    End Sub
End Module
