' Saving and loading the tables, through RugbyDatabase and the converter as RDBE_Form joins them.
Public Class RugbyDatabaseTests
    Inherits DossierJeu

    ''' <summary>
    ''' Each table of attendu is compared row by row, by values in order, with lu's table of the
    ''' same name.
    ''' </summary>
    Private Shared Sub memesTables(ByVal attendu As DataSet, ByVal lu As DataSet)
        For Each table As DataTable In attendu.Tables
            Assert.Equal(table.Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray),
                         lu.Tables(table.TableName).Rows.Cast(Of DataRow)().Select(Function(r) r.ItemArray))
        Next
    End Sub

    <Fact>
    Public Sub Save_WritesTheChangesIntoANewDatabase()
        ' Fills Database/ with the CSV files that RugbyDatabase reads.
        convertir("-e", "Database.cdb")
        Dim rdb As New RugbyDatabase(db)
        rdb.load()
        ' The edits below reach save through the DataSet the grid was bound to.
        Dim modifie As DataSet = tables(rdb)
        modifie.Tables("Rugbymen").Rows(1)(1) = "Martin"
        modifie.Tables("Equipe").Rows(0)(10) = True
        modifie.Tables("Stade").Rows(1)(2) = "Le Parc"
        ' Under a culture with a decimal comma, as the game's French players have.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The old culture is restored even if save throws, as later tests on this thread run under
        ' it.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Try
            rdb.save()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        ' Club.cdb is built from the files save wrote, then exported again, with the old CSV files
        ' deleted first, so the reload comes from Club.cdb alone.
        convertir("-i", "Club.cdb")

        convertir("-e", "Club.cdb")
        Dim relu As New RugbyDatabase(db)
        relu.load()
        memesTables(modifie, tables(relu))
    End Sub

    <Fact>
    Public Sub Excel_ExportThenImportCarriesAChangedPlayerIntoANewDatabase()
        convertir("-e", "Database.cdb")
        Dim origine As New RugbyDatabase(db)
        origine.load()
        Dim classeur As String = Path.Combine(db, "Database.cdb.xls")
        ' True exports the tables into the workbook; the instance made with False reads it back.
        Dim export As New RugbyExcel(db, classeur, True)
        export.hide()
        export.load()
        Dim texte As String = File.ReadAllText(classeur)
        Assert.Equal({"[Rugbymen]", "[Equipes]", "[Divisions]", "[Postes]", "[Pays]", "[Stades]", "[CouleursMaillots]", "[Sponsors]"},
                     File.ReadAllLines(classeur).Where(Function(l) l.StartsWith("[")))
        ' Rows are cells joined by ";", so the player's line starts "1;Lefèvre;"; only the name
        ' changes.
        File.WriteAllText(classeur, texte.Replace(vbLf & "1;Lefèvre;", vbLf & "1;Lefort;"))

        Dim import As New RugbyExcel(db, classeur, False)
        import.hide()
        import.save()
        import.Destroy()
        convertir("-i", "Club.cdb")

        convertir("-e", "Club.cdb")
        Dim relu As New RugbyDatabase(db)
        relu.load()
        ' The original tables, with the same change, are what the new database must hold.
        tables(origine).Tables("Rugbymen").Rows(0)(1) = "Lefort"
        memesTables(tables(origine), tables(relu))
    End Sub

    <Fact>
    Public Sub Load_SkipsTheHeaderAndReadsBadFieldsAsZeroOrFalse()
        ' A header line and one row each: load must skip the header, leaving one row per table.
        For Each nom As String In {"Pays", "Poste", "Sponsor", "MaillotCouleur", "Stade"}
            File.WriteAllLines(Path.Combine(db, nom & ".csv"), {"id;Nom;Nom2", "1;Un;Une"})
        Next
        ' "7.6" must read as 8, "x" as 0, "2" as False, "2.5" as 2, "" as 0.0 and "12.5" as 12.5.
        Dim joueur As String() = Enumerable.Repeat("1", 42).ToArray()
        joueur(0) = "7.6"
        joueur(5) = "x"
        joueur(8) = "2"
        joueur(9) = "2.5"
        joueur(19) = ""
        joueur(20) = "12.5"
        File.WriteAllLines(Path.Combine(db, "Rugbymen.csv"), {"entete", String.Join(";", joueur)})
        ' Fields 10, 11 and 13 are "1", "true" and "abc", expected as True, False and 0.0.
        File.WriteAllLines(Path.Combine(db, "Equipe.csv"), {"entete", "1;a;b;c;logo;1;1;m;1;1;1;true;1;abc;1;1;adr"})
        Dim rdb As New RugbyDatabase(db)
        rdb.load()
        Dim lu As DataSet = tables(rdb)

        Assert.Equal({1, 1, 1, 1, 1, 1, 1}, lu.Tables.Cast(Of DataTable)().Select(Function(t) t.Rows.Count))
        Assert.Equal(New Object() {8, 0, False, 2, 0.0, 12.5}, lu.Tables("Rugbymen").Rows(0).ItemArray.Where(Function(v, i) {0, 5, 8, 9, 19, 20}.Contains(i)))
        Assert.Equal(New Object() {True, False, 0.0}, lu.Tables("Equipe").Rows(0).ItemArray.Skip(10).Take(4).Where(Function(v, i) i <> 2))
    End Sub
End Class
