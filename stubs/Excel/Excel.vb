' Stand-in for Excel, which can't be had here. CreateObject("Excel.Application") finds Application
' by its ProgId in this Excel.dll beside the program, and RugbyExcel drives it by late binding; it
' holds only the members that RugbyExcel and RDBE_Form.Initialize call. Its workbook file is plain
' text: each sheet as a line [Name], then its rows as ";" lines. Files are UTF-8, as the program's own
' file functions use under Mono.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Excel.Application")>
Public Class Application
    ' What Cells.Copy took, for the next Cells.PasteSpecial.
    Friend Shared copie As List(Of String())

    Public Visible As Boolean
    Public DisplayAlerts As Boolean = True
    Public ReadOnly Workbooks As New Workbooks
    Public ReadOnly ActiveWindow As New Window

    ' The workbook added or opened last, until it is closed.
    Public ReadOnly Property ActiveWorkbook As Workbook
        Get
            Return Workbooks.liste(Workbooks.liste.Count - 1)
        End Get
    End Property

    Public Sub Quit()
        Workbooks.liste.Clear()
    End Sub
End Class

Public Class Window
    Public FreezePanes As Boolean
End Class

Public Class Workbooks
    Friend ReadOnly liste As New List(Of Workbook)

    ' A new workbook starts with three sheets, as Excel's does.
    Public Function Add() As Workbook
        Dim wb As New Workbook(Me)
        For i As Integer = 1 To 3
            wb.Worksheets.liste.Add(New Worksheet(wb.Worksheets, "Feuil" & i))
        Next
        Return ouvrir(wb)
    End Function

    Public Function Open(ByVal Filename As String) As Workbook
        Dim wb As New Workbook(Me)
        Dim feuille As Worksheet = Nothing
        For Each ligne As String In File.ReadAllLines(Filename)
            If ligne.StartsWith("[") And ligne.EndsWith("]") Then
                feuille = New Worksheet(wb.Worksheets, ligne.Substring(1, ligne.Length - 2))
                wb.Worksheets.liste.Add(feuille)
            ElseIf feuille IsNot Nothing Then
                feuille.lignes.Add(ligne.Split(";"c))
            End If
        Next
        Return ouvrir(wb)
    End Function

    ' Opens a text file as a new workbook of one sheet, split into cells on ";" when Semicolon is set.
    Public Sub OpenText(ByVal Filename As String, Optional ByVal Semicolon As Boolean = False)
        Dim wb As New Workbook(Me)
        Dim feuille As New Worksheet(wb.Worksheets, Path.GetFileNameWithoutExtension(Filename))
        For Each ligne As String In File.ReadAllLines(Filename)
            feuille.lignes.Add(If(Semicolon, ligne.Split(";"c), New String() {ligne}))
        Next
        wb.Worksheets.liste.Add(feuille)
        ouvrir(wb)
    End Sub

    Private Function ouvrir(ByVal wb As Workbook) As Workbook
        If wb.Worksheets.liste.Count > 0 Then wb.Worksheets.active = wb.Worksheets.liste(0)
        liste.Add(wb)
        Return wb
    End Function
End Class

Public Class Workbook
    Public ReadOnly Worksheets As New Worksheets
    Private ReadOnly classeurs As Workbooks

    Friend Sub New(ByVal _classeurs As Workbooks)
        classeurs = _classeurs
    End Sub

    Public Sub SaveAs(ByVal Filename As String)
        Dim lignes As New List(Of String)
        For Each feuille As Worksheet In Worksheets.liste
            lignes.Add("[" & feuille.Name & "]")
            lignes.AddRange(feuille.texte())
        Next
        File.WriteAllLines(Filename, lignes)
    End Sub

    ' The workbook opened before this one becomes the active one again.
    Public Sub Close()
        classeurs.liste.Remove(Me)
    End Sub
End Class

Public Class Worksheets
    Friend ReadOnly liste As New List(Of Worksheet)
    Friend active As Worksheet

    Public ReadOnly Property Count As Integer
        Get
            Return liste.Count
        End Get
    End Property

    ' A sheet by its number, from 1, or by its name.
    Default Public ReadOnly Property Item(ByVal index As Object) As Worksheet
        Get
            If TypeOf index Is String Then Return liste.Find(Function(f) f.Name = index)
            Return liste(index - 1)
        End Get
    End Property

    ' The new sheet goes before the active one and becomes the active one.
    Public Function Add() As Worksheet
        Dim feuille As New Worksheet(Me, "Feuil" & (liste.Count + 1))
        liste.Insert(liste.IndexOf(active), feuille)
        active = feuille
        Return feuille
    End Function
End Class

Public Class Worksheet
    Public Name As String
    Friend lignes As New List(Of String())
    Private ReadOnly feuilles As Worksheets

    Friend Sub New(ByVal _feuilles As Worksheets, ByVal _name As String)
        feuilles = _feuilles
        Name = _name
    End Sub

    Public Sub Delete()
        feuilles.liste.Remove(Me)
        If feuilles.active Is Me Then feuilles.active = feuilles.liste(0)
    End Sub

    ' Every range stands for the whole sheet: RugbyExcel only selects, copies and pastes.
    Public Function Range(ByVal adresse As String) As Range
        Return New Range(Me)
    End Function

    Public ReadOnly Property Cells As Range
        Get
            Return New Range(Me)
        End Get
    End Property

    ' Writes this sheet alone in 6, Excel's CSV, the one format RugbyExcel asks for: "," between cells,
    ' and a cell that holds "," or a quote in quotes, its quotes doubled.
    Public Sub SaveAs(ByVal Filename As String, ByVal FileFormat As Integer)
        File.WriteAllLines(Filename, lignes.ConvertAll(Function(cellules) String.Join(",", cellules.Select(AddressOf csv))))
    End Sub

    Private Shared Function csv(ByVal cellule As String) As String
        If cellule.Contains(",") Or cellule.Contains("""") Then Return """" & cellule.Replace("""", """""") & """"
        Return cellule
    End Function

    Friend Function texte() As List(Of String)
        Return lignes.ConvertAll(Function(cellules) String.Join(";", cellules))
    End Function
End Class

Public Class Range
    Private ReadOnly feuille As Worksheet

    Friend Sub New(ByVal _feuille As Worksheet)
        feuille = _feuille
    End Sub

    Public Sub [Select]()
    End Sub

    Public Sub Copy()
        Application.copie = New List(Of String())(feuille.lignes)
    End Sub

    Public Sub PasteSpecial()
        feuille.lignes = New List(Of String())(Application.copie)
    End Sub
End Class
