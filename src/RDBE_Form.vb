''' <summary>
''' Windows form that lists the game's database files (.cdb) from a Database folder and lets the
''' user edit them in seven DataGrids, save, rename or delete them, move their data to and from
''' Excel, and launch the game. An external RugbyCDBExporter.exe, run with "-e" on a chosen .cdb, is
''' followed by RugbyDatabase.load or RugbyExcel.load; writing goes the other way, with rdb.save or
''' RugbyExcel.save followed by the exporter run with "-i" on the target .cdb. verifDatabase gates
''' each file operation, and the langue field drives messages, captions and the exporter's "-l"
''' argument.
''' </summary>
Public Class RDBE_Form

    ''' <summary>
    ''' Blocks the calling thread; used only by the polling loop in ExecuterCommandeDOS, so the UI
    ''' thread is held while an external program runs.
    ''' </summary>
    Private Shared Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub

    ''' <summary>
    ''' Initialize must come after InitializeComponent because it sets dialogs, the list box and the
    ''' language combo box created there.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Ajoutez une initialisation quelconque après l'appel InitializeComponent()
        Initialize()
    End Sub

    ''' <summary>
    ''' Message keys passed to getTradMsg; each value picks one branch there.
    ''' </summary>
    Const MSG_NOSELECT As Integer = 1
    Const MSG_ASKDELETE As Integer = 2
    Const MSG_ASKRENAME As Integer = 3
    Const MSG_INVALIDDB As Integer = 4
    Const MSG_FILEEXISTS As Integer = 5
    Const MSG_NOCDB As Integer = 6
    Const MSG_NOEXPORT As Integer = 7
    Const MSG_CHARGE As Integer = 8
    Const MSG_EDIT As Integer = 9
    Const MSG_SAVE As Integer = 10

    ''' <summary>
    ''' Holds "fr", "en", "de" or "it", set only in cbLangue_SelectedIndexChanged.
    ''' </summary>
    Dim langue As String    'Langue de l'interface
    Dim dbPath As String    'Répertoire contenant toutes les bases de données
    ''' <summary>
    ''' Shown after "Edit - " in the gbEdit caption; starts as "..." until a database is loaded.
    ''' </summary>
    Dim curDb As String    'Base de données en cours de traitement

    Dim gamePath As String
    Dim rdb As RugbyDatabase


    Private Sub bQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only "fr" gets its own wording; "en", "de", "it" and any other code all fall through to the
    ''' same English text.
    ''' </summary>
    Private Function getTradMsg(ByVal idMsg As Integer) As String
        Dim msg As String

        If (idMsg = MSG_NOSELECT) Then
            If (langue = "fr") Then
                msg = "Vous n'avez pas sélectionné de base de données."
            ElseIf (langue = "en") Then
                msg = "No database selected."
            ElseIf (langue = "de") Then
                msg = "No database selected."
            Else
                msg = "No database selected."
            End If
        ElseIf (idMsg = MSG_ASKDELETE) Then
            If (langue = "fr") Then
                msg = "Supprimer la base de données ?"
            ElseIf (langue = "en") Then
                msg = "Delete database ?"
            ElseIf (langue = "de") Then
                msg = "Delete database ?"
            Else
                msg = "Delete database ?"
            End If
        ElseIf (idMsg = MSG_ASKRENAME) Then
            If (langue = "fr") Then
                msg = "Renommer la base de donnée"
            ElseIf (langue = "en") Then
                msg = "Rename database"
            ElseIf (langue = "de") Then
                msg = "Rename database"
            Else
                msg = "Rename database"
            End If
        ElseIf (idMsg = MSG_INVALIDDB) Then
            If (langue = "fr") Then
                msg = "Vous ne pouvez pas modifier cette base de données."
            ElseIf (langue = "en") Then
                msg = "You can't modify this database."
            ElseIf (langue = "de") Then
                msg = "You can't modify this database."
            Else
                msg = "You can't modify this database."
            End If
        ElseIf (idMsg = MSG_FILEEXISTS) Then
            If (langue = "fr") Then
                msg = "Ce fichier existe déjà."
            ElseIf (langue = "en") Then
                msg = "This file already exists."
            ElseIf (langue = "de") Then
                msg = "This file already exists."
            Else
                msg = "This file already exists."
            End If
        ElseIf (idMsg = MSG_NOCDB) Then
            If (langue = "fr") Then
                msg = "Vous devez enregistrer votre fichier en .cdb."
            ElseIf (langue = "en") Then
                msg = "You must save your file with a .cdb extension."
            ElseIf (langue = "de") Then
                msg = "You must save your file with a .cdb extension."
            Else
                msg = "You must save your file with a .cdb extension."
            End If
        ElseIf (idMsg = MSG_NOEXPORT) Then
            If (langue = "fr") Then
                msg = "Vous ne pouvez pas exporter cette base de données."
            ElseIf (langue = "en") Then
                msg = "You can't export this database."
            ElseIf (langue = "de") Then
                msg = "You can't export this database."
            Else
                msg = "You can't export this database."
            End If
        ElseIf (idMsg = MSG_CHARGE) Then
            If (langue = "fr") Then
                msg = "Chargement en cours..."
            ElseIf (langue = "en") Then
                msg = "Loading..."
            ElseIf (langue = "de") Then
                msg = "Loading..."
            Else
                msg = "Loading..."
            End If
        ElseIf (idMsg = MSG_SAVE) Then
            If (langue = "fr") Then
                msg = "Sauvegarde en cours..."
            ElseIf (langue = "en") Then
                msg = "Saving..."
            ElseIf (langue = "de") Then
                msg = "Saving..."
            Else
                msg = "Saving..."
            End If
        ElseIf (idMsg = MSG_EDIT) Then
            If (langue = "fr") Then
                msg = "Edition"
            ElseIf (langue = "en") Then
                msg = "Edit"
            ElseIf (langue = "de") Then
                msg = "Edit"
            Else
                msg = "Edit"
            End If
        End If

        Return msg
    End Function

    ''' <summary>
    ''' Combo index 0 selects French captions; every other index gets English captions, and the code
    ''' becomes "en" for 1, "de" for 2 and "it" for 3 or higher.
    ''' </summary>
    Private Sub cbLangue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbLangue.SelectedIndexChanged
        If (cbLangue.SelectedIndex = 0) Then
            langue = "fr"

            'Changement de la langue du formulaire
            lLangue.Text = "Langue"
            bExport.Text = "Editer"
            lEdit.Text = "Sélectionnez une base de données à éditer"
            bImport.Text = "Sauvegarder"
            bRefresh.Text = "Actualiser"
            bRename.Text = "Renommer"
            bSuppr.Text = "Supprimer"
            bQuit.Text = "Quitter"
            FolderBrowserDialog.Description = "Dans ce dossier, seront générés tous les fichiers CSV exportés des bases de données."
            GroupBox.Text = "Bases de données"
            bImportExcel.Text = "Importer d'Excel"
            bEditExcel.Text = "Exporter pour Excel"
            bGo.Text = "Lancer le jeu"
            tbRugbymen.Text = "Rugbymen"
            tbEquipe.Text = "Equipes"
            tbStade.Text = "Stades"
            tbMaillotCouleur.Text = "Couleurs Maillots"
            tbSponsor.Text = "Sponsors"
            tbPays.Text = "Pays"
            tbPoste.Text = "Postes"
        Else
            lLangue.Text = "Language"
            bExport.Text = "Edit"
            lEdit.Text = "Select a database to edit"
            bImport.Text = "Save"
            bRefresh.Text = "Refresh"
            bRename.Text = "Rename"
            bSuppr.Text = "Delete"
            bQuit.Text = "Quit"
            FolderBrowserDialog.Description = "This directory will contain all CSV file exported from databases."
            GroupBox.Text = "Databases"
            bImportExcel.Text = "Import from Excel"
            bEditExcel.Text = "Export to Excel"
            bGo.Text = "Launch Game"
            tbRugbymen.Text = "Rugbymen"
            tbEquipe.Text = "Team"
            tbStade.Text = "Stadium"
            tbMaillotCouleur.Text = "Jersey colors"
            tbSponsor.Text = "Sponsor"
            tbPays.Text = "Country"
            tbPoste.Text = "Position"

            If (cbLangue.SelectedIndex = 1) Then
                langue = "en"
            ElseIf (cbLangue.SelectedIndex = 2) Then
                langue = "de"
            Else
                langue = "it"
            End If
        End If

        ' Refreshes the caption so the "Edit" prefix follows the new language.
        gbEdit.Text = getTradMsg(MSG_EDIT) & " - " & curDb

        ' The grids are detached before rdb.traduit runs and rebound by table name afterwards, so
        ' they pick up whatever traduit leaves in the tables. This handler first fires from
        ' Initialize, so rdb must already exist by then.
        rdb.BindToDataGrid(Me.dgRugbymen, "")
        rdb.BindToDataGrid(Me.dgEquipe, "")
        rdb.BindToDataGrid(Me.dgStade, "")
        rdb.BindToDataGrid(Me.dgMaillotCouleur, "")
        rdb.BindToDataGrid(Me.dgPoste, "")
        rdb.BindToDataGrid(Me.dgPays, "")
        rdb.BindToDataGrid(Me.dgSponsor, "")

        rdb.traduit(langue)

        rdb.BindToDataGrid(Me.dgRugbymen, "Rugbymen")
        rdb.BindToDataGrid(Me.dgEquipe, "Equipe")
        rdb.BindToDataGrid(Me.dgStade, "Stade")
        rdb.BindToDataGrid(Me.dgMaillotCouleur, "MaillotCouleur")
        rdb.BindToDataGrid(Me.dgPoste, "Poste")
        rdb.BindToDataGrid(Me.dgPays, "Pays")
        rdb.BindToDataGrid(Me.dgSponsor, "Sponsor")
    End Sub


    ''' <summary>
    ''' Starts the program and polls every 100 ms until it exits, so callers can rely on the
    ''' exporter's output being complete when this returns; P.Close then releases the process
    ''' handle.
    ''' </summary>
    Private Sub ExecuterCommandeDOS(ByVal exe As String, ByVal args As String)
        Dim P As Process = Process.Start(exe, args)
        Do
            Sleep(100)
        Loop Until P.HasExited()
        P.Close()
    End Sub


    ''' <summary>
    ''' Save button: asks for a target .cdb, preset to the selected list entry, and writes the
    ''' current grid data into it.
    ''' </summary>
    Private Sub bImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bImport.Click
        If (lbDBList.SelectedIndex <> -1) Then
            SaveFileDialog.FileName = lbDBList.SelectedItem
        Else
            SaveFileDialog.FileName = ""
        End If

        SaveFileDialog.Filter = "Base de données PRM 2005 (*.cdb)|*.cdb"

        If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            ' With export False, "Database.cdb" and the reserved files are refused as targets.
            If (verifDatabase(SaveFileDialog.FileName, False, False)) Then

                Cursor.Current = Cursors.WaitCursor
                lEdit.Text = getTradMsg(MSG_SAVE)
                tabControl.Hide()
                lEdit.Show()
                ' Repaints now, since the UI thread is about to block on rdb.save and the exporter
                ' and the "Saving..." label would otherwise not appear.
                Refresh()

                rdb.save()

                ' The "-i" call runs only after rdb.save has returned, so the exporter works on
                ' what was just written into dbPath.
                ExecuterCommandeDOS(dbPath & "\RugbyCDBExporter.exe", "-i -cdb """ & SaveFileDialog.FileName & """ -rep """ & dbPath & """ -l " & langue)

                RefreshDBListe()

                lEdit.Hide()
                tabControl.Show()

                ' Keeps only the file name for the caption, e.g. "C:\Game\Database\My.cdb" splits
                ' on "\" and its last element is "My.cdb".
                Dim tab_path As String() = Split(SaveFileDialog.FileName, "\")
                curDb = tab_path(UBound(tab_path))
                gbEdit.Text = getTradMsg(MSG_EDIT) & " - " & curDb

                Cursor.Current = Cursors.Arrow

                ' Reloads the grids from the file just written, so what is shown matches the saved
                ' .cdb.
                export(SaveFileDialog.FileName)
            End If
        End If
    End Sub

    Private Sub bRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRename.Click
        If (lbDBList.SelectedIndex <> -1) Then
            If (verifDatabase(lbDBList.SelectedItem, False, False)) Then
                ' The prompt is prefilled with the current name; Cancel also yields "", which ends
                ' here.
                Dim dbnewname As String = InputBox(getTradMsg(MSG_ASKRENAME), , lbDBList.SelectedItem)

                If (dbnewname = "") Then Return

                ' The new name must pass the same checks (".cdb" suffix, not reserved) and differ
                ' from the old one, otherwise nothing happens.
                If (verifDatabase(dbnewname, False, False) And (dbnewname <> lbDBList.SelectedItem)) Then
                    ' Any exception from Rename, not only an existing target, is reported as the
                    ' file-exists message.
                    Try
                        Rename(dbPath & "\" & lbDBList.SelectedItem, dbPath & "\" & dbnewname)
                        ' Keeps the edit caption's name in step if the open database was the one
                        ' renamed.
                        If (curDb = lbDBList.SelectedItem) Then
                            curDb = dbnewname
                        End If
                        RefreshDBListe()
                    Catch ex As Exception
                        MsgBox(getTradMsg(MSG_FILEEXISTS))
                    End Try
                End If
            End If
        Else
            MsgBox(getTradMsg(MSG_NOSELECT))
        End If
    End Sub

    Private Sub bSuppr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSuppr.Click
        If (lbDBList.SelectedIndex <> -1) Then
            If (verifDatabase(lbDBList.SelectedItem, False, False)) Then
                If (MsgBox(getTradMsg(MSG_ASKDELETE), MsgBoxStyle.OKCancel) = MsgBoxResult.Ok) Then
                    ' Deletes the file permanently after the OK answer; the grids and curDb are
                    ' left as they were.
                    Kill(dbPath & "\" & lbDBList.SelectedItem)
                    RefreshDBListe()
                End If
            End If
        Else
            MsgBox(getTradMsg(MSG_NOSELECT))
        End If
    End Sub

    '-----------------------------------------------------------------------------
    ' Fonction permettant de vérifier que le fichier est une BDD Pro Rugby
    ' et notamment qu'il n'est pas les fichiers réseaux, option....
    Private Function verifDatabase(ByVal dbName As String, ByVal export As Boolean, ByVal quiet As Boolean)
        ' The suffix test is case-sensitive, so "My.CDB" fails here.
        If (Microsoft.VisualBasic.Right(dbName, 4) <> ".cdb") Then
            If (Not quiet) Then
                MsgBox(getTradMsg(MSG_NOCDB))
            End If
            Return False
        End If

        ' Substring tests, so any name containing one of these, such as "MyPatch.cdb", is refused
        ' whatever the export flag.
        If (dbName.IndexOf("network.cdb") <> -1 Or _
            dbName.IndexOf("Options.cdb") <> -1 Or _
            dbName.IndexOf("OriginalOptions.cdb") <> -1 Or _
            dbName.IndexOf("Patch.cdb") <> -1) Then
            ' The export flag only chooses which message is shown; quiet suppresses both.
            If (export And Not quiet) Then
                MsgBox(getTradMsg(MSG_NOEXPORT))
            ElseIf (Not quiet) Then
                MsgBox(getTradMsg(MSG_INVALIDDB))
            End If
            Return False
        End If

        ' "Database.cdb" passes when export is True (editing, Excel export) but fails as a write
        ' target, e.g. verifDatabase("Database.cdb", True, True) is True while
        ' verifDatabase("Database.cdb", False, False) is False with a message.
        If (dbName.IndexOf("Database.cdb") <> -1 And Not (export)) Then
            If (Not quiet) Then
                MsgBox(getTradMsg(MSG_INVALIDDB))
            End If
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Edit button: loads the selected database into the grids; export True lets "Database.cdb" be
    ''' opened.
    ''' </summary>
    Private Sub bExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bExport.Click
        If (lbDBList.SelectedIndex <> -1) Then
            If (verifDatabase(lbDBList.SelectedItem, True, False)) Then
                curDb = lbDBList.SelectedItem
                export(dbPath & "\" & lbDBList.SelectedItem)
            End If
        Else
            MsgBox(getTradMsg(MSG_NOSELECT))
        End If
    End Sub

    ''' <summary>
    ''' Loads a .cdb into the grids: detaches them, runs the exporter with "-e" on the file, then
    ''' rdb.load, then rebinds each grid to its table.
    ''' </summary>
    Private Sub export(ByVal dbname As String)

        Cursor.Current = Cursors.WaitCursor

        lEdit.Text = getTradMsg(MSG_CHARGE)
        tabControl.Hide()
        lEdit.Show()
        ' Repaints before the blocking exporter call so the "Loading..." label is visible while
        ' the UI thread waits.
        Refresh()

        rdb.BindToDataGrid(Me.dgRugbymen, "")
        rdb.BindToDataGrid(Me.dgEquipe, "")
        rdb.BindToDataGrid(Me.dgStade, "")
        rdb.BindToDataGrid(Me.dgMaillotCouleur, "")
        rdb.BindToDataGrid(Me.dgPoste, "")
        rdb.BindToDataGrid(Me.dgPays, "")
        rdb.BindToDataGrid(Me.dgSponsor, "")

        ExecuterCommandeDOS(dbPath & "\RugbyCDBExporter.exe", "-e -cdb """ & dbname & """ -rep """ & dbPath & """ -l " & langue)

        ' Repaints again after the long wait, before the potentially slow rdb.load.
        Refresh()
        rdb.load()

        rdb.BindToDataGrid(Me.dgRugbymen, "Rugbymen")
        rdb.BindToDataGrid(Me.dgEquipe, "Equipe")
        rdb.BindToDataGrid(Me.dgStade, "Stade")
        rdb.BindToDataGrid(Me.dgMaillotCouleur, "MaillotCouleur")
        rdb.BindToDataGrid(Me.dgPoste, "Poste")
        rdb.BindToDataGrid(Me.dgPays, "Pays")
        rdb.BindToDataGrid(Me.dgSponsor, "Sponsor")

        lEdit.Hide()
        tabControl.Show()

        Cursor.Current = Cursors.Arrow

        Me.gbEdit.Text = getTradMsg(MSG_EDIT) & " - " & curDb

        ' Save is switched on only here, once the grids hold loaded data for rdb.save to write.
        bImport.Enabled = True
    End Sub

    Private Sub Initialize()
        ' The working directory at startup is taken as the game folder; databases are expected in
        ' its "Database" subfolder.
        gamePath = CurDir()
        dbPath = CurDir() & "\Database"
        SaveFileDialog.InitialDirectory = dbPath
        OpenFileDialog.InitialDirectory = dbPath

        ' The list refresh does not use rdb, so it can run before rdb is created.
        RefreshDBListe()
        curDb = "..."

        rdb = New RugbyDatabase(dbPath)

        ' Probes for an installed Excel by creating and quitting an automation object; if that
        ' fails, both Excel buttons are disabled.
        Try
            Dim oExcel As Object
            oExcel = CreateObject("Excel.Application")
            oExcel.quit()
            oExcel = Nothing
        Catch ex As Exception
            bImportExcel.Enabled = False
            bEditExcel.Enabled = False
        End Try

        ' Setting the index raises cbLangue_SelectedIndexChanged, which uses rdb, so this must
        ' stay after rdb is created.
        cbLangue.SelectedIndex = 0
    End Sub

    Private Sub RefreshDBListe()
        Dim base As String

        ' Dir with no arguments in the loop continues this same search, so no other Dir call may
        ' run between iterations; verifDatabase does not call it.
        base = Dir(dbPath & "\*.cdb", FileAttribute.Directory)

        lbDBList.Items.Clear()

        Do While base <> ""
            ' Quiet check with export True, so "Database.cdb" is listed but the reserved files are
            ' silently skipped.
            If verifDatabase(base, True, True) Then
                lbDBList.Items.Add(base)
            End If
            base = Dir()
        Loop
    End Sub

    Private Sub bRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bRefresh.Click
        RefreshDBListe()
    End Sub

    Private Sub bEditExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bEditExcel.Click
        If (lbDBList.SelectedIndex <> -1) Then
            If (verifDatabase(lbDBList.SelectedItem, True, False)) Then
                curDb = lbDBList.SelectedItem
                exportExcel(dbPath & "\" & lbDBList.SelectedItem)
            End If
        Else
            MsgBox(getTradMsg(MSG_NOSELECT))
        End If
    End Sub

    ''' <summary>
    ''' Exports the chosen .cdb to an Excel file: the default name appends ".xls" to the list entry,
    ''' e.g. "My.cdb" becomes "My.cdb.xls".
    ''' </summary>
    Private Sub exportExcel(ByVal dbname As String)
        If (lbDBList.SelectedIndex <> -1) Then
            SaveFileDialog.FileName = lbDBList.SelectedItem & ".xls"
        Else
            SaveFileDialog.FileName = ""
        End If

        SaveFileDialog.Filter = "Données Excel pour PRM 2005 (*.cdb.xls)|*.cdb.xls"

        If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            Cursor.Current = Cursors.WaitCursor
            ' The exporter runs with "-e" before RugbyExcel.load reads from dbPath; the grids and
            ' rdb are not touched.
            ExecuterCommandeDOS(dbPath & "\RugbyCDBExporter.exe", "-e -cdb """ & dbname & """ -rep """ & dbPath & """ -l " & langue)
            Refresh()

            Dim RugbyEx As RugbyExcel = New RugbyExcel(dbPath, SaveFileDialog.FileName, True)
            RugbyEx.hide()
            RugbyEx.load()

            ' The wait cursor is cleared before RugbyEx.show, so the workbook appears once loading
            ' is done.
            Cursor.Current = Cursors.Arrow

            RugbyEx.show()
        End If
    End Sub

    ''' <summary>
    ''' Excel import: first the source .xls, then the target .cdb, which must pass the write checks.
    ''' </summary>
    Private Sub bImportExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bImportExcel.Click
        OpenFileDialog.Filter = "Données Excel pour PRM 2005 (*.cdb.xls)|*.cdb.xls"

        If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
            If (lbDBList.SelectedIndex <> -1) Then
                SaveFileDialog.FileName = lbDBList.SelectedItem
            Else
                SaveFileDialog.FileName = ""
            End If

            SaveFileDialog.Filter = "Base de données PRM 2005 (*.cdb)|*.cdb"

            If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
                If (verifDatabase(SaveFileDialog.FileName, False, False)) Then
                    Cursor.Current = Cursors.WaitCursor
                    Refresh()

                    Dim RugbyEx As RugbyExcel = New RugbyExcel(dbPath, OpenFileDialog.FileName, False)
                    RugbyEx.hide()
                    ' RugbyEx.save must complete and the object be destroyed before the "-i"
                    ' exporter run uses what was written in dbPath.
                    RugbyEx.save()
                    RugbyEx.Destroy()

                    ExecuterCommandeDOS(dbPath & "\RugbyCDBExporter.exe", "-i -cdb """ & SaveFileDialog.FileName & """ -rep """ & dbPath & """ -l " & langue)

                    ' Only the file list is refreshed; the grids and curDb keep showing the
                    ' previously loaded database.
                    RefreshDBListe()

                    Cursor.Current = Cursors.Arrow
                End If
            End If
        End If
    End Sub

    Private Sub bGo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bGo.Click
        ' Starts Rugby.exe from the game folder without waiting for it to exit.
        Process.Start(gamePath & "\Rugby.exe")
    End Sub
End Class
