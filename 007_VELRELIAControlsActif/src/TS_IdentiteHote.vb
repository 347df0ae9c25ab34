' Lets the user pick a host from a drop-down grid and shows that host's identity details in text
' boxes. Init clears the displayed identity, queries the hosts that the current authorisations
' allow, binds them to cboHote and only then attaches the RowSelected handler, so loading the list
' does not fire a selection. A row selection, whether made in the combo or reached by setting
' cboHote.Value from the Hote_Id setter or after the search dialog, fills the text boxes, caches
' the host id and mode, and raises HoteSelected; when no row is selected it clears them instead.
' Etab_Id, Hote_EleNom, Hote_ElePre, Hote_EleCom and Hote_Carte read the currently selected grid
' row directly rather than cached values.
Imports VELRELIA.[Global]
Imports VELRELIA.[Global].Variables
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage

Partial Public Class TS_IdentiteHote

  '============================================================================
  ' Déclarations
  ' Nom           : 
  ' Documentation :
  '============================================================================
#Region " Déclarations "
  ''' <summary>
  ''' Supplies the column header captions in ModifComboHote, looked up under the key
  ''' "TS_IdentiteHote." followed by the column key.
  ''' </summary>
  Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ControlsActif", GetType(Ressources.Ressources).Assembly)

  ''' <summary>
  ''' Header gradient applied to every column of bands other than the first when their sort changes,
  ''' before the sorted column is highlighted.
  ''' </summary>
  Private BackColorBand2 As Color = Color.FromArgb(CType(CType(160, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(233, Byte), Integer))
  Private BackColor2Band2 As Color = Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(208, Byte), Integer))
  Private CouleurBord As Color = Color.Silver

  ''' <summary>
  ''' Row and alternate-row colours applied by ModifComboHote each time the list is rebound.
  ''' </summary>
  Private CouleurPyjama0 As Color = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
  Private CouleurPyjama1 As Color = Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(249, Byte), Integer))
#End Region

  '============================================================================
  ' Déclarations des variables membres
  ' Nom           :
  ' Documentation :
  '============================================================================
#Region " Déclarations des variables membres "

  ''' <summary>
  ''' Minus one stands for "no host selected"; InitIdentite resets to it and the Hote_Id setter
  ''' clears the combo text when given it.
  ''' </summary>
  Private _Hote_Id As Integer = -1
#End Region

  '============================================================================
  ' Propriétés
  ' Nom           : 
  ' Documentation :
  '============================================================================
#Region " Propriétés "

  '----------------------------------------------------------------------------
  ' Propriété     : 
  ' Description   : 
  ' Modifiable    : Non
  ' Type          : Integer
  '----------------------------------------------------------------------------
  Public ReadOnly Property Etab_Id() As Integer
    Get
      ' Reads from the selected grid row, so a row must be selected; the cell text is converted to
      ' Integer.
      Return CType(Me.cboHote.SelectedRow.Cells("Etab_Id").Text, Integer)
    End Get
  End Property

  '----------------------------------------------------------------------------
  ' Propriété     : 
  ' Description   : 
  ' Modifiable    : Oui
  ' Type          : Integer
  '----------------------------------------------------------------------------
  Public Property Hote_Id() As Integer
    Get
      ' Returns the value cached by cboHote_RowSelected, not the combo's current value, so it
      ' stays -1 until a row selection has been handled after Init.
      Return Me._Hote_Id
    End Get
    Set(ByVal Value As Integer)
      ' Because ValueMember is Hote_Id, setting Value selects the row with that id, and the
      ' attached RowSelected handler then refreshes the fields and the cached id.
      Me.cboHote.Value = Value
      ' No row carries -1, so the displayed text is blanked explicitly to leave the combo empty.
      If Value = -1 Then
        Me.cboHote.Text = ""
      End If
    End Set
  End Property

  '----------------------------------------------------------------------------
  ' Propriété     : 
  ' Description   : 
  ' Modifiable    : Non
  ' Type          : Mode
  '----------------------------------------------------------------------------
  Private _Hote_Mode As Mode
  ''' <summary>
  ''' Cached from the Hote_Mode cell on selection and reset to 0 by InitIdentite.
  ''' </summary>
  Public ReadOnly Property Hote_Mode() As Mode
    Get
      Return Me._Hote_Mode
    End Get
  End Property

  '----------------------------------------------------------------------------
  ' Propriété     : 
  ' Description   : 
  ' Modifiable    : Non
  ' Type          : String
  '----------------------------------------------------------------------------
  Public ReadOnly Property Hote_EleNom() As String
    Get
      Return Me.cboHote.SelectedRow.Cells("Hote_EleNom").Text
    End Get
  End Property

  '----------------------------------------------------------------------------
  ' Propriété     : 
  ' Description   : 
  ' Modifiable    : Non
  ' Type          : String
  '----------------------------------------------------------------------------
  Public ReadOnly Property Hote_ElePre() As String
    Get
      Return Me.cboHote.SelectedRow.Cells("Hote_ElePre").Text
    End Get
  End Property

  '----------------------------------------------------------------------------
  ' Propriété     : 
  ' Description   : 
  ' Modifiable    : Non
  ' Type          : TypeHote
  '----------------------------------------------------------------------------
  Public ReadOnly Property Hote_EleCom() As TypeHote
    Get
      ' The cell text is converted to TypeHote, so the column must hold a value that converts to
      ' that type.
      Return CType(Me.cboHote.SelectedRow.Cells("Hote_EleCom").Text, TypeHote)
    End Get
  End Property

  '----------------------------------------------------------------------------
  ' Propriété     : 
  ' Description   : 
  ' Modifiable    : Non
  ' Type          : Integer
  '----------------------------------------------------------------------------
  Public ReadOnly Property Hote_Carte() As Integer
    Get
      Return CType(Me.cboHote.SelectedRow.Cells("Hote_Carte").Text, Integer)
    End Get
  End Property

  '----------------------------------------------------------------------------
  ' Propriété     : Titre du groupe
  ' Description   : 
  ' Modifiable    : Oui
  ' Type          : String
  '----------------------------------------------------------------------------
  Public Property Titre() As String
    Get
      ' Reads and writes the caption of the group box that surrounds the identity fields.
      Return Me.grpHote.Text
    End Get
    Set(ByVal Value As String)
      Me.grpHote.Text = Value
    End Set
  End Property

