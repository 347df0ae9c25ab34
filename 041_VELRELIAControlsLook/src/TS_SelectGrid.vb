''' <summary>
''' A TS_Grid listing choices (an id in the query's first column, a label in the next) with a
''' check box per row: Valeur is the checked ids as SQL values separated by ',', ready for an
''' "IN (...)"; AllValeur is the same for every row. Charger(Requete, ...) lists a query's rows,
''' Charger(TypeGrille) one of the usual lists, for the establishment Etab.
''' </summary>
Public Class TS_SelectGrid
    Inherits TS_Grid

    Public Enum TypeGrille
        ModePaiement
        Compte
        TypeAvance
        Source
        SourceAide
        EditionSubventionMotifAbsence
        par_Etab
        ' Noms que les écrans emploient pour ces listes
        MoyPaiement = ModePaiement
        ModePaiementEncaissement = ModePaiement
        grpCompteEncaissPaiement = ModePaiement
        TypeSelect = ModePaiement
        Compte_Debit = Compte
        CompteCredit = Compte
        COMPTEETAB = Compte
        grpCompteEncaissCompte = Compte
        PlanComptableAvecContentieux = Compte
        Type_Avance = TypeAvance
        _ELRETRATypeAvance = TypeAvance
        EditionSource = Source
        AideSource = SourceAide
        ' Listes dont aucun appelant ne dit la table
        Liste_Prelev = 101
        gridEditionContentieuxPeriode
        EditionSubventionCaisse
        EditionFondDotation_BoursePart
        EditionConditionRecouvrement_BourseTaux
    End Enum

    ' La colonne à cocher : B_SELECT, le nom que les écrans lisent après Charger (062 frmEncaiss, 074
    ' frmOpposition, 034 Import) et que TS_Grid reconnaît.
    Private Const COLONNE_SELECT As String = "B_SELECT"

    Public Property Etab As Long
    Public Property Appli As VELRELIA.[Global].Appli
    ''' <summary>Check box in the header of the check column (the grid always shows it).</summary>
    Public Property CheckBoxOnColumnHeaderGrid As Boolean

    Private _TextGrid As String = ""

    ''' <summary>Title of the list: the caption of its label column.</summary>
    Public Property TextGrid() As String
        Get
            Return _TextGrid
        End Get
        Set(ByVal Value As String)
            _TextGrid = If(Value, "")
            Titrer()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property NbLignes() As Integer
        Get
            Return Me.Rows.Count
        End Get
    End Property

    Private Sub Titrer()
        If _TextGrid <> "" AndAlso Me.Bands.Count > 0 AndAlso Me.Bands(0).Columns.Count > 2 Then
            Me.Bands(0).Columns(2).Header.Caption = _TextGrid
        End If
    End Sub

    ''' <summary>Lists the rows of Requete; the captions are read as NomForm.Colonne in rm.</summary>
    Public Sub Charger(ByVal Requete As String, ByVal NomForm As String, ByVal rm As System.Resources.ResourceManager)
        Dim ds As New DataSet
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(Requete, "Liste", ds) Then
            MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim col As New DataColumn(COLONNE_SELECT, GetType(Boolean))
        col.DefaultValue = False
        ds.Tables(0).Columns.Add(col)
        col.SetOrdinal(0)
        For Each row As DataRow In ds.Tables(0).Rows
            row(COLONNE_SELECT) = False
        Next
        ' The ids keep their type, so that Valeur gives a number as a number (the callers CLng its parts);
        ' the other columns are text, as RempliGrid gives them (screens write formatted amounts in them).
        Dim t As DataTable = ds.Tables(0).Clone()
        For i As Integer = 2 To t.Columns.Count - 1
            If t.Columns(i).DataType IsNot GetType(Boolean) Then t.Columns(i).DataType = GetType(String)
        Next
        For Each row As DataRow In ds.Tables(0).Rows
            t.ImportRow(row)
        Next
        ds = New DataSet
        ds.Tables.Add(t)
        RempliGrid(ds, False, False, True)
        SetSelectColonne(COLONNE_SELECT)
        Dim Bande As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.Bands(0)
        Bande.Columns(1).Hidden = True
        If rm IsNot Nothing Then
            For Each uCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In Bande.Columns
                Dim Libelle As String = Nothing
                Try
                    Libelle = rm.GetString(NomForm & "." & uCol.Key)
                Catch
                End Try
                If Not String.IsNullOrEmpty(Libelle) Then uCol.Header.Caption = Libelle
            Next
        End If
        Titrer()
    End Sub

    Public Sub Charger(ByVal Type As TypeGrille)
        Charger(Type, False)
    End Sub

    ''' <summary>Tous lists the entries of every establishment, not only Etab's.</summary>
    Public Sub Charger(ByVal Type As TypeGrille, ByVal Tous As Boolean)
        Dim FiltreEtab As String = ""
        If Not Tous Then
            If Etab <> 0 Then
                FiltreEtab = " AND TSC_CompteEtab.Etab_Id = " & Etab
            Else
                FiltreEtab = " AND TSC_CompteEtab.Etab_Id IN (" & VELRELIA.[Global].Autorisation.GetListEtab() & ")"
            End If
        End If
        Dim ParCompte As String = " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id FROM TSC_CompteEtab WHERE TSC_CompteEtab.Compte_Id = {0}.Compte_Id" & FiltreEtab & ")"
        Dim Requete As String
        Select Case Type
            Case TypeGrille.ModePaiement
                Requete = "SELECT MoyPaiement_Id, MoyPaiement_Lib FROM TSC_MoyPaiement" & String.Format(ParCompte, "TSC_MoyPaiement") & " ORDER BY MoyPaiement_Lib"
            Case TypeGrille.Compte
                Requete = "SELECT Compte_Id, Compte_Lib FROM TSC_Compte" & String.Format(ParCompte, "TSC_Compte") & " ORDER BY Compte_Lib"
            Case TypeGrille.TypeAvance
                Requete = "SELECT TypeAvance_Id, TypeAvance_Lib FROM ELRETRA_TypeAvance" & String.Format(ParCompte, "ELRETRA_TypeAvance") & " ORDER BY TypeAvance_Num"
            Case TypeGrille.Source
                Requete = "SELECT Source_Id, Source_Lib FROM ELRETRA_Source" & String.Format(ParCompte, "ELRETRA_Source") & " ORDER BY Source_Lib"
            Case TypeGrille.SourceAide
                Requete = "SELECT Source_Id, Source_Lib FROM AID_Source" & String.Format(ParCompte, "AID_Source") & " ORDER BY Source_Lib"
            Case TypeGrille.EditionSubventionMotifAbsence
                Requete = "SELECT SubventionMotif_Id, SubventionMotif_Lib FROM ELRETRA_SubventionMotif WHERE NOT COALESCE(SubventionMotif_Supprime, False) ORDER BY SubventionMotif_Lib"
            Case TypeGrille.par_Etab
                Requete = "SELECT Etab_Id, Etab_Nom FROM TSF_Etab WHERE Etab_Id IN (" & VELRELIA.[Global].Autorisation.GetListEtab() & ") ORDER BY Etab_Id"
            Case Else
                Throw New NotSupportedException(Type.ToString)
        End Select
        Charger(Requete, Me.Name, Nothing)
    End Sub

    Public Function RowChecked(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        Return row.Cells(COLONNE_SELECT).Value IsNot DBNull.Value AndAlso CBool(row.Cells(COLONNE_SELECT).Value)
    End Function

    ''' <summary>The id of a row as an SQL value: a number as it is, a text between quotes.</summary>
    Private Shared Function ValeurSQL(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow) As String
        Dim Valeur As Object = row.Cells(1).Value
        If TypeOf Valeur Is String Then Return Conversion.Convert.ToTxtBDD(CStr(Valeur))
        Return Convert.ToString(Valeur, Globalization.CultureInfo.InvariantCulture)
    End Function

    Private Function Liste(ByVal Tous As Boolean) As ArrayList
        Dim Valeurs As New ArrayList
        If Me.Bands.Count = 0 OrElse Not Me.Bands(0).Columns.Exists(COLONNE_SELECT) Then Return Valeurs
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.Rows
            If Tous OrElse RowChecked(row) Then Valeurs.Add(ValeurSQL(row))
        Next
        Return Valeurs
    End Function

    <System.ComponentModel.Browsable(False)> _
    Public Property Valeur() As String
        Get
            Return String.Join(",", Liste(False).ToArray())
        End Get
        Set(ByVal Value As String)
            Me.ValeurArray = New ArrayList(If(Value, "").Split(","c))
        End Set
    End Property

    ''' <summary>The checked ids, one SQL value each; setting it checks the rows whose id it holds.</summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property ValeurArray() As ArrayList
        Get
            Return Liste(False)
        End Get
        Set(ByVal Value As ArrayList)
            If Value Is Nothing OrElse Me.Bands.Count = 0 OrElse Not Me.Bands(0).Columns.Exists(COLONNE_SELECT) Then Exit Property
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.Rows
                row.Cells(COLONNE_SELECT).Value = Value.Contains(ValeurSQL(row))
            Next
            Me.UpdateData()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property AllValeur() As String
        Get
            Return String.Join(",", Liste(True).ToArray())
        End Get
    End Property

    ''' <summary>The checked rows as a list: the id as value, the label as text.</summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ValeurValueList() As Infragistics.Win.ValueList
        Get
            Dim vList As New Infragistics.Win.ValueList
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.Rows
                If RowChecked(row) Then vList.ValueListItems.Add(row.Cells(1).Value, row.Cells(2).Text)
            Next
            Return vList
        End Get
    End Property

End Class
