' Switches the ELRETRA part of the host form between read and edit mode, and fills its grids and
' sub-claim tabs. In edit mode ModeSaisieELRETRA adds a blank entry row at the end of each of the
' three grids and removes it on the way back to read mode. It tells that row apart by a Supprimer
' cell that is not "X"; ModifGridRemiseOrdre sets "X" on the rows it loads into grdRemiseOrdre.
' SelectListeSousCreance builds one tab per sub-claim through AjouterOngletSousCreance, which
' routes each tab control's events back to handlers here that rename or hide tabs and refresh
' totals. GetMontantTotalRemiseOrdre and VerifierMntSubventionVar skip the last row when editing,
' so both depend on the grid state that ModeSaisieELRETRA leaves.
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Affichage.Affichage
Imports System.Runtime.InteropServices
Imports VELRELIA.Forms

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Gestion de l'affichage"
    ''' <summary>
    ''' Runs BoutonsELRETRA.AccesBoutons whatever bSaisie is, then enables or disables the inputs.
    ''' For each grid it keeps one trailing blank entry row while editing: it adds the row only if
    ''' the last row is already marked "X", so calling twice with True still leaves a single blank
    ''' row.
    ''' </summary>
    Private Sub ModeSaisieELRETRA(ByVal bSaisie As Boolean)
        BoutonsELRETRA.AccesBoutons(154)

        ' The day count can be edited only when Creance.Forfait_Id is not -1; at -1 it stays
        ' disabled even in edit mode.
        txtNbJourCreance.Enabled = bSaisie AndAlso Creance.Forfait_Id <> -1

        cboRemiseVariable.Enabled = bSaisie
        txtRappelForfait.Enabled = bSaisie
        txtRappelForfaitMotif.Enabled = bSaisie
        txtRappelRemiseOrdre.Enabled = bSaisie
        txtRappelRemiseOrdreMotif.Enabled = bSaisie
        txtRappelRemiseVariable.Enabled = bSaisie
        txtRappelRemiseVariableMotif.Enabled = bSaisie
        txtRappelBourse.Enabled = bSaisie
        txtRappelBourseMotif.Enabled = bSaisie
        lnkAjoutQualiteCorrection.Enabled = bSaisie

        ' The formula link is shown only outside edit mode.
        lnkFormuleCalcul.Visible = Not bSaisie

        ' Index 0 is skipped. Each later tab, added by AjouterOngletSousCreance, holds a
        ' TS_HoteTabQualiteCorrection as its first control, so the cast holds. Hidden tabs are
        ' still visited.
        For iOnglet As Integer = 1 To tabRemiseOrdre.Tabs.Count - 1
            CType(tabRemiseOrdre.Tabs(iOnglet).TabPage.Controls(0), TS_HoteTabQualiteCorrection).ModeSaisieQualiteCorrection(bSaisie)
        Next

        If bSaisie Then
            grdRemiseOrdre.ModeEdit = ControlsLook.ModeEdit.Normal
            grdRemiseOrdre.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            ' Example: three loaded rows all marked "X" give a new row at index 3 with an empty
            ' Supprimer cell, which becomes the entry row.
            If grdRemiseOrdre.Rows.Count = 0 OrElse grdRemiseOrdre.Rows(grdRemiseOrdre.Rows.Count - 1).Cells("Supprimer").Value = "X" Then
                grdRemiseOrdre.Bands(0).AddNew()
                ' The entry row's Supprimer cell gets the Edit style instead of the column's
                ' button style, so it shows no delete button.
                grdRemiseOrdre.Rows(grdRemiseOrdre.Rows.Count - 1).Cells("Supprimer").Style = ColumnStyle.Edit
            End If
        Else
            grdRemiseOrdre.ModeEdit = ControlsLook.ModeEdit.No
            grdRemiseOrdre.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Default
            ' On leaving edit mode, a trailing row not marked "X" is removed, and Delete(False)
            ' skips the confirmation prompt.
            If grdRemiseOrdre.Rows.Count > 0 AndAlso grdRemiseOrdre.Rows(grdRemiseOrdre.Rows.Count - 1).Cells("Supprimer").Value <> "X" Then
                grdRemiseOrdre.Rows(grdRemiseOrdre.Rows.Count - 1).Delete(False)
            End If
        End If

        ' Guarded with Exists so that a call before the grid layout has created Supprimer does not
        ' throw; the column is visible only while editing.
        If grdRemiseOrdre.Bands(0).Columns.Exists("Supprimer") Then grdRemiseOrdre.Bands(0).Columns("Supprimer").Hidden = Not bSaisie

        cboBourse.Enabled = bSaisie

        ' The share rate can be edited only when Creance.Niveau_Id is above 4; at 4 or below it
        ' stays disabled in both modes.
        If Creance.Niveau_Id > 4 Then
            txtBourseTauxPart.Enabled = bSaisie
        Else
            txtBourseTauxPart.Enabled = False
        End If

        txtBourseNbJours.Enabled = bSaisie
        chkBoursePaiementSepare.Enabled = bSaisie

        If bSaisie Then
            grdSubvention.ModeEdit = ControlsLook.ModeEdit.Normal
            grdSubvention.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            If grdSubvention.Rows.Count = 0 OrElse grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("Supprimer").Value = "X" Then
                grdSubvention.Bands(0).AddNew()
                ' The two flags of the new subsidy row start as False instead of DBNull.
                grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("SubventionAttrib_Paiement_Separe").Value = False
                grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("SubventionAttrib_Avant_RP").Value = False
                grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("Supprimer").Style = ColumnStyle.Edit
            End If
        Else
            grdSubvention.ModeEdit = ControlsLook.ModeEdit.No
            grdSubvention.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Default
            If grdSubvention.Rows.Count > 0 AndAlso grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("Supprimer").Value <> "X" Then
                grdSubvention.Rows(grdSubvention.Rows.Count - 1).Delete(False)
            End If
        End If

        If grdSubvention.Bands(0).Columns.Exists("Supprimer") Then grdSubvention.Bands(0).Columns("Supprimer").Hidden = Not bSaisie

        cboSubventionTauxZ.Enabled = bSaisie
        ' The Z, A, B, C and D blocks share one rule: the rate combo follows bSaisie, but its
        ' reason, amount and separate-payment box are enabled only when a value other than Nothing
        ' or -1 is chosen. Example: cboSubventionTauxA.Value = -1 keeps those three disabled even
        ' when bSaisie is True.
        If cboSubventionTauxZ.Value Is Nothing OrElse cboSubventionTauxZ.Value = -1 Then
            cboSubventionTauxZMotif.Enabled = False
            txtSubventionTauxZ.Enabled = False
            chkSubventionTauxZPaiementSepare.Enabled = False
        Else
            cboSubventionTauxZMotif.Enabled = bSaisie
            txtSubventionTauxZ.Enabled = bSaisie
            chkSubventionTauxZPaiementSepare.Enabled = bSaisie
        End If

        cboSubventionTauxA.Enabled = bSaisie
        If cboSubventionTauxA.Value Is Nothing OrElse cboSubventionTauxA.Value = -1 Then
            cboSubventionTauxAMotif.Enabled = False
            txtSubventionTauxA.Enabled = False
            chkSubventionTauxAPaiementSepare.Enabled = False
        Else
            cboSubventionTauxAMotif.Enabled = bSaisie
            txtSubventionTauxA.Enabled = bSaisie
            chkSubventionTauxAPaiementSepare.Enabled = bSaisie
        End If

        cboSubventionTauxB.Enabled = bSaisie
        If cboSubventionTauxB.Value Is Nothing OrElse cboSubventionTauxB.Value = -1 Then
            cboSubventionTauxBMotif.Enabled = False
            txtSubventionTauxB.Enabled = False
            chkSubventionTauxBPaiementSepare.Enabled = False
        Else
            cboSubventionTauxBMotif.Enabled = bSaisie
            txtSubventionTauxB.Enabled = bSaisie
            chkSubventionTauxBPaiementSepare.Enabled = bSaisie
        End If


        cboSubventionTauxC.Enabled = bSaisie
        If cboSubventionTauxC.Value Is Nothing OrElse cboSubventionTauxC.Value = -1 Then
            cboSubventionTauxCMotif.Enabled = False
            txtSubventionTauxC.Enabled = False
            chkSubventionTauxCPaiementSepare.Enabled = False
        Else
            cboSubventionTauxCMotif.Enabled = bSaisie
            txtSubventionTauxC.Enabled = bSaisie
            chkSubventionTauxCPaiementSepare.Enabled = bSaisie
        End If

        cboSubventionTauxD.Enabled = bSaisie
        If cboSubventionTauxD.Value Is Nothing OrElse cboSubventionTauxD.Value = -1 Then
            cboSubventionTauxDMotif.Enabled = False
            txtSubventionTauxD.Enabled = False
            chkSubventionTauxDPaiementSepare.Enabled = False
        Else
            cboSubventionTauxDMotif.Enabled = bSaisie
            txtSubventionTauxD.Enabled = bSaisie
            chkSubventionTauxDPaiementSepare.Enabled = bSaisie
        End If

        If bSaisie Then
            grdRappelSubvention.ModeEdit = ControlsLook.ModeEdit.Normal
            grdRappelSubvention.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Select

            If grdRappelSubvention.Rows.Count = 0 OrElse grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Supprimer").Value = "X" Then
                ' grdRappelSubvention_ModificationEnCours stays raised while the blank row is
                ' created and given its defaults, and is lowered right after.
                grdRappelSubvention_ModificationEnCours = True
                grdRappelSubvention.Bands(0).AddNew()
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Lib").Value = String.Empty
                ' A new reminder row starts with an empty label, family AutresRappels and both
                ' flags False.
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Famille").Value = RappelFamille.AutresRappels
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Paiement_Separe").Value = False
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Rappel_Avant_RP").Value = False
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Supprimer").Style = ColumnStyle.Edit
                grdRappelSubvention_ModificationEnCours = False
            End If
        Else
            grdRappelSubvention.ModeEdit = ControlsLook.ModeEdit.No
            grdRappelSubvention.Bands(0).Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.Default
            If grdRappelSubvention.Rows.Count > 0 AndAlso grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Cells("Supprimer").Value <> "X" Then
                grdRappelSubvention.Rows(grdRappelSubvention.Rows.Count - 1).Delete(False)
            End If
        End If

        If grdRappelSubvention.Bands(0).Columns.Exists("Supprimer") Then grdRappelSubvention.Bands(0).Columns("Supprimer").Hidden = Not bSaisie
    End Sub

    ''' <summary>
    ''' Loads the rows of one sub-claim into grdRemiseOrdre. Amounts are stored as integers in
    ''' hundredths and are shown divided by 100 with two decimals, so 12345 is shown as 123 then the
    ''' session decimal separator then 45. Rows with an amount of zero or less are left out, and the
    ''' rest are ordered by RO_Num.
    ''' </summary>
    Private Sub SelectListeRO(ByVal SousCreance_Id As Integer)
        Dim Sql As String
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Sql = "  SELECT RO_Num, RO_Motif_Ro, RO_Jour, TO_CHAR(FLOAT4(RO_Mnt_Ro)/100, '999990D99') AS RO_Mnt_Ro, RO_Constat "
        Sql = Sql & " FROM ELRETRA_RO "
        Sql = Sql & " WHERE SousCreance_Id = " & SousCreance_Id
        Sql = Sql & " AND ELRETRA_RO.RO_Mnt_Ro > 0 "
        Sql = Sql & " ORDER BY RO_Num "

        ' ModifGridRemiseOrdre has to run after RempliGrid because it reads the columns by the
        ' aliases selected above. The Begin/EndUpdate pair wraps both the fill and the layout.
        grdRemiseOrdre.BeginUpdate()
        grdRemiseOrdre.RempliGrid(Sql, True, False, False, False)
        ModifGridRemiseOrdre()
        grdRemiseOrdre.EndUpdate()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region "Fonctions pour les events"

    ' Appel le remplissage des tab pour le traitement des sous créances.
    Private Sub SelectListeSousCreance()
        ' Rows in the Deleted state are skipped because reading their values throws. Each other
        ' row becomes a tab opened in read mode.
        Dim tblSousCreance As New DataSet
        Dim rw As DataRow
        tblSousCreance = Creance.ListeSousCreance
        For Each rw In tblSousCreance.Tables(0).Rows
            If rw.RowState <> DataRowState.Deleted Then
                AjouterOngletSousCreance(rw("Categorie_Id"), rw("Etab_Id"), rw("Periode_Id"), rw("SousCreance_Id"), rw("SousCreance_Num"), False)
            End If
        Next

        ' Selects the last tab, which is the last sub-claim added, or the initial tab when there
        ' are none.
        tabRemiseOrdre.Tabs(tabRemiseOrdre.Tabs.Count - 1).Selected = True

        ' More than one visible tab means at least one correction tab besides the initial one,
        ' which is then labelled with Creance.Regime_Id; SupprimerOngletQualiteCorrection applies
        ' the same rule.
        If tabRemiseOrdre.Tabs.VisibleTabsCount > 1 Then
            tabRemiseOrdre.Tabs("QualiteInitial").Text = "Qualité : " & Creance.Regime_Id
        Else
            tabRemiseOrdre.Tabs("QualiteInitial").Text = "Remises d'ordre"
        End If
    End Sub

    ''' <summary>
    ''' NbOngletQualite gives both the tab key and the control's NumOnglet, and is raised only at
    ''' the end. Example: with value 2 the tab key is "Qualite2" and the counter becomes 3, so keys
    ''' are never reused, even after tabs are hidden.
    ''' </summary>
    Private Sub AjouterOngletSousCreance(ByVal Categorie_Id As Char, ByVal Etab_Id As Integer, ByVal Periode_Id As Integer, ByVal SousCreance_Id As Integer, ByVal SousCreance_Num As Integer, ByVal ModeSaisie As Boolean)
        Dim Control As New TS_HoteTabQualiteCorrection
        Dim tbQualiteCorrection As Infragistics.Win.UltraWinTabControl.UltraTab

        Control.NumOnglet = NbOngletQualite
        Control.Categorie_Id = Categorie_Id
        Control.Etab_Id = Etab_Id
        Control.Periode_Id = Periode_Id
        Control.Hote_Id = _Hote_Id
        Control.Creance_Id = Creance.Creance_Id
        Control.SousCreance_Id = SousCreance_Id
        Control.SousCreance_Num = SousCreance_Num

        ' Ajout du controle 
        tbQualiteCorrection = tabRemiseOrdre.Tabs.Add("Qualite" & NbOngletQualite)
        ' The identifiers are set before Init, and the tab text is read from QualiteCorrection
        ' only after Init has run.
        tbQualiteCorrection.TabPage.Controls.Add(Control)

        Control.Init(ModeSaisie)
        tbQualiteCorrection.Text = "Qualité : " & Control.QualiteCorrection
        ' Adding a tab always gives at least two tabs, so the initial tab takes the regime label
        ' here without a count check.
        tabRemiseOrdre.Tabs("QualiteInitial").Text = "Qualité : " & Creance.Regime_Id

        AddHandler Control.SupprimerQualiteCorrection, AddressOf SupprimerOngletQualiteCorrection
        AddHandler Control.RenommerQualiteCorrection, AddressOf RenommerOngletQualiteCorrection
        AddHandler Control.ActualiserTotalForfait, AddressOf ActualiserTotalForfait
        AddHandler Control.ActualiserTotalRemiseOrdre, AddressOf ActualiserTotalRemiseOrdre
        AddHandler Control.ctrlELRETRA_MouseDown, AddressOf ctrlELRETRA_MouseDown

        NbOngletQualite += 1
    End Sub

#Region "Remise d'ordre"
    ''' <summary>
    ''' Column captions are looked up in rmLibelle under "FormName.ColumnKey". RO_Num and RO_Constat
    ''' stay in the data but are hidden. Supprimer is an unbound column that is created only once,
    ''' is kept last and is hidden until ModeSaisieELRETRA shows it.
    ''' </summary>
    Private Sub ModifGridRemiseOrdre()
        Dim band As UltraGridBand = grdRemiseOrdre.Bands(0)
        Dim col As UltraGridColumn
        Dim row As UltraGridRow

        For Each col In band.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        band.Columns("RO_Num").Hidden = True
        band.Columns("RO_Constat").Hidden = True

        band.Columns("RO_Motif_Ro").ValueList = modFonctions.ListMotif()
        band.Columns("RO_Motif_Ro").Style = ColumnStyle.DropDown
        band.Columns("RO_Motif_Ro").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        band.Columns("RO_Mnt_Ro").Style = ColumnStyle.Double
        If Not band.Columns.Exists("Supprimer") Then band.Columns.Add("Supprimer", "")
        band.Columns("Supprimer").Header.Caption = String.Empty
        band.Columns("Supprimer").Width = 30
        band.Columns("Supprimer").DataType = GetType(String)
        band.Columns("Supprimer").Style = ColumnStyle.Button
        band.Columns("Supprimer").ButtonDisplayStyle = ButtonDisplayStyle.Always
        band.Columns("Supprimer").CellButtonAppearance.ForeColor = Color.Red
        band.Columns("Supprimer").CellButtonAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        band.Columns("Supprimer").CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        band.Columns("Supprimer").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        band.Columns("Supprimer").Hidden = True
        band.Columns("Supprimer").Header.VisiblePosition = band.Columns.Count - 1
        ' Supprimer cells are disabled at column level, and the entry row's cell gets its own Edit
        ' style in ModeSaisieELRETRA.
        band.Columns("Supprimer").CellActivation = Activation.Disabled

        ' Every loaded row is marked "X" as saved, with grdRemiseOrdre_AfterCellUpdate_EnCours
        ' raised around each write.
        For Each row In grdRemiseOrdre.Rows
            grdRemiseOrdre_AfterCellUpdate_EnCours = True
            row.Cells("Supprimer").Value = "X"
            grdRemiseOrdre_AfterCellUpdate_EnCours = False
        Next

        band.Columns("RO_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("RO_Mnt_Ro").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("RO_Motif_Ro").Width = 120
        band.Columns("RO_Jour").Width = 80
        band.Columns("RO_Mnt_Ro").Width = 80
        ' Commits the pending cell values to the data source before the row selectors and auto-fit
        ' are set.
        grdRemiseOrdre.UpdateData()
        grdRemiseOrdre.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdRemiseOrdre.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' The tab is hidden rather than removed, so tab keys and indexes stay stable and the loop in
    ''' ModeSaisieELRETRA still reaches it. Totals are refreshed unless NePasEnchainerLesActualiser
    ''' is set, and the handlers receive Nothing for sender and arguments.
    ''' </summary>
    Private Sub SupprimerOngletQualiteCorrection(ByVal NumOnglet As Integer)
        tabRemiseOrdre.Tabs("Qualite" & NumOnglet).Visible = False

        If tabRemiseOrdre.Tabs.VisibleTabsCount > 1 Then
            tabRemiseOrdre.Tabs("QualiteInitial").Text = "Qualité : " & Creance.Regime_Id
        Else
            tabRemiseOrdre.Tabs("QualiteInitial").Text = "Remises d'ordre"
        End If

        If Not NePasEnchainerLesActualiser Then
            ActualiserTotalForfait(Nothing, Nothing)
            ActualiserTotalRemiseOrdre(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' NumOnglet must be the number used in the tab key at creation.
    ''' </summary>
    Private Sub RenommerOngletQualiteCorrection(ByVal NumOnglet As Integer, ByVal Qualite As String)
        tabRemiseOrdre.Tabs("Qualite" & NumOnglet).Text = "Qualité : " & Qualite
    End Sub

    ''' <summary>
    ''' Adds up RO_Mnt_Ro through AmountToInteger, returning the integer form of the amounts shown.
    ''' </summary>
    Private Function GetMontantTotalRemiseOrdre() As Integer
        Dim MontantTotal As Integer = 0
        Dim NbRows As Integer = grdRemiseOrdre.Rows.Count

        ' A visible Supprimer column means edit mode, where the last row is the blank entry row,
        ' so it is left out of the sum. This relies on ModeSaisieELRETRA having added that row.
        If grdRemiseOrdre.Bands(0).Columns.Exists("Supprimer") AndAlso grdRemiseOrdre.Bands(0).Columns("Supprimer").Hidden = False Then
            NbRows = NbRows - 1
        End If

        ' Example: three rows with Supprimer visible give NbRows = 2, so only rows 0 and 1 are
        ' summed.
        For i As Integer = 0 To NbRows - 1
            MontantTotal += AmountToInteger(grdRemiseOrdre.Rows(i).Cells("RO_Mnt_Ro").Value)
        Next

        Return MontantTotal
    End Function

#End Region

#End Region

#Region "ELRETRA - sub function"
    'Procédure qui vérifie si le montant des subventions variables déjà attribuées ne dépasse pas le montant actuel max.
    Private Sub VerifierMntSubventionVar(ByVal bOnlyCellesSansExcedent As Boolean)

        ' Runs only when there is a variable subsidy to check and a regime is chosen in
        ' cboRecapRegime.
        If HasSubventionVariable(bOnlyCellesSansExcedent) AndAlso Not IsDBNull(cboRecapRegime.Value) AndAlso cboRecapRegime.Value <> Nothing Then

            Dim tblCalculMntMaxSubVar As DataSet
            Dim MntMaxVariable As Integer
            ' Outside read mode the upper bound drops the trailing entry row. Example: four rows
            ' while editing give indexes 0 to 2; no rows in read mode give 0 To -1, with no
            ' passes.
            For imp As Integer = 0 To IIf(grdSubvention.ModeEdit = ControlsLook.ModeEdit.No, grdSubvention.Rows.Count - 1, grdSubvention.Rows.Count - 2)

                If Not IsDBNull(grdSubvention.Rows(imp).Cells("SubventionVar_Id").Value) Then
                    ' The info dataset is rebuilt for each row that has a SubventionVar_Id.
                    tblCalculMntMaxSubVar = GetDatasetInfosSubvVar()
                    MntMaxVariable = CalculerMntSubventionVar(Creance.Creance_Id, grdSubvention.Rows(imp).Cells("Subvention_Id").Value, tblCalculMntMaxSubVar)

                    ' A negative maximum is set to 0. SubventionAttrib_Mnt takes the integer and
                    ' Montant its decimal form, so both cells carry the same amount.
                    If MntMaxVariable < 0 Then MntMaxVariable = 0

                    grdSubvention.Rows(imp).Cells("SubventionAttrib_Mnt").Value = MntMaxVariable
                    grdSubvention.Rows(imp).Cells("Montant").Value = AmountToDecimal(MntMaxVariable)
                End If
            Next

        End If

    End Sub

    Private Sub SelectListeSubventionMnt()
        ' The grid is bound to a Copy of Creance.ListeSubventionMnt, so edits in the grid change
        ' the copy and not Creance's own table.
        grdSubvention.Clear()
        grdSubvention.BeginUpdate()
        grdSubvention.DataSource = Creance.ListeSubventionMnt.Copy
        grdSubvention.DataBind()
        ModifGridSubventionMnt()
        grdSubvention.EndUpdate()

        ' Sets the cursor back to the default.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub
#End Region
End Class
