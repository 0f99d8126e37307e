' Stand-in for a SIABUC9 module program: it notes in iniciados.txt, beside itself, that it was started, and ends.
Module Modulo
    Sub Main()
        IO.File.AppendAllText(AppDomain.CurrentDomain.BaseDirectory & "iniciados.txt", IO.Path.GetFileName(Environment.GetCommandLineArgs()(0)) & vbCrLf)
    End Sub
End Module
