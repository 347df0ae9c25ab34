' A user control that fills a single grid combo with establishments read from the TSF_Etab table,
' then colours the rows, decides whether to show itself and preselects an establishment. Outside
' the case where User_Id is -99, the list is limited to the establishments returned by
' Autorisation.GetListEtab whenever rights are managed. ConfigCommune hides the control and locks
' Enabled. ToujoursVisible only takes effect if it is set before Init runs. The combo's
' RowSelected and ValueChanged events are raised again to the host.
Imports VELRELIA.Global

Public Class TS_ComboEtab

    Private _ConfigCommune As Boolean = False
    Private _ToujoursVisible As Boolean

#Region "Property"

    ''' <summary>
    ''' With exactly one entry in ListEtabConfig, the getter returns the first row's Code whatever
    ''' is selected, so callers get an establishment even while the control is hidden. With no rows
    ''' it returns 0. In design mode it reads the combo directly.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Value() As Object
        Get
            If Not Me.DesignMode Then
                If cboEtab.Rows.Count > 0 Then
                    ' Une seule config
                    If ListEtabConfig.Count = 1 Then Return cboEtab.Rows(0).Cells("Code").Value

                    ' Plusieurs config
                    Return cboEtab.Value
                Else
                    Return 0
                End If
            Else
                Return cboEtab.Value
            End If
        End Get

        Set(ByVal Value As Object)
            cboEtab.Value = Value
        End Set

    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Overloads ReadOnly Property Rows() As Infragistics.Win.UltraWinGrid.RowsCollection
        Get
            Return cboEtab.Rows
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property SelectedRow() As Infragistics.Win.UltraWinGrid.UltraGridRow
        Get
            Return cboEtab.SelectedRow
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.UltraGridRow)
            cboEtab.SelectedRow = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ActiveRow() As Infragistics.Win.UltraWinGrid.UltraGridRow
        Get
            Return cboEtab.ActiveRow
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.UltraGridRow)
            cboEtab.ActiveRow = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this to True hides the control and makes the Enabled setter ignore assignments.
    ''' </summary>
    Public Property ConfigCommune() As Boolean
        Get
            Return _ConfigCommune
        End Get
        Set(ByVal Value As Boolean)
            _ConfigCommune = Value
            Me.Visible = Not Value
        End Set
    End Property

    Public Overloads Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(ByVal value As Boolean)
            ' While ConfigCommune is True, the value is dropped and MyBase.Enabled keeps its
            ' current state.
            If Not _ConfigCommune Then MyBase.Enabled = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    ReadOnly Property Texte() As String
        Get
            Return Me.cboEtab.Text
        End Get
    End Property

    ''' <summary>
    ''' Permet de savoir si l'on doit toujours rendre visible meme si
    ''' l'utilisateur n'as acces qu'à un seul etablissement.
    ''' </summary>
    Public Property ToujoursVisible() As Boolean
        Get
            Return _ToujoursVisible
        End Get
        Set(ByVal Value As Boolean)
            _ToujoursVisible = Value
        End Set
    End Property

#End Region

#Region "Event"

    Public Event RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Méthode publique"

    ''' <summary>
    ''' In common-configuration mode the list is loaded without rights filtering. Otherwise it is
    ''' filtered by the user's rights.
    ''' </summary>
    Public Sub Init()
        If _ConfigCommune Then
            Init(False, New ArrayList())
        Else
            Init(True, New ArrayList())
        End If
    End Sub

    Public Sub Init(ByVal GererDroit As Boolean)
        Init(GererDroit, New ArrayList())
    End Sub

    Public Sub Init(ByVal List As ArrayList)
        Init(True, List)
    End Sub

    ''' <summary>
    ''' Fills the combo first because the colouring, visibility and preselection steps that follow
    ''' all read cboEtab.Rows.
    ''' </summary>
    Public Sub Init(ByVal GererDroit As Boolean, ByVal List As ArrayList)

        Dim sql As String

        sql = "SELECT Etab_Id, Etab_Nom "
        sql &= "FROM TSF_Etab "
        ' The WHERE clause is added only when rights are managed and User_Id is not -99. In every
        ' other case all establishments are listed.
        If Not (User_Id = -99) And GererDroit Then sql &= "WHERE Etab_Id IN (" & Autorisation.GetListEtab & ")"
        sql &= "ORDER BY Etab_Id "

        RempliCombo(sql, cboEtab, "Etab_Id", "Etab_Nom", List)

        ' Colouring has to come after the fill because it walks the rows that RempliCombo has just
        ' loaded.
        InitColor()

        ' Visibilité
        If cboEtab.Rows.Count <= 1 Then
            ' Zero or one row leaves the user nothing to choose, so only ToujoursVisible can keep
            ' the control shown.
            Me.Visible = _ToujoursVisible
        ElseIf cboEtab.Rows.Count = 2 Then
            Me.Visible = True ' Il ne faut pas invisible (s'il y a au moins un établissement)
            For Each r As Infragistics.Win.UltraWinGrid.UltraGridRow In cboEtab.Rows
                ' Example: "Tous" (Code 0) plus a single establishment makes two rows, so the
                ' control is hidden. Two real establishments keep it shown.
                If r.Cells("Code").Value = 0 Then
                    Me.Visible = False ' Finalement ca cache si l'option "Tous" est présente
                    Exit For
                End If
            Next
        Else
            Me.Visible = True
        End If

        ' Reprendre le dernier etablissement choisi
        If Not (User_Id = -99) Then
            ' The saved last choice is read as an integer; 0 means no establishment was saved (nor is
            ' any when the user's groups hold no such right), so the first row is taken.
            Dim idEtab As Integer = 0
            If ListDroits.ContainsKey(Droit.DernierEtablissementChoisi) Then idEtab = CInt(ListDroits.Item(Droit.DernierEtablissementChoisi).Particularite)
            If idEtab = 0 Then
                cboEtab.Rows(0).Selected = True
            Else
                cboEtab.Value = idEtab
            End If
            ' Si aucun etab de selectionné (donc dernier etab sauvegardé supprimé) alors on prend 1er etab
            If cboEtab.Value Is Nothing Then cboEtab.Rows(0).Selected = True
        Else
            ' When User_Id is -99, no saved choice is read and the first row is always selected.
            cboEtab.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Prepends an "all establishments" item with Code 0, whose label comes from the LibelleCombo
    ''' resources, then loads the list with rights filtering on.
    ''' </summary>
    Public Sub InitTous()
        Dim etab As VELRELIA.Global.Item
        Dim lstEtab As New ArrayList
        Dim res As New System.Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' With a single configured establishment the "all" item is skipped, because it would be
        ' redundant.
        If ListEtabConfig.Count <> 1 Then
            etab = New VELRELIA.Global.Item
            etab.Code = 0
            etab.Libelle = res.GetObject("EtabTous")
            lstEtab.Add(etab)
        End If

        Me.Init(lstEtab)
    End Sub

#End Region

#Region "Methode privée"

    ''' <summary>
    ''' Each row's Code is looked up in ListEtabConfig. The matching configuration's colour becomes
    ''' the row background in both the enabled and disabled states.
    ''' </summary>
    Private Sub InitColor()
        Dim etabconfig As VELRELIA.DataClass.TSF_EtabConfig
        Dim idEtab As Long
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In cboEtab.Rows
            idEtab = row.Cells("Code").Value
            If ListEtabConfig.ContainsKey(idEtab) Then
                etabconfig = ListEtabConfig.Item(idEtab)
                ' A colour of 0 means none is set, so those rows keep the combo's default look.
                If (Not etabconfig Is Nothing) AndAlso etabconfig.EtabInfos_Couleur <> 0 Then
                    row.Appearance.BackColor = Drawing.Color.FromArgb(etabconfig.EtabInfos_Couleur)
                    row.Appearance.BackColorDisabled = Drawing.Color.FromArgb(etabconfig.EtabInfos_Couleur)
                    row.Appearance.ForeColor = cboEtab.Appearance.ForeColor
                    row.Appearance.ForeColorDisabled = cboEtab.Appearance.ForeColorDisabled
                End If
            End If
        Next
    End Sub

#End Region

#Region "Event Methode"

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        RaiseEvent RowSelected(sender, e)
        ' Copies the selected row's appearance onto the combo so the closed combo shows that
        ' establishment's colour. This runs after the event is forwarded to the host.
        If cboEtab.SelectedRow IsNot Nothing Then cboEtab.Appearance = cboEtab.SelectedRow.Appearance
    End Sub

    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged
        RaiseEvent ValueChanged(sender, e)
    End Sub

#End Region

End Class
