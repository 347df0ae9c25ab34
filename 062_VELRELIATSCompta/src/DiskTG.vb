' Holds the settings for one TG disk run (establishment, disk type, dates, format, labels, zip
' flag) and a table of host rows, and produces the disk through validation followed by generation.
' GenererDiskTG validates with IsConfigOk(False) and then calls Generer on the rows already in
' DataHote. RegenererDiskTG first reloads DataHote from the TSC_DiskTG records of the
' establishment, keeping the current table's columns. It then validates with IsConfigOk(True) and
' calls Generer. HasVirementEnAttente tells whether TSC_DiskTG already holds records that match
' the current disk type.
Option Strict Off
Option Explicit On 

Imports System.Int32
Imports System.Int64
Imports System.Decimal
Imports VELRELIA.Global.Variables

Partial Public Class DiskTG
    Dim sPaymentInfIdFrst As String
    Dim sPaymentInfIdRcur As String


#Region "VISUEL PROPERTIES"

    Dim _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal Value As Integer)
            _Etab_Id = Value
        End Set
    End Property

    Dim _EtabDisk_Id As Integer
    Public Property EtabDisk_Id() As Integer
        Get
            Return _EtabDisk_Id
        End Get
        Set(ByVal Value As Integer)
            _EtabDisk_Id = Value
        End Set
    End Property

    Dim _TypeDisk As TypeDiskTG
    Public Property TypeDisk() As TypeDiskTG
        Get
            Return _TypeDisk
        End Get
        Set(ByVal Value As TypeDiskTG)
            _TypeDisk = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing and is set up by InitDataTable in the constructor; RegenererDiskTG reads
    ''' its Columns, so it must hold a table before that call.
    ''' </summary>
    Dim _dtHote As DataTable = Nothing
    Public Property DataHote() As DataTable
        Get
            Return _dtHote
        End Get
        Set(ByVal Value As DataTable)
            _dtHote = Value
        End Set
    End Property

    Dim _DateCompens As Date
    Public Property DateCompens() As Date
        Get
            Return _DateCompens
        End Get
        Set(ByVal Value As Date)
            _DateCompens = Value
        End Set
    End Property

    Dim _DateSeance As Date
    Public Property DateSeance() As Date
        Get
            Return _DateSeance
        End Get
        Set(ByVal Value As Date)
            _DateSeance = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to BDF when the caller never sets FormatDisk.
    ''' </summary>
    Dim _FormatDisk As FormatDiskTG = FormatDiskTG.BDF
    Public Property FormatDisk() As FormatDiskTG
        Get
            Return _FormatDisk
        End Get
        Set(ByVal Value As FormatDiskTG)
            _FormatDisk = Value
        End Set
    End Property

    Dim _Journal_Detail As String = ""
    Public Property Journal_Detail() As String
        Get
            Return _Journal_Detail
        End Get
        Set(ByVal Value As String)
            _Journal_Detail = Value
        End Set
    End Property

    Dim _MessageReleveBancaire As String = ""
    Public Property MessageReleveBancaire() As String
        Get
            Return _MessageReleveBancaire
        End Get
        Set(ByVal Value As String)
            _MessageReleveBancaire = Value
        End Set
    End Property

    Dim _Reference2 As String = ""
    Public Property Reference2() As String
        Get
            Return _Reference2
        End Get
        Set(ByVal Value As String)
            _Reference2 = Value
        End Set
    End Property

    Dim _CompresserZip As Boolean = False
    Public Property CompresserZip() As Boolean
        Get
            Return _CompresserZip
        End Get
        Set(ByVal Value As Boolean)
            _CompresserZip = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' InitDataTable runs here, so every instance has its host table prepared before any property
    ''' is set.
    ''' </summary>
    Sub New()
        MyBase.New()

        'init la gestion des datas
        InitDataTable()
    End Sub


    ''' <summary>
    ''' Chaining to Me.New keeps the table setup ahead of the disk type assignment.
    ''' </summary>
    Sub New(ByVal _TypeDiskTG As TypeDiskTG)
        Me.New()

        Me.TypeDisk = _TypeDiskTG

    End Sub


    'GEN disk
    Public Function GenererDiskTG() As Boolean

        'teste les champs obligatoires
        If Not IsConfigOk(False) Then Return False

        'genere
        Return Generer()
    End Function


    'REGEN DISK
    Public Function RegenererDiskTG() As Boolean
        Dim Col As DataColumn
        Dim dsHote As New DataSet

        'requete de sélection des hotes
        Dim _sSQLHote As String = "SELECT TSF_Hote.Hote_Id, " & _
                    "TSF_Hote.Hote_Elenom || ' ' || TSF_Hote.Hote_Elepre As Hote_NomPrenom "
        ' The SELECT list copies the current table's columns, so the reloaded table has the same
        ' shape; for example columns Hote_Id, Hote_NomPrenom, Regime_Libelle append only ",
        ' Regime_Libelle". The comparison ignores case, and the appended names are unqualified, so
        ' each must resolve in one of the four joined tables.
        For Each Col In _dtHote.Columns
            Select Case Col.ColumnName.ToLower
                Case "Hote_Id".ToLower, "Hote_NomPrenom".ToLower
                    'ne pas ajouter ces champs, ils ont dèjá été ajoutés pas le select ci-dessus
                Case Else
                    _sSQLHote &= ", " & Col.ColumnName
            End Select
        Next
        _sSQLHote &= " FROM TSC_DiskTG "
        _sSQLHote &= "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        _sSQLHote &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        _sSQLHote &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' The filter on TSF_Hote.Etab_Id drops TSC_DiskTG rows that have no matching host, despite
        ' the LEFT JOIN, and GetWhereCondition's text is appended directly after it.
        _sSQLHote &= " WHERE TSF_Hote.Etab_Id = " & _Etab_Id
        _sSQLHote &= Me.GetWhereCondition()
        _sSQLHote &= " ORDER BY TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre"

        'récupére la liste des hotes
        If Not BDD.ExecuteSelect(_sSQLHote, "Hote", dsHote) Then
            ' On a query failure the message is shown and False is returned before _dtHote is
            ' cleared or replaced, so the previous rows remain.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        'vide les data
        _dtHote.Rows.Clear()

        'récupére les nouvelles données
        _dtHote = dsHote.Tables(0)

        'teste les champs obligatoires
        If Not IsConfigOk(True) Then Return False

        'genere
        Return Generer()
    End Function


    ''' <summary>
    ''' Builds a query on TSC_DiskTG for the establishment and narrows it by _TypeDisk, using
    ''' whether Caution_Id, Creance_Id, TypeAvance_Id or Source_Id are null and whether
    ''' DiskTG_Prelevement is set. For example, RemboursementCaution counts only non-debit rows that
    ''' have a Caution_Id. A type that no Case lists adds no filter, so every record of the
    ''' establishment counts.
    ''' </summary>
    Public Function HasVirementEnAttente() As Boolean
        Dim dsVirEnAttente As New DataSet
        Dim sSQLSelect As String = ""

        'requete de sélection des hotes qui ont déjà des virements
        sSQLSelect = "  SELECT TSC_DiskTG.Hote_Id "
        sSQLSelect &= " FROM TSC_DiskTG "
        sSQLSelect &= "   LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        sSQLSelect &= " WHERE Etab_Id = " & _Etab_Id & " "
        Select Case _TypeDisk
            Case TypeDiskTG.RemboursementSolde
                sSQLSelect &= " AND TSC_DiskTG.Caution_Id IS Null "
                sSQLSelect &= " AND TSC_DiskTG.Creance_Id IS Null "
                sSQLSelect &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.RemboursementCaution
                sSQLSelect &= " AND TSC_DiskTG.Caution_Id IS NOT Null "
                sSQLSelect &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.RemboursementELRETRA
                sSQLSelect &= " AND TSC_DiskTG.Creance_Id IS NOT Null "
                sSQLSelect &= " AND TSC_DiskTG.TypeAvance_Id IS NOT NULL "
                sSQLSelect &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.PaiementSepareELRETRA
                sSQLSelect &= " AND TSC_DiskTG.Creance_Id IS NOT Null "
                sSQLSelect &= " AND TSC_DiskTG.Source_Id IS NOT NULL "
                sSQLSelect &= " AND Not TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.Prelevement
                sSQLSelect &= " AND TSC_DiskTG.Creance_Id IS Null "
                sSQLSelect &= " AND TSC_DiskTG.DiskTG_Prelevement "
            Case TypeDiskTG.PrelevementELRETRA
                sSQLSelect &= " AND TSC_DiskTG.Creance_Id IS NOT Null "
                sSQLSelect &= " AND TSC_DiskTG.DiskTG_Prelevement "
        End Select
        'récupére la liste des disk en attente
        If Not BDD.ExecuteSelect(sSQLSelect, "Hote", dsVirEnAttente, False) Then
            ' A failed query shows the error and returns False, the same result as having no
            ' pending records.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        ' True as soon as at least one matching row exists.
        Return dsVirEnAttente.Tables(0).Rows.Count > 0
    End Function

End Class
