' Code for a form that manages disposable cards. It checks for active or consumed cards in the
' chosen establishment scope, validates the card form before saving, counts the sales journal
' lines tied to the current card, and confirms a tariff change with the user. It also sets which
' buttons and panels are enabled for browse or entry mode, lays out the card grid in three
' different column layouts and the consumption grid, loads the distributor combo and the VAT value
' list, and purges cards. Purging builds an UPDATE whose WHERE clause comes from
' RequeteWherePurge, then reloads the list through SelectListeCJ. All methods share the form's
' controls and its fields such as _Jet_Id, _Tarif_Mnt and the
' IsBrulee/IsVendue/IsPurgee/IsConsomme flags.
Option Strict Off
Option Explicit On 
Imports VELRELIA.Global
Imports VELRELIA.Conversion.Str
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Crystal
Imports VELRELIA.DateTime
Imports IOCOMP.Tools.DateTime
Imports VELRELIA.Database.Fonctions
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Environnement
Imports VELRELIA.Config
Imports VELRELIA.Graphisme

Partial Public Class frmJet
	Inherits VELRELIA.Forms.FormTS

    '---------------------------------------------------------------------------------------
    ' Procedure : IsCJAVendreExist
    ' DateTime  : 27/11/2009 14:55
    '---------------------------------------------------------------------------------------
    Private Function IsCJAVendreExist() As Boolean
        ' Returns True when at least one card id exists in either Jet_Active or Jet_Consomme for
        ' the establishment scope chosen in cboFicheFiltreEtab.
        Dim sSQL As String = String.Empty
        Dim dtListeCJ As New DataSet

        sSQL = " SELECT DISTINCT Jet_Id FROM Jet_Active"
        sSQL &= " WHERE "
        ' A filter value of 0, or a combo in common-configuration mode, widens the scope to every
        ' establishment listed by Autorisation.GetListEtab. Otherwise a single id is used, e.g.
        ' value 3 gives "Etab_Id = 3". The same rule is applied again to the second half of the
        ' UNION.
        If cboFicheFiltreEtab.Value = 0 OrElse cboFicheFiltreEtab.ConfigCommune Then
            sSQL &= " Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Else
            sSQL &= " Etab_Id = " & cboFicheFiltreEtab.Value
        End If
        ' UNION removes duplicate ids across the two sources, so a card that appears in both is
        ' counted once. Only the presence of rows matters here.
        sSQL &= " UNION "
        sSQL &= " SELECT DISTINCT Jet_Id FROM Jet_Consomme"
        sSQL &= " WHERE "
        If cboFicheFiltreEtab.Value = 0 OrElse cboFicheFiltreEtab.ConfigCommune Then
            sSQL &= " Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Else
            sSQL &= " Etab_Id = " & cboFicheFiltreEtab.Value
        End If

        ' On a query failure the error is shown and False is returned, so a caller cannot tell "no
        ' card" from "query failed".
        If Not BDD.ExecuteSelect(sSQL, "Liste", dtListeCJ) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return (dtListeCJ.Tables("Liste").Rows.Count > 0)
        End If

    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : IsSaisieValideFicheCJ
    ' DateTime  : 05/02/2008 16:06
    ' Purpose   : Vérifier la saisie de la fiche CJ
    '---------------------------------------------------------------------------------------
    Private Function IsSaisieValideFicheCJ() As Boolean

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' The checks run only for Activer, VendreEtActiver and ModifierFiche. Any other operation
        ' skips straight to returning True.
        If CurrentOperation = TypeOperation.Activer OrElse CurrentOperation = TypeOperation.VendreEtActiver OrElse CurrentOperation = TypeOperation.ModifierFiche Then
            '------------------------------
            ' Vérification de la plage de CJ
            '------------------------------
            If txtCarteDebut.Text.Trim = "" OrElse IsDBNull(txtCarteDebut.Value) Then
                ' Each check stops at the first failure and focuses the offending control without
                ' showing a message, so only one field is pointed out per call.
                txtCarteDebut.Focus()
                Return False
            End If
            If txtCarteFin.Text.Trim = "" OrElse IsDBNull(txtCarteFin.Value) Then
                txtCarteFin.Focus()
                Return False
            End If
            ' The end of the range must not be below its start. Equal values are accepted, e.g.
            ' 100 to 100 describes a single card.
            If txtCarteFin.Value < txtCarteDebut.Value Then
                txtCarteFin.Focus()
                Return False
            End If

            '----------------------
            ' Etablissement
            '----------------------
            If cboFicheEtab.Value Is Nothing Then
                cboFicheEtab.Focus()
                Return False
            End If

            '----------------------
            ' Application
            '----------------------
            If cboAppli.Value Is Nothing Then
                cboAppli.Focus()
                Return False
            End If

            '----------------------
            ' Usage
            '----------------------
            If cboUsage.Value Is Nothing Then
                cboUsage.Focus()
                Return False
            End If

            '----------------------
            ' Tarif des CJ
            '----------------------
            If cboTarifCJ.Value Is Nothing Then
                cboTarifCJ.Focus()
                Return False
            End If

            '----------------------
            ' Distribiteur
            '----------------------
            If cboDistributeur.Value Is Nothing Then
                cboDistributeur.Focus()
                Return False
            End If

            '----------------------
            ' Validité
            '----------------------
            Dim dDateComparaison As Date = Now

            ' When modifying an existing card, the validity limit is compared with the activation
            ' date shown in txtActive instead of the current time. If that text cannot be parsed
            ' as a date, the comparison falls back to Now.
            If CurrentOperation = TypeOperation.ModifierFiche Then
                Try
                    ' .Date drops the time part, so an activation on the limit day itself passes.
                    ' Now, used in the other cases, keeps its time of day.
                    dDateComparaison = CDate(txtActive.Text).Date
                Catch ex As Exception
                    dDateComparaison = Now
                End Try
            End If

            ' An empty validity limit means no expiry check. For example, activation on 10/03
            ' against a limit of 01/03 is rejected, and the date picker is focused with its text
            ' selected.
            If Not dtLimiteValidite.Value Is Nothing Then
                If dDateComparaison > dtLimiteValidite.Value Then
                    dtLimiteValidite.Focus()
                    dtLimiteValidite.SelectAll()
                    Return False
                End If
            End If
        End If

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Fleche)
        Return True
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : IsVenteValidee
    ' DateTime  : 27/11/2009 11:14
    ' Purpose   : Vérifie s'il existe des journaux de vente pour une carte jetable donnée
    '---------------------------------------------------------------------------------------
    Private Function IsVenteValidee() As Int32
        ' Counts the journal lines that have an encashment and share a piece number with any
        ' journal line of the current card _Jet_Id. The result is -1 on query failure, 0 when no
        ' sale has been recorded, and the row count otherwise.
        Dim sSQL As String = String.Empty
        Dim dtListeCJ As New DataSet

        ' Saisie de la requête
        sSQL = " SELECT	TSC_Journal.Journal_Id"
        sSQL &= " FROM	TSC_Journal"
        sSQL &= "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
        sSQL &= " WHERE "
        ' The subquery finds the pieces of this card. The outer query then takes every journal
        ' line of those pieces, so a piece covering several cards counts the lines of all of them,
        ' and lines without a piece number are ignored.
        sSQL &= "  Journal_Piece IN (SELECT Journal_Piece FROM TSC_Journal WHERE Jet_Id = " & _Jet_Id & ")"
        sSQL &= "	AND Not Journal_Piece Is Null"

        If Not BDD.ExecuteSelect(sSQL, "VenteCJ", dtListeCJ) Then
            Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Fleche)
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            Return dtListeCJ.Tables("VenteCJ").Rows.Count
        End If
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : IsTarifEgal
    ' DateTime  : 13/02/2008 16:40
    ' Purpose   : Vérifie si le prix d'un CJ est égal au prix appliquer dans la combo
    '---------------------------------------------------------------------------------------
    Private Function IsTarifEgal() As Boolean

        ' With no active row in the tariff combo there is nothing to compare, and True is returned
        ' without asking.
        If Not cboTarifCJ.ActiveRow Is Nothing Then
            ' _Tarif_Mnt is held as an integer amount, so the combo's Prix_Montant goes through
            ' AmountToInteger before comparing. The message shows the old value back through
            ' AmountToDecimal.
            If Not _Tarif_Mnt = AmountToInteger(cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value) Then
				Dim sMessage As String = "Le prix de cette carte jetable est différent de celui appliqué." & ControlChars.NewLine & ControlChars.NewLine
				sMessage &= "Etes-vous sûr de vouloir changer le montant " & ControlChars.NewLine
				sMessage &= " de " & AmountToDecimal(_Tarif_Mnt) & " par " & cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value & " ?" & ControlChars.NewLine
				' The default button is No (Button2), so pressing Enter keeps the old price and
				' returns False. Answering Yes returns True.
				If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) _
				  = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : ModeControlFiche
    ' DateTime  : 18/02/2008 17:09
    ' Purpose   : Contrôle des boutons en fonction du mode Saisie ou Visu
    '---------------------------------------------------------------------------------------
    Private Sub ModeControlFiche(ByVal Saisie As Boolean)

        '--------------------------------
        ' Contrôle des boutons de haut
        '--------------------------------
        cmdConsommer.Enabled = If(CInt(IIf(txtSolde.Text.Trim = String.Empty, 0, txtSolde.Text)) _
          > 0 AndAlso Not IsBrulee AndAlso Not IsPurgee AndAlso Autorisation.TypeAcces(Droit.CJ_Consommer) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)

        ' Like the consume button above, which needs a balance above zero and treats an empty
        ' balance as 0, every button here is disabled while Saisie is True. Burning further
        ' requires a card that is not consumed, sold, burned or purged, at least one record in the
        ' navigator, and write access on CJ_Bruler.
        cmdBruler.Enabled = If(Not IsConsomme AndAlso Not IsVendue AndAlso Not IsBrulee AndAlso Not IsPurgee AndAlso NavBarCJ.RecordCount > 0 _
          And Autorisation.TypeAcces(Droit.CJ_Bruler) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)
        ' Selling is blocked only by burned or purged states and the right. A card already sold is
        ' not excluded here.
        cmdVente.Enabled = If(Not IsBrulee AndAlso Not IsPurgee AndAlso Autorisation.TypeAcces(Droit.CJ_Vendre) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)
        ' A single receipt needs a sold card, while the grouped receipt on the next line only
        ' needs at least one record.
        cmdImprimerRecu.Enabled = If(IsVendue AndAlso Autorisation.TypeAcces(Droit.CJ_Vendre) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)
        cmdImprimerRecuGroupe.Enabled = If(NavBarCJ.RecordCount > 0 AndAlso Autorisation.TypeAcces(Droit.CJ_Vendre) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)

        '--------------------------------
        ' Contrôle des boutons de bas
        '--------------------------------
        BoutonsFicheCJ.ModificationEnabled = If(Not IsConsomme AndAlso Not IsBrulee AndAlso Not IsPurgee AndAlso NavBarCJ.RecordCount > 0 _
         AndAlso Autorisation.TypeAcces(Droit.CJ_Modifier) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)
        ' Deletion depends only on having records and the CJ_Modifier right, not on the card's
        ' state, whereas modification above also excludes consumed, burned and purged cards.
        BoutonsFicheCJ.SuppressionEnabled = If(NavBarCJ.RecordCount > 0 AndAlso Autorisation.TypeAcces(Droit.CJ_Modifier) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)
        BoutonsFicheCJ.AjoutEnabled = If(Autorisation.TypeAcces(Droit.CJ_Modifier) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)
        cmdRecherche.Enabled = NavBarCJ.RecordCount > 0 And Not Saisie

        ' Cancelling a sale needs a sold, unpurged card. Cancelling a consumption instead needs at
        ' least one row in the consumption grid.
        cmdAnnulerVente.Enabled = If(IsVendue AndAlso Not IsPurgee AndAlso Autorisation.TypeAcces(Droit.CJ_Vendre) = TypeAcces.Ecriture AndAlso Not Saisie, True, False)
        cmdAnnulerConso.Enabled = If(Autorisation.TypeAcces(Droit.CJ_Vendre) = TypeAcces.Ecriture AndAlso Not IsPurgee AndAlso grdConsommation.Rows.Count > 0 AndAlso Not Saisie, True, False)


        '------------------------
        ' Changement de mode
        '------------------------
        cboFicheFiltreEtab.Enabled = Not Saisie
        ' The establishment filter and the navigator are locked during entry so the current record
        ' cannot change while it is being edited.
        NavBarCJ.Enabled() = Not Saisie
        ' The form panel is editable only in entry mode, while the card number box stays disabled
        ' in both modes.
        pnlFicheCJ.Enabled = Saisie
        txtCarte.Enabled = False
        txtUtilisateur.Enabled = Saisie
        txtMemo.Enabled = Saisie

        ' The consumption panel and grid are hidden during entry and shown again when browsing.
        pnlConsommation.Visible = Not Saisie
        grdConsommation.Visible = Not Saisie

        chkAfficheCJPurgee.Enabled = Not Saisie

        ClearMessage()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : ModifGridCarteSupprimable
    ' DateTime  : 07/02/2008 16:45
    ' Purpose   :   - Changer les caption des colonnes
    '               - Masques inutiles
    '               - Ajouter une colonne case à cocher
    '---------------------------------------------------------------------------------------
    Private Sub ModifGridCarteSupprimable()
        ' Sets up grdCarte for the layout that shows Jet_Active and Quota_Qte. Each caption is
        ' read from rmLibelle under the key "FormName.ColumnKey", so a missing resource key
        ' affects the header text of that column.
        With grdCarte.Bands(0)

            ' Modifier les caption
            For i As Integer = 0 To .Columns.Count - 1
                .Columns(i).Header.Caption = rmLibelle.GetString(Me.Name & "." & .Columns(i).Key)
            Next

            ' The Selection column is the tick-box column. Its caption is blanked after the loop,
            ' which overwrote it with the resource text.
            .Columns("Selection").Header.Caption = String.Empty
            .Columns("Jet_Id").Hidden = True
            .Columns("Prix_Montant_Num").Hidden = True
            .Columns("Quota_Qte").Hidden = False ' typage de l'utilisateur
            ' Every displayed data column is read-only, which leaves Selection as the only column
            ' the user can change.
            .Columns("Jet_Cj").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .Columns("Jet_Active").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .Columns("Prix_Montant").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .Columns("Quota_Qte").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

            ' Modifier la largeur des colonnes
            .Columns("Selection").Width = 30
            .Columns("Prix_Montant").Width = 50
            .Columns("Quota_Qte").Width = 49
            .Columns("Jet_Cj").Width = 63
            .Columns("Jet_Active").Width = 120

            ' Modifie l'alignement
            .Columns("Jet_CJ").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Prix_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Quota_Qte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

            grdCarte.ModeEdit = ControlsLook.ModeEdit.ModeWindows
            grdCarte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        End With
        grdCarte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        ' ForceMultiSelect is set together with SingleAutoDrag row selection so that several rows
        ' can be chosen by dragging.
        grdCarte.ForceMultiSelect = True

        ' UpdateData commits pending cell edits to the data source before
        ' InitCheckBoxOnColumnHeaderGrid runs on the finished layout.
        grdCarte.UpdateData()
        InitCheckBoxOnColumnHeaderGrid()

    End Sub
    '---------------------------------------------------------------------------------------
    ' Procedure : ModifGridConsommation
    ' DateTime  : 12/02/2008 18:35
    ' Purpose   : Modifier l'affichage du grid de Consommation
    '---------------------------------------------------------------------------------------
    Private Sub ModifGridConsommation()

        ' Shows the consumption dates as one headerless column matching txtVendu's width and
        ' txtActive's font, so the grid lines up with those text boxes on the form.
        With grdConsommation.Bands(0)

            .Columns("Jet_Consomme").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .ColHeadersVisible = False
            .Columns("Journal_Num_Serie").Hidden = True

            .Columns("Jet_Consomme").Width = txtVendu.Size.Width
            .Columns("Jet_Consomme").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

            ' Keeps row text black when the grid is disabled, so the dates stay readable in that
            ' state.
            .Override.RowAppearance.ForeColorDisabled = System.Drawing.Color.Black
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False

            grdConsommation.Width = txtVendu.Size.Width
            grdConsommation.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

            .Override.RowAppearance.BackColor = Color.LightPink
            .Override.RowAppearance.FontData.Name = txtActive.Font.Name
            .Override.RowAppearance.FontData.SizeInPoints = txtActive.Font.SizeInPoints
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        End With
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : ModifGridCarteVendable
    ' DateTime  : 07/02/2008 15:50
    ' Purpose   :   - Changer les caption des colonnes
    '               - Masques inutiles
    '               - Ajouter une colonne case à cocher
    '---------------------------------------------------------------------------------------
    Private Sub ModifGridCarteVendable()

        Dim i As Integer = 0

        ' This layout differs from the deletable one: Qte is shown and Quota_Qte and Qte_Conso are
        ' hidden, and Jet_Consomme takes the place of Jet_Active.
        With grdCarte.Bands(0)
            For i = 0 To .Columns.Count - 1
                .Columns(i).Header.Caption = rmLibelle.GetString(Me.Name & "." & .Columns(i).Key)
            Next

            .Columns("Selection").Header.Caption = String.Empty
            ' Qte is captioned with the quota_qte resource key so its header reads the same as the
            ' quota column in the other layout.
            .Columns("Qte").Header.Caption = rmLibelle.GetString(Me.Name & ".quota_qte")

            .Columns("Jet_Id").Hidden = True
            .Columns("Prix_Montant_Num").Hidden = True
            .Columns("Qte_Conso").Hidden = True
            .Columns("Quota_Qte").Hidden = True

            .Columns("Jet_Cj").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .Columns("Jet_Consomme").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .Columns("Prix_Montant").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            .Columns("Quota_Qte").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

            .Columns("Qte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

            .Columns("Selection").Width = 30
            .Columns("Prix_Montant").Width = 50
            .Columns("Qte").Width = 49
            .Columns("Jet_Cj").Width = 63
            .Columns("Jet_Consomme").Width = 120

            ' Modifie l'alignement
            .Columns("Jet_CJ").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Prix_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Quota_Qte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

            grdCarte.ModeEdit = ControlsLook.ModeEdit.ModeWindows

            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
		End With
        grdCarte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        grdCarte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grdCarte.ForceMultiSelect = True
        ' As in the other layouts, pending edits are committed before the header tick box is
        ' initialised.
        grdCarte.UpdateData()
        InitCheckBoxOnColumnHeaderGrid()

    End Sub
    '---------------------------------------------------------------------------------------
    ' Procedure : ModifGridCarteFacturable
    ' DateTime  : 07/02/2008 15:50
    ' Purpose   :   - Changer les caption des colonnes
    '               - Masques inutiles
    '               - Ajouter une colonne case à cocher
    '---------------------------------------------------------------------------------------
    Private Sub ModifGridCarteFacturable()

        ' In this layout the loop makes every column read-only. Selection is then re-enabled
        ' afterwards, so the loop must stay before that line or the tick boxes would be locked.
        With grdCarte.Bands(0)
            For i As Integer = 0 To .Columns.Count - 1
                .Columns(i).Header.Caption = rmLibelle.GetString(Me.Name & "." & .Columns(i).Key)
                .Columns(i).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            Next i

            .Columns("Selection").Header.Caption = ""
            ' Ids, the card count and the numeric total are hidden, while their formatted or
            ' meaningful counterparts stay visible.
            .Columns("Jet_Id").Hidden = True
            .Columns("Appli_Id").Hidden = True
            .Columns("NbCj").Hidden = True
            .Columns("MntTotal_Num").Hidden = True

            .Columns("Selection").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            .Columns("Selection").Width = 30
            .Columns("Jet_Cj").Width = 60
            .Columns("Journal_Date_Heure_Action").Width = 90
            .Columns("MntTotal").Width = 50
            .Columns("Journal_Piece").Width = 50

            ' The action date is edited through a drop-down calendar with the mask "dd/mm/yy
            ' hh:mm". IncludeLiterals on both data and display keeps the separators in the value.
            .Columns("Journal_Date_Heure_Action").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
            .Columns("Journal_Date_Heure_Action").MaskInput = "dd/mm/yy hh:mm"
            .Columns("Journal_Date_Heure_Action").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
            .Columns("Journal_Date_Heure_Action").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

            .Columns("MntTotal").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("NbCj").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Journal_Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

            grdCarte.ModeEdit = ControlsLook.ModeEdit.ModeWindows
            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        End With
        grdCarte.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.SingleAutoDrag
        grdCarte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grdCarte.ForceMultiSelect = True

        grdCarte.UpdateData()
        InitCheckBoxOnColumnHeaderGrid()
    End Sub
	'---------------------------------------------------------------------------------------
	' Procedure : ModifCboDistrib
	' DateTime  : 09/06/2009 11:01
	' Purpose   : Modifier l'affichage de la Combo Distributeur
	'---------------------------------------------------------------------------------------
	Private Sub ModifCboDistrib()
		' Hides the id columns and keeps only the label at the combo's width. It expects
		' DataSource to be bound first, since the band columns come from the bound data.
		With cboDistributeur.DisplayLayout.Bands(0)
			.Columns("Etab_Id").Hidden = True
			.Columns("JetDistrib_Id").Hidden = True

			.Columns("JetDistrib_Lib").Width = cboDistributeur.Width

			.ColHeadersVisible = False
        End With

        ' The combo's Value is the distributor id, which is what the validity check on
        ' cboDistributeur.Value relies on.
        cboDistributeur.ValueMember = "JetDistrib_Id"
        cboDistributeur.DisplayMember = "JetDistrib_Lib"

	End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : NbTotalCJRepasNonConsomme
    ' DateTime  : 03/12/2012 10:17
    ' Purpose   : calcul du nombre total de carte jetable repas non consommée
    '---------------------------------------------------------------------------------------
    Private Function NbTotalCJRepasNonConsomme() As Integer
        Dim nbCJ As Integer = 0

        Return nbCJ
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : PurgerCJ
    ' DateTime  : 15/01/2008 17:34
    ' Purpose   : On purge la carte jetable
    '---------------------------------------------------------------------------------------
    Private Sub PurgerCJ(ByVal sListCarte As String)
        ' Sets Jet_Purge to the current date and time on every card matched by RequeteWherePurge.
        ' sListCarte is inserted as-is into IN lists of Jet_Cj values, and an empty string removes
        ' the card restriction.
        Dim dtDateDuJour As Date = Now

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sSQL As String = "UPDATE TSF_Jet SET Jet_Purge = " & ToDateBDD(dtDateDuJour.ToString)
        sSQL &= " WHERE " & RequeteWherePurge(sListCarte)

        ' On failure the error is shown and the list is left as it was. On success the card list
        ' is reloaded to reflect the purged cards.
        If Not BDD.ExecuteUpdate(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeCJ()
        End If

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    '-----------------------------------------------------------------------------------------------------
    ' Procedure : RequeteWherePurge
    ' DateTime  : 22/06/2009 11:48
    ' Purpose   :   Retourne la requête Where pour la purge : Addition de la condition sur CJ brûlée,
    '               sur CJ consommée et sur CJ consommée en repas sans conso pour la purge des résidents
    '-----------------------------------------------------------------------------------------------------
    Private Function RequeteWherePurge(ByVal ListeCarte As String) As String
        ' The resulting condition is: the card belongs to a distributor in scope, AND it is either
        ' burned, or fully consumed and sold, or fully consumed at a zero price and not yet
        ' purged.
        Dim sSQL As String = " Jet_Id IN (SELECT J.Jet_Id "
        sSQL &= "           FROM TSF_Jet AS J "
        sSQL &= "           INNER JOIN TSF_JetDistrib AS JD ON J.JetDistrib_Id = JD.JetDistrib_Id "
        ' The establishment scope is reached through the distributor's Etab_Id, not through a
        ' column on the card itself.
        If cboConfigEtab.Value = 0 OrElse cboConfigEtab.ConfigCommune Then
            sSQL &= "         WHERE JD.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            sSQL &= "         WHERE JD.Etab_Id = " & cboFicheFiltreEtab.Value
        End If

        sSQL &= " ) AND ( "
        sSQL &= "         (Not TSF_Jet.Jet_Brule Is Null "

        ' The optional card list is added inside each of the three branches, so an empty list
        ' makes every eligible card in scope a purge candidate.
        If Not ListeCarte.Equals("") Then
            sSQL &= "        AND TSF_Jet.Jet_Cj IN (" & ListeCarte & ")"
        End If

        sSQL &= "         ) OR Jet_Id IN ("
        sSQL &= "                         SELECT CJ.Jet_Id "
        sSQL &= "	                        FROM Jet_Consomme_Vendu As CJ"
        sSQL &= "                         INNER JOIN TSF_Quota ON CJ.Jet_Id = TSF_Quota.Jet_id"
        sSQL &= "	                        GROUP BY CJ.Jet_Id, TSF_Quota.Quota_Qte, CJ.Jet_Purge "
        ' A card qualifies only when its consumption row count equals its quota. For example, a
        ' quota of 10 with 10 rows qualifies, while 9 rows does not.
        sSQL &= "                         HAVING Count(CJ.Jet_Id) = TSF_Quota.Quota_Qte "
        sSQL &= "	                          AND Jet_Purge IsNull "
        If Not ListeCarte.Equals("") Then
            sSQL &= "                         AND TSF_Jet.Jet_Cj IN (" & ListeCarte & ")"
        End If
        sSQL &= "                        ) "

        sSQL &= " OR Jet_Id IN ( SELECT CJconso.Jet_Id "
        sSQL &= "   FROM Jet_Consomme As CJconso"
        sSQL &= "       INNER JOIN TSF_Quota ON CJconso.Jet_Id = TSF_Quota.Jet_id"
        sSQL &= "       INNER JOIN TSF_Jet ON CJconso.Jet_Id = TSF_Jet.Jet_Id"
        ' The tariff and price joins exist only to test Prix_Montant = 0, which selects cards used
        ' up without a priced consumption, such as the meal cards described in the header.
        sSQL &= "       INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id"
        sSQL &= "       INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
        sSQL &= "   GROUP BY CJconso.Jet_Id, TSF_Quota.Quota_Qte, CJconso.Jet_Purge, Prix_Montant, TSF_Jet.Jet_Cj"
        sSQL &= "       HAVING Count(CJconso.Jet_Id) = TSF_Quota.Quota_Qte"
        sSQL &= "   AND CJconso.Jet_Purge IsNull AND Prix_Montant = 0"
        If Not ListeCarte.Equals("") Then
            sSQL &= " AND TSF_Jet.Jet_Cj IN (" & ListeCarte & ")"
        End If
        sSQL &= "     )"
        sSQL &= " ) "

        Return sSQL
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : SelectFicheJetDistrib
    ' DateTime  : 20/03/2008 12:01
    ' Purpose   : Charger le Grid Distributeur
    '---------------------------------------------------------------------------------------
    Private Sub SelectFicheJetDistrib()
        ' Loads every distributor of every establishment, ordered by establishment and then by
        ' label. No establishment filter is applied here.
        Dim dtListeDistributeur As DataSet = Nothing

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sSQL As String = "  SELECT	JetDistrib_Id, "
        sSQL &= "			JetDistrib_Lib,"
        sSQL &= "			Etab_Id"
        sSQL &= " FROM		TSF_JetDistrib "
        sSQL &= " ORDER BY	Etab_Id, JetDistrib_Lib "

        If Not BDD.ExecuteSelect(sSQL, "Distributeur", dtListeDistributeur) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The data source is bound before ModifCboDistrib so that its band columns exist when
            ' they are hidden and sized.
            cboDistributeur.DataSource = dtListeDistributeur
            ModifCboDistrib()
        End If

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub
    '---------------------------------------------------------------------------------------
    ' Procedure : SelectListeTva
    ' DateTime  : 28/06/2011 10:16
    ' Purpose   : Retourne un valuelist avec la liste des Tva
    '---------------------------------------------------------------------------------------
    Private Function SelectListeTva() As Infragistics.Win.ValueList
        ' Builds a value list that maps Tva_Id to Tva_Taux, in ascending rate order, through the
        ' shared RempliValueList helper, showing the hourglass cursor meanwhile.
        Dim Liste = New Infragistics.Win.ValueList

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim sSQL As String = "SELECT Tva_Id, Tva_Taux "
        sSQL &= "FROM TSC_Tva "
        sSQL &= "ORDER BY Tva_Taux "

        Liste = VELRELIA.Global.Controls.RempliValueList(sSQL, "Tva_Id", "Tva_Taux", True)

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Fleche)

        Return Liste
    End Function
    '---------------------------------------------------------------------------------------
    ' Procedure : SelectListeCJ
    ' DateTime  : 14/01/2008 11:02
    ' Purpose   : Charger le Grid Carte
    '---------------------------------------------------------------------------------------
    Private Sub SelectListeCJ()
        ' This parameterless overload delegates to SelectListeCJ with the argument 0. It is the
        ' reload used after a successful purge.
        SelectListeCJ(0)
    End Sub

End Class
