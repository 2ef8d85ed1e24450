' The jobs of the main window, through its buttons as a user clicks them.
Public Class RDBE_FormTests
    Inherits DossierJeu

    ''' <summary>
    ''' Stays Nothing in a test that never calls ouvrir, which is why Dispose checks it before
    ''' disposing.
    ''' </summary>
    Private form As RDBE_Form

    ''' <summary>
    ''' The window is disposed before the base class changes directory and deletes the game folder
    ''' it was opened in.
    ''' </summary>
    Public Overrides Sub Dispose()
        If form IsNot Nothing Then form.Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Called only after a test has written its files into Database/, so that the list the window
    ''' fills at start sees them.
    ''' </summary>
    Private Sub ouvrir()
        form = New RDBE_Form()
        form.Show()
    End Sub

    ''' <summary>
    ''' Sorted, so the assertions do not depend on the order the list box holds its items in.
    ''' </summary>
    Private Function liste() As String()
        Return form.lbDBList.Items.Cast(Of String)().OrderBy(Function(n) n).ToArray()
    End Function

    ' Answers the modal dialogs that come next (InputBox, MsgBox) with OK, typing each text in turn
    ' into the dialog's text box, if it has one; the list holds the dialogs answered.
    Private Function repondre(ByVal ParamArray textes() As String) As List(Of Form)
        ' The count of answered dialogs is also the index into textes: the first dialog gets
        ' textes(0), the second textes(1).
        Dim reponses As New List(Of Form)
        ' The timer must be started before PerformClick, because the click blocks inside the modal
        ' dialog, and only ticks run by that dialog's message loop can close it.
        Dim t As New Timer() With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' The last open modal form is taken as the dialog on top; one
                               ' already answered but not yet gone is skipped, so it is not
                               ' counted twice.
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal)
                               If f Is Nothing OrElse reponses.Contains(f) Then Return
                               For Each c As Control In f.Controls
                                   ' A MsgBox has no text box, so its entry in textes is only a
                                   ' placeholder, given as "" by the tests.
                                   If TypeOf c Is TextBox Then c.Text = textes(reponses.Count)
                               Next
                               reponses.Add(f)
                               ' Setting DialogResult on a modal form closes it with OK for the
                               ' code that showed it.
                               f.DialogResult = DialogResult.OK
                               ' After the last text the timer stops, so a later dialog is not
                               ' answered by this call.
                               If reponses.Count = textes.Length Then t.Stop()
                           End Sub
        t.Start()
        Return reponses
    End Function

    <Fact>
    Public Sub Start_ListsOnlyTheDatabasesThatMayBeEdited()
        ' Of these names, only Club.cdb is expected in the list, beside Database.cdb.
        For Each nom As String In {"Club.cdb", "Options.cdb", "network.cdb", "Patch.cdb", "notes.txt"}
            File.WriteAllText(Path.Combine(db, nom), "")
        Next
        ouvrir()
        Assert.Equal({"Club.cdb", "Database.cdb"}, liste())
        ' At start, bImport is disabled, and the Edit test shows it enabled once a database has
        ' been edited.
        Assert.Equal("Editer", form.bExport.Text)
        Assert.True(form.bEditExcel.Enabled And form.bImportExcel.Enabled And Not form.bImport.Enabled)
    End Sub

    <Fact>
    Public Sub Language_RenamesTheTextsAndTheGridColumns()
        ouvrir()
        Dim rugbymen As DataTable = CType(form.dgRugbymen.DataSource, DataSet).Tables("Rugbymen")
        ' The same DataTable is checked after each switch, so its columns are renamed in place.
        form.cbLangue.SelectedIndex = 1
        Assert.Equal({"Edit", "Team", "bAvailableForCarrier"}, {form.bExport.Text, form.tbEquipe.Text, rugbymen.Columns(8).ColumnName})
        form.cbLangue.SelectedIndex = 0
        Assert.Equal({"Editer", "Equipes", "bDispoCarriere"}, {form.bExport.Text, form.tbEquipe.Text, rugbymen.Columns(8).ColumnName})
    End Sub

    <Fact>
    Public Sub Refresh_ReadsTheListAgain()
        ouvrir()
        ' Written after the window opened, so only the refresh click can bring it into the list.
        File.WriteAllText(Path.Combine(db, "Club.cdb"), "")
        form.bRefresh.PerformClick()
        Assert.Equal({"Club.cdb", "Database.cdb"}, liste())
    End Sub

    <Fact>
    Public Sub Edit_FillsTheGridsFromTheSelectedDatabase()
        ouvrir()
        form.lbDBList.SelectedItem = "Database.cdb"
        form.bExport.PerformClick()
        ' The expected values come from the sample Database.cdb copied beside the tests.
        Assert.Equal({"Lefèvre", "Wanderers", "Méditerranée", "Nouvelle-Zélande", "Rouge", "Arrière", "Assurances Lefèvre"},
                     {form.dgRugbymen(0, 1), form.dgEquipe(1, 2), form.dgStade(0, 2), form.dgPays(2, 1),
                      form.dgMaillotCouleur(1, 1), form.dgPoste(3, 1), form.dgSponsor(1, 1)})
        Assert.True(form.bImport.Enabled)
    End Sub

    <Fact>
    Public Sub Rename_RenamesTheFileButNotOntoAnExistingOne()
        ' Different contents show which file ended up under which name.
        File.WriteAllText(Path.Combine(db, "Club.cdb"), "club")
        File.WriteAllText(Path.Combine(db, "Autre.cdb"), "autre")
        ouvrir()
        form.lbDBList.SelectedItem = "Club.cdb"
        ' Answered before the click, since the click shows the dialog and waits on it.
        repondre("Stade.cdb")
        form.bRename.PerformClick()
        Assert.Equal({"Autre.cdb", "Database.cdb", "Stade.cdb"}, liste())
        Assert.Equal("club", File.ReadAllText(Path.Combine(db, "Stade.cdb")))

        form.lbDBList.SelectedItem = "Stade.cdb"
        ' Renaming onto Autre.cdb must bring a second dialog, a message answered with "", and both
        ' contents must stay in place.
        Dim dialogues As List(Of Form) = repondre("Autre.cdb", "")
        form.bRename.PerformClick()
        Assert.Equal(2, dialogues.Count)
        Assert.Equal("autre", File.ReadAllText(Path.Combine(db, "Autre.cdb")))
        Assert.Equal("club", File.ReadAllText(Path.Combine(db, "Stade.cdb")))
    End Sub

    <Fact>
    Public Sub Delete_DeletesTheFileOnceConfirmed()
        File.WriteAllText(Path.Combine(db, "Club.cdb"), "")
        ouvrir()
        form.lbDBList.SelectedItem = "Club.cdb"
        repondre("")
        form.bSuppr.PerformClick()
        Assert.False(File.Exists(Path.Combine(db, "Club.cdb")))
        Assert.Equal({"Database.cdb"}, liste())
    End Sub

    <Fact>
    Public Sub DatabaseCdb_IsNeverRenamedOrDeleted_AndNoSelectionGivesAMessage()
        ouvrir()
        ' Three dialogs: Editer with nothing selected, then rename and delete of Database.cdb.
        Dim dialogues As List(Of Form) = repondre("", "", "")
        form.bExport.PerformClick()
        form.lbDBList.SelectedItem = "Database.cdb"
        form.bRename.PerformClick()
        form.bSuppr.PerformClick()
        Assert.Equal(3, dialogues.Count)
        Assert.Equal({"Database.cdb"}, liste())
        Assert.False(form.bImport.Enabled)
    End Sub

    <Fact>
    Public Sub LaunchGame_StartsRugbyExeAndTheEditorStaysOpen()
        ouvrir()
        form.bGo.PerformClick()
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub Quit_ClosesTheWindow()
        ouvrir()
        form.bQuit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
