' Manages grants ("bourses") of two kinds, parts and rates, told apart by the Bourse_Part flag,
' each kind in its own grid, together with their per-period amounts. The first tab edits the grant
' list itself. The second tab edits, for the period chosen in cboFiltrePeriode, the amount, number
' of days and payment flags of each grant, and can print both period grids through a report. The
' button bars drive an add, modify, validate or cancel cycle, and every save is written as SQL
' through BDD before the grid is reloaded. Tab pages load lazily through their Tag flags. The
' fields iPeriode and iPeriodePrecedent carry the chosen and previous periods into every period
' query, save and copy.
Option Explicit On 

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.Global.Message
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Controls
Imports VELRELIA.Global.Global
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Global.ELRETRA
Imports VELRELIA.Crystal
Imports VELRELIA.Global.Appli

Partial Public Class frmBourse
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Message texts are looked up in this resource set under keys made of the form name, a dot and
    ''' a message name, such as Me.Name &amp; ".MsgBoxSelectBourse".
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column captions for all four grids are read from this set with the same
    ''' form-name-dot-column-key scheme, so each grid column needs a matching entry.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' -1 means no starting period was given. Any other value is pushed into cboFiltrePeriode when
    ''' the period tab is loaded for the first time.
    ''' </summary>
    Private _PeriodeInitiale As Integer = -1
    ''' <summary>
    ''' Period chosen in cboFiltrePeriode. It stays 0 until the combo raises RowSelected, and every
    ''' period query, lock check, save and delete in this form reads it.
    ''' </summary>
    Private iPeriode As Integer = 0
    ''' <summary>
    ''' Previous value of the period combo, kept only for the two copy buttons, which reload that
    ''' period's rows into the grids.
    ''' </summary>
    Private iPeriodePrecedent As Integer = 0

    ''' <summary>
    ''' Read only once, when the period tab is loaded, so it has to be set before the form is shown.
    ''' </summary>
    Public Property PeriodeInitiale() As Integer
        Get
            Return _PeriodeInitiale
        End Get
        Set(ByVal Value As Integer)
            _PeriodeInitiale = Value
        End Set
    End Property

#Region "Gestion grille Bourse"

#Region "Form Load"

    ''' <summary>
    ''' The tab event is wired before ChargeFeuille runs, so ChargeFeuille's tab selection can
    ''' already raise it; the Tag flag that ChargeFeuille sets first keeps the home tab from being
    ''' loaded twice.
    ''' </summary>
    Private Sub frmBourse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler tabBourse.SelectedTabChanged, AddressOf tabBourse_SelectedTabChanged

        ' Only a modal form loads itself here; otherwise loading waits for a call to the public
        ' ChargeFeuille. AfficheBoursePeriode then selects the period tab, and that first
        ' selection fills it through tabBourse_SelectedTabChanged.
        If Modal Then
            'Affiche la feuille au centre de la fenetre mere
            CenterToParent()

            'Charge la feuille
            ChargeFeuille()

            'Affichage des bourses par période
            AfficheBoursePeriode()
        End If
    End Sub

#End Region

#Region "Gestion des Tabs"

    ''' <summary>
    ''' Each tab page is filled lazily. Its Tag serves as an already-loaded flag: Nothing or False
    ''' means the page still has to be filled, and ChargeTabBourse sets it to True.
    ''' </summary>
    Private Sub tabBourse_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        With tabBourse
            If .SelectedTab.Tag Is Nothing Or .SelectedTab.Tag = False Then
                'Charge l'onglet sélectionné s'il n'a pas encore été chargé
                ChargeTabBourse()
            End If
        End With
    End Sub

    'Empêche la modification des lignes bloquées
    Private Sub grdBourse_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs)
        'Si la bourse est bloquée on ne peut pas la modifier
        'Cas de la grille standard
        If e.Cell.Row.Cells.Exists("Bloque") Then
            ' One handler serves all four grids (see InitHandler). Grant grids carry Bloque, which
            ' SelectListeBourse derives from the attribution count, so a grant with any
            ' attribution cannot have a cell activated and cannot be edited in place.
            If CBool(e.Cell.Row.Cells("Bloque").Value) Then
                e.Cancel = True
            End If
        Else
            'Cas de la grille des bourses par Période
            If e.Cell.Row.Cells.Exists("PeriodeBloque") Then
                ' Period grids carry PeriodeBloque, which UpdateCellulePeriodeBloque sets per row.
                ' Rows where it is True stay read-only, and ModifGridBoursePeriode shows them in
                ' bold.
                If CBool(e.Cell.Row.Cells("PeriodeBloque").Value) Then
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

#End Region

#Region "Gestion Bouton Parts"

    ''' <summary>
    ''' Opens an add on the parts grid. The grid's own edit mode and ModeSaisieBourse lock the
    ''' period filter, the copy buttons and printing until validate or cancel.
    ''' </summary>
    Private Sub BoutonsBoursePart_AjouterClick() Handles BoutonsBoursePart.AjouterClick
        grdBoursePart.ModeEdit = ModeEdit.Ajout
        ModeSaisieBourse(True)

        ' AddNew appends the row at the end. For this reason both the defaults below and
        ' InsertBourse address the row at Rows.Count - 1.
        grdBoursePart.Bands(0).AddNew()
        grdBoursePart.Rows(grdBoursePart.Rows.Count - 1).Cells("Bourse_Part").Value = True
        grdBoursePart.Rows(grdBoursePart.Rows.Count - 1).Cells("Bourse_Nb_PartTaux").Value = 0
        grdBoursePart.Rows(grdBoursePart.Rows.Count - 1).Cells("Bourse_Paiement_Separe").Value = False
        grdBoursePart.Rows(grdBoursePart.Rows.Count - 1).Cells("Bourse_Avant_RP").Value = True
        ' Bloque False keeps grdBourse_BeforeCellActivate from refusing the new row's cells.
        grdBoursePart.Rows(grdBoursePart.Rows.Count - 1).Cells("Bloque").Value = False
        grdBoursePart.CellFocus(grdBoursePart.Rows.Count - 1, "Bourse_Code_Gep")
    End Sub

    ''' <summary>
    ''' Modification edits existing rows in place. UpdateBourse later saves every row flagged
    ''' DataChanged, not only the active one.
    ''' </summary>
    Private Sub BoutonsBoursePart_ModifierClick() Handles BoutonsBoursePart.ModifierClick
        If grdBoursePart.Rows.Count > 0 Then
            grdBoursePart.ModeEdit = ModeEdit.Modification
            ModeSaisieBourse(True)

            If grdBoursePart.ActiveRow IsNot Nothing Then grdBoursePart.CellFocus(grdBoursePart.ActiveRow.Index, "Bourse_Lib")
        Else
            ' With no rows there is nothing to edit, so the click is refused through the button
            ' control's Cancel flag, the same flag that ValiderClick raises on invalid input.
            BoutonsBoursePart.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Only the first selected row is checked and deleted. Grants with Bloque True, which have at
    ''' least one attribution, are refused with a message before DeleteBourse is reached.
    ''' </summary>
    Private Sub BoutonsBoursePart_SupprimerClick() Handles BoutonsBoursePart.SupprimerClick
        With grdBoursePart
            If .Selected.Rows.Count > 0 Then
                'On vérifie s'il s'agit d'une bourse modifiable
                If Not .Selected.Rows(0).Cells("Bloque").Value Then
                    DeleteBourse(True)
                Else
                    MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxNonSupprBourse")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSelectBourse")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Every row of the grid is validated first. The save is then chosen from the button control's
    ''' edit mode: Ajout inserts the last row, and Modification updates all changed rows in one
    ''' transaction.
    ''' </summary>
    Private Sub BoutonsBoursePart_ValiderClick() Handles BoutonsBoursePart.ValiderClick
        'Verification de la validité de la saisie
        If IsSaisieValideBourse(True) Then
            If BoutonsBoursePart.ModeEdit = ModeEdit.Ajout Then
                ' On a failed insert or update the sub returns before leaving edit mode, so the
                ' user can correct the rows and validate again.
                If Not InsertBourse(True) Then Exit Sub
            ElseIf BoutonsBoursePart.ModeEdit = ModeEdit.Modification Then
                If Not UpdateBourse(True) Then Exit Sub
            End If

            'Fin de la saisie, Retour en état normal
            grdBoursePart.ModeEdit = ModeEdit.Aucun

            'Verrouillage des éléments de saisie
            ModeSaisieBourse(False)
        Else
            BoutonsBoursePart.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reloading from the database discards unsaved edits and any row added with AddNew.
    ''' </summary>
    Private Sub BoutonsBoursePart_AnnulerClick() Handles BoutonsBoursePart.AnnulerClick
        'Fin de la saisie
        grdBoursePart.ModeEdit = ModeEdit.Aucun

        'Verrouillage des éléments de saisie
        ModeSaisieBourse(False)

        'Rempli le Grid des bourses
        SelectListeBourse(True)
    End Sub

#End Region