#End Region

  '============================================================================
  ' Evènements
  ' Nom           : 
  ' Documentation :
  '============================================================================
#Region " Evènements "
  '----------------------------------------------------------------------------
  ' Evènement     : 
  ' Description   : 
  ' Modifiable    :
  '----------------------------------------------------------------------------
  Public Event HoteSelected()

#End Region

#Region " Code généré par le Concepteur de composants Windows Form "

  Public Sub New()
    ' The host list is not loaded here; callers must call Init before the combo holds any rows.
    MyBase.New()

    'Cet appel est requis par le Concepteur Windows Form.
    InitializeComponent()

  End Sub

#End Region

  '============================================================================
  ' Evènements de contrôles
  ' Nom           :
  ' Documentation :
  '============================================================================
#Region " Evènements de contrôles "
  '--------------------------------------------------------------------------
  ' Contrôle      : 
  ' Evenement     : 
  ' Action        :
  '--------------------------------------------------------------------------
  Private Sub cboHote_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles cboHote.AfterSortChange
    ' Only acts when at least one column is sorted; header colours are left unchanged when sorting
    ' is removed.
    If e.Band.SortedColumns.Count > 0 Then
      Dim Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn

      If e.Band.Index = 0 Then
        For Each Colonne In e.Band.Columns
          ' Each column gets its own clone of the shared header appearance, which resets any
          ' earlier highlight and lets the highlight below change one header without altering the
          ' override that every column shares.
          Colonne.Header.Appearance = Me.cboHote.DisplayLayout.Override.HeaderAppearance.Clone()
        Next Colonne
        ' Only the first sorted column is highlighted, even when several columns are sorted.
        e.Band.SortedColumns.Item(0).Header.Appearance.BackColor = Color.FromArgb(CType(CType(14, Byte), Integer), CType(CType(194, Byte), Integer), CType(CType(209, Byte), Integer))
        e.Band.SortedColumns.Item(0).Header.Appearance.BackColor2 = Color.FromArgb(CType(CType(9, Byte), Integer), CType(CType(126, Byte), Integer), CType(CType(136, Byte), Integer))
      Else
        ' Bands other than the first are reset by overwriting the colours of each header's
        ' appearance instead of cloning the override.
        For Each Colonne In e.Band.Columns
          Colonne.Header.Appearance.BackColor = BackColorBand2
          Colonne.Header.Appearance.BackColor2 = BackColor2Band2
        Next Colonne

        e.Band.SortedColumns.Item(0).Header.Appearance.BackColor = Color.FromArgb(CType(CType(78, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(184, Byte), Integer))
        e.Band.SortedColumns.Item(0).Header.Appearance.BackColor2 = Color.FromArgb(CType(CType(48, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(148, Byte), Integer))
      End If

    End If
  End Sub

  '--------------------------------------------------------------------------
  ' Contrôle      : 
  ' Evenement     : 
  ' Action        : 
  '--------------------------------------------------------------------------
  Private Sub cboHote_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
    ' No selected row, for example after the combo text is cleared, empties the fields and resets
    ' the cache, and listeners are still told through HoteSelected.
    If e.Row Is Nothing Then
      InitIdentite()
      RaiseEvent HoteSelected()
    Else
      ' The Mode resources map the raw Hote_Mode cell text to a readable label for txtMode.
      Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

      Me.txtEtabNom.Text = CType(e.Row.Cells("Etab_Nom").Text, String)
      Me.txtElepre.Text = CType(e.Row.Cells("Hote_Elepre").Text, String)
      Me.txtDivisionLib.Text = CType(e.Row.Cells("Division_Divcod").Text, String)
      Me.txtMode.Text = CType(rm.GetObject(CType(e.Row.Cells("Hote_Mode").Text, String)), String)
      Me.txtCarte.Text = CType(e.Row.Cells("Hote_Carte").Text, String)
      Me.txtRegimeLib.Text = CType(e.Row.Cells("Regime_Lib").Text, String)

      ' The cache is updated before HoteSelected is raised, so handlers reading Hote_Id or
      ' Hote_Mode already see the new host.
      Me._Hote_Id = CType(e.Row.Cells("Hote_Id").Text, Integer)
      Me._Hote_Mode = CType(CType(e.Row.Cells("Hote_Mode").Text, String), Mode)

      RaiseEvent HoteSelected()
    End If
  End Sub

  '--------------------------------------------------------------------------
  ' Contrôle      : 
  ' Evenement     : 
  ' Action        : 
  '--------------------------------------------------------------------------
  Private Sub cmdRecherche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecherche.Click
    Me.Rechercher()
  End Sub

  '--------------------------------------------------------------------------
  ' Contrôle      : 
  ' Evenement     : 
  ' Action        : 
  '--------------------------------------------------------------------------
  Private Sub grpHote_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grpHote.DoubleClick
    ' The screen mouse position is converted into each text box's client coordinates to find which
    ' box lies under the double-click; txtCarte is tested first, and a double-click outside the
    ' three boxes opens nothing.
    If Me.txtCarte.ClientRectangle.Contains(Me.txtCarte.PointToClient(MousePosition)) Then
      Me.Rechercher(TriHote.Carte)
    ElseIf Me.txtElepre.ClientRectangle.Contains(Me.txtElepre.PointToClient(MousePosition)) Then
      Me.Rechercher(TriHote.Nom)
    ElseIf Me.txtDivisionLib.ClientRectangle.Contains(Me.txtDivisionLib.PointToClient(MousePosition)) Then
      Me.Rechercher(TriHote.Service)
    End If
  End Sub

#End Region

  '============================================================================
  ' Fonctions / Procedures
  ' Nom           : 
  ' Documentation :
  '============================================================================
#Region " Fonctions / Procedures "
  '----------------------------------------------------------------------------
  ' Fonction/Proc : 
  ' Description   : 
  ' Paramètre(s)  : aucun
  '----------------------------------------------------------------------------
  Public Sub Init()
    ' Detaching the handler while the list is cleared and rebound keeps the data binding from
    ' raising HoteSelected; it is attached again afterwards, so the handler is attached only once
    ' Init has run.
    RemoveHandler Me.cboHote.RowSelected, AddressOf cboHote_RowSelected

    InitIdentite()
    SelectListeHote()

    AddHandler Me.cboHote.RowSelected, AddressOf cboHote_RowSelected
  End Sub

  '----------------------------------------------------------------------------
  ' Fonction/Proc : 
  ' Description   : 
  ' Paramètre(s)  : aucun
  '----------------------------------------------------------------------------
  Public Sub Focus()
    ' Gives keyboard focus to the host combo rather than to the control as a whole.
    Me.cboHote.Select()
  End Sub

  '----------------------------------------------------------------------------
  ' Fonction/Proc : 
  ' Description   : 
  ' Paramètre(s)  : aucun
  '----------------------------------------------------------------------------
  Public Sub Rechercher()
    ' Opens the search dialog with the host field as the initial focus.
    Me.Rechercher(TriHote.Hote)
  End Sub

  '----------------------------------------------------------------------------
  ' Fonction/Proc : 
  ' Description   : 
  ' Paramètre(s)  : ChampFocus
  '----------------------------------------------------------------------------
  Public Sub Rechercher(ByVal ChampFocus As TriHote)
    ' Modal search dialog, configured to show its list and to return a host.
    Dim frmRecherche As New Forms.frmHoteRecherche

    frmRecherche.ListerVisible = True
    frmRecherche.SelectBand = Forms.HoteRechercheReponse.Hote

    frmRecherche.SetFocus(ChampFocus)
    ' On OK the returned id is selected in the combo, which through RowSelected updates the fields
    ' and raises HoteSelected; a cancelled search changes nothing.
    If frmRecherche.ShowDialog() = DialogResult.OK Then
      Me.cboHote.Value = frmRecherche.Hote_Id
      Me.cboHote.Focus()
    End If
  End Sub

  '--------------------------------------------------------------------------
  ' Fonction/Proc : 
  ' Description   : 
  ' Paramètre(s)  : aucun
  '--------------------------------------------------------------------------
  Private Sub SelectListeHote()
    Dim ds As New DataSet
    Dim str As String

    ' The wait cursor is set before the query and restored at the end of the method, whether the
    ' query succeeds or fails.
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Patienter)
    ' The vbTab pieces only add whitespace between clauses; the left joins keep hosts that have no
    ' division, establishment, regime or extra information.
    str = "SELECT TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Id, TSF_Hote.Hote_Elepre, "
    str &= vbTab & "TSF_Division.Division_Divcod, "
    str &= vbTab & "TSF_Etab.Etab_Nom, "
    str &= vbTab & "TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, "
    str &= vbTab & "TSF_Regime.Regime_Lib, "
    str &= vbTab & "TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, "
    str &= vbTab & "TSF_HoteInfos.HoteInfos_Erenom_Bis, TSF_HoteInfos.HoteInfos_Erepre_Bis, "
    str &= vbTab & "TSF_Hote.Hote_Elecom, TSF_Hote.Etab_Id "
    str &= "FROM TSF_Hote "
    str &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
    str &= vbTab & "LEFT JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id "
    str &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
    str &= vbTab & "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
    ' Only hosts that are not deleted and that belong to an establishment in the authorised list
    ' are returned.
    str &= "WHERE TSF_Hote.Hote_Supprime = false "
    str &= "  AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

    'Ajout de la gestion des divisions sortantes
    If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
      str &= vbTab & "AND ((TSF_Hote.Division_Id IS NOT Null "
      str &= vbTab & vbTab & "AND TSF_Division.Division_Sortante = False) "
      str &= vbTab & vbTab & "OR TSF_Hote.Division_Id IS Null) "
    End If

    ' Also restricts the hosts to the Hote_Elecom values that Autorisation allows, and sorts them
    ' by name then first name, which is the order shown in the drop-down.
    str &= " AND Hote_Elecom IN (" & Autorisation.GetListElecom(False) & ") "
    str &= " ORDER BY TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre"

    ' On failure the database error is shown and the combo keeps its previous data source.
    If Not BDD.ExecuteSelect(str, "hote", ds) Then
      MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Else
      ' Rebinding and reconfiguring the layout between BeginUpdate and EndUpdate avoids repainting
      ' the combo part-way through.
      Me.cboHote.BeginUpdate()
      Me.cboHote.DataSource = ds

      Me.ModifComboHote()
      Me.cboHote.EndUpdate()
    End If
    Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Standard)
  End Sub

