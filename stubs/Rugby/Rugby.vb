' Stand-in for the game Rugby.exe, which can't be had here: it only says that it started, and where.
Module Rugby
    Sub Main()
        Console.WriteLine("Rugby (stand-in for the game) started in " & CurDir())
    End Sub
End Module