#Region "Gestion Bouton Taux"

    ''' <summary>
    ''' Same cycle as the parts grid, but the new row is of the rate kind (Bourse_Part False).
    ''' </summary>
    Private Sub BoutonsBourseTaux_AjouterClick() Handles BoutonsBourseTaux.AjouterClick
        grdBourseTaux.ModeEdit = ModeEdit.Ajout
        ModeSaisieBourse(True)

        grdBourseTaux.Bands(0).AddNew()
        grdBourseTaux.Rows(grdBourseTaux.Rows.Count - 1).Cells("Bourse_Part").Value = False
        ' A zero rate is only a placeholder. IsSaisieValideBourse(False) rejects zero, so a
        ' positive rate has to be typed before the row can be saved.
        grdBourseTaux.Rows(grdBourseTaux.Rows.Count - 1).Cells("Bourse_Nb_PartTaux").Value = 0
        grdBourseTaux.Rows(grdBourseTaux.Rows.Count - 1).Cells("Bourse_Paiement_Separe").Value = False
        grdBourseTaux.Rows(grdBourseTaux.Rows.Count - 1).Cells("Bourse_Avant_RP").Value = True
        grdBourseTaux.Rows(grdBourseTaux.Rows.Count - 1).Cells("Bloque").Value = False
        grdBourseTaux.CellFocus(grdBourseTaux.Rows.Count - 1, "Bourse_Code_Gep")
    End Sub

    ''' <summary>
    ''' Same as the parts grid: a refused click on an empty grid, otherwise focus on the label of
    ''' the active row.
    ''' </summary>
    Private Sub BoutonsBourseTaux_ModifierClick() Handles BoutonsBourseTaux.ModifierClick
        If grdBourseTaux.Rows.Count > 0 Then
            grdBourseTaux.ModeEdit = ModeEdit.Modification
            ModeSaisieBourse(True)

            If grdBourseTaux.ActiveRow IsNot Nothing Then grdBourseTaux.CellFocus(grdBourseTaux.ActiveRow.Index, "Bourse_Lib")
        Else
            BoutonsBourseTaux.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same lock test as for parts. DeleteBourse(False) then removes the grant and everything that
    ''' refers to it.
    ''' </summary>
    Private Sub BoutonsBourseTaux_SupprimerClick() Handles BoutonsBourseTaux.SupprimerClick
        With grdBourseTaux
            If .Selected.Rows.Count > 0 Then
                'On vérifie s'il s'agit d'une bourse modifiable
                If Not .Selected.Rows(0).Cells("Bloque").Value Then
                    DeleteBourse(False)
                Else
                    MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxNonSupprBourse")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSelectBourse")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same validate-then-save path as for parts, run against grdBourseTaux with bPart False.
    ''' </summary>
    Private Sub BoutonsBourseTaux_ValiderClick() Handles BoutonsBourseTaux.ValiderClick
        'Verification de la validité de la saisie
        If IsSaisieValideBourse(False) Then
            If BoutonsBourseTaux.ModeEdit = ModeEdit.Ajout Then
                If Not InsertBourse(False) Then Exit Sub
            ElseIf BoutonsBourseTaux.ModeEdit = ModeEdit.Modification Then
                If Not UpdateBourse(False) Then Exit Sub
            End If

            'Fin de la saisie, Retour en état normal
            grdBourseTaux.ModeEdit = ModeEdit.Aucun

            'Verrouillage des éléments de saisie
            ModeSaisieBourse(False)
        Else
            BoutonsBourseTaux.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the rates grid, dropping unsaved changes.
    ''' </summary>
    Private Sub BoutonsBourseTaux_AnnulerClick() Handles BoutonsBourseTaux.AnnulerClick
        'Fin de la saisie
        grdBourseTaux.ModeEdit = ModeEdit.Aucun

        'Verrouillage des éléments de saisie
        ModeSaisieBourse(False)

        'Rempli le Grid des bourses
        SelectListeBourse(False)
    End Sub

#End Region

#Region "Gestion des Bourses Parts et Taux"

    ''' <summary>
    ''' The Tag is set before loading, so the page counts as loaded from then on. The final
    ''' ModeSaisieBourse(False) leaves the form in browsing mode with the filter, copy and print
    ''' controls enabled.
    ''' </summary>
    Private Sub ChargeTabBourse()
        'Indique que l'on a déjà chargé l'onglet
        tabBourse.SelectedTab.Tag = True

        'Chargement de l'onglet sélectionné
        Select Case tabBourse.SelectedTab.Key
            Case "Bourse"
                ChargeTabPageBourse()
            Case "BoursePeriode"
                ChargeTabPageBoursePeriode()
        End Select

        'Grille non modifiable
        ModeSaisieBourse(False)
    End Sub

    'Réinitilialisation des Tabs
    Private Sub ResetTab()
        ' After the loop only the currently selected tab is flagged as loaded, so every other page
        ' is filled on its first selection.
        Dim iTabClick As Integer

        'Pour tous les Tabs
        For iTabClick = 0 To tabBourse.Tabs.Count - 1
            'Ils n'ont pas encore été cliqué
            tabBourse.Tabs(iTabClick).Tag = False
        Next

        'Indique que la page d'accueil est déjà cliquée
        tabBourse.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' The same handler is attached to all four grids and tells the two layouts apart by their
    ''' Bloque or PeriodeBloque column. ChargeFeuille removes it before adding it, so a repeated
    ''' load does not attach it twice; VB allows RemoveHandler for a handler that is not attached.
    ''' </summary>
    Private Sub InitHandler(ByVal Add As Boolean)
        If Add Then
            AddHandler grdBoursePart.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
            AddHandler grdBourseTaux.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
            AddHandler grdBoursePartPeriode.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
            AddHandler grdBourseTauxPeriode.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
        Else
            RemoveHandler grdBoursePart.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
            RemoveHandler grdBourseTaux.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
            RemoveHandler grdBoursePartPeriode.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
            RemoveHandler grdBourseTauxPeriode.BeforeCellActivate, AddressOf grdBourse_BeforeCellActivate
        End If
    End Sub

#Region "Onglet 1 : Liste des bourses"

    ''' <summary>
    ''' Both button bars take their rights from the configuration right, and both grant grids are
    ''' filled. When a period is already chosen, each fill also refreshes the matching period grid.
    ''' </summary>
    Private Sub ChargeTabPageBourse()
        'Autorisation et Gestion des accès
        BoutonsBoursePart.AccesBoutons([Global].Droit.Configuration)
        BoutonsBourseTaux.AccesBoutons([Global].Droit.Configuration)

        'Remplissage du Grid des Bourses
        SelectListeBourse(True)
        SelectListeBourse(False)
    End Sub

    'Contenu des grilles Bourses
    Private Sub SelectListeBourse(ByVal bPart As Boolean)
        ' The grid is picked from bPart, and the same query and layout code serve both kinds.
        Dim grdBourse As ControlsLook.TS_Grid

        With Me
            If bPart Then
                grdBourse = .grdBoursePart
            Else
                grdBourse = .grdBourseTaux
            End If

            Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

            Dim sSQL As String

            ' Bloque is true when the grant has at least one attribution. Example: a grant with 2
            ' attribution rows gives COUNT 2, so Bloque is True, and the LEFT JOIN keeps grants
            ' without attributions with a count of 0, so Bloque is False.
            sSQL = "  SELECT ELRETRA_Bourse.Bourse_Id, Bourse_Code_Gep, Bourse_Lib, Bourse_Lib_Court, Bourse_Part, "
            sSQL &= "    Bourse_Nb_PartTaux, Bourse_Paiement_Separe, Bourse_Avant_RP, "
            sSQL &= "    (COUNT (ELRETRA_BourseAttrib.BourseAttrib_Id) > 0) AS Bloque "
            sSQL &= " FROM ELRETRA_Bourse "
            sSQL &= "    LEFT JOIN ELRETRA_BourseAttrib ON ELRETRA_BourseAttrib.Bourse_Id = ELRETRA_Bourse.Bourse_Id "
            ' bPart.ToString gives "True" or "False", which is used directly as a boolean literal;
            ' bPart True yields "WHERE Bourse_Part = True".
            sSQL &= " WHERE Bourse_Part = " & bPart.ToString
            ' Every selected column outside the COUNT must be grouped, so this list repeats the
            ' selected grant columns.
            sSQL &= " GROUP BY ELRETRA_Bourse.Bourse_Id, Bourse_Code_Gep, Bourse_Lib, Bourse_Lib_Court, Bourse_Part, "
            sSQL &= "    Bourse_Nb_PartTaux, Bourse_Paiement_Separe, Bourse_Avant_RP "
            sSQL &= " ORDER BY Bourse_Lib"

            ' BeginUpdate and EndUpdate bracket both the fill and the layout changes, so the grid
            ' is not redrawn between them.
            grdBourse.BeginUpdate()

            'Remplissage du Grid
            CType(grdBourse, ControlsLook.TS_Grid).RempliGrid(sSQL, True, False, False, False)

            'Modification de la présentation du Grid
            ModifGridBourse(bPart)

            grdBourse.EndUpdate()

            Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)

            ' The period grids take their grant list and dropdown from ELRETRA_Bourse, so a change
            ' here refreshes the matching period grid, but only once a period has been chosen.
            If iPeriode <> 0 Then
                'Rafraichissement des bourses de la période
                SelectListeBoursePeriode(iPeriode, bPart)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Called after every fill, so captions, hidden columns, styles and bold rows are applied again
    ''' to the freshly filled band.
    ''' </summary>
    Private Sub ModifGridBourse(ByVal bPart As Boolean)
        Dim band1 As UltraGridBand
        Dim col As UltraGridColumn
        Dim grdBourse As VELRELIA.ControlsLook.TS_Grid
        Dim row As UltraGridRow

        If bPart Then
            grdBourse = grdBoursePart
        Else
            grdBourse = grdBourseTaux
        End If

        band1 = grdBourse.Bands(0)

        'Mise en place des entêtes
        For Each col In band1.Columns
            ' Captions come from the Libelle_ELRETRA resources under keys like "frmBourse.Bourse_Lib".
            ' A new column needs a matching entry there.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next col

        ' The hidden columns are still used: Bourse_Id keys the UPDATE and DELETE statements, and
        ' Bloque drives both the bold rows and the edit lock.
        band1.Columns("Bourse_Id").Hidden = True
        band1.Columns("Bourse_Part").Hidden = True
        band1.Columns("Bourse_Avant_RP").Hidden = True
        band1.Columns("Bloque").Hidden = True

        ' The count column matters only for the rate kind, so the parts grid hides it.
        If bPart Then
            band1.Columns("Bourse_Nb_PartTaux").Hidden = True
        Else
            band1.Columns("Bourse_Nb_PartTaux").Hidden = False
        End If

        'Nombre maximal de Caractéres
        band1.Columns("Bourse_Lib").MaxLength = 50
        ' The limits are applied at entry, 50 characters for the label and 5 for the short label.
        band1.Columns("Bourse_Lib_Court").MaxLength = 5

        'Saisie numérique entière
        band1.Columns("Bourse_Code_Gep").Style = ColumnStyle.Integer
        ' Code GEP and the count are concatenated unquoted into SQL by InsertBourse and
        ' UpdateBourse, so their columns accept whole numbers only.
        band1.Columns("Bourse_Nb_PartTaux").Style = ColumnStyle.Integer

        'Alignement à droite de la colonne nombre de parts taux
        band1.Columns("Bourse_Nb_PartTaux").CellAppearance.TextHAlign = HAlign.Right

        band1.Columns("Bourse_Code_Gep").Width = 60
        band1.Columns("Bourse_Lib").Width = 230
        ' The short label takes over the room of the hidden count column: 70 + 60 = 130 pixels in
        ' the parts grid, and 70 in the rates grid.
        band1.Columns("Bourse_Lib_Court").Width = CInt(70 + IIf(bPart, 60, 0))
        band1.Columns("Bourse_Nb_PartTaux").Width = 60
        band1.Columns("Bourse_Paiement_Separe").Width = 130

        grdBourse.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        'Affichage de la couleur de la ligne
        For Each row In grdBourse.Rows
            ' Blocked grants, those with attributions, are shown in bold, the same rows that
            ' BeforeCellActivate keeps read-only.
            If CBool(row.Cells("Bloque").Value) Then
                row.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
                row.Appearance.FontData.Bold = DefaultableBoolean.False
            End If
        Next

        'MAJ du Grid
        grdBourse.UpdateData()
    End Sub

#Region "Saisie"

    ''' <summary>
    ''' Checks every row, not only the edited one, and stops at the first problem. CellFocus
    ''' receives the offending cell and a message, and the function returns False.
    ''' </summary>
    Private Function IsSaisieValideBourse(ByVal bPart As Boolean) As Boolean
        Dim grdBourse As ControlsLook.TS_Grid
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim rowActive As UltraGridRow
        Dim sBourseCodeGep As String
        Dim sBourseLib As String
        Dim sBourseLibCourt As String
        Dim iBourseNbPartTaux As Integer

        If bPart Then
            grdBourse = grdBoursePart
        Else
            grdBourse = grdBourseTaux
        End If

        'Contrôle de chaque ligne
        With grdBourse
            For I = 0 To .Rows.Count - 1
                rowActive = .Rows(I)

                'Code GEP
                If rowActive.Cells("Bourse_Code_Gep").Text = "" Then
                    grdBourse.CellFocus(rowActive.Cells("Bourse_Code_Gep"), "Un Code GEP doit être saisi")
                    Return False
                End If

                'Libellé 
                If rowActive.Cells("Bourse_Lib").Text = "" Then
                    grdBourse.CellFocus(rowActive.Cells("Bourse_Lib"), "Un libellé doit être saisi")
                    Return False
                End If

                'Libellé Court
                If rowActive.Cells("Bourse_Lib_Court").Text = "" Then
                    grdBourse.CellFocus(rowActive.Cells("Bourse_Lib_Court"), "Une abréviation doit être saisie")
                    Return False
                End If

                'Code GEP
                If rowActive.Cells("Bourse_Code_Gep").Text = "" Then
                    grdBourse.CellFocus(rowActive.Cells("Bourse_Code_Gep"), "Un Code GEP doit être saisi")
                    Return False
                End If

                If Not bPart Then
                    Dim sBourseNbPartTaux As String = rowActive.Cells("Bourse_Nb_PartTaux").Text

                    ' Empty text or a value at or below zero fails. OrElse keeps Double.Parse from
                    ' seeing empty text; "0" fails and "2" passes.
                    If sBourseNbPartTaux.Length = 0 OrElse Double.Parse(sBourseNbPartTaux) <= 0 Then
                        grdBourse.CellFocus(rowActive.Cells("Bourse_Nb_PartTaux"), "Un taux positif doit être saisi")
                        Return False
                    End If
                End If

                'Comparaison avec les autres lignes
                sBourseCodeGep = rowActive.Cells("Bourse_Code_Gep").Text.Trim()
                sBourseLib = rowActive.Cells("Bourse_Lib").Text.Trim()
                sBourseLibCourt = rowActive.Cells("Bourse_Lib_Court").Text.Trim()
                ' The current row's trimmed texts are compared below without regard to case. The
                ' rate is read as an Integer for the rates-grid duplicate test.
                iBourseNbPartTaux = CInt(rowActive.Cells("Bourse_Nb_PartTaux").Value)

                ' The inner loop starts at I, so each pair of rows is compared once: every earlier
                ' row has already been checked against this one while it was the outer row.
                For J = I To .Rows.Count - 1
                    If rowActive.Index <> .Rows(J).Index Then
                        ' A matching Code GEP or a matching label counts as a duplicate in both
                        ' grids. Example: " Bourse A" and "bourse a" match after Trim and ToUpper.
                        If .Rows(J).Cells("Bourse_Code_Gep").Text.Trim.ToUpper = sBourseCodeGep.ToUpper OrElse _
                            .Rows(J).Cells("Bourse_Lib").Text.Trim.ToUpper = sBourseLib.ToUpper Then
                            'Déjà présente
                            grdBourse.CellFocus(.Rows(J).Cells("Bourse_Code_Gep"), CStr(rmMessage.GetObject(Me.Name & ".MsgBoxBourseExiste")))
                            Return False
                        ElseIf bPart Then
                            ' In the parts grid the short label must be unique on its own.
                            If .Rows(J).Cells("Bourse_Lib_Court").Text.Trim.ToUpper = sBourseLibCourt.ToUpper Then
                                'Déjà présente
                                grdBourse.CellFocus(.Rows(J).Cells("Bourse_Lib_Court"), CStr(rmMessage.GetObject(Me.Name & ".MsgBoxBourseExiste")))
                                Return False
                            End If
                        Else
                            ' In the rates grid a short label may repeat only with a different
                            ' rate. "BC" at 50 and "BC" at 75 pass, but two "BC" rows at 50 fail.
                            If .Rows(J).Cells("Bourse_Lib_Court").Text.Trim.ToUpper = sBourseLibCourt.ToUpper AndAlso _
                                        .Rows(J).Cells("Bourse_Nb_PartTaux").Value = iBourseNbPartTaux Then
                                'Déjà présente
                                grdBourse.CellFocus(.Rows(J).Cells("Bourse_Nb_PartTaux"), CStr(rmMessage.GetObject(Me.Name & ".MsgBoxBourseExiste")))
                                Return False
                            End If
                        End If
                    End If
                Next
            Next
        End With

        'Aucun problème de saisie trouvé
        Return True
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the Bourse_Id of changed rows and counts attributions with
    ''' a constat among them, returning True only for a count of 0. With ids 4 and 9 changed the
    ''' filter reads "Bourse_Id IN (4, 9)"; with no changed row the filter is left off and every
    ''' attribution with a constat is counted.
    ''' </summary>
    Private Function IsBourseModifiable(ByVal bPart As Boolean) As Boolean
        Dim sSQL As String
        Dim dsBourse As DataSet
        Dim grdBourse As ControlsLook.TS_Grid
        Dim sBourseModif As String = ""
        Dim I As Integer = 0

        If bPart Then
            grdBourse = grdBoursePart
        Else
            grdBourse = grdBourseTaux
        End If

        For I = 0 To grdBourse.Rows.Count - 1
            With grdBourse.Rows(I)
                If .DataChanged Then
                    If sBourseModif.Length > 0 Then sBourseModif &= ", "
                    sBourseModif &= .Cells("Bourse_Id").Value
                End If
            End With
        Next

        sSQL = "SELECT COUNT (Hote_Id) as NbHote "
        sSQL &= "FROM ELRETRA_BourseAttrib "
        sSQL &= "WHERE BourseAttrib_Constat IS NOT NULL "

        'Restriction aux bourses modifiées
        If sBourseModif.Length > 0 Then sSQL &= "AND Bourse_Id IN (" & sBourseModif & ")"

        dsBourse = New DataSet

        If Not BDD.ExecuteSelect(sSQL, "BourseAttrib", dsBourse) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' The count comes back as the single row of the first table, and only 0 allows the change.
        If dsBourse.Tables(0).Rows(0).Item("NbHote") = 0 Then
            'Modification possible
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same count as IsBourseModifiable, limited to the first selected grant, so a selected row
    ''' must exist before the call.
    ''' </summary>
    Private Function IsSupprimableBourse(ByVal bPart As Boolean) As Boolean
        Dim sSQL As String
        Dim dsBourse As DataSet
        Dim grdBourse As ControlsLook.TS_Grid

        If bPart Then
            grdBourse = grdBoursePart
        Else
            grdBourse = grdBourseTaux
        End If

        'Vérification de la non présence de la bourse dans creance déjà constatée
        '(suppression accessible aux personnes autorisées uniquement) 
        sSQL = "SELECT COUNT (Hote_Id) as NbHote "
        sSQL &= "FROM ELRETRA_BourseAttrib "
        sSQL &= "WHERE Bourse_Id = " & grdBourse.Selected.Rows(0).Cells("Bourse_Id").Value
        sSQL &= " AND BourseAttrib_Constat IS NOT NULL"

        dsBourse = New DataSet

        If Not BDD.ExecuteSelect(sSQL, "BourseAttrib", dsBourse) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If dsBourse.Tables(0).Rows(0).Item("NbHote") = 0 Then
            'Modification possible
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "Enregistrement"

    ''' <summary>
    ''' The new row is always the last one, as put there by AddNew. Bourse_Id comes from
    ''' NextId('ELRETRA_Bourse') on the database side. Code GEP is written without quotes, so it must
    ''' stay numeric, which the Integer column style enforces.
    ''' </summary>
    Private Function InsertBourse(ByVal bPart As Boolean) As Boolean
        Dim grdBourse As ControlsLook.TS_Grid
        Dim bInsertBourse As Boolean = False
        Dim sSQL As String
        Dim rowBourse As UltraGridRow

        If bPart Then
            grdBourse = grdBoursePart
        Else
            grdBourse = grdBourseTaux
        End If

        'Ajout de la ligne en cours
        rowBourse = grdBourse.Rows(grdBourse.Rows.Count - 1)

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        'Définition de la requete SQL
        sSQL = " INSERT INTO ELRETRA_Bourse ("
        sSQL &= "Bourse_Id, "
        sSQL &= "Bourse_Code_Gep, "
        sSQL &= "Bourse_Lib, "
        sSQL &= "Bourse_Lib_Court, "
        sSQL &= "Bourse_Part, "
        sSQL &= "Bourse_Nb_PartTaux, "
        sSQL &= "Bourse_Paiement_Separe, "
        sSQL &= "Bourse_Avant_RP "
        sSQL &= ") "
        sSQL &= "VALUES ("
        sSQL &= "NextId('ELRETRA_Bourse'), "
        ' Code GEP, the count and the two flags are written as the plain text of their cell
        ' values, and only the two labels pass through ToTxtBDD.
        sSQL &= rowBourse.Cells("Bourse_Code_Gep").Value & ", "
        sSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(rowBourse.Cells("Bourse_Lib").Value) & ", "
        sSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(rowBourse.Cells("Bourse_Lib_Court").Value) & ", "
        ' CStr(bPart) yields True or False, so the row is stored with the kind of the grid it was
        ' typed in, whatever its Bourse_Part cell holds.
        sSQL &= CStr(bPart) & ", "
        sSQL &= rowBourse.Cells("Bourse_Nb_PartTaux").Value & ", "
        sSQL &= rowBourse.Cells("Bourse_Paiement_Separe").Value & ", "
        sSQL &= rowBourse.Cells("Bourse_Avant_RP").Value & ") "

        'Execution de la requete SQL
        If Not BDD.ExecuteInsert(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Rafraichissement du Grid
            SelectListeBourse(bPart)

            ' SelectListeBourse has just reloaded the grid, so the new row now shows the Bourse_Id
            ' and Bloque read back from the database.
            bInsertBourse = True
        End If

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
        Return bInsertBourse
    End Function

    ''' <summary>
    ''' One transaction covers all changed rows. Any failed statement jumps to MAJ before the commit
    ''' with the result False, and the grid is refreshed only after commit and close succeed.
    ''' </summary>
    Private Function UpdateBourse(ByVal bPart As Boolean) As Boolean
        Dim grdBourse As ControlsLook.TS_Grid
        Dim bUpdateBourse As Boolean = False
        Dim sSQL As String = ""
        Dim I As Integer = 0

        'Sélection du grid
        If bPart Then
            grdBourse = grdBoursePart
        Else
            grdBourse = grdBourseTaux
        End If

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        'Ouverture de la BDD
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo MAJ
        End If

        'Début de transaction
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo MAJ
        End If

        With grdBourse
            'Enregistrement de chaque ligne modifiée
            For I = 0 To .Rows.Count - 1
                With .Rows(I)
                    If .DataChanged Then
                        sSQL = "  UPDATE ELRETRA_Bourse"
                        sSQL &= " SET"
                        ' Bourse_Id is set to its own value, and the WHERE clause on the same id
                        ' picks the single row to rewrite.
                        sSQL &= " Bourse_Id = " & .Cells("Bourse_Id").Value
                        sSQL &= ",Bourse_Code_Gep = " & .Cells("Bourse_Code_Gep").Value
                        sSQL &= ",Bourse_Lib = " & ToTxtBDD(.Cells("Bourse_Lib").Value)
                        sSQL &= ",Bourse_Lib_Court = " & ToTxtBDD(.Cells("Bourse_Lib_Court").Value)
                        ' Bourse_Part is rewritten from bPart, so a row keeps the kind of the grid
                        ' it is edited in.
                        sSQL &= ",Bourse_Part = " & CStr(bPart)
                        sSQL &= ",Bourse_Nb_PartTaux = " & .Cells("Bourse_Nb_PartTaux").Value
                        sSQL &= ",Bourse_Paiement_Separe = " & .Cells("Bourse_Paiement_Separe").Value
                        sSQL &= ",Bourse_Avant_RP = " & .Cells("Bourse_Avant_RP").Value
                        sSQL &= " WHERE Bourse_Id = " & .Cells("Bourse_Id").Value

                        If Not BDD.ExecuteUpdate(sSQL, False) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo MAJ
                        End If
                    End If
                End With
            Next

            'Fin de transaction
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo MAJ
            End If

            'Fermeture BDD
            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo MAJ
            End If

            'Rafraichissement du Grid
            SelectListeBourse(bPart)

            bUpdateBourse = True
        End With

' Single exit point: the cursor is restored, and the result is True only when commit, close and
' refresh have all been reached.
MAJ:
        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
        Return bUpdateBourse
    End Function

    ''' <summary>
    ''' Attributions and period rows are deleted before the grant itself, so no row still refers to
    ''' it when ELRETRA_Bourse is reached. With YesNo buttons, only Yes passes the &lt;&gt; No test.
    ''' </summary>
    Private Sub DeleteBourse(ByVal bPart As Boolean)
        Dim sSQL As String
        Dim grdBourse As ControlsLook.TS_Grid

        If bPart Then
            grdBourse = grdBoursePart
        Else
            grdBourse = grdBourseTaux
        End If

        'Avertissement Suppression
        If MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSupprBourse")), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.No Then
            'Sablier
            Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

            'Ouverture BDD
            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Demarrage de la transaction
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Suppression des bourses attribuées
            sSQL = "  DELETE"
            sSQL &= " FROM ELRETRA_BourseAttrib"
            ' All three deletes use the first selected row's Bourse_Id, so SupprimerClick's
            ' selection test has to run first.
            sSQL &= " WHERE Bourse_Id = " & grdBourse.Selected.Rows(0).Cells("Bourse_Id").Value

            If Not BDD.ExecuteDelete(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Suppression des bourses périodiques
            sSQL = "  DELETE"
            sSQL &= " FROM ELRETRA_BoursePeriode"
            sSQL &= " WHERE Bourse_Id = " & grdBourse.Selected.Rows(0).Cells("Bourse_Id").Value

            If Not BDD.ExecuteDelete(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Suppression de la bourse
            sSQL = "  DELETE"
            sSQL &= " FROM ELRETRA_Bourse"
            sSQL &= " WHERE Bourse_Id = " & grdBourse.Selected.Rows(0).Cells("Bourse_Id").Value

            If Not BDD.ExecuteDelete(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            Else
                'Fin de transaction
                If Not BDD.CommitTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                'Fermeture de la BDD
                If Not BDD.Close Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' The active row position is saved before the refill and restored afterwards,
                ' around the reload that drops the deleted grant.
                grdBourse.ActiveRowSave()

                'Raffraichissement du Grid
                SelectListeBourse(bPart)

                grdBourse.ActiveRowRestaure()
            End If
        End If

Fin:
        'Sablier
        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
    End Sub

#End Region

#End Region

#End Region

#End Region

#Region "Gestion Grille Bourses Période"

#Region "Gestion grille Bourse Période"

#Region "Gestion Filtre Période"

    ''' <summary>
    ''' Stores the chosen period and the combo's previous value, then reloads both period grids. The
    ''' SelectedRow test ignores the event when the selection is cleared.
    ''' </summary>
    Private Sub cboFiltrePeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFiltrePeriode.RowSelected
        If cboFiltrePeriode.SelectedRow IsNot Nothing Then
            iPeriode = CInt(cboFiltrePeriode.Value)
            iPeriodePrecedent = CInt(cboFiltrePeriode.ValuePrecedent)
            SelectListeBoursePeriode(iPeriode, True)
            SelectListeBoursePeriode(iPeriode, False)
        End If
    End Sub

#End Region

#Region "Fonction opération de rappel"

    ''' <summary>
    ''' Copies the previous period into the parts grid. The rows are loaded from iPeriodePrecedent,
    ''' and the grid is switched to Modification so that validating saves them under the current
    ''' iPeriode.
    ''' </summary>
    Private Sub cmdRappelPartPeriodePrecedent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRappelPartPeriodePrecedente.Click
        SelectListeBoursePeriode(iPeriodePrecedent, True)
        BoutonsBoursePartPeriode.PerformModifierClick()

        ' Reassigning each day count to itself gives every row a changed value, so
        ' UpdateBoursePeriode, which writes only rows flagged DataChanged, stores all copied rows
        ' for the current period.
        For Each r As UltraGridRow In grdBoursePartPeriode.Rows
            r.Cells("BoursePeriode_Nb_Jours").Value = CInt(r.Cells("BoursePeriode_Nb_Jours").Value)
        Next

    End Sub

    ''' <summary>
    ''' Same copy for the rates grid, from iPeriodePrecedent into edit mode.
    ''' </summary>
    Private Sub cmdRappelTauxPeriodePrecedent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRappelTauxPeriodePrecedente.Click
        SelectListeBoursePeriode(iPeriodePrecedent, False)
        BoutonsBourseTauxPeriode.PerformModifierClick()

        ' As for parts, touching every row makes each one count as changed for
        ' UpdateBoursePeriode.
        For Each r As UltraGridRow In grdBourseTauxPeriode.Rows
            r.Cells("BoursePeriode_Nb_Jours").Value = CInt(r.Cells("BoursePeriode_Nb_Jours").Value)
        Next
    End Sub

#End Region

#Region "Boutons Périodes Parts"

    ''' <summary>
    ''' Period grids are only modified, never added to by hand, because SelectListeBoursePeriode
    ''' already lists every grant of the kind. Focus goes to the amount of the active row.
    ''' </summary>
    Private Sub BoutonsBoursePartPeriode_ModifierClick() Handles BoutonsBoursePartPeriode.ModifierClick
        If grdBoursePartPeriode.Rows.Count > 0 Then
            grdBoursePartPeriode.ModeEdit = ModeEdit.Modification
            ModeSaisieBourse(True)

            If grdBoursePartPeriode.ActiveRow IsNot Nothing Then grdBoursePartPeriode.CellFocus(grdBoursePartPeriode.ActiveRow.Index, "BoursePeriode_Mnt_Defo")
        Else
            BoutonsBoursePartPeriode.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Validated rows are saved through UpdateBoursePeriode in Modification mode, which inserts or
    ''' updates each changed row for iPeriode and removes rows of this kind no longer listed.
    ''' </summary>
    Private Sub BoutonsBoursePartPeriode_ValiderClick() Handles BoutonsBoursePartPeriode.ValiderClick
        'Verification de la validité de la saisie
        If IsSaisieValideBoursePeriode(True) Then
            If BoutonsBoursePartPeriode.ModeEdit = ModeEdit.Ajout Then
                If Not InsertBoursePeriode(True) Then Exit Sub
            ElseIf BoutonsBoursePartPeriode.ModeEdit = ModeEdit.Modification Then
                If Not UpdateBoursePeriode(True) Then Exit Sub
            End If

            'Fin de la saisie, Retour en état normal
            grdBoursePartPeriode.ModeEdit = ModeEdit.Aucun

            'Verrouillage des éléments de saisie
            ModeSaisieBourse(False)
            ' ModeSaisieBourse(False) has just re-enabled both copy buttons, after which the rates
            ' copy button is recomputed here from its attributions.
            ActualiserRappelPeriodePrecedent(False)
        Else
            BoutonsBoursePartPeriode.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reloading the current period discards edits, including rows brought in by a copy from the
    ''' previous period that were not validated.
    ''' </summary>
    Private Sub BoutonsBoursePartPeriode_AnnulerClick() Handles BoutonsBoursePartPeriode.AnnulerClick
        'Fin de la saisie
        grdBoursePartPeriode.ModeEdit = ModeEdit.Aucun

        'Verrouillage des éléments de saisie
        ModeSaisieBourse(False)

        'Rempli le Grid des bourses de la période
        SelectListeBoursePeriode(iPeriode, True)
        ' As after validation, the rates copy button is recomputed once ModeSaisieBourse has
        ' re-enabled both copy buttons.
        ActualiserRappelPeriodePrecedent(False)
    End Sub

#End Region

#Region "Boutons Périodes Taux"

    ''' <summary>
    ''' Same edit entry as for parts, on the rates period grid.
    ''' </summary>
    Private Sub BoutonsBourseTauxPeriode_ModifierClick() Handles BoutonsBourseTauxPeriode.ModifierClick
        If grdBourseTauxPeriode.Rows.Count > 0 Then
            grdBourseTauxPeriode.ModeEdit = ModeEdit.Modification
            ModeSaisieBourse(True)

            If grdBourseTauxPeriode.ActiveRow IsNot Nothing Then grdBourseTauxPeriode.CellFocus(grdBourseTauxPeriode.ActiveRow.Index, "BoursePeriode_Mnt_Defo")
        Else
            BoutonsBourseTauxPeriode.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same validate-then-save path as for parts, with bPart False.
    ''' </summary>
    Private Sub BoutonsBourseTauxPeriode_ValiderClick() Handles BoutonsBourseTauxPeriode.ValiderClick
        'Verification de la validité de la saisie
        If IsSaisieValideBoursePeriode(False) Then
            If BoutonsBourseTauxPeriode.ModeEdit = ModeEdit.Ajout Then
                If Not InsertBoursePeriode(False) Then Exit Sub
            ElseIf BoutonsBourseTauxPeriode.ModeEdit = ModeEdit.Modification Then
                If Not UpdateBoursePeriode(False) Then Exit Sub
            End If

            'Fin de la saisie, Retour en état normal
            grdBourseTauxPeriode.ModeEdit = ModeEdit.Aucun

            'Verrouillage des éléments de saisie
            ModeSaisieBourse(False)
            ' Here it is the parts copy button that is recomputed after ModeSaisieBourse(False).
            ActualiserRappelPeriodePrecedent(True)
        Else
            BoutonsBourseTauxPeriode.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the current period's rates, dropping unsaved edits.
    ''' </summary>
    Private Sub BoutonsBourseTauxPeriode_AnnulerClick() Handles BoutonsBourseTauxPeriode.AnnulerClick
        'Fin de la saisie
        grdBourseTauxPeriode.ModeEdit = ModeEdit.Aucun

        'Verrouillage des éléments de saisie
        ModeSaisieBourse(False)

        'Rempli le Grid des bourses de la période
        SelectListeBoursePeriode(iPeriode, False)
        ActualiserRappelPeriodePrecedent(True)
    End Sub

#End Region

#Region "Onglet 2 : Montants par période"

#Region "Bouton d'impressions"

    ''' <summary>
    ''' Without a main form the report runs directly. Otherwise it is handed to StartTraitement as a
    ''' ThreadStart, together with the main form's progress bar, and EditionImpression calls
    ''' StopTraitement on each of its exits.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        If Variables.fMain Is Nothing Then
            EditionImpression()
        Else
            StartTraitement(New Threading.ThreadStart(AddressOf EditionImpression), Variables.fMain.ProgressBar)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Button and copy-button rights follow the configuration right, and the period combo is
    ''' initialised from Appli.Configuration before the starting period is applied.
    ''' </summary>
    Private Sub ChargeTabPageBoursePeriode()
        'Autorisation et Gestion des accès
        BoutonsBoursePartPeriode.AccesBoutons([Global].Droit.Configuration)
        BoutonsBourseTauxPeriode.AccesBoutons([Global].Droit.Configuration)
        AccesControl([Global].Droit.Configuration, Me.cmdRappelPartPeriodePrecedente)
        AccesControl([Global].Droit.Configuration, Me.cmdRappelTauxPeriodePrecedente)

        cboFiltrePeriode.Init(Appli.Configuration)

        If _PeriodeInitiale <> -1 Then
            cboFiltrePeriode.Value = _PeriodeInitiale
        End If

        ' The grids are filled with iPeriode, which in this form only RowSelected updates, so they
        ' show the period that handler last stored, or 0 before any selection.
        SelectListeBoursePeriode(iPeriode, True)
        SelectListeBoursePeriode(iPeriode, False)
    End Sub

    ''' <summary>
    ''' Periode_Id selects which stored rows are shown, but the lock flags and the copy-button state
    ''' are computed from iPeriode; the two differ only while copying from the previous period.
    ''' </summary>
    Private Sub SelectListeBoursePeriode(ByVal Periode_Id As Integer, ByVal bPart As Boolean)
        Dim grdBoursePeriode As ControlsLook.TS_Grid

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        Dim sSQL As String

        ' The first half returns grants already stored for the period. Amounts are kept in
        ' hundredths, divided by 100 and formatted with '999990D99', so 1250 shows as 12.50, D
        ' being the decimal separator of the database locale.
        sSQL = "  SELECT ELRETRA_BoursePeriode.Bourse_Id, ELRETRA_Bourse.Bourse_Lib, ELRETRA_Bourse.Bourse_Code_Gep, Bourse_Lib_Court,"
        sSQL &= "     To_Char( Float4(BoursePeriode_Mnt_Defo) /100 ,'999990D99') As BoursePeriode_Mnt_Defo, "
        sSQL &= "     BoursePeriode_Nb_Jours, "
        sSQL &= "     BoursePeriode_Paiement_Separe, BoursePeriode_Avant_RP, "
        ' A placeholder only: UpdateCellulePeriodeBloque overwrites it for every row with a
        ' Bourse_Id.
        sSQL &= "     True::Boolean AS PeriodeBloque "
        sSQL &= " FROM ELRETRA_BoursePeriode "
        sSQL &= "     INNER JOIN ELRETRA_Bourse ON ELRETRA_Bourse.Bourse_Id = ELRETRA_BoursePeriode.Bourse_Id "
        sSQL &= " WHERE Periode_Id = " & Periode_Id
        sSQL &= "	    AND Bourse_Part = " & bPart.ToString
        sSQL &= " UNION "
        ' The second half adds each grant of the kind that has no row for the period yet, with no
        ' amount, 90 days, the payment flags copied from the grant, and unlocked, so the grid
        ' always lists the whole kind.
        sSQL &= " SELECT B.Bourse_Id, B.Bourse_Lib, B.Bourse_Code_Gep, B.Bourse_Lib_Court,"
        sSQL &= "     Null As BoursePeriode_Mnt_Defo, "
        sSQL &= "     90::int AS BoursePeriode_Nb_Jours, "
        sSQL &= "     Bourse_Paiement_Separe AS BoursePeriode_Paiement_Separe, "
        sSQL &= "     Bourse_Avant_RP AS BoursePeriode_Avant_RP, "
        sSQL &= "     False::Boolean AS PeriodeBloque "
        sSQL &= " FROM ELRETRA_Bourse AS B "
        sSQL &= " WHERE Bourse_Part = " & bPart.ToString
        ' Excluding grants already stored keeps the UNION from returning two rows for the same
        ' grant.
        sSQL &= "     AND B.Bourse_Id Not In (SELECT BP.Bourse_Id FROM ELRETRA_BoursePeriode AS BP WHERE BP.Periode_Id = " & Periode_Id & ") "
        ' The ORDER BY applies to the whole union, so stored and default rows are interleaved by
        ' Bourse_Id.
        sSQL &= " ORDER BY Bourse_Id"

        grdBoursePeriode.BeginUpdate()

        'Remplissage du Grid
        grdBoursePeriode.RempliGrid(sSQL, True, False, False, False)

        'Modification de la présentation du Grid
        ModifGridBoursePeriode(bPart)

        grdBoursePeriode.EndUpdate()

        ' The copy button of this kind is enabled again only when the current period has no
        ' attribution of that kind.
        ActualiserRappelPeriodePrecedent(bPart)

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Reapplied after every fill, so captions, the grant dropdown and the bold rows match the
    ''' fresh data.
    ''' </summary>
    Private Sub ModifGridBoursePeriode(ByVal bPart As Boolean)
        Dim band1 As UltraGridBand
        Dim col As UltraGridColumn
        Dim grdBoursePeriode As VELRELIA.ControlsLook.TS_Grid
        Dim row As UltraGridRow

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        band1 = grdBoursePeriode.Bands(0)

        'Mise en place des entêtes
        For Each col In band1.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next col

        ' Bourse_Id alone identifies the grant in this grid, so the label and code columns are
        ' hidden.
        band1.Columns("BoursePeriode_Avant_RP").Hidden = True
        band1.Columns("PeriodeBloque").Hidden = True
        band1.Columns("Bourse_Lib").Hidden = True
        band1.Columns("Bourse_Lib_Court").Hidden = True
        band1.Columns("Bourse_Code_GEP").Hidden = True

        'Attribution clé étrangère
        band1.Columns("Bourse_Id").ValueList = ListBourse(bPart)
        band1.Columns("Bourse_Id").Style = ColumnStyle.DropDownValidate
        band1.Columns("Bourse_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        band1.Columns("Bourse_Id").CellActivation = Activation.Disabled

        ' DoubleNonNegative keeps amounts at or above zero at entry, and days are entered as whole
        ' numbers.
        band1.Columns("BoursePeriode_Mnt_Defo").Style = ColumnStyle.DoubleNonNegative
        band1.Columns("BoursePeriode_Nb_Jours").Style = ColumnStyle.Integer

        'Alignement à droite des colonnes montant et nombre de jours
        band1.Columns("BoursePeriode_Mnt_Defo").CellAppearance.TextHAlign = HAlign.Right
        band1.Columns("BoursePeriode_Nb_Jours").CellAppearance.TextHAlign = HAlign.Right

        band1.Columns("Bourse_Id").Width = 230
        band1.Columns("BoursePeriode_Mnt_Defo").Width = 98
        band1.Columns("BoursePeriode_Nb_Jours").Width = 98
        band1.Columns("BoursePeriode_Paiement_Separe").Width = 130

        grdBoursePeriode.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        'Mise à jour des lignes bloquées
        UpdateCellulePeriodeBloque(bPart)

        'Affichage de la couleur de la ligne
        For Each row In grdBoursePeriode.Rows
            ' This loop runs after UpdateCellulePeriodeBloque; otherwise the bold would follow the
            ' SQL placeholder, which is True for every stored row.
            If CBool(row.Cells("PeriodeBloque").Value) Then
                row.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
                row.Appearance.FontData.Bold = DefaultableBoolean.False
            End If
        Next

        'MAJ du Grid
        grdBoursePeriode.UpdateData()
    End Sub

    ''' <summary>
    ''' Runs one query per row, counting attributions of the grant whose creance is in iPeriode.
    ''' Example: 3 such attributions make PeriodeBloque True, and the row becomes bold and
    ''' read-only.
    ''' </summary>
    Private Sub UpdateCellulePeriodeBloque(ByVal bPart As Boolean)
        Dim dsPeriodeSupprimable As DataSet
        Dim sSQL As String
        Dim row As UltraGridRow
        Dim grdBoursePeriode As ControlsLook.TS_Grid

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        'Mise à jour de la colonne en cours
        For Each row In grdBoursePeriode.Rows
            With row
                ' Rows without a Bourse_Id are skipped and keep the PeriodeBloque value from the
                ' query.
                If Not IsDBNull(.Cells("Bourse_Id").Value) Then
                    dsPeriodeSupprimable = New DataSet

                    'Vérification de la possibilité de supprimer 
                    sSQL = "  SELECT COUNT (ELRETRA_BourseAttrib.Creance_Id) as NbAttrib "
                    sSQL &= " FROM ELRETRA_BourseAttrib "
                    sSQL &= "    INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_BourseAttrib.Creance_Id "
                    sSQL &= " WHERE Periode_Id = " & iPeriode
                    sSQL &= "    AND Bourse_Id = " & .Cells("Bourse_Id").Value

                    If Not BDD.ExecuteSelect(sSQL, "BoursePeriodeSupprimable", dsPeriodeSupprimable) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' A failed query shows the error and stops the loop, leaving later rows
                        ' with the PeriodeBloque value from the query.
                        Exit Sub
                    End If

                    '(Si aucune créance est constatée alors la ligne est supprimable)
                    .Cells("PeriodeBloque").Value = (dsPeriodeSupprimable.Tables(0).Rows(0).Item("NbAttrib") > 0)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Copying from the previous period is offered only while no attribution of this kind exists on
    ''' creances of the current period. This is checked through ELRETRA_Creance.Periode_Id.
    ''' </summary>
    Private Sub ActualiserRappelPeriodePrecedent(ByVal bPart As Boolean)
        Dim dsAttribution As DataSet
        Dim sSQL As String
        Dim cRappelPeriodedernierePeriodePrecedente As Infragistics.Win.Misc.UltraButton

        If bPart Then
            cRappelPeriodedernierePeriodePrecedente = cmdRappelPartPeriodePrecedente
        Else
            cRappelPeriodedernierePeriodePrecedente = cmdRappelTauxPeriodePrecedente
        End If


        'Vérification de l'existence d'attributions pour la période
        sSQL = "  SELECT COUNT (BourseAttrib_Id) as NbAttrib "
        sSQL &= " FROM ELRETRA_BourseAttrib "
        sSQL &= "     INNER JOIN ELRETRA_Bourse ON ELRETRA_Bourse.Bourse_Id = ELRETRA_BourseAttrib.Bourse_Id "
        sSQL &= "     INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_BourseAttrib.Creance_Id "
        sSQL &= " WHERE ELRETRA_Creance.Periode_Id = " & iPeriode
        sSQL &= "     AND Bourse_Part = " & bPart.ToString

        dsAttribution = New DataSet

        If Not BDD.ExecuteSelect(sSQL, "BourseAttribPeriode", dsAttribution) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cRappelPeriodedernierePeriodePrecedente.Enabled = False
        End If

        ' A count of 0 enables the copy button; any attribution of this kind on the current
        ' period's creances disables it.
        cRappelPeriodedernierePeriodePrecedente.Enabled = (dsAttribution.Tables(0).Rows(0).Item("NbAttrib") = 0)
    End Sub

    ''' <summary>
    ''' Builds a fresh id-to-label list of the grants of one kind, ordered by id, for the Bourse_Id
    ''' column of a period grid.
    ''' </summary>
    Private Function ListBourse(ByVal bPart As Boolean) As Infragistics.Win.ValueList
        Dim vlBourse As New ValueList
        Dim ssql As String

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        ssql = "  SELECT Bourse_Id, Bourse_Lib"
        ssql &= " FROM ELRETRA_Bourse"
        ssql &= " WHERE Bourse_Part = " & bPart.ToString
        ssql &= " ORDER BY Bourse_Id"

        'La requete renvoit la liste pour Valuelist
        vlBourse = RempliValueList(ssql, "Bourse_Id", "Bourse_Lib")

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)

        Return vlBourse
    End Function


#Region "Saisie"

    ''' <summary>
    ''' Unlocked rows need an amount (zero is allowed) and a positive number of days. Locked rows
    ''' with the same gaps do not fail; they only set a flag that triggers one warning after the
    ''' loop, and the result is still True.
    ''' </summary>
    Private Function IsSaisieValideBoursePeriode(ByVal bPart As Boolean) As Boolean
        Dim grdBoursePeriode As ControlsLook.TS_Grid
        Dim I As Integer = 0
        Dim J As Integer = 0
        Dim rowActive As UltraGridRow
        Dim sBoursePeriodeMntDefo As String
        Dim sBoursePeriodeNbJours As String
        Dim bBourseNonConf As Boolean = False

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        'Contrôle de chaque ligne
        With grdBoursePeriode
            For I = 0 To .Rows.Count - 1
                rowActive = .Rows(I)
                'Montant non vide
                sBoursePeriodeMntDefo = rowActive.Cells("BoursePeriode_Mnt_Defo").Text
                If sBoursePeriodeMntDefo.Length = 0 Then
                    If CBool(rowActive.Cells("PeriodeBloque").Value) Then
                        bBourseNonConf = True
                    Else
                        'Montant non vide
                        grdBoursePeriode.CellFocus(rowActive.Cells("BoursePeriode_Mnt_Defo"), "Un montant (même nul) doit être saisi")
                        Return False
                    End If
                End If

                'Nombre de jours
                sBoursePeriodeNbJours = rowActive.Cells("BoursePeriode_Nb_Jours").Text
                ' OrElse keeps Int32.Parse away from empty text; "0" or "-3" fails the
                ' positive-days rule.
                If sBoursePeriodeNbJours.Length = 0 OrElse Int32.Parse(sBoursePeriodeNbJours) <= 0 Then
                    If CBool(rowActive.Cells("PeriodeBloque").Value) Then
                        bBourseNonConf = True
                    Else
                        'Nombre de jours positif
                        grdBoursePeriode.CellFocus(rowActive.Cells("BoursePeriode_Nb_Jours"), "Un nombre de jours positif doit être saisi")
                        Return False
                    End If
                End If

            Next
        End With

        ' The warning is shown once, however many locked rows lack an amount or days.
        If bBourseNonConf Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxBourseUtiliseeMaisNonConfiguree"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        'Aucun problème de saisie trouvé
        Return True
    End Function

    ''' <summary>
    ''' Works like IsBourseModifiable but counts the attributions of the changed grants in iPeriode,
    ''' with or without a constat; without changed rows it counts the whole period.
    ''' </summary>
    Private Function IsBoursePeriodeModifiable(ByVal bPart As Boolean) As Boolean
        Dim sSQL As String
        Dim dsBoursePeriode As DataSet
        Dim grdBoursePeriode As ControlsLook.TS_Grid
        Dim sBoursePeriodeModif As String = ""
        Dim I As Integer = 0

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        For I = 0 To grdBoursePeriode.Rows.Count - 1
            With grdBoursePeriode.Rows(I)
                If .DataChanged Then
                    If sBoursePeriodeModif.Length > 0 Then sBoursePeriodeModif &= ", "
                    sBoursePeriodeModif &= .Cells("Bourse_Id").Value
                End If
            End With
        Next

        sSQL = "SELECT COUNT (Hote_Id) as NbHote "
        sSQL &= "FROM ELRETRA_BourseAttrib "
        sSQL &= "WHERE Periode_Id = " & iPeriode

        'Restriction aux bourses modifiées
        If sBoursePeriodeModif.Length > 0 Then sSQL &= " AND Bourse_Id IN (" & sBoursePeriodeModif & ")"

        dsBoursePeriode = New DataSet

        If Not BDD.ExecuteSelect(sSQL, "BoursePeriodeModifiable", dsBoursePeriode) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If dsBoursePeriode.Tables(0).Rows(0).Item("NbHote") = 0 Then
            'Modification possible
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Counts the attributions with a constat for the first selected grant in iPeriode; a selected
    ''' row must exist.
    ''' </summary>
    Private Function IsSupprimableBoursePeriode(ByVal bPart As Boolean) As Boolean
        Dim sSQL As String
        Dim dsBoursePeriodeSupprimable As DataSet
        Dim grdBoursePeriode As ControlsLook.TS_Grid

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        'Vérification de la non présence de la bourse dans creance déjà constatée
        '(suppression accessible aux personnes autorisées uniquement) 
        sSQL = "SELECT COUNT (Hote_Id) as NbHote "
        sSQL &= "FROM ELRETRA_BourseAttrib "
        sSQL &= "WHERE Periode_Id = " & iPeriode
        sSQL &= " AND Bourse_Id = " & grdBoursePeriode.Selected.Rows(0).Cells("Bourse_Id").Value
        sSQL &= " AND BourseAttrib_Constat IS NOT NULL"

        dsBoursePeriodeSupprimable = New DataSet

        If Not BDD.ExecuteSelect(sSQL, "BoursePeriodeSupprimable", dsBoursePeriodeSupprimable) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If dsBoursePeriodeSupprimable.Tables(0).Rows(0).Item("NbHote") = 0 Then
            'Modification possible
            Return True
        Else
            Return False
        End If
    End Function


#End Region

#Region "Enregistrement"

    ''' <summary>
    ''' Inserts the last grid row for iPeriode, writing only the grant, the integrable flag and the
    ''' amount.
    ''' </summary>
    Private Function InsertBoursePeriode(ByVal bPart As Boolean) As Boolean
        Dim grdBoursePeriode As ControlsLook.TS_Grid
        Dim bInsertBoursePeriode As Boolean = False
        Dim sSQL As String
        Dim rowBoursePeriode As UltraGridRow

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        'Ajout de la ligne en cours
        rowBoursePeriode = grdBoursePeriode.Rows(grdBoursePeriode.Rows.Count - 1)

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        'Définition de la requete SQL
        sSQL = " INSERT INTO ELRETRA_BoursePeriode ("
        sSQL &= "Periode_Id, "
        sSQL &= "Bourse_Id, "
        sSQL &= "BoursePeriode_Integrable, "
        sSQL &= "BoursePeriode_Mnt_Defo "
        sSQL &= ") "
        sSQL &= "VALUES ("
        sSQL &= iPeriode & ", "
        sSQL &= rowBoursePeriode.Cells("Bourse_Id").Value & ", "
        ' The integrable flag is stored as the negation of the separate-payment cell: a cell
        ' holding True gives "NOT True", which stores false.
        sSQL &= " NOT " & rowBoursePeriode.Cells("BoursePeriode_Paiement_Separe").Value & ", "
        ' The amount goes through AmountToInteger, on the write side of the hundredths that
        ' SelectListeBoursePeriode divides by 100 for display.
        sSQL &= AmountToInteger(rowBoursePeriode.Cells("BoursePeriode_Mnt_Defo").Value) & ") "

        'Execution de la requete SQL
        If Not BDD.ExecuteInsert(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Rafraichissement du Grid
            SelectListeBoursePeriode(iPeriode, bPart)

            bInsertBoursePeriode = True
        End If

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
        Return bInsertBoursePeriode
    End Function

    ''' <summary>
    ''' Within one transaction, each changed row is updated or inserted for iPeriode, then the
    ''' period's rows of this kind that the grid no longer lists are deleted. Any failure jumps to
    ''' MAJ before the commit.
    ''' </summary>
    Private Function UpdateBoursePeriode(ByVal bPart As Boolean) As Boolean
        Dim grdBoursePeriode As ControlsLook.TS_Grid
        Dim bUpdateBoursePeriode As Boolean = False
        Dim sSQL As String = ""
        Dim I As Integer = 0
        Dim bBoursePeriodeAucune As Boolean = False

        'Sélection du grid
        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        'Ouverture de la BDD
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo MAJ
        End If

        'Début de transaction
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo MAJ
        End If

        Dim Bourse_Id As String = ""
        Dim nBourse_Id As Integer
        Dim dsExist As DataSet

        With grdBoursePeriode
            'Enregistrement de chaque ligne modifiée
            For I = 0 To .Rows.Count - 1
                With .Rows(I)
                    ' Every row's id joins the keep list, changed or not, so the final DELETE
                    ' spares all rows still shown.
                    If Bourse_Id.Length > 0 Then Bourse_Id &= ","
                    Bourse_Id &= .Cells("Bourse_Id").Value

                    If .DataChanged Then
                        nBourse_Id = CInt(.Cells("Bourse_Id").Value)

                        dsExist = New DataSet

                        'Vérification du stockage ou pas
                        sSQL = "  SELECT Count(Bourse_Id)"
                        ' The grid mixes stored rows with default rows from the second half of the
                        ' union, so this count decides between UPDATE and INSERT for each changed
                        ' row.
                        sSQL &= " FROM ELRETRA_BoursePeriode"
                        sSQL &= " WHERE Bourse_Id = " & nBourse_Id
                        sSQL &= "   AND Periode_Id = " & iPeriode

                        If Not BDD.ExecuteSelect(sSQL, "BoursePeriode", dsExist) Then
                            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            GoTo MAJ
                        End If

                        '(Il existe mise à jour)
                        If dsExist.Tables("BoursePeriode").Rows(0).Item(0) > 0 Then
                            'Existence
                            sSQL = "  UPDATE ELRETRA_BoursePeriode"
                            ' Periode_Id and Bourse_Id are set to the same values the WHERE clause
                            ' matches, so only the amount, days and flags actually change.
                            sSQL &= " SET"
                            sSQL &= "   Periode_Id = " & iPeriode
                            sSQL &= ",  Bourse_Id = " & nBourse_Id
                            sSQL &= ",  BoursePeriode_Mnt_Defo = " & AmountToInteger(.Cells("BoursePeriode_Mnt_Defo").Value)
                            sSQL &= ",  BoursePeriode_Nb_Jours = " & .Cells("BoursePeriode_Nb_Jours").Value
                            sSQL &= ",  BoursePeriode_Paiement_Separe = " & .Cells("BoursePeriode_Paiement_Separe").Value
                            sSQL &= ",  BoursePeriode_Avant_RP = " & .Cells("BoursePeriode_Avant_RP").Value
                            sSQL &= " WHERE Bourse_Id = " & nBourse_Id
                            sSQL &= "    AND Periode_Id = " & iPeriode

                            If Not BDD.ExecuteUpdate(sSQL, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo MAJ
                            End If
                        Else
                            'Non existence
                            'Insertion de la bourse pour la période
                            sSQL = " INSERT INTO ELRETRA_BoursePeriode ("
                            ' A new row stores days and both payment flags, unlike
                            ' InsertBoursePeriode, which writes the integrable flag instead.
                            sSQL &= "Periode_Id, "
                            sSQL &= "Bourse_Id, "
                            sSQL &= "BoursePeriode_Mnt_Defo, "
                            sSQL &= "BoursePeriode_Nb_Jours, "
                            sSQL &= "BoursePeriode_Paiement_Separe, "
                            sSQL &= "BoursePeriode_Avant_RP "
                            sSQL &= ") "
                            sSQL &= "VALUES ("
                            sSQL &= iPeriode & ", "
                            sSQL &= nBourse_Id & ", "
                            sSQL &= AmountToInteger(.Cells("BoursePeriode_Mnt_Defo").Value) & ","
                            sSQL &= .Cells("BoursePeriode_Nb_Jours").Value & ", "
                            sSQL &= .Cells("BoursePeriode_Paiement_Separe").Value & ", "
                            sSQL &= .Cells("BoursePeriode_Avant_RP").Value & ") "

                            'Execution de la requete SQL
                            If Not BDD.ExecuteInsert(sSQL, False) Then
                                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo MAJ
                            End If
                        End If
                    End If
                End With
            Next

            'Suppression des lignes de bourse n'étant plus utilisées
            sSQL = "  DELETE"
            sSQL &= " FROM ELRETRA_BoursePeriode"
            sSQL &= " WHERE Periode_Id = " & iPeriode
            ' Example: if the grid lists 3 and 7 and the table holds 3, 5 and 7 for the period, 5
            ' is deleted when it is of this kind. The subselect on Bourse_Part keeps a parts save
            ' from removing rate rows, and with an empty grid the NOT IN is left off, clearing the
            ' kind for the period.
            If Bourse_Id.Length > 0 Then sSQL &= " AND Bourse_Id NOT IN (" & Bourse_Id & ")"
            'Pas de mise a jour de bourses qui ne soient pas de meme type
            sSQL &= " AND Bourse_Id IN ( SELECT ELRETRA_Bourse.Bourse_Id FROM ELRETRA_Bourse WHERE Bourse_Part = " & _
                    bPart & " ) "

            If Not BDD.ExecuteDelete(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo MAJ
            End If

            'Fin de transaction
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo MAJ
            End If

            'Fermeture BDD
            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo MAJ
            End If

            ' The refresh reloads the grid from the database, so saved rows come back with fresh
            ' lock flags.
            If Not bBoursePeriodeAucune Then
                'Rafraichissement du Grid
                SelectListeBoursePeriode(iPeriode, bPart)

                bUpdateBoursePeriode = True
            End If
        End With

' Single exit point: the cursor is restored and the result is returned, True only after commit,
' close and refresh.
MAJ:
        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
        Return bUpdateBoursePeriode
    End Function

    ''' <summary>
    ''' Removes the selected grant's attributions for iPeriode and then its period row in one
    ''' transaction. The grant itself stays in ELRETRA_Bourse.
    ''' </summary>
    Private Sub DeleteBoursePeriode(ByVal bPart As Boolean)
        Dim sSQL As String
        Dim grdBoursePeriode As ControlsLook.TS_Grid

        If bPart Then
            grdBoursePeriode = grdBoursePartPeriode
        Else
            grdBoursePeriode = grdBourseTauxPeriode
        End If

        'Avertissement Suppression
        If MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSupprBoursePeriode")), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.No Then
            'Sablier
            Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

            'Ouverture BDD
            If Not BDD.Open Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Demarrage de la transaction
            If Not BDD.BeginTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Suppression des bourses attribuées de la période actuelle
            sSQL = "  DELETE"
            sSQL &= " FROM ELRETRA_BourseAttrib"
            sSQL &= " WHERE Bourse_Id = " & grdBoursePeriode.Selected.Rows(0).Cells("Bourse_Id").Value
            ' Both deletes are limited to iPeriode and use the first selected row, so the grant's
            ' rows in other periods stay.
            sSQL &= " AND Periode_Id = " & iPeriode

            If Not BDD.ExecuteDelete(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Suppression de la bourse de la période actuelle
            sSQL = "  DELETE"
            sSQL &= " FROM ELRETRA_BoursePeriode"
            sSQL &= " WHERE Bourse_Id = " & grdBoursePeriode.Selected.Rows(0).Cells("Bourse_Id").Value
            sSQL &= " AND Periode_Id = " & iPeriode

            If Not BDD.ExecuteDelete(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Fin de transaction
            If Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            'Fermeture de la BDD
            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            grdBoursePeriode.ActiveRowSave()

            'Raffraichissement du Grid
            SelectListeBoursePeriode(iPeriode, bPart)

            grdBoursePeriode.ActiveRowRestaure()
        End If

Fin:
        'Sablier
        Cursor.Current = Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Fleche)
    End Sub

#End Region

#End Region

#End Region

#End Region

#Region "Edition des listes"

    Private Sub EditionImpression()
        Dim dsEdition As DataSet
        Dim iNbEnreg As Integer
        Dim EtatListe As Integer
        Dim vlBourse As ValueList
        Dim sFichierEtat As String
        Dim sCritere As String = String.Empty

        dsEdition = New DataSet
        vlBourse = New ValueList
        iNbEnreg = 0
        ' The report data file goes into EditionDir and is named after the report number, giving
        ' EditionDir\1151.xml with the value set below.
        sFichierEtat = EditionDir & "\"

        'Etat de la liste des bourses
        EtatListe = 1151

        'Préparation des critères au niveau état
        sCritere = GetEditionELRETRA_Titre(EtatListe) & vbCrLf & "Période : " & cboFiltrePeriode.Texte

        'Remplissage du jeu de données
        dsEdition.Tables.Add(grdBoursePartPeriode.DataSource)
        ' The grids' own bound tables are added as they are. A DataTable can belong to only one
        ' DataSet at a time, which is why Tables.Clear detaches them once the report has been
        ' shown.
        dsEdition.Tables.Add(grdBourseTauxPeriode.DataSource)

        sFichierEtat &= EtatListe.ToString & ".xml"

        ' And binds tighter than OrElse, so the message appears only when both period tables are
        ' empty.
        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 And dsEdition.Tables(1).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' Every exit from here on, whether success or exception, calls StopTraitement, so a
            ' progress started by cmdImprimer_Click is always ended.
            StopAnnulation()

            'Ecriture du fichier XML
            If System.IO.File.Exists(sFichierEtat) Then
                ' Any earlier file is removed before the data is written with its schema, for the
                ' report to read.
                System.IO.File.Delete(sFichierEtat)
            End If
            dsEdition.WriteXml(sFichierEtat, XmlWriteMode.WriteSchema)

            'Affichage de l'état
            Dim frmEtat As New VELRELIA.Crystal.frmCrystal(cboImprimante.PrinterName)

            ' StopTraitement runs before ShowDialog, so the progress ends before the modal report
            ' viewer opens.
            frmEtat.PrintEtat(EtatListe, 1, sCritere, "")
            StopTraitement()
            frmEtat.ShowDialog()
            frmEtat.Dispose()

        Catch ex As Exception
            StopTraitement()
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Frees the two grid tables so the next print can add them to a new DataSet.
        dsEdition.Tables.Clear()

    End Sub
#End Region

#Region "Gestion Interface Bourse"

    'Chargement de la feuille
    Public Overrides Sub ChargeFeuille()
        ' The form stays hidden while handlers, tabs and grids are set up and is shown again once
        ' the home tab is loaded.
        Me.Visible = False

        'Init des handlers
        InitHandler(False)
        InitHandler(True)

        'Indique que la page d'accueil est déjà cliquée
        tabBourse.Tabs("Bourse").Tag = True

        'Chargement de la page d'accueil
        tabBourse.Tabs("Bourse").Selected = True
        ' The home tab is loaded explicitly here; its Tag was set first, so the selection above
        ' does not load it a second time.
        ChargeTabBourse()

        'Réinitilaisation des Tabs
        ResetTab()

        'Remplissage du ComboBox Imprimante
        cboImprimante.Charger()

        Me.Visible = True
        Me.Focus()

        'Vérification des accès autorisés
        If Autorisation.TypeAcces([Global].Droit.Configuration, True) = [Global].TypeAcces.Aucun Then
            ' The access check runs after loading and showing; without configuration access the
            ' form closes.
            Me.Close()
        End If
    End Sub

    'Affichage de l'onglet 1 : Liste des bourses
    Public Sub AfficheBourse()
        ' Changing SelectedTab raises SelectedTabChanged, which fills the grant list on its first
        ' display.
        tabBourse.SelectedTab = tabBourse.Tabs("Bourse")
    End Sub

    'Affichage de l'onglet 2 : Montants par période
    Public Sub AfficheBoursePeriode()
        ' Same for the period tab, which loads the period combo and both period grids on its first
        ' display.
        tabBourse.SelectedTab = tabBourse.Tabs("BoursePeriode")
    End Sub

#End Region

    ''' <summary>
    ''' While editing, the period filter, both copy buttons and printing are disabled. The saves
    ''' write under iPeriode, so changing the period in the middle of an edit would store rows for
    ''' another period.
    ''' </summary>
    Private Sub ModeSaisieBourse(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        cboFiltrePeriode.Enabled = Not Saisie
        cmdRappelPartPeriodePrecedente.Enabled = Not Saisie
        cmdRappelTauxPeriodePrecedente.Enabled = Not Saisie
        cmdImprimer.Enabled = Not Saisie
    End Sub

End Class
