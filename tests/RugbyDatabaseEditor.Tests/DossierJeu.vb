<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A game folder of its own for a test, made the working directory as the program expects: the sample
' Database.cdb, the converter stand-in in Database/ and the game stand-in, all copied beside the tests.
Public MustInherit Class DossierJeu
    Implements IDisposable

    Protected ReadOnly jeu As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly db As String = Path.Combine(jeu, "Database")

    Protected Sub New()
        Dim ici As String = AppDomain.CurrentDomain.BaseDirectory
        Directory.CreateDirectory(db)
        File.Copy(Path.Combine(ici, "Database.cdb"), Path.Combine(db, "Database.cdb"))
        File.Copy(Path.Combine(ici, "RugbyCDBExporter.exe"), Path.Combine(db, "RugbyCDBExporter.exe"))
        File.Copy(Path.Combine(ici, "Rugby.exe"), Path.Combine(jeu, "Rugby.exe"))
        ChDir(jeu)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        ChDir(Path.GetTempPath())
        Directory.Delete(jeu, True)
    End Sub

    ' Runs the converter on a database of Database/ as RDBE_Form does, -e or -i. Before -e the CSV
    ' files are deleted, so that what is loaded next comes from that database alone.
    Protected Sub convertir(ByVal mode As String, ByVal cdb As String)
        If mode = "-e" Then
            For Each csv As String In Directory.GetFiles(db, "*.csv")
                File.Delete(csv)
            Next
        End If
        Dim p As Process = Process.Start(Path.Combine(db, "RugbyCDBExporter.exe"), mode & " -cdb """ & Path.Combine(db, cdb) & """ -rep """ & db & """ -l fr")
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
    End Sub

    ' The tables of a RugbyDatabase, reached through a grid as the program binds them.
    Protected Shared Function tables(ByVal rdb As RugbyDatabase) As DataSet
        Dim grille As New DataGrid()
        rdb.BindToDataGrid(grille, "")
        Return grille.DataSource
    End Function
End Class
