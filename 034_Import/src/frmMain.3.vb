' Builds the import wizard's confirmation text and formats its grids and combos before they are
' shown. GetMsgRecapFinal counts the ticked rows of grdPreview by their EtatFiche state and writes
' a summary suited to oImport.TypeDonnees. Holding Ctrl while it runs also sets the shared bSauve
' flag to False. The two ListSelectionChamp overloads build ValueLists of fields not yet chosen in
' a destination grid's Selection column, each with a blank entry first. The Modif routines set
' captions, drop-down lists, widths and heights on already bound controls by column key, and
' several read Rows(0), so the grids must be filled before these routines are called.
Imports System.Data.OleDb
Imports VELRELIA.Global
Imports VELRELIA.Message
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class frmMain
    Inherits VELRELIA.Forms.frmWizard

#Region "Variables membres"

#End Region

#Region "Méthodes"
    ''' <summary>
    ''' Retourne le message récapitulatif pour les données avant leur sauvegarde.
    ''' </summary>
    ''' <returns>Message à afficher</returns>
    ''' <remarks></remarks>
    Private Function GetMsgRecapFinal() As String

        ' Rowtmp is reused for each visible row of the preview grid.
        Dim Rowtmp As UltraGridRow = Nothing
        Dim NbtmpNew As Integer
        Dim NbtmpMaj As Integer

        ' NbtmpNew counts ticked rows whose state is Nouvelle and NbtmpMaj counts ticked rows
        ' whose state is Reconnue; rows in any other state, and unticked rows, are not counted.
        NbtmpMaj = 0 : NbtmpNew = 0
        Dim tmpTypeDonnee As String
        Dim tmpMsg As String


        ' Only visible rows are walked, through GetRowAtVisibleIndex, so a ticked row hidden by a
        ' filter is not counted. For example, 5 visible rows with 3 ticked (2 Nouvelle, 1
        ' Reconnue) give NbtmpNew = 2 and NbtmpMaj = 1.
        For ii As Integer = 0 To grdPreview.Rows.VisibleRowCount - 1
            Rowtmp = grdPreview.Rows.GetRowAtVisibleIndex(ii)

            If Rowtmp.Cells("Selection").Value = True Then
                If Rowtmp.Cells("EtatFiche").Value = StatusFiche.Nouvelle Then
                    NbtmpNew += 1
                ElseIf Rowtmp.Cells("EtatFiche").Value = StatusFiche.Reconnue Then
                    NbtmpMaj += 1
                End If
            End If
        Next

        ' tmpTypeDonnee names the target population, and each case below reuses it.
        tmpTypeDonnee = "pour les " & optTypeHote.Text

        ' The establishment is named only when cboEtab is shown.
        If cboEtab.Visible = True Then
            tmpTypeDonnee = tmpTypeDonnee & " de l'établissement '" & cboEtab.Texte & "'"

        End If

        tmpMsg = "Vous êtes sur le point d'importer :"

        ' Every import type other than Fiche reports only NbtmpMaj, so only ticked rows in the
        ' Reconnue state appear in its count. A type that has no case here leaves only the heading
        ' line.
        Select Case oImport.TypeDonnees

            Case Global.Import.TypeDonnees.Fiche
                tmpMsg &= vbCrLf & " - les données des fiches " & tmpTypeDonnee

                ' The update line appears only when cptFiche.Update is non-zero and optRecupMaj is
                ' not "Insert". The number printed comes from the grid count, not from
                ' cptFiche.Update.
                If cptFiche.Update <> 0 Then
                    If optRecupMaj.Value <> "Insert" Then
                        tmpMsg &= vbCrLf & " - " & NbtmpMaj & " fiches vont être mises à jour"
                    End If
                End If
                ' Mirrors the update test: the insert line needs a non-zero cptFiche.Insert and a
                ' mode other than "Update".
                If cptFiche.Insert <> 0 Then
                    If optRecupMaj.Value <> "Update" Then
                        tmpMsg &= vbCrLf & " - " & NbtmpNew & " fiches vont être insérées"
                    End If
                End If


            Case Global.Import.TypeDonnees.Bourse

                tmpMsg &= vbCrLf & " - des bourses sur " & NbtmpMaj & " créances de la période '" & cboImportBoursePeriode.Texte & "'"
                tmpMsg &= vbCrLf & " - " & tmpTypeDonnee

            Case Global.Import.TypeDonnees.Opposition

                tmpMsg &= vbCrLf & " - " & CStr(NbtmpMaj) & " oppositions"
                tmpMsg &= vbCrLf & " - pour l'application '" & cboOppositionAppli.Text & "' et l'usage '" & cboOppositionUsage.Text & "'"
                tmpMsg &= vbCrLf & " - " & tmpTypeDonnee

            Case Global.Import.TypeDonnees.Encaiss

                tmpMsg &= vbCrLf & " - " & CStr(NbtmpMaj) & " encaissements"
                tmpMsg &= vbCrLf & " - sur le compte de crédit '" & cboEncaissCompteCredit.Text & "'"
                tmpMsg &= vbCrLf & " - avec le moyen de paiement '" & cboEncaissMoyPaiement.Text & "'"
                tmpMsg &= vbCrLf & " - " & tmpTypeDonnee

            Case Global.Import.TypeDonnees.AideELRETRA

                tmpMsg &= vbCrLf & " - des aides '" & cboImportAideELRETRA.Text & "' sur " & CStr(NbtmpMaj) & " créances de la période '" & cboImportAideELRETRAPeriode.Texte & "'"
                tmpMsg &= vbCrLf & " - " & tmpTypeDonnee

            Case Global.Import.TypeDonnees.Revenu

                tmpMsg &= vbCrLf & " - des informations de foyer sur " & CStr(NbtmpMaj) & " fiches"
                tmpMsg &= vbCrLf & " - " & tmpTypeDonnee

            Case Global.Import.TypeDonnees.RevenuELRETRA

                tmpMsg &= vbCrLf & " - des informations de foyer sur " & NbtmpMaj & " créances de la période '" & cboImportRevenuELRETRAPeriode.Texte & "'"
                tmpMsg &= vbCrLf & " - " & tmpTypeDonnee

                ' The recalculation warning also names the scale-based flat rates when
                ' ELRETRA.Config_bUseForfaitBareme is set.
                If ELRETRA.Config_bUseForfaitBareme Then
                    tmpMsg &= vbCrLf & "(Les montants des aides variables et des forfaits à barème déjà attribués seront recalculés)"
                Else
                    tmpMsg &= vbCrLf & "(Les montants des aides variables déjà attribuées seront recalculés)"
                End If

        End Select

        'Si touche CTRL enfoncée, pas de sauvegarde
        If Control.ModifierKeys() = Keys.Control Then

            ' ModifierKeys must equal exactly Keys.Control, so Ctrl+Shift does not trigger this.
            ' The method must therefore run at the moment the user confirms, because that is when
            ' the key state is read.
            tmpMsg = tmpMsg & vbCrLf & vbCrLf & "!! EN ENFONCANT LA TOUCHE 'CTRL', VOUS NE VOULEZ PAS FAIRE DE SAUVEGARDE !!"

            ' bSauve is only ever cleared here and never set back to True.
            bSauve = False

        End If

        ' The closing question is always added last, whatever the import type.
        tmpMsg = tmpMsg & vbCrLf & vbCrLf & "Voulez-vous continuer ?"

        Return tmpMsg

    End Function

    ''' <summary>Retourne la liste des champs disponibles d'une source pour l'association</summary>
    ''' <param name="grdSource">Grille d'où est extraite la liste des champs disponibles</param>
    ''' <param name="grdDestination">Grille source</param>
    ''' <param name="ParcoursCol">Prendre les colonnes du grid ou les données du grid</param>
    ''' <returns>Liste des champs disponibles</returns>
    ''' <remarks>Permet au grid des matchs des sources de ne proposer souvent qu'une seule fois un champ</remarks>
    Private Function ListSelectionChamp(ByVal grdSource As UltraWinGrid.UltraGrid, ByVal grdDestination As UltraWinGrid.UltraGrid, ByVal ParcoursCol As Boolean) As ValueList

        ' Collection
        Dim lstSource As ValueList
        ' rowExclue holds the texts already chosen in grdDestination's Selection column, and those
        ' values are left out of the returned list.
        Dim rowExclue As ArrayList
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim bSelectionUnique As Boolean

        lstSource = New ValueList
        rowExclue = New ArrayList
        bSelectionUnique = False

        ' Rows with an empty Selection are skipped so that a blank choice excludes nothing.
        For Each row In grdDestination.Rows

            If Not row.Cells("Selection").Text.Equals(String.Empty) Then

                rowExclue.Add(row.Cells("Selection").Text)

            End If

        Next

        ' When ParcoursCol is True, the candidates are the column keys of band 0 of grdSource.
        ' Otherwise they are the text of the second cell (index 1) of each grdSource row.
        If ParcoursCol = True Then

            'les supplémentaires sont ajoutés
            For Each col In grdSource.DisplayLayout.Bands(0).Columns

                ' ArrayList.IndexOf uses Equals, so the match is exact and case-sensitive. For
                ' example, "Nom" already chosen removes column "Nom" but keeps "NOM".
                If rowExclue.IndexOf(col.Key) = -1 Then

                    lstSource.ValueListItems.Add(col.Key)

                End If

            Next

        Else

            Dim rowtmp As UltraWinGrid.UltraGridRow = Nothing

            'les supplémentaires sont ajoutés
            For Each rowtmp In grdSource.Rows

                ' The cell is taken by position, not by key. Duplicate texts within grdSource are
                ' not removed.
                If rowExclue.IndexOf(rowtmp.Cells.Item(1).Text) = -1 Then

                    lstSource.ValueListItems.Add(rowtmp.Cells.Item(1).Text)

                End If

            Next

        End If

        ' The blank item, whose DataValue is Nothing, is inserted after filtering so it is always
        ' first and lets the user clear a choice.
        lstSource.ValueListItems.Insert(0, Nothing, String.Empty)

        Return lstSource

    End Function

    ''' <summary>Retourne la liste des champs disponibles d'une source pour l'association</summary>
    ''' <param name="lstSource">Liste indiquant les elements disponible</param>
    ''' <param name="grdDestination">Grille source</param>
    ''' <param name="bSelectionUnique">Une valeur ne peut être selectionnée qu'une seule fois pour tout le grid</param>
    ''' <returns>Liste des champs disponibles</returns>
    ''' <remarks>Permet au grid des matchs des sources de ne proposer souvent qu'une seule fois un champ</remarks>
    Private Function ListSelectionChamp(ByVal lstSource As ValueList, ByVal grdDestination As UltraWinGrid.UltraGrid, ByVal bSelectionUnique As Boolean) As ValueList

        ' Collection
        Dim ilstSource As ValueListItem = Nothing
        ' This overload filters an existing ValueList rather than reading a source grid.
        Dim lstSourceReturn As ValueList
        Dim rowExclue As ArrayList
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
        Dim bSelectionUnique2 As Boolean

        lstSourceReturn = New ValueList
        rowExclue = New ArrayList
        bSelectionUnique2 = False

        ' Already chosen values are excluded only when bSelectionUnique is True; otherwise every
        ' non-blank item is kept.
        If bSelectionUnique = True Then
            For Each row In grdDestination.Rows

                If Not row.Cells("Selection").Text.Equals(String.Empty) Then

                    rowExclue.Add(row.Cells("Selection").Text)

                End If

            Next
        End If

        For Each ilstSource In lstSource.ValueListItems

            'Ajout d'un champ dans la combo s'il n' y est pas déjà
            If rowExclue.IndexOf(ilstSource.DataValue) = -1 Then

                ' Items with blank display text are dropped, including the blank entry a previous
                ' call put at index 0. Because of this, feeding one call's result into another
                ' never piles up blank lines.
                If ilstSource.DisplayText.Trim <> "" Then

                    lstSourceReturn.ValueListItems.Add(ilstSource.DataValue, ilstSource.DisplayText)

                End If

            End If

        Next

        ' A single blank entry is put back at the top.
        lstSourceReturn.ValueListItems.Insert(0, Nothing, String.Empty)

        Return lstSourceReturn

    End Function

    ''' <summary>
    ''' Met en forme le cboTarif
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifCboTarif()

        Dim bnd As UltraGridBand
        Dim i As Integer = 0
        bnd = cboTarif.DisplayLayout.Bands(0)


        'Traduction de la grille
        Dim libColonne As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
        ' Every column caption, including columns hidden just below, is looked up as "frmTarif."
        ' plus the column key in the Libelle_TSCompta resources. A missing key gives a Nothing
        ' caption.
        For i = 0 To bnd.Columns.Count - 1
            bnd.Columns(i).Header.Caption = libColonne.GetString("frmTarif." & bnd.Columns(i).Key)
        Next

        bnd.Columns("Tarif_Id").Hidden = True
        bnd.Columns("Prix_Borne").Hidden = True
        bnd.Columns("Prix_Usage").Width = 120
        bnd.Columns("Tarif_Lib").Width = 145
        bnd.Columns("Prix_Montant").Width = 70
        bnd.Columns("Prix_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Prix_Usage shows labels from the usage list of the current tab instead of raw values.
        Dim ModeCtrl As Infragistics.Win.ValueList = Liste.ListeUsage(Variables.OngletCourant, False)

        'affecte la liste des ModeCtrl à la colonne "Prix_Usage"
        bnd.Columns("Prix_Usage").ValueList = ModeCtrl

#Region "ajout des colonnes Bornes"

        Dim nbBornes As Integer = 0

        'ajout dynamique des colonnes de la dernière ligne (création des colonnes)
        nbBornes = Variables.ListAppli(Variables.OngletCourant).Appli_Nb_Bornes_Used

        Dim keyColBorne As String
        Dim hdrBorne As String

        'suppression de toutes les colonnes supplémentaire
        bnd.Columns.ClearUnbound()

        ' The unbound columns are cleared just above before being re-added, so running this
        ' routine again does not duplicate the Bornes keys.
        If nbBornes > 0 Then

            For i = 1 To nbBornes

                ' nbBornes = 3 gives keys Bornes1 to Bornes3, with headers B1 to B3.
                keyColBorne = "Bornes" & i.ToString
                hdrBorne = "B" & i.ToString

                'création de colonnes supplémentaires
                bnd.Columns.Add(keyColBorne, hdrBorne)
                bnd.Columns(keyColBorne).DataType = GetType(Boolean)
                bnd.Columns(keyColBorne).Width = 30

            Next

        End If

#End Region

        Dim dataValue As Object = Nothing

        Dim tabColor() As System.Drawing.Color = {Color.FromArgb(255, 255, 255), Color.FromArgb(236, 243, 249)}
        Dim IndexColor As Integer = 0

        For Each rowGrid As UltraGridRow In cboTarif.Rows

            ' The amount is overwritten in place on every row with the result of
            ' Convert.AmountToDecimal.
            rowGrid.Cells("Prix_Montant").Value = Convert.AmountToDecimal(rowGrid.Cells("Prix_Montant").Value)

            If nbBornes > 0 Then

                For i = 1 To nbBornes

                    keyColBorne = "Bornes" & i.ToString

                    ' Each Bornes i checkbox takes Convert.IsBitTrue of the hidden Prix_Borne text
                    ' at position i.
                    rowGrid.Cells(keyColBorne).Value = Convert.IsBitTrue(rowGrid.Cells("Prix_Borne").Text, i)

                Next

            End If

            ' The band colour flips whenever Tarif_Lib differs from the previous row, so
            ' consecutive rows of one tariff share a background. For labels A, A, B, C, IndexColor
            ' goes 1, 1, 0, 1, because the first row always differs from the initial Nothing.
            If rowGrid.Cells("Tarif_Lib").Text <> dataValue Then

                dataValue = rowGrid.Cells("Tarif_Lib").Value

                ' Math.Abs(IndexColor - 1) toggles between 0 and 1, the two indexes of tabColor.
                IndexColor = Math.Abs(IndexColor - 1)

            End If

            rowGrid.Appearance.BackColor = tabColor(IndexColor)

        Next

        ' Merging Tarif_Lib shows each repeated label once, which matches the colour bands.
        cboTarif.DisplayLayout.Bands(0).Columns("Tarif_Lib").MergedCellStyle = MergedCellStyle.Always
        cboTarif.DisplayLayout.Override.HeaderStyle = HeaderStyle.Standard

        ' DropDownList allows picking only from the list, with no typed text.
        cboTarif.DropDownStyle = UltraComboStyle.DropDownList

        'Colonne liée au combo
        cboTarif.ValueMember = "Tarif_Id"
        'Colonne affichée dans la liste déroulante
        cboTarif.DisplayMember = "Tarif_Lib"


    End Sub

    ''' <summary>
    ''' Met en forme le grid du champs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridChamp()

        Dim bnd As UltraGridBand

        bnd = grdAssociation.DisplayLayout.Bands(0)
        Dim lstChampAff As Infragistics.Win.ValueList

        lstChampAff = oImport.ListAllFields

        ' The blank first entry lets a source column be left unassigned.
        lstChampAff.ValueListItems.Insert(0, Nothing, String.Empty)

        'le premier ne peut pas être edité
        bnd.Columns("Text").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bnd.Columns("Selection").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

        bnd.Columns("Selection").Header.Caption = rmLibelle.GetString(Me.Name & ".selection")


        'Chargement de la combo champs disponibles
        bnd.Columns("Selection").Style = UltraWinGrid.ColumnStyle.DropDownList
        bnd.Columns("Selection").ValueList = Nothing
        bnd.Columns("Selection").ValueList = lstChampAff

        ' CInt uses banker's rounding, so a width of 301 gives 150.5, which becomes 150.
        bnd.Columns("Text").Width = CInt(grdAssociation.Width / 2)
        bnd.Columns("Selection").Width = 100
        bnd.Columns("NameTS").Hidden = True

        grdAssociation.DisplayLayout.Override.RowSelectors = DefaultableBoolean.False

        bnd.Override.CellClickAction = CellClickAction.CellSelect

        ' Reading Rows(0) assumes the grid has at least one row.
        grdAssociation.Rows(0).Activate()


    End Sub

    ''' <summary>
    ''' Met en forme le grid du défaut de valeur
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridDefautValue()

        Dim bnd As UltraGridBand

        bnd = grdDefautValue.DisplayLayout.Bands(0)

        bnd.Columns("Text").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bnd.Columns("Selection").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        'Combo de saisie de valeur

        bnd.Columns("Selection").Style = UltraWinGrid.ColumnStyle.DropDownList
        ' No list is assigned to Selection in this method, so the column's drop-down has no items
        ' after it runs.
        bnd.Columns("Selection").ValueList = Nothing
        bnd.Columns("Selection").Header.Caption = rmLibelle.GetString(Me.Name & ".selection")

        bnd.Columns("Text").Width = 115
        bnd.Columns("Selection").Width = 130
        bnd.Columns("Name").Hidden = True


        grdDefautValue.DisplayLayout.Override.RowSelectors = DefaultableBoolean.False

        bnd.Override.CellClickAction = CellClickAction.CellSelect

        ' The grid is sized to fit all rows without scrolling: first row height times row count
        ' plus header height. For example, 3 rows of 20 with a header of 22 give 82. This assumes
        ' all rows share the first row's height.
        grdDefautValue.Height = grdDefautValue.Rows(0).Height * grdDefautValue.Rows.Count + grdDefautValue.DisplayLayout.Bands(0).Header.Height
        grdDefautValue.Rows(0).Activate()

    End Sub

    ''' <summary>
    ''' Met en forme le grid de division sortante
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridDivisionSortante()

        Dim bnd As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim z As String = String.Empty
        Dim intHeight As Integer = 0

        bnd = grdDivisionSortante.DisplayLayout.Bands(0)

        bnd.Columns("Etab_Id").Hidden = True

        bnd.Override.RowSelectors = DefaultableBoolean.False

        grdDivisionSortante.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        'le premier ne peut pas être edité
        bnd.Columns("Etab_Nom").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bnd.Columns("Division").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        bnd.Columns("Etab_Nom").Header.Caption = rmLibelle.GetString(Me.Name & ".etab_nom")
        bnd.Columns("Division").Header.Caption = rmLibelle.GetString(Me.Name & ".division_sortante")
        bnd.Columns("Selection").Header.Caption = rmLibelle.GetString(Me.Name & ".selection")

        bnd.ColumnFilters("Etab_Id").FilterConditions.Clear()
        ' The filter keeps visible only the rows whose Etab_Id equals the establishment chosen in
        ' cboEtab.
        bnd.ColumnFilters("Etab_Id").FilterConditions.Add(FilterComparisionOperator.Equals, cboEtab.Value)

        ' Only rows left visible by the filter count toward the height, which is capped at 280.
        ' For example, 10 rows of 20 plus 22 gives 222, but 15 rows give 322, which is capped to
        ' 280.
        intHeight = grdDivisionSortante.Rows(0).Height * grdDivisionSortante.Rows.VisibleRowCount + bnd.Header.Height

        If intHeight > 280 Then

            grdDivisionSortante.Height = 280

        Else

            grdDivisionSortante.Height = intHeight

        End If

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        ' z is "z", the two-digit previous year, "/", and the two-digit current year. For example,
        ' a year ending in 25 gives "z24/25".
        z = "z" & Now.AddYears(-1).ToString("yy") & "/" & Now.ToString("yy")


        ' All rows are walked, including those hidden by the filter, but only rows of the chosen
        ' establishment are changed. Their Division becomes z, an underscore and the establishment
        ' id, such as "z24/25_12".
        For i As Integer = 0 To grdDivisionSortante.Rows.Count - 1

            row = grdDivisionSortante.Rows(i)

            If row.Cells("Etab_Id").Value = cboEtab.Value Then

                row.Cells("Division").Value = z & "_" & cboEtab.Value

                'coche la case si le mode deb. d'année scolaire
                If IsImportSiecleDebutAnnee() Then

                    row.Cells("Selection").Value = True

                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Met en forme le grid prévisualisation
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridPreview()

        Dim bnd As UltraGridBand
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        bnd = grdPreview.DisplayLayout.Bands(0)
        Dim z As String = String.Empty
        Const quotient_familial As String = "Quotient familial"

        'entête du grid avec traduction
        For Each col In bnd.Columns


            ' Captions come from rmChampsDispo keyed by column key. Every column also gets an
            ' ascending sort indicator.
            col.Header.Caption = rmChampsDispo.GetString(col.Key)
            col.SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending


        Next

        ' When the UseRevenuFiscalAuLieuDeQF parameter is False, both revenue columns show the
        ' fixed "Quotient familial" caption instead of their resource caption.
        If CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False Then

            If bnd.Columns.Exists("HoteInfos_Revenu_Fiscal") Then

                bnd.Columns("HoteInfos_Revenu_Fiscal").Header.Caption = quotient_familial

            End If

            If bnd.Columns.Exists("Creance_Revenu_Fiscal") Then

                bnd.Columns("Creance_Revenu_Fiscal").Header.Caption = quotient_familial

            End If

        End If


        ' The Exists checks let this routine format previews with different column sets; each
        ' optional column is styled only if present.
        If bnd.Columns.Exists("Hote_Elecom") Then

            'lister combo type hote

            bnd.Columns("Hote_Elecom").Style = UltraWinGrid.ColumnStyle.DropDownList
            bnd.Columns("Hote_Elecom").ValueList = Liste.ListeTypeHote(True)

            ' New rows default Hote_Elecom to the host type chosen in optTypeHote.
            bnd.Columns("Hote_Elecom").DefaultCellValue = optTypeHote.Value
            bnd.Columns("Hote_Elecom").Header.Caption = rmLibelle.GetString(Me.Name & ".hote_elecom")

        End If

        'lister la combo Regime
        If bnd.Columns.Exists("Regime_Lib") Then

            bnd.Columns("Regime_Lib").Style = UltraWinGrid.ColumnStyle.DropDownList
            bnd.Columns("Regime_Lib").ValueList = Liste.ListeRegime()

        End If

        'lister la combo Etablissement
        If bnd.Columns.Exists("Etab_Id") Then

            bnd.Columns("Etab_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
            bnd.Columns("Etab_Id").ValueList = Liste.ListeEtab(False)

            bnd.Columns("Etab_Id").Header.Caption = rmLibelle.GetString(Me.Name & ".etab_id")

        End If

        If bnd.Columns.Exists("Hote_Mode") Then

            'lister la combo Mode
            bnd.Columns("Hote_Mode").Style = UltraWinGrid.ColumnStyle.DropDownList
            bnd.Columns("Hote_Mode").ValueList = Liste.ListeMode()
            bnd.Columns("Hote_Mode").Header.Caption = rmLibelle.GetString(Me.Name & ".hote_mode")

            'lister la combo tarif
            bnd.Columns("Tarif_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
            ' Tarif_Id is set up inside the Hote_Mode block without its own Exists check, so a
            ' preview with Hote_Mode must also have Tarif_Id.
            bnd.Columns("Tarif_Id").ValueList = GetListTarif()
            bnd.Columns("Tarif_Id").Header.Caption = rmLibelle.GetString(Me.Name & ".tarif_id")

        End If

        If bnd.Columns.Exists("EtatFiche") Then

            'lister la combo EtatFiche
            bnd.Columns("EtatFiche").Style = UltraWinGrid.ColumnStyle.DropDownList
            bnd.Columns("EtatFiche").ValueList = GetListEtatFiche()
            bnd.Columns("EtatFiche").Header.Caption = rmLibelle.GetString(Me.Name & ".etatfiche")
            ' Selection is also given position 0 further down, after this, so it ends up first and
            ' EtatFiche second.
            bnd.Columns("EtatFiche").Header.VisiblePosition = 0

        End If

        If bnd.Columns.Exists("Bourse_Part") Then

            bnd.Columns("Bourse_Part").Style = UltraWinGrid.ColumnStyle.DropDownList
            bnd.Columns("Bourse_Part").ValueList = GetListBourse(True)

        End If

        If bnd.Columns.Exists("Bourse_Taux") Then

            bnd.Columns("Bourse_Taux").Style = UltraWinGrid.ColumnStyle.DropDownList
            ' GetListBourse(True) feeds Bourse_Part and GetListBourse(False) feeds Bourse_Taux.
            bnd.Columns("Bourse_Taux").ValueList = GetListBourse(False)

        End If

        ' Hote_Id and Selection are used without Exists checks, so every preview must contain
        ' them.
        bnd.Columns("Hote_Id").Hidden = True

        'affiche les scrolls si nécéssaires
        grdPreview.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ' Users can select one whole row at a time, and never columns.
        bnd.Override.SelectTypeCol = SelectType.None
        bnd.Override.SelectTypeRow = SelectType.Single

        bnd.Override.RowSelectors = DefaultableBoolean.False


        'case à cocher, sélection
        bnd.Columns("Selection").Header.VisiblePosition = 0
        bnd.Columns("Selection").Width = 55
        bnd.Columns("Selection").Header.Caption = rmLibelle.GetString(Me.Name & ".selection")


    End Sub

    ''' <summary>
    ''' Met en forme le grid de mode régime
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridRegimeModeTarif()

        Dim bnd As UltraGridBand
        ' Both locals start at 0, since Nothing converts to 0 for Integer.
        Dim Mode As Integer = Nothing
        Dim Tarif As Integer = Nothing
        Dim intHeight As Integer = 0

        bnd = grdRegimeModeTarif.DisplayLayout.Bands(0)

        bnd.Columns("Regime_Id").Hidden = True

        bnd.Columns("Mode").Style = UltraWinGrid.ColumnStyle.DropDownList
        bnd.Columns("Mode").ValueList = Liste.ListeMode
        ' The Tarif column gets the drop-down style here, but no list is assigned in this method.
        bnd.Columns("Tarif").Style = UltraWinGrid.ColumnStyle.DropDownList

        bnd.Override.RowSelectors = DefaultableBoolean.False

        grdRegimeModeTarif.DisplayLayout.Bands(0).Columns("Regime_Lib").Width = 115
        grdRegimeModeTarif.DisplayLayout.Bands(0).Columns("Mode").Width = 85
        grdRegimeModeTarif.DisplayLayout.Bands(0).Columns("Tarif").Width = 83

        bnd.Columns("Regime_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bnd.Columns("Regime_Lib").Header.Caption = rmLibelle.GetString(Me.Name & ".regime_lib")
        bnd.Columns("Mode").Header.Caption = rmLibelle.GetString(Me.Name & ".mode")
        bnd.Columns("Tarif").Header.Caption = rmLibelle.GetString(Me.Name & ".tarif")

        ' With no rows, the height is only the header, which avoids reading Rows(0) on an empty
        ' grid.
        intHeight = bnd.Header.Height

        If grdRegimeModeTarif.Rows.Count > 0 Then

            intHeight = grdRegimeModeTarif.Rows(0).Height * grdRegimeModeTarif.Rows.Count + bnd.Header.Height

        End If

        ' Only for the Eleve host type, rows with no Mode get defaults from
        ' GetModeEtTarifPourRegimeEleve, and Mode and Tarif are read after that call as its
        ' results.
        If oImport.TypeHote = TypeHote.Eleve Then

            For Each MyRow As UltraGridRow In grdRegimeModeTarif.Rows

                'si aucun modèle trouvé
                If MyRow.Cells("Mode").Value Is Nothing OrElse IsDBNull(MyRow.Cells("Mode").Value) Then

                    ' Tarif is reset for each row so that a previous row's tariff is not reused.
                    Tarif = 0

                    'on met le premier du mode par défaut et le 1er tarif de ce dernier
                    If GetModeEtTarifPourRegimeEleve(CInt(MyRow.Cells("Regime_Id").Value), Mode, Tarif) Then

                        ' A Mode of 0 or more is written, while a tariff is written only when it
                        ' is above 0.
                        If Mode >= 0 Then

                            MyRow.Cells("Mode").Value = Mode

                        End If

                        If Tarif > 0 Then

                            MyRow.Cells("Tarif").Value = Tarif

                        End If

                    End If

                End If

            Next

        End If

        ' The height is capped at 300, so a longer list scrolls within the grid.
        If intHeight > 300 Then

            grdRegimeModeTarif.Height = 300

        Else

            grdRegimeModeTarif.Height = intHeight

        End If

    End Sub

#End Region


End Class
