' Stand-in for the game's converter RugbyCDBExporter.exe, which can't be had here.
' RugbyCDBExporter -e|-i -cdb "<file.cdb>" -rep "<folder>" -l <fr|en|de|it>
' -e writes the database's seven tables as CSV files into the folder, -i builds the database from them.
' The game's format can't be had: this .cdb is plain text, each table as a line [Pays] and so on,
' then the lines of that table's CSV file. Files are UTF-8, as the program's own file functions use under Mono.
Imports System.IO

Module RugbyCDBExporter
    ReadOnly tables As String() = {"Pays", "Poste", "Sponsor", "MaillotCouleur", "Stade", "Rugbymen", "Equipe"}

    Function Main(ByVal args As String()) As Integer
        Dim cdb As String = Nothing
        Dim rep As String = Nothing
        Try
            For i As Integer = 1 To args.Length - 2 Step 2
                If args(i) = "-cdb" Then
                    cdb = args(i + 1)
                ElseIf args(i) = "-rep" Then
                    rep = args(i + 1)
                ElseIf args(i) <> "-l" Then
                    Throw New ArgumentException("unknown argument " & args(i))
                End If
            Next
            If cdb Is Nothing Or rep Is Nothing Then Throw New ArgumentException("-cdb and -rep are needed")
            If args(0) = "-e" Then
                exporter(cdb, rep)
            ElseIf args(0) = "-i" Then
                importer(cdb, rep)
            Else
                Throw New ArgumentException("-e or -i is needed")
            End If
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("RugbyCDBExporter: " & ex.Message)
            Return 1
        End Try
    End Function

    Private Sub exporter(ByVal cdb As String, ByVal rep As String)
        Dim contenu As New Dictionary(Of String, List(Of String))
        Dim table As List(Of String) = Nothing
        For Each ligne As String In File.ReadAllLines(cdb)
            If ligne.StartsWith("[") And ligne.EndsWith("]") Then
                table = New List(Of String)
                contenu(ligne.Substring(1, ligne.Length - 2)) = table
            ElseIf table IsNot Nothing Then
                table.Add(ligne)
            End If
        Next
        For Each nom As String In tables
            If Not contenu.ContainsKey(nom) Then Throw New InvalidDataException(cdb & " has no table [" & nom & "]")
            File.WriteAllLines(Path.Combine(rep, nom & ".csv"), contenu(nom))
        Next
    End Sub

    Private Sub importer(ByVal cdb As String, ByVal rep As String)
        Dim lignes As New List(Of String)
        For Each nom As String In tables
            lignes.Add("[" & nom & "]")
            lignes.AddRange(File.ReadAllLines(Path.Combine(rep, nom & ".csv")))
        Next
        File.WriteAllLines(cdb, lignes)
    End Sub
End Module