#End Region

  '====================================================================================================
  ' Sous-Procédures
  ' Nom           :
  ' Documentation :
  '====================================================================================================
#Region " Sous-Procedures "
  '----------------------------------------------------------------------------
  ' Sous-Procédure : 
  ' Action         :
  '----------------------------------------------------------------------------
  Private Sub ModifComboHote()
    ' Only the first band is configured; its columns come from the SELECT above, so any column key
    ' used here must match a selected column.
    Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.cboHote.DisplayLayout.Bands(0)
    Dim Colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
    Dim nLook As TS_Grid

    For Each Colonne In band.Columns
      Colonne.Header.Caption = CType(Me.rmLibelle.GetObject("TS_IdentiteHote." & Colonne.Key), String)
      ' Every column is hidden first, then only the name and first name are shown, plus the
      ' establishment name when more than one establishment is configured.
      Colonne.Hidden = True
    Next Colonne

    band.Columns("Hote_Elenom").Hidden = False
    band.Columns("Hote_Elepre").Hidden = False

    If ListEtabConfig.Count > 1 Then
      band.Columns("Etab_Nom").Hidden = False
    End If

    'Le nouveau look de la grille
    nLook = New TS_Grid()
    ' The header appearance comes from a fresh TS_Grid; cboHote_AfterSortChange clones this
    ' override when it resets the first band's headers.
    Me.cboHote.DisplayLayout.Override.HeaderAppearance = nLook.HeaderAppearance

    ' Hote_Id as the value member is what lets the Hote_Id setter and Rechercher select a host by
    ' id.
    Me.cboHote.ValueMember = "Hote_Id"
    Me.cboHote.DisplayMember = "Hote_Elenom"
    Me.cboHote.MaxDropDownItems = 50
    ' The combo starts with no host displayed after each reload.
    Me.cboHote.Text = String.Empty

    ' Rows and alternate rows are given the same back colour and the same border colour here.
    Me.cboHote.DisplayLayout.Override.RowAlternateAppearance.BackColor = CouleurPyjama0
    Me.cboHote.DisplayLayout.Override.RowAlternateAppearance.BorderColor = CouleurPyjama1
    Me.cboHote.DisplayLayout.Override.RowAppearance.BackColor = CouleurPyjama0
    Me.cboHote.DisplayLayout.Override.RowAppearance.BorderColor = CouleurPyjama1
    Me.cboHote.DisplayLayout.Override.CellAppearance.BorderColor = CouleurBord

  End Sub

  '----------------------------------------------------------------------------
  ' Fonction/Proc : 
  ' Description   : 
  ' Paramètre(s)  : aucun
  '----------------------------------------------------------------------------
  Private Sub InitIdentite()
    Me.txtEtabNom.Text = String.Empty
    Me.txtElepre.Text = String.Empty
    Me.txtDivisionLib.Text = String.Empty
    Me.txtMode.Text = String.Empty
    Me.txtCarte.Text = String.Empty
    Me.txtRegimeLib.Text = String.Empty
    ' These values match the field defaults, so after a clear the control reports no host and mode
    ' 0, as it does before any selection.
    Me._Hote_Id = -1
    Me._Hote_Mode = 0
  End Sub
#End Region
End Class
