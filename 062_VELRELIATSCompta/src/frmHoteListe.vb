' Shows a filterable grid of hosts read from TSF_Hote and opens a chosen host's detail in the main
' form. ChargeFeuille is the entry point: when neither DivisionId nor HoteId_List is set, it shows
' and fills the establishment, division, group and application filters. Otherwise it hides them
' and loads the grid once. Filter selections feed SelectListeHote, which builds the SQL from the
' form's fields and the combo values, fills the grid, and then calls ModifGridHote to rebuild the
' per-application profile image columns. _Hote_EleCom is shared by the query, the column layout
' and the detail button.
Imports VELRELIA.Global

''' <summary>
''' Classe d'affichage d'une liste d'hôtes.
''' </summary>
Public Class frmHoteListe
    Inherits Forms.FormTS
    ''' <summary>
    ''' Messages and column captions are looked up with keys built as the form name, a dot and a
    ''' suffix, so renaming the form changes every key.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Selects which host type is listed in filter mode; cmdDetail_Click overwrites it with the
    ''' type of the row that was opened.
    ''' </summary>
    Private _Hote_EleCom As [Global].TypeHote
    ''' <summary>
    ''' When not zero, this takes priority over every other filter in SelectListeHote and puts the
    ''' form in fixed-list mode.
    ''' </summary>
    Private _DivisionId As Integer
    ''' <summary>
    ''' Comma-separated host ids, inserted verbatim into an IN (...) clause; it is used only when
    ''' _DivisionId is 0.
    ''' </summary>
    Private _HoteId_List As String = ""
    ''' <summary>
    ''' Used as the label text in fixed-list mode and always as the grid caption.
    ''' </summary>
    Private _Titre As String = "Liste des hôtes"

#Region " Propriétés "
    ''' <summary>Commune / Sortante</summary>
    Public Property Hote_EleCom() As [Global].TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal Value As [Global].TypeHote)
            _Hote_EleCom = Value
        End Set
    End Property

    ''' <summary>Identifiant de la division</summary>
    Public Property DivisionId() As Integer
        Get
            Return _DivisionId
        End Get
        Set(ByVal Value As Integer)
            _DivisionId = Value
        End Set
    End Property

    ''' <summary>Liste des identifiants d'hôtes</summary>
    Public Property HoteId_List() As String
        Get
            Return _HoteId_List
        End Get
        Set(ByVal Value As String)
            _HoteId_List = Value
        End Set
    End Property

    ''' <summary>Titre de la liste</summary>
    Public Property Titre() As String
        Get
            Return _Titre
        End Get
        Set(ByVal Value As String)
            _Titre = Value
        End Set
    End Property
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        If cboEtab.SelectedRow IsNot Nothing Then
            SelectListeDivision()
        End If
    End Sub

    ''' <summary>
    ''' This handler and cboAppli_RowSelected have no Handles clause; ChargeFeuille attaches them
    ''' only in filter mode.
    ''' </summary>
    Private Sub cboGroupe_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        If cboGroupe.SelectedRow IsNot Nothing Then
            SelectListeHote()
        End If
    End Sub

    Private Sub cboDivision_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboDivision.RowSelected
        If cboDivision.SelectedRow IsNot Nothing Then
            SelectListeHote()
        End If
    End Sub

    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        If cboAppli.SelectedRow IsNot Nothing Then
            SelectListeHote()
        End If
    End Sub

    ''' <summary>
    ''' A double-click goes through the detail button so that the same selection and rights checks
    ''' apply.
    ''' </summary>
    Private Sub grdHote_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdHote.DoubleClick
        cmdDetail.PerformClick()
    End Sub

    Private Sub cmdDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDetail.Click
        If grdHote.Selected.Rows.Count > 0 Then ' Si un hôte est sélectionné
            ' The type is stored in the field, so a later refresh in filter mode lists hosts of
            ' this row's type.
            _Hote_EleCom = grdHote.Selected.Rows(0).Cells("Hote_Elecom").Value
            ' Commune and Inactif hosts both need the shared-host read right, Sortant hosts need
            ' the outgoing-host read right, and any other type opens nothing.
            If (_Hote_EleCom = [Global].TypeHote.Commune OrElse _Hote_EleCom = [Global].TypeHote.Inactif) AndAlso _
                Autorisation.AccesControl([Global].Droit.ReservationHoteCommuneLecture, cmdDetail, True) = True Then
                With Variables.fMain
                    .ChargeHote(_Hote_EleCom, cboEtab.Value, grdHote.Selected.Rows(0).Cells("Hote_Id").Value)
                End With
            ElseIf _Hote_EleCom = [Global].TypeHote.Sortant AndAlso _
                Autorisation.AccesControl([Global].Droit.ReservationHoteSortantLecture, cmdDetail, True) = True Then
                With Variables.fMain
                    .ChargeHote(_Hote_EleCom, cboEtab.Value, grdHote.Selected.Rows(0).Cells("Hote_Id").Value)
                End With
            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ' Remplie le combo divisions
    Private Sub SelectListeDivision()
        ' Rebuilds the division filter for the current establishment, with an extra item of code 0
        ' passed to RempliCombo for the "all" choice.
        Dim oItem As [Global].Item
        Dim List As New ArrayList
        Dim rmLib As New Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)
        Dim strSelect As String

        ' Tous
        oItem = New [Global].Item
        oItem.Code = CStr(0)
        oItem.Libelle = rmLib.GetString("DivisionTous")
        List.Add(oItem)

        ' Sélection des divisions
        strSelect = "SELECT Division_Id, Division_Divcod "
        strSelect &= "FROM TSF_Division "
        ' An establishment value of 0 means all of them, so the query falls back to the list
        ' returned by Autorisation.GetListEtab.
        If cboEtab.Value <> 0 Then
            strSelect &= "WHERE Etab_Id = " & cboEtab.Value & " "
        Else
            strSelect &= "WHERE Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' Si les divisions sortantes ne sont pas gérées
        If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            strSelect &= vbTab & "AND Division_Sortante = False "
        End If

        strSelect &= "ORDER BY Division_Divcod "

        ' On rempli le combo
        [Global].Controls.RempliCombo(strSelect, cboDivision, "Division_Id", "Division_Divcod", List)
        ' Selects the first row so the division filter starts from a known value; a value of 0
        ' adds no division condition in SelectListeHote.
        cboDivision.Rows(0).Selected = True
    End Sub

    ' Remplie le combo groupe
    Private Sub SelectListeGroupe()
        ' Fills the group filter from TSF_Groupe with a code-0 "all" item; this list does not
        ' depend on the establishment.
        Dim oItem As [Global].Item
        Dim List As New ArrayList
        Dim rmLib As New Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(Ressources.Ressources).Assembly)
        Dim strSelect As String

        ' Tous
        oItem = New [Global].Item
        oItem.Code = CStr(0)
        oItem.Libelle = rmLib.GetString("GroupeTous")
        List.Add(oItem)

        ' Sélection des groupes
        strSelect = "SELECT Groupe_Id, Groupe_Lib "
        strSelect &= "FROM TSF_Groupe "
        strSelect &= "ORDER BY Groupe_Lib "

        ' On rempli le combo
        [Global].Controls.RempliCombo(strSelect, cboGroupe, "Groupe_Id", "Groupe_Lib", List)
        cboGroupe.Rows(0).Selected = True
    End Sub

    ' Remplie le combo appli
    Private Sub SelectListeAppli()
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Only four applications are offered, and each one matches a branch of the Select Case in
        ' ModifGridHote.
        [Global].Controls.RempliCombo(Liste.ListeAppli(CStr(Appli.TSSelf) & ", " & CStr(Appli.TSReserve) & ", " & CStr(Appli.TSAcces) & ", " & CStr(Appli.Cafeteria)), _
            cboAppli)

        ' Preselects TSSelf, so the profile columns default to the self-service ones.
        For Each row In cboAppli.Rows
            If row.Cells("Code").Value = Appli.TSSelf Then
                row.Selected = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Chooses one filter mode: a fixed division, then the explicit id list, then the host type
    ''' combined with the combo filters. For example, with _DivisionId = 0 and _HoteId_List = "12,
    ''' 15", the query adds "AND TSF_Hote.Hote_Id IN (12, 15)" and ignores the combos.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim strSelect As String

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)


        ' DISTINCT is needed because the LEFT JOIN on TSF_GroupeHote returns one row per group
        ' membership.
        strSelect = "SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleCom, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        strSelect &= vbTab & "TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        strSelect &= vbTab & "TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, "
        strSelect &= "TSF_HoteProfil.HoteProfil_Self, TSF_HoteProfil.HoteProfil_Reserve, TSF_HoteProfil.HoteProfil_Acces, TSF_HoteProfil.HoteProfil_Cafeteria "
        strSelect &= "FROM TSF_Hote "
        ' The INNER JOIN leaves out hosts that have no TSF_HoteProfil row.
        strSelect &= " INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        strSelect &= vbTab & "LEFT JOIN TSF_GroupeHote ON TSF_Hote.Hote_Id = TSF_GroupeHote.Hote_Id "
        strSelect &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSelect &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSelect &= "WHERE TSF_Hote.Hote_Supprime = False "

        If _DivisionId <> 0 Then ' Division
            strSelect &= vbTab & "AND TSF_Hote.Division_Id = " & _DivisionId & " "
        ElseIf _HoteId_List.Length <> 0 Then ' Liste d'hôtes
            strSelect &= vbTab & "AND TSF_Hote.Hote_Id IN (" & _HoteId_List & ") "
        Else ' Liste de hotes communes, sortantes ou inactifs
            strSelect &= vbTab & "AND TSF_Hote.Hote_EleCom = " & _Hote_EleCom & " "

            If cboEtab.Value <> 0 Then ' Etablissement
                strSelect &= vbTab & "AND TSF_Hote.Etab_Id = " & cboEtab.Value & " "
            Else
                strSelect &= vbTab & "AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            End If

            If cboDivision.Value <> 0 Then ' Division
                strSelect &= vbTab & "AND TSF_Hote.Division_Id = " & cboDivision.Value & " "
            End If

            ' This filters on the joined membership table, so the group filter keeps only hosts
            ' that belong to that group.
            If cboGroupe.Value <> 0 Then ' Groupe
                strSelect &= vbTab & "AND TSF_GroupeHote.Groupe_Id = " & cboGroupe.Value & " "
            End If

            ' Si les divisions sortantes ne sont pas gérées
            If Variables.ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                ' Hosts without a division get a null Division_Sortante from the LEFT JOIN, so the
                ' IS Null test keeps them in the list.
                strSelect &= vbTab & "AND (TSF_Division.Division_Sortante = False "
                strSelect &= vbTab & vbTab & "OR TSF_Hote.Division_Id IS Null) "
            End If
        End If

        strSelect &= "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        ' Redraw is suspended while the data is replaced and the columns are rebuilt.
        grdHote.BeginUpdate()

        grdHote.RempliGrid(strSelect, True, False, False, False)

        ModifGridHote()

        grdHote.EndUpdate()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Lays out the grid after each fill. The selected application's bitmask column becomes a set
    ''' of image columns, one per profile index. For example, Cafeteria gives NbColonne = 3 and
    ''' columns HoteProfil_Cafeteria1 to HoteProfil_Cafeteria3.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        ' Removes the image columns added by the previous call; without this, adding columns with
        ' the same keys would conflict.
        band.Columns.ClearUnbound()
        For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In band.Columns
            column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
        Next

        ' On cache la 1ère colonne
        band.Columns("Hote_Id").Hidden = True
        ' Hidden but kept, because cmdDetail_Click reads Hote_Elecom and Hote_Id from the selected
        ' row.
        band.Columns("Hote_Elecom").Hidden = True

        ' Mode
        band.Columns("Hote_Mode").ValueList = Liste.ListeMode
        band.Columns("Hote_Mode").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        band.Columns("Hote_Mode").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Divcod
        band.Columns("Division_Divcod").Hidden = (_Hote_EleCom = [Global].TypeHote.Sortant)

        '  Profils
        band.Columns("HoteProfil_Self").Hidden = True
        band.Columns("HoteProfil_Reserve").Hidden = True
        band.Columns("HoteProfil_Acces").Hidden = True
        band.Columns("HoteProfil_Cafeteria").Hidden = True

        Dim NbColonne As Integer
        Dim strNomColonne As String = ""
        ' If cboAppli.Value matches no branch, NbColonne stays 0, so no image columns are added
        ' and the row loop does nothing.
        Select Case cboAppli.Value
            Case Appli.TSSelf
                NbColonne = 6
                strNomColonne = "HoteProfil_Self"
            Case Appli.TSReserve
                NbColonne = 6
                strNomColonne = "HoteProfil_Reserve"
            Case Appli.Cafeteria
                NbColonne = 3
                strNomColonne = "HoteProfil_Cafeteria"
            Case Appli.TSAcces
                NbColonne = 3
                strNomColonne = "HoteProfil_Acces"
        End Select
        For i As Integer = 1 To NbColonne
            Dim strNouvColonne As String = strNomColonne & i.ToString
            Dim strLibColonne As String = rmLibelle.GetString(Me.Name & "." & strNouvColonne)
            band.Columns.Add(strNouvColonne, strLibColonne)
            band.Columns(strNouvColonne).DataType = GetType(Byte())
            band.Columns(strNouvColonne).Editor = New Infragistics.Win.EmbeddableImageRenderer
        Next

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdHote.Rows
            For i As Integer = 1 To NbColonne
                Dim strNouvColonne As String = strNomColonne & i.ToString
                ' Si le profil existe
                If Not IsDBNull(row.Cells(strNomColonne).Value) AndAlso Conversion.Convert.IsBitTrue(CType(row.Cells(strNomColonne).Value, Integer), i) = True Then
                    row.Cells(strNouvColonne).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                    row.Cells(strNouvColonne).Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                    grdHote.InsertCellImage(row.Cells(strNouvColonne), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                Else
                    row.Cells(strNouvColonne).Value = DBNull.Value
                End If
            Next
        Next

        ' These columns are created and filled like the others, then hidden for these two
        ' applications.
        If cboAppli.Value = Appli.TSSelf Then
            band.Columns("HoteProfil_Self2").Hidden = True
        End If
        If cboAppli.Value = Appli.TSReserve Then
            band.Columns("HoteProfil_Reserve5").Hidden = True
        End If

        band.ColHeaderLines = 2

        grdHote.Text = _Titre

        ' Commits the changes made to the image cells to the grid's data.
        grdHote.UpdateData()
    End Sub

    ''' <summary>
    ''' Hides the content panel while loading and shows it again at the end, so the filters and grid
    ''' appear fully set up.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        pnlContenu.Visible = False

        lblTitreEtab.Visible = cboEtab.Visible

        If _DivisionId = 0 AndAlso _HoteId_List.Length = 0 Then
            ' The title resource key ends with the value of _Hote_EleCom, so each host type needs
            ' its own entry in the message resources.
            lblTitre.Text = rmMessage.GetString(Me.Name & ".Titre" & _Hote_EleCom)

            If _Hote_EleCom = [Global].TypeHote.Sortant Then
                ' On cache la Division (pas de division pour les hôtes sortants)
                lblTitreDivision.Visible = False
                cboDivision.Visible = False
            Else
                lblTitreDivision.Visible = True
                cboDivision.Visible = True
            End If

            ' The group and application handlers are detached while those lists are filled, so
            ' selecting their default rows does not load hosts before the establishment and
            ' division filters are ready.
            RemoveHandler cboGroupe.RowSelected, AddressOf cboGroupe_RowSelected
            RemoveHandler cboAppli.RowSelected, AddressOf cboAppli_RowSelected
            SelectListeGroupe()
            SelectListeAppli()
            AddHandler cboGroupe.RowSelected, AddressOf cboGroupe_RowSelected
            AddHandler cboAppli.RowSelected, AddressOf cboAppli_RowSelected
            ' The establishment filter is initialised last, after the group and application
            ' handlers are attached again.
            cboEtab.InitTous()
        Else
            ' In fixed-list mode every filter is hidden, because SelectListeHote ignores the
            ' combos when a division or id list is set.
            lblTitre.Text = _Titre
            lblTitreEtab.Visible = False
            cboEtab.Visible = False
            lblTitreGroupe.Visible = False
            cboGroupe.Visible = False
            lblTitreDivision.Visible = False
            cboDivision.Visible = False
            lblTitreAppli.Visible = False
            cboAppli.Visible = False

            SelectListeHote()
        End If

        Me.Visible = True
        pnlContenu.Visible = True
        Me.Focus()
    End Sub

End Class
