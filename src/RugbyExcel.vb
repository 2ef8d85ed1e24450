''' <summary>
''' Runs a late-bound Excel instance to keep rugby data both in a workbook and in
''' semicolon-separated CSV files in one folder. The constructor starts Excel and either builds a
''' fresh workbook with eight named sheets or opens an existing one, keeping sheet references in
''' fields. load fills seven sheets from their CSV files and then saves the workbook, while save
''' writes three sheets back out as CSV. Destroy quits the Excel process that the constructor
''' started.
''' </summary>
Public Class RugbyExcel
    ''' <summary>
    ''' Every method reaches Excel through this object, so it must not be used after Destroy sets it
    ''' to Nothing.
    ''' </summary>
    Dim app As Object
    Dim wb As Object

    Dim wsPays As Object
    Dim wsPoste As Object
    Dim wsSponsor As Object
    Dim wsMaillotCouleur As Object
    Dim wsStade As Object
    Dim wsRugbymen As Object
    Dim wsEquipe As Object
    Dim wsDivision As Object

    ''' <summary>
    ''' path is the folder that holds the CSV files; savepath is the full workbook file name, which
    ''' is opened when bNew is False and written by load.
    ''' </summary>
    Dim path As String
    Dim savepath As String

    Sub New(ByVal _path As String, ByVal _filename As String, ByVal bNew As Boolean)
        path = _path
        savepath = _filename

        app = CreateObject("Excel.Application")

        If bNew Then
            wb = app.Workbooks.Add

            ' Excel will not delete a workbook's last sheet, so one sheet is kept and renamed as a
            ' placeholder until the real sheets exist.
            While wb.WorkSheets.Count <> 1
                wb.WorkSheets(1).Delete()
            End While


            wb.WorkSheets(1).Name = "ToDelete"


            ' Worksheets.Add with no arguments inserts before the active sheet and activates the
            ' new one, so the tabs end up in reverse order, with Rugbymen first and Sponsors last.
            wsSponsor = wb.Worksheets.Add
            wsSponsor.Name = "Sponsors"

            wsMaillotCouleur = wb.Worksheets.Add
            wsMaillotCouleur.Name = "CouleursMaillots"

            wsStade = wb.Worksheets.Add
            wsStade.Name = "Stades"

            wsPays = wb.Worksheets.Add
            wsPays.Name = "Pays"

            wsPoste = wb.Worksheets.Add
            wsPoste.Name = "Postes"

            wsDivision = wb.Worksheets.Add
            wsDivision.Name = "Divisions"

            wsEquipe = wb.Worksheets.Add
            wsEquipe.Name = "Equipes"
            ' FreezePanes applies at the selected cell of the active window, and the new sheet is
            ' active, so C2 keeps row 1 and columns A–B in view.
            wsEquipe.Range("C2:C2").Select()
            app.ActiveWindow.FreezePanes = True

            wsRugbymen = wb.Worksheets.Add
            wsRugbymen.Name = "Rugbymen"
            ' D2 keeps row 1 and columns A–C in view.
            wsRugbymen.Range("D2:D2").Select()
            app.ActiveWindow.FreezePanes = True

            wb.WorkSheets("ToDelete").Delete()

        Else
            ' In this branch only three sheet fields are bound.
            wb = app.Workbooks.Open(savepath)
            wsRugbymen = wb.Worksheets("Rugbymen")
            wsEquipe = wb.Worksheets("Equipes")
            wsStade = wb.Worksheets("Stades")
        End If

    End Sub

    Public Sub Destroy()
        app.Quit()
        app = Nothing
    End Sub

    Public Sub show()
        app.Visible = True
    End Sub

    Public Sub hide()
        app.Visible = False
    End Sub

    Public Sub load()
        ' With alerts off, closing the CSV workbooks and replacing savepath do not raise prompts;
        ' the last line of this method turns them back on.
        app.DisplayAlerts = False

        Dim wf As Loading
        wf = New Loading
        wf.Show()

        wf.lText.Text = "Loading Equipe..."
        wf.Refresh()
        ' OpenText splits each line on ";" into columns and makes the text file the
        ' ActiveWorkbook. The following lines copy its whole sheet through the clipboard to A1 of
        ' the target, then close it before the next file opens.
        app.Workbooks.OpenText(Filename:=path & "\Equipe.csv", Semicolon:=True)
        app.ActiveWorkbook.Worksheets(1).Cells.Copy()
        wsEquipe.Cells.PasteSpecial()
        app.ActiveWorkbook.Close()
        wsEquipe.Range("A1:A1").Select()

        wf.lText.Text = "Loading Rugbymen..."
        wf.Refresh()
        app.Workbooks.OpenText(Filename:=path & "\Rugbymen.csv", Semicolon:=True)
        app.ActiveWorkbook.Worksheets(1).Cells.Copy()
        wsRugbymen.Cells.PasteSpecial()
        app.ActiveWorkbook.Close()
        wsRugbymen.Range("A1:A1").Select()

        wf.lText.Text = "Loading Pays..."
        wf.Refresh()
        app.Workbooks.OpenText(Filename:=path & "\Pays.csv", Semicolon:=True)
        app.ActiveWorkbook.Worksheets(1).Cells.Copy()
        wsPays.Cells.PasteSpecial()
        app.ActiveWorkbook.Close()
        wsPays.Range("A1:A1").Select()

        wf.lText.Text = "Loading Sponsor..."
        wf.Refresh()
        app.Workbooks.OpenText(Filename:=path & "\Sponsor.csv", Semicolon:=True)
        app.ActiveWorkbook.Worksheets(1).Cells.Copy()
        wsSponsor.Cells.PasteSpecial()
        app.ActiveWorkbook.Close()
        wsSponsor.Range("A1:A1").Select()

        wf.lText.Text = "Loading Poste..."
        wf.Refresh()
        app.Workbooks.OpenText(Filename:=path & "\Poste.csv", Semicolon:=True)
        app.ActiveWorkbook.Worksheets(1).Cells.Copy()
        wsPoste.Cells.PasteSpecial()
        app.ActiveWorkbook.Close()
        wsPoste.Range("A1:A1").Select()

        wf.lText.Text = "Loading MaillotCouleur..."
        wf.Refresh()
        app.Workbooks.OpenText(Filename:=path & "\MaillotCouleur.csv", Semicolon:=True)
        app.ActiveWorkbook.Worksheets(1).Cells.Copy()
        wsMaillotCouleur.Cells.PasteSpecial()
        app.ActiveWorkbook.Close()
        wsMaillotCouleur.Range("A1:A1").Select()

        wf.lText.Text = "Loading Stade..."
        wf.Refresh()
        app.Workbooks.OpenText(Filename:=path & "\Stade.csv", Semicolon:=True)
        app.ActiveWorkbook.Worksheets(1).Cells.Copy()
        wsStade.Cells.PasteSpecial()
        app.ActiveWorkbook.Close()
        wsStade.Range("A1:A1").Select()

        ' Sauvegarde
        wb.SaveAs(savepath)

        wf.Close()

        app.DisplayAlerts = True

    End Sub

    Public Sub save()
        app.DisplayAlerts = False

        ' 6 is Excel's CSV format, and sheet-level SaveAs writes only that sheet. Its fields are
        ' separated by ",", so each file is then written again with the ";" that load and the
        ' converter read.
        wsEquipe.SaveAs(path & "\Equipe.csv", 6)
        pointVirgule(path & "\Equipe.csv")
        wsRugbymen.SaveAs(path & "\Rugbymen.csv", 6)
        pointVirgule(path & "\Rugbymen.csv")
        wsStade.SaveAs(path & "\Stade.csv", 6)
        pointVirgule(path & "\Stade.csv")

    End Sub

    Private Sub pointVirgule(ByVal fichierCsv As String)
        Dim lignes As New List(Of String)
        ' The file is read fully into lignes and closed before it is reopened for Output, which
        ' empties it. For example, a,"b,c",d becomes a;b,c;d.
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, fichierCsv, OpenMode.Input, OpenAccess.Read)
        While Not EOF(fichier)
            ' A field that holds "," comes in quotes, which the parser takes off.
            Dim lecteur As New FileIO.TextFieldParser(New IO.StringReader(LineInput(fichier)))
            lecteur.SetDelimiters(",")
            lecteur.TrimWhiteSpace = False
            lignes.Add(String.Join(";", lecteur.ReadFields()))
        End While
        FileClose(fichier)
        fichier = FreeFile()
        FileOpen(fichier, fichierCsv, OpenMode.Output, OpenAccess.Write)
        For Each ligne As String In lignes
            PrintLine(fichier, ligne)
        Next
        FileClose(fichier)
    End Sub
End Class
