' Holds seven in-memory tables in one DataSet, fills them from semicolon-separated .csv files in
' one directory, writes three of them back, and binds any of them to a Windows Forms DataGrid. The
' constructor builds every table's schema first, and everything else depends on those tables
' existing. load clears each table and refills it by field position, skipping each file's first
' line and turning text into typed values through atoi, atof and atob. traduit renames columns
' between French and English without moving them, which is why the loaders and savers address
' columns only by index. The shared NumberFormatInfo ni, fixed to a "." decimal separator, makes
' atof and ftoa read and write fractional values the same way under any machine culture.
Option Strict Off
Imports System.Globalization
Imports System.Data
Imports Microsoft.VisualBasic

Public Class RugbyDatabase
    ''' <summary>
    ''' The single DataSet that owns all seven tables; BindToDataGrid hands this same object to
    ''' grids, so edits made in a grid change the rows that the save methods write.
    ''' </summary>
    Private dataSet As DataSet
    ''' <summary>
    ''' Each table keeps its id at column 0, and its other columns at fixed positions that the
    ''' loaders, savers and traduit all reach by index.
    ''' </summary>
    Private dtPays, dtPoste, dtSponsor, dtMaillotCouleur, dtStade, dtRugbymen, dtEquipe As DataTable
    ''' <summary>
    ''' Directory of the .csv files, given without a trailing backslash because every loader and
    ''' saver appends "\" and the file name.
    ''' </summary>
    Dim path As String
    ''' <summary>
    ''' Column types shared by the init methods. They must be assigned before any init method runs,
    ''' because the DataColumn(name, type) constructor throws ArgumentNullException for a Nothing
    ''' type.
    ''' </summary>
    Dim szx As Type
    Dim i32x As Type
    Dim f64x As Type
    Dim boolx As Type

    Public Sub New(ByVal _path As String)
        szx = Type.GetType("System.String")
        i32x = Type.GetType("System.Int32")
        ' f64x holds Double, the type atof returns, so the f columns take its result without
        ' conversion.
        f64x = Type.GetType("System.Double")
        boolx = Type.GetType("System.Boolean")

        path = _path
        Me.dataSet = New DataSet()
        ' Every table must exist before load, save, traduit or BindToDataGrid is called, since
        ' those methods use the table fields directly.
        initPays()
        initPoste()
        initMaillotCouleur()
        initStade()
        initRugbymen()
        initEquipe()
        initSponsor()
        ' The installed culture's NumberFormat is read-only, and setting a property on it would
        ' throw InvalidOperationException, so a writable clone is edited instead.
        Me.ni = CType(CultureInfo.InstalledUICulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        ' With "." as the decimal separator, atof reads "12.5" as 12.5 and ftoa writes 12.5 back
        ' as "12.5", whatever the machine's own separator is.
        Me.ni.NumberDecimalSeparator = "."
    End Sub

    ''' <summary>
    ''' Builds a two-column table: an auto-incrementing, unique Int32 id that is the primary key,
    ''' and a Nom text column that traduit later renames.
    ''' </summary>
    Private Sub initPays()
        Me.dtPays = New DataTable("Pays")

        ' Create a new instance of a column of type DataColumn.
        Dim column As DataColumn = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "id"
        column.ReadOnly = False
        column.Unique = True
        ' AutoIncrement only supplies ids for rows added without one; loadPays always sets the id
        ' from the file, so the file's numbers are the ones kept.
        column.AutoIncrement = True
        ' Add the Column to the DataColumnCollection.
        Me.dtPays.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Nom"
        column.AutoIncrement = False
        column.ReadOnly = False
        column.Unique = False

        ' Add the column to the DataColumnCollection
        Me.dtPays.Columns.Add(column)

        ' Create an array for the DataColumn objects that make up the primary key.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Me.dtPays.Columns("id")

        ' Assign the array to the PrimaryKey property of the DataTable.
        Me.dtPays.PrimaryKey = primaryKeyColumns

        Me.dataSet.Tables.Add(Me.dtPays)
    End Sub

    ''' <summary>
    ''' Same id/Nom layout and key rules as Pays; loadSponsor fills it.
    ''' </summary>
    Private Sub initSponsor()
        Me.dtSponsor = New DataTable("Sponsor")

        ' Create a new instance of a column of type DataColumn.
        Dim column As DataColumn = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "id"
        column.ReadOnly = False
        column.Unique = True
        column.AutoIncrement = True
        column.Caption = "blablablabl"
        ' Add the Column to the DataColumnCollection.
        Me.dtSponsor.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Nom"
        column.AutoIncrement = False
        column.Caption = "Nom"
        column.ReadOnly = False
        column.Unique = False

        ' Add the column to the DataColumnCollection
        Me.dtSponsor.Columns.Add(column)

        ' Create an array for the DataColumn objects that make up the primary key.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Me.dtSponsor.Columns("id")

        ' Assign the array to the PrimaryKey property of the DataTable.
        Me.dtSponsor.PrimaryKey = primaryKeyColumns

        Me.dataSet.Tables.Add(Me.dtSponsor)
    End Sub

    ''' <summary>
    ''' Same layout and key as Pays, except that the id column is ReadOnly.
    ''' </summary>
    Private Sub initPoste()
        Me.dtPoste = New DataTable("Poste")

        ' Create a new instance of a column of type DataColumn.
        Dim column As DataColumn = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "id"
        column.ReadOnly = True
        column.Unique = True
        column.AutoIncrement = True
        ' Add the Column to the DataColumnCollection.
        Me.dtPoste.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Nom"
        column.AutoIncrement = False
        column.Caption = "ParentItem"
        column.ReadOnly = False
        column.Unique = False

        ' Add the column to the DataColumnCollection
        Me.dtPoste.Columns.Add(column)

        ' Create an array for the DataColumn objects that make up the primary key.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Me.dtPoste.Columns("id")

        ' Assign the array to the PrimaryKey property of the DataTable.
        Me.dtPoste.PrimaryKey = primaryKeyColumns

        Me.dataSet.Tables.Add(Me.dtPoste)
    End Sub

    Private Sub initMaillotCouleur()
        Me.dtMaillotCouleur = New DataTable("MaillotCouleur")

        ' Create a new instance of a column of type DataColumn.
        Dim column As DataColumn = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "id"
        column.ReadOnly = True
        column.Unique = True
        column.AutoIncrement = True
        ' Add the Column to the DataColumnCollection.
        Me.dtMaillotCouleur.Columns.Add(column)

        column = New DataColumn()
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "Nom"
        column.AutoIncrement = False
        column.Caption = "ParentItem"
        column.ReadOnly = False
        column.Unique = False

        ' Add the column to the DataColumnCollection
        Me.dtMaillotCouleur.Columns.Add(column)

        ' Create an array for the DataColumn objects that make up the primary key.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Me.dtMaillotCouleur.Columns("id")

        ' Assign the array to the PrimaryKey property of the DataTable.
        Me.dtMaillotCouleur.PrimaryKey = primaryKeyColumns

        Me.dataSet.Tables.Add(Me.dtMaillotCouleur)
    End Sub

    ''' <summary>
    ''' Unlike Pays, the id is unique and the key but not auto-incrementing, so every row has to
    ''' bring its own id, which loadStade takes from the file's first field.
    ''' </summary>
    Private Sub initStade()
        Me.dtStade = New DataTable("Stade")

        ' Create a new instance of a column of type DataColumn.
        Dim column As DataColumn = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "id"
        column.ReadOnly = True
        column.Unique = True
        ' Add the Column to the DataColumnCollection.
        Me.dtStade.Columns.Add(column)

        Me.dtStade.Columns.Add(New DataColumn("sVraiNom", szx))
        Me.dtStade.Columns.Add(New DataColumn("sNom", szx))

        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Me.dtStade.Columns("id")

        ' Assign the array to the PrimaryKey property of the DataTable.
        Me.dtStade.PrimaryKey = primaryKeyColumns

        Me.dataSet.Tables.Add(Me.dtStade)
    End Sub

    ''' <summary>
    ''' Builds 42 columns at positions 0 to 41: id, four name strings at 1-4, integers at 5-7 and
    ''' 9-18, a Boolean at 8, fourteen Doubles at 19-32 and nine integers at 33-41. No key or unique
    ''' constraint is set, so duplicate ids load without error.
    ''' </summary>
    Private Sub initRugbymen()
        Me.dtRugbymen = New DataTable("Rugbymen")

        ' Create a new instance of a column of type DataColumn.
        Dim column As DataColumn = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "id"
        column.ReadOnly = True
        ' Add the Column to the DataColumnCollection.
        Me.dtRugbymen.Columns.Add(column)


        Me.dtRugbymen.Columns.Add(New DataColumn("sVraiNom", szx))
        Me.dtRugbymen.Columns.Add(New DataColumn("sVraiPrenom", szx))
        Me.dtRugbymen.Columns.Add(New DataColumn("sNom", szx))
        Me.dtRugbymen.Columns.Add(New DataColumn("sPrenom", szx))
        Me.dtRugbymen.Columns.Add(New DataColumn("Pays", i32x))
        ' Pays rejects DBNull; a row created by NewRow starts with 1 here from DefaultValue until
        ' the loader overwrites it.
        Me.dtRugbymen.Columns("Pays").AllowDBNull = False
        Me.dtRugbymen.Columns("Pays").DefaultValue = 1
        Me.dtRugbymen.Columns.Add(New DataColumn("Equipe", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("EquipeNationale", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("bDispoCarriere", boolx))
        ' bDispoCarriere rejects DBNull, which saveRugbymen depends on when it tests r(8) as a
        ' Boolean.
        Me.dtRugbymen.Columns("bDispoCarriere").AllowDBNull = False
        Me.dtRugbymen.Columns("bDispoCarriere").DefaultValue = False
        Me.dtRugbymen.Columns.Add(New DataColumn("iJour", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iMois", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iAnnee", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iTaille", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iPoids", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("Poste", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("Poste_bis", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("Poste_ter", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iValeur", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iPotentiel", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fAcceleration", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fAgilite", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fVisionJeu", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fPositionnement", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fDetermination", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fPied", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fEndurance", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fMelee", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fPhysique", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fPlaquage", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fVitesse", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fPasse", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fTravailEquipe", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("fForme", f64x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iMeneur", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iMechancete", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iAdresse", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iRecuperation", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iAltruisme", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iCaractere", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iDiscipline", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iResistance", i32x))
        Me.dtRugbymen.Columns.Add(New DataColumn("iResisPression", i32x))

        Me.dataSet.Tables.Add(Me.dtRugbymen)

    End Sub

    ''' <summary>
    ''' Builds 17 columns at positions 0 to 16, in the order loadEquipe reads and saveEquipe writes.
    ''' No key is set; besides the types, the only constraint is the unique sLogo column.
    ''' </summary>
    Private Sub initEquipe()
        Me.dtEquipe = New DataTable("Equipe")

        ' Create a new instance of a column of type DataColumn.
        Dim column As DataColumn = New DataColumn()
        column.DataType = System.Type.GetType("System.Int32")
        column.ColumnName = "id"
        column.ReadOnly = True
        ' Add the Column to the DataColumnCollection.
        Me.dtEquipe.Columns.Add(column)

        Me.dtEquipe.Columns.Add(New DataColumn("sVraiNom", szx))
        Me.dtEquipe.Columns.Add(New DataColumn("sNom", szx))
        Me.dtEquipe.Columns.Add(New DataColumn("sInitiales", szx))
        Me.dtEquipe.Columns.Add(New DataColumn("sLogo", szx))
        ' Two rows with the same sLogo text make Rows.Add in loadEquipe throw ConstraintException.
        Me.dtEquipe.Columns("sLogo").Unique = True
        Me.dtEquipe.Columns.Add(New DataColumn("Pays", i32x))
        Me.dtEquipe.Columns.Add(New DataColumn("Stade", i32x))
        Me.dtEquipe.Columns.Add(New DataColumn("sMaillot", szx))
        Me.dtEquipe.Columns.Add(New DataColumn("iMaillotCouleur", i32x))
        Me.dtEquipe.Columns.Add(New DataColumn("iMaillotExterieurCouleur", i32x))
        Me.dtEquipe.Columns.Add(New DataColumn("bMaillotEcritureNoire", boolx))
        ' Both jersey Boolean columns reject DBNull and default to False, so the If r(10) and If
        ' r(11) tests in saveEquipe always receive a Boolean.
        Me.dtEquipe.Columns("bMaillotEcritureNoire").AllowDBNull = False
        Me.dtEquipe.Columns("bMaillotEcritureNoire").DefaultValue = False
        Me.dtEquipe.Columns.Add(New DataColumn("bMaillotExtNoir", boolx))
        Me.dtEquipe.Columns("bMaillotExtNoir").AllowDBNull = False
        Me.dtEquipe.Columns("bMaillotExtNoir").DefaultValue = False
        Me.dtEquipe.Columns.Add(New DataColumn("Sponsor", i32x))
        Me.dtEquipe.Columns.Add(New DataColumn("fRecetteAn_Sponsor", f64x))
        Me.dtEquipe.Columns.Add(New DataColumn("iNiveau_Equipe", i32x))
        Me.dtEquipe.Columns.Add(New DataColumn("iPrestige_Histoire", i32x))
        Me.dtEquipe.Columns.Add(New DataColumn("sAdresse", szx))

        Me.dataSet.Tables.Add(Me.dtEquipe)
    End Sub

    ''' <summary>
    ''' Renames the non-id columns of all seven tables to French names when langue is "fr" and to
    ''' English names otherwise. Only ColumnName changes; positions, types, constraints and table
    ''' names stay as they are, so loading, saving and grid binding by table name work the same
    ''' after either call.
    ''' </summary>
    Public Sub traduit(ByVal langue As String)
        ' The first pass gives each renamable column a temporary name "col1" to "col41". A
        ' DataColumnCollection refuses a name that another of its columns already has, so clearing
        ' the old names first lets the second pass assign its set in any order. The bounds fit
        ' each table: i = 1 covers the two-column tables, i <= 2 Stade, i <= 16 Equipe and every i
        ' Rugbymen, while column 0 keeps its name.
        For i As Integer = 1 To 41
            Dim colname As String
            colname = "col" & i

            If i = 1 Then
                dtPays.Columns(i).ColumnName = colname
                dtPoste.Columns(i).ColumnName = colname
                dtSponsor.Columns(i).ColumnName = colname
                dtMaillotCouleur.Columns(i).ColumnName = colname
                dtStade.Columns(i).ColumnName = colname
            End If
            If i <= 2 Then
                dtStade.Columns(i).ColumnName = colname
            End If
            If i <= 16 Then
                dtEquipe.Columns(i).ColumnName = colname
            End If
            dtRugbymen.Columns(i).ColumnName = colname
        Next

        ' Any other value, Nothing included, takes the English branch.
        If langue = "fr" Then
            ' The French names are the names the init methods gave, except in the four two-column
            ' tables, where "Nom" becomes "sNom".
            dtPays.Columns(1).ColumnName = "sNom"
            dtPoste.Columns(1).ColumnName = "sNom"
            dtSponsor.Columns(1).ColumnName = "sNom"
            dtMaillotCouleur.Columns(1).ColumnName = "sNom"
            dtStade.Columns(1).ColumnName = "sVraiNom"
            dtStade.Columns(2).ColumnName = "sNom"

            dtRugbymen.Columns(1).ColumnName = "sVraiNom"
            dtRugbymen.Columns(2).ColumnName = "sVraiPrenom"
            dtRugbymen.Columns(3).ColumnName = "sNom"
            dtRugbymen.Columns(4).ColumnName = "sPrenom"
            dtRugbymen.Columns(5).ColumnName = "Pays"
            dtRugbymen.Columns(6).ColumnName = "Equipe"
            dtRugbymen.Columns(7).ColumnName = "EquipeNationale"
            dtRugbymen.Columns(8).ColumnName = "bDispoCarriere"
            dtRugbymen.Columns(9).ColumnName = "iJour"
            dtRugbymen.Columns(10).ColumnName = "iMois"
            dtRugbymen.Columns(11).ColumnName = "iAnnee"
            dtRugbymen.Columns(12).ColumnName = "iTaille"
            dtRugbymen.Columns(13).ColumnName = "iPoids"
            dtRugbymen.Columns(14).ColumnName = "Poste"
            dtRugbymen.Columns(15).ColumnName = "Poste_bis"
            dtRugbymen.Columns(16).ColumnName = "Poste_ter"
            dtRugbymen.Columns(17).ColumnName = "iValeur"
            dtRugbymen.Columns(18).ColumnName = "iPotentiel"
            dtRugbymen.Columns(19).ColumnName = "fAcceleration"
            dtRugbymen.Columns(20).ColumnName = "fAgilite"
            dtRugbymen.Columns(21).ColumnName = "fVisionJeu"
            dtRugbymen.Columns(22).ColumnName = "fPositionnement"
            dtRugbymen.Columns(23).ColumnName = "fDetermination"
            dtRugbymen.Columns(24).ColumnName = "fPied"
            dtRugbymen.Columns(25).ColumnName = "fEndurance"
            dtRugbymen.Columns(26).ColumnName = "fMelee"
            dtRugbymen.Columns(27).ColumnName = "fPhysique"
            dtRugbymen.Columns(28).ColumnName = "fPlaquage"
            dtRugbymen.Columns(29).ColumnName = "fVitesse"
            dtRugbymen.Columns(30).ColumnName = "fPasse"
            dtRugbymen.Columns(31).ColumnName = "fTravailEquipe"
            dtRugbymen.Columns(32).ColumnName = "fForme"
            dtRugbymen.Columns(33).ColumnName = "iMeneur"
            dtRugbymen.Columns(34).ColumnName = "iMechancete"
            dtRugbymen.Columns(35).ColumnName = "iAdresse"
            dtRugbymen.Columns(36).ColumnName = "iRecuperation"
            dtRugbymen.Columns(37).ColumnName = "iAltruisme"
            dtRugbymen.Columns(38).ColumnName = "iCaractere"
            dtRugbymen.Columns(39).ColumnName = "iDiscipline"
            dtRugbymen.Columns(40).ColumnName = "iResistance"
            dtRugbymen.Columns(41).ColumnName = "iResisPression"

            dtEquipe.Columns(1).ColumnName = "sVraiNom"
            dtEquipe.Columns(2).ColumnName = "sNom"
            dtEquipe.Columns(3).ColumnName = "sInitiales"
            dtEquipe.Columns(4).ColumnName = "sLogo"
            dtEquipe.Columns(5).ColumnName = "Pays"
            dtEquipe.Columns(6).ColumnName = "Stade"
            dtEquipe.Columns(7).ColumnName = "sMaillot"
            dtEquipe.Columns(8).ColumnName = "iMaillotCouleur"
            dtEquipe.Columns(9).ColumnName = "iMaillotExterieurCouleur"
            dtEquipe.Columns(10).ColumnName = "bMaillotEcritureNoire"
            dtEquipe.Columns(11).ColumnName = "bMaillotExtNoir"
            dtEquipe.Columns(12).ColumnName = "Sponsor"
            dtEquipe.Columns(13).ColumnName = "fRecetteAn_Sponsor"
            dtEquipe.Columns(14).ColumnName = "iNiveau_Equipe"
            dtEquipe.Columns(15).ColumnName = "iPrestige_Histoire"
            dtEquipe.Columns(16).ColumnName = "sAdresse"
        Else
            ' After this branch, lookups by name must use the new names: for example
            ' dtRugbymen.Columns("Pays") is now called "Country".
            dtPays.Columns(1).ColumnName = "sName"
            dtPoste.Columns(1).ColumnName = "sName"
            dtSponsor.Columns(1).ColumnName = "sName"
            dtMaillotCouleur.Columns(1).ColumnName = "sName"
            dtPoste.Columns(1).ColumnName = "sName"
            dtStade.Columns(1).ColumnName = "sRealName"
            dtStade.Columns(2).ColumnName = "sName"

            dtRugbymen.Columns(1).ColumnName = "sRealName"
            dtRugbymen.Columns(2).ColumnName = "sRealFirstName"
            dtRugbymen.Columns(3).ColumnName = "sName"
            dtRugbymen.Columns(4).ColumnName = "sFirstName"
            dtRugbymen.Columns(5).ColumnName = "Country"
            dtRugbymen.Columns(6).ColumnName = "Team"
            dtRugbymen.Columns(7).ColumnName = "NationalTeam"
            dtRugbymen.Columns(8).ColumnName = "bAvailableForCarrier"
            dtRugbymen.Columns(9).ColumnName = "iDay"
            dtRugbymen.Columns(10).ColumnName = "iMonth"
            dtRugbymen.Columns(11).ColumnName = "iYear"
            dtRugbymen.Columns(12).ColumnName = "iHeight"
            dtRugbymen.Columns(13).ColumnName = "iWeight"
            dtRugbymen.Columns(14).ColumnName = "Position"
            dtRugbymen.Columns(15).ColumnName = "Position_bis"
            dtRugbymen.Columns(16).ColumnName = "Position_ter"
            dtRugbymen.Columns(17).ColumnName = "iValue"
            dtRugbymen.Columns(18).ColumnName = "iPotential"
            dtRugbymen.Columns(19).ColumnName = "fAcceleration"
            dtRugbymen.Columns(20).ColumnName = "fAgility"
            dtRugbymen.Columns(21).ColumnName = "fAwareness"
            dtRugbymen.Columns(22).ColumnName = "fPositioning"
            dtRugbymen.Columns(23).ColumnName = "fWill"
            dtRugbymen.Columns(24).ColumnName = "fFoot"
            dtRugbymen.Columns(25).ColumnName = "fEndurance"
            dtRugbymen.Columns(26).ColumnName = "fScrum"
            dtRugbymen.Columns(27).ColumnName = "fImpact"
            dtRugbymen.Columns(28).ColumnName = "fTackling"
            dtRugbymen.Columns(29).ColumnName = "fSpeed"
            dtRugbymen.Columns(30).ColumnName = "fPassing"
            dtRugbymen.Columns(31).ColumnName = "fTeamWork"
            dtRugbymen.Columns(32).ColumnName = "fFitness"
            dtRugbymen.Columns(33).ColumnName = "iLeader"
            dtRugbymen.Columns(34).ColumnName = "iAggressiveness"
            dtRugbymen.Columns(35).ColumnName = "iSkill"
            dtRugbymen.Columns(36).ColumnName = "iRecuperation"
            dtRugbymen.Columns(37).ColumnName = "iAltruism"
            dtRugbymen.Columns(38).ColumnName = "iTemperament"
            dtRugbymen.Columns(39).ColumnName = "iDiscipline"
            dtRugbymen.Columns(40).ColumnName = "iHardiness"
            dtRugbymen.Columns(41).ColumnName = "iResisPressure"

            dtEquipe.Columns(1).ColumnName = "sRealName"
            dtEquipe.Columns(2).ColumnName = "sName"
            dtEquipe.Columns(3).ColumnName = "sInitials"
            dtEquipe.Columns(4).ColumnName = "sLogo"
            dtEquipe.Columns(5).ColumnName = "Country"
            dtEquipe.Columns(6).ColumnName = "Stadium"
            dtEquipe.Columns(7).ColumnName = "sJerseys"
            dtEquipe.Columns(8).ColumnName = "iJerseysColor"
            dtEquipe.Columns(9).ColumnName = "iAwayJerseysColor"
            dtEquipe.Columns(10).ColumnName = "bJerseysBlackWriting"
            dtEquipe.Columns(11).ColumnName = "bAwayJerseysBlackWriting"
            dtEquipe.Columns(12).ColumnName = "Sponsor"
            dtEquipe.Columns(13).ColumnName = "fReceiptsYear_Sponsor"
            dtEquipe.Columns(14).ColumnName = "iTeamLevel"
            dtEquipe.Columns(15).ColumnName = "iClubPrestige"
            dtEquipe.Columns(16).ColumnName = "sAdress"
        End If
    End Sub

    ''' <summary>
    ''' Replaces the rows of dtPays with the lines of Pays.csv after the first one. Each line is
    ''' split on ";", field 0 goes to id and field 1 to the name, and extra fields are ignored.
    ''' </summary>
    Private Sub loadPays()
        ' premier marks the header line, which is dropped without being read, so the file's header
        ' text is never checked.
        Dim premier As Boolean = True
        ' Clearing first makes a reload replace the rows instead of adding to them, and keeps the
        ' primary key from rejecting ids that are already present.
        dtPays.Clear()

        Dim items() As String
        ' FreeFile returns the next unused VB file number; FileClose at the end releases it for
        ' the next loader.
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Pays.csv", OpenMode.Input, OpenAccess.Read)
        Dim ligne As String
        While Not EOF(fichier)
            ligne = LineInput(fichier)
            If premier Then
                premier = False
            Else
                ' Fields have no quoting, so a ";" inside a value splits that value. A line with
                ' fewer than two fields, such as a blank line, throws IndexOutOfRangeException and
                ' leaves this file for load's Finally to close.
                items = ligne.Split(";")
                Dim r As DataRow = dtPays.NewRow()
                ' The id column is Int32, so the text is converted when it is assigned; text that
                ' is not an integer throws ArgumentException.
                r(0) = items(0)
                r(1) = items(1)
                ' A repeated id throws ConstraintException here. The rows added before it stay in
                ' the table.
                dtPays.Rows.Add(r)
            End If
        End While
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Same steps as loadPays, reading Sponsor.csv into dtSponsor.
    ''' </summary>
    Private Sub loadSponsor()
        Dim premier As Boolean = True
        dtSponsor.Clear()

        Dim items() As String
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Sponsor.csv", OpenMode.Input, OpenAccess.Read)
        Dim ligne As String
        While Not EOF(fichier)
            ligne = LineInput(fichier)
            If premier Then
                premier = False
            Else
                items = ligne.Split(";")
                Dim r As DataRow = dtSponsor.NewRow()
                r(0) = items(0)
                r(1) = items(1)
                dtSponsor.Rows.Add(r)
            End If
        End While
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Same steps as loadPays, reading Poste.csv into dtPoste.
    ''' </summary>
    Private Sub loadPoste()
        Dim premier As Boolean = True
        dtPoste.Clear()

        Dim items() As String
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Poste.csv", OpenMode.Input, OpenAccess.Read)
        Dim ligne As String
        While Not EOF(fichier)
            ligne = LineInput(fichier)
            If premier Then
                premier = False
            Else
                items = ligne.Split(";")
                Dim r As DataRow = dtPoste.NewRow()
                r(0) = items(0)
                r(1) = items(1)
                dtPoste.Rows.Add(r)
            End If
        End While
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Same steps as loadPays, reading MaillotCouleur.csv into dtMaillotCouleur.
    ''' </summary>
    Private Sub loadMaillotCouleur()
        Dim premier As Boolean = True
        dtMaillotCouleur.Clear()

        Dim items() As String
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\MaillotCouleur.csv", OpenMode.Input, OpenAccess.Read)
        Dim ligne As String
        While Not EOF(fichier)
            ligne = LineInput(fichier)
            If premier Then
                premier = False
            Else
                items = ligne.Split(";")
                Dim r As DataRow = dtMaillotCouleur.NewRow()
                r(0) = items(0)
                r(1) = items(1)
                dtMaillotCouleur.Rows.Add(r)
            End If
        End While
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Same steps as loadPays but with three fields: id, then the two name strings. A line with
    ''' fewer than three fields throws.
    ''' </summary>
    Private Sub loadStade()
        Dim premier As Boolean = True
        dtStade.Clear()

        Dim items() As String
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Stade.csv", OpenMode.Input, OpenAccess.Read)
        Dim ligne As String
        While Not EOF(fichier)
            ligne = LineInput(fichier)
            If premier Then
                premier = False
            Else
                items = ligne.Split(";")
                Dim r As DataRow = dtStade.NewRow()
                r(0) = items(0)
                r(1) = items(1)
                r(2) = items(2)
                dtStade.Rows.Add(r)
            End If
        End While
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Needs at least 42 fields per line after the header. Integer fields pass through atoi and
    ''' fields 19-32 through atof, so a malformed number becomes 0 instead of failing the row. Text
    ''' fields are stored as read.
    ''' </summary>
    Private Sub loadRugbymen()
        Dim premier As Boolean = True
        dtRugbymen.Clear()

        Dim items() As String
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Rugbymen.csv", OpenMode.Input, OpenAccess.Read)
        Dim ligne As String
        While Not EOF(fichier)
            ligne = LineInput(fichier)
            If premier Then
                premier = False
            Else
                items = ligne.Split(";")
                Dim r As DataRow = dtRugbymen.NewRow()
                ' Example: "12" gives 12 directly, while "12.7" fails Int32.Parse, is parsed by
                ' atof and rounds to 13.
                r(0) = atoi(items(0))
                r(1) = items(1)
                r(2) = items(2)
                r(3) = items(3)
                r(4) = items(4)
                r(5) = atoi(items(5))
                r(6) = atoi(items(6))
                r(7) = atoi(items(7))
                ' Same rule as atob: only exactly "1" is True, and "0", "true" or an empty field
                ' give False.
                If items(8) = "1" Then
                    r(8) = True
                Else
                    r(8) = False
                End If
                r(9) = atoi(items(9))
                r(10) = atoi(items(10))
                r(11) = atoi(items(11))
                r(12) = atoi(items(12))
                r(13) = atoi(items(13))
                r(14) = atoi(items(14))
                r(15) = atoi(items(15))
                r(16) = atoi(items(16))
                r(17) = atoi(items(17))
                r(18) = atoi(items(18))
                ' atof parses with ni, so "7.5" loads as 7.5 on any machine culture.
                r(19) = atof(items(19))
                r(20) = atof(items(20))
                r(21) = atof(items(21))
                r(22) = atof(items(22))
                r(23) = atof(items(23))
                r(24) = atof(items(24))
                r(25) = atof(items(25))
                r(26) = atof(items(26))
                r(27) = atof(items(27))
                r(28) = atof(items(28))
                r(29) = atof(items(29))
                r(30) = atof(items(30))
                r(31) = atof(items(31))
                r(32) = atof(items(32))
                r(33) = atoi(items(33))
                r(34) = atoi(items(34))
                r(35) = atoi(items(35))
                r(36) = atoi(items(36))
                r(37) = atoi(items(37))
                r(38) = atoi(items(38))
                r(39) = atoi(items(39))
                r(40) = atoi(items(40))
                r(41) = atoi(items(41))

                ' This table has no key, so rows with the same id are all kept.
                dtRugbymen.Rows.Add(r)
            End If
        End While
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Reads Equipe.csv the same way as loadRugbymen but with 17 fields, positions 0-16: text at
    ''' 1-4, 7 and 16, integers through atoi, Booleans at 10-11 through atob, and the Double at 13
    ''' through atof.
    ''' </summary>
    Private Sub loadEquipe()
        Dim premier As Boolean = True
        dtEquipe.Clear()

        Dim items() As String
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Equipe.csv", OpenMode.Input, OpenAccess.Read)
        Dim ligne As String
        While Not EOF(fichier)
            ligne = LineInput(fichier)
            If premier Then
                premier = False
            Else
                items = ligne.Split(";")
                Dim r As DataRow = dtEquipe.NewRow()
                r(0) = atoi(items(0))
                r(1) = items(1)
                r(2) = items(2)
                r(3) = items(3)
                r(4) = items(4)
                r(5) = atoi(items(5))
                r(6) = atoi(items(6))
                r(7) = items(7)
                r(8) = atoi(items(8))
                r(9) = atoi(items(9))
                r(10) = atob(items(10))
                r(11) = atob(items(11))
                r(12) = atoi(items(12))
                r(13) = atof(items(13))
                r(14) = atoi(items(14))
                r(15) = atoi(items(15))
                r(16) = items(16)
                ' Here the unique sLogo column is checked; a repeated logo string throws
                ' ConstraintException.
                dtEquipe.Rows.Add(r)
            End If
        End While
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Loads the seven tables one after another. The tables have no relations between them, so the
    ''' order matters only when a failure occurs: an exception stops the remaining loaders. The
    ''' tables loaded before it keep their new rows, the failing table keeps the rows it read before
    ''' the bad line, and later tables keep what they held before.
    ''' </summary>
    Public Sub load()
        Try
            Me.loadPays()
            Me.loadPoste()
            Me.loadMaillotCouleur()
            Me.loadStade()
            Me.loadRugbymen()
            Me.loadEquipe()
            Me.loadSponsor()
        Finally
            ' A loader that throws skips its own FileClose; this closes the file it left open.
            FileClose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes only Rugbymen, Equipe and Stade back to disk; changes to the other four tables stay
    ''' in memory.
    ''' </summary>
    Public Sub save()
        Me.saveRugbymen()
        Me.saveEquipe()
        Me.saveStade()
    End Sub

    ''' <summary>
    ''' Rewrites Rugbymen.csv from scratch, because Output mode truncates it. It writes a header and
    ''' then one line per row with columns 0-41 in order, which is the layout loadRugbymen reads
    ''' back.
    ''' </summary>
    Public Sub saveRugbymen()
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Rugbymen.csv", OpenMode.Output, OpenAccess.Write)
        Dim r As DataRow
        Dim ns As Integer
        ' The header is only for people reading the file; loadRugbymen skips the first line
        ' without checking it.
        PrintLine(fichier, "RugbymenID;VraiNom;VraiPrenom;Nom;Prenom;Pays;Equipe;EquipeNationale;EtatRugbyman;iJour;iMois;iAnneeNaissance;iTaille;iPoids;fkIDPoste;fkIDPoste_bis;fkIDPoste_ter;iValeur;iPotentiel;fAcceleration;fAgilite;fVisionJeu;fPositionnement;fDetermination;fPied;fEndurance;fMelee;fPhysique;fPlaquage;fVitesse;fPasse;fTravailEquipe;fForme;iMeneur;iMechancete;iAdresse;iRecuperation;iAltruisme;iCaractere;iDiscipline;iResistance;iResisPression")
        For Each r In Me.dtRugbymen.Rows
            ' Under Option Strict Off, the Object r(8) is converted to Boolean at run time. The
            ' column's AllowDBNull = False keeps DBNull out, and writing 1 or 0 matches the "1"
            ' test in loadRugbymen.
            If r(8) Then
                ns = 1
            Else
                ns = 0
            End If
            ' Doubles pass through ftoa so the "." separator is kept; a plain & would format them
            ' with the current culture, for example 12.5 as "12,5" under French settings, which
            ' atof would not read back as 12.5. Text values are written raw, so a ";" inside one
            ' would shift the fields when the file is reloaded.
            PrintLine(fichier, r(0) & ";" & r(1) & ";" & r(2) & ";" & r(3) & ";" & r(4) & ";" & _
                  r(5) & ";" & r(6) & ";" & r(7) & ";" & ns & ";" & r(9) & ";" & r(10) & ";" & _
                  r(11) & ";" & r(12) & ";" & r(13) & ";" & r(14) & ";" & r(15) & ";" & r(16) & ";" & _
                  r(17) & ";" & r(18) & ";" & ftoa(r(19)) & ";" & ftoa(r(20)) & ";" & ftoa(r(21)) & ";" & ftoa(r(22)) & ";" & _
                  ftoa(r(23)) & ";" & ftoa(r(24)) & ";" & ftoa(r(25)) & ";" & ftoa(r(26)) & ";" & ftoa(r(27)) & ";" & ftoa(r(28)) & ";" & _
                  ftoa(r(29)) & ";" & ftoa(r(30)) & ";" & ftoa(r(31)) & ";" & ftoa(r(32)) & ";" & r(33) & ";" & r(34) & ";" & _
                  r(35) & ";" & r(36) & ";" & r(37) & ";" & r(38) & ";" & r(39) & ";" & r(40) & ";" & r(41))
        Next
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Rewrites Equipe.csv with a header and 17 fields per row in column order, the layout
    ''' loadEquipe expects.
    ''' </summary>
    Public Sub saveEquipe()
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Equipe.csv", OpenMode.Output, OpenAccess.Write)
        Dim r As DataRow
        Dim nEcriture As Integer
        Dim nExtNoir As Integer
        PrintLine(fichier, "EquipeID;VraiNomEquipe;NomEquipe;Initiales;Logo;Pays;Stade;Maillot;CouleurMaillot;CouleurMaillotExterieur;MaillotEcritureNoir;MaillotExtEcritureNoir;SponsorPrincipal;RecetteAnneeSponsor;Niveau;PrestigeHistoire;Adresse")
        For Each r In Me.dtEquipe.Rows
            ' Both Booleans are written as 1 or 0 because atob reads back only "1" as True.
            If r(10) Then
                nEcriture = 1
            Else
                nEcriture = 0
            End If
            If r(11) Then
                nExtNoir = 1
            Else
                nExtNoir = 0
            End If
            PrintLine(fichier, r(0) & ";" & r(1) & ";" & r(2) & ";" & r(3) & ";" & r(4) & ";" & _
                      r(5) & ";" & r(6) & ";" & r(7) & ";" & r(8) & ";" & r(9) & ";" & nEcriture & ";" & _
                      nExtNoir & ";" & r(12) & ";" & ftoa(r(13)) & ";" & r(14) & ";" & r(15) & ";" & r(16))
        Next
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' Rewrites Stade.csv as id;VraiNom;Nom per row, matching the three fields loadStade reads.
    ''' </summary>
    Public Sub saveStade()
        Dim fichier As Integer = FreeFile()
        FileOpen(fichier, path + "\Stade.csv", OpenMode.Output, OpenAccess.Write)
        Dim r As DataRow
        PrintLine(fichier, "StadeID;VraiNom;Nom")
        For Each r In Me.dtStade.Rows
            PrintLine(fichier, r(0) & ";" & r(1) & ";" & r(2))
        Next
        FileClose(fichier)
    End Sub

    ''' <summary>
    ''' table is a DataSet table name such as "Rugbymen" or "Equipe". traduit never changes those
    ''' names, so a binding works in either language, and the grid edits the same DataTable objects
    ''' that save writes.
    ''' </summary>
    Public Sub BindToDataGrid(ByRef dg As DataGrid, ByVal table As String)
        dg.SetDataBinding(dataSet, table)
    End Sub

    ''' <summary>
    ''' Writable copy made in New with a "." decimal separator; atof and ftoa share it so that
    ''' reading and writing use one number format.
    ''' </summary>
    Private ni As System.Globalization.NumberFormatInfo

    ' string en decimal. On doit asserer avec les tests pour verifier que ce n est pas une
    ' valeur pourrie venant de l'exterieur
    Public Function atof(ByVal s As String) As Double
        Try
            ' Uses ni with the default Float and AllowThousands styles: "12.5" gives 12.5 and "
            ' -3e2 " gives -300. Nothing, "" or text that does not parse go to the Catch and give
            ' 0, so callers cannot tell a bad field from a real zero.
            Return Double.Parse(s, ni)
        Catch exp As Exception
            Return 0
        End Try
    End Function

    ' Double en string, avec le "." de ni que atof relit, quelle que soit la culture. DBNull
    ' donne une chaine vide, comme la concatenation.
    Private Function ftoa(ByVal d As Object) As String
        Return Convert.ToString(d, ni)
    End Function

    ' string en Int32. On doit asserer avec les tests pour verifier que ce n est pas une
    ' valeur pourrie venant de l'exterieur
    Public Function atoi(ByVal s As String) As Integer
        Try
            ' Int32.Parse uses the current culture and accepts only whole numbers, so "42" returns
            ' 42 here.
            Return Int32.Parse(s)
        Catch exp As Exception
            ' Falls back to atof, and Option Strict Off converts the Double to Integer with CInt's
            ' banker's rounding: "12.7" gives 13, "2.5" gives 2, and "abc" or "" give 0. A value
            ' too large for Int32, such as "3000000000", parses as 3E9, and the conversion throws
            ' OverflowException out of this Catch to the caller.
            Return atof(s)
        End Try
    End Function

    ''' <summary>
    ''' Only the exact text "1" is True; "0", "true", " 1" and Nothing are all False. This matches
    ''' the 1 or 0 that saveEquipe writes.
    ''' </summary>
    Public Function atob(ByVal s As String) As Boolean
        If s = "1" Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
