Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Microsoft.VisualBasic

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.DataClass
Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports System.Resources

Partial Public Class frmHote
    Inherits FormTS

#Region "Dossier.Subvention"

#Region "Subvention Tableau"
    ''' <summary>
    ''' Turns the bound subsidy grid into its editing layout: it adds a Double display column
    ''' Montant derived from the raw SubventionAttrib_Mnt, sets captions, hides id and raw columns,
    ''' attaches value lists and adds a Supprimer button column. Each added column is created only
    ''' when missing, so running this again after a rebind does not duplicate columns.
    ''' </summary>
    Private Sub ModifGridSubventionMnt()
        With grdSubvention.Bands(0)
            .ColHeaderLines = 2

            If Not .Columns.Exists("Montant") Then
                .Columns.Add("Montant")
                .Columns("Montant").DataType = GetType(Double)
                ' Giving Montant the raw column's VisiblePosition puts the display amount where
                ' the raw amount sat; the raw column is hidden further down.
                .Columns("Montant").Header.VisiblePosition = .Columns("SubventionAttrib_Mnt").Header.VisiblePosition
            End If

            Dim col As UltraGridColumn

            For Each col In .Columns
                ' Captions come from the rmLibelle resources with the key built as the form's
                ' Name, a dot and the column key, e.g. Name & ".Montant" for the Montant column.
                col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
            Next

            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each row In grdSubvention.Rows
                ' Only the display column receives the converted value; SubventionAttrib_Mnt keeps
                ' the stored amount.
                row.Cells("Montant").Value = Convert.AmountToDecimal(row.Cells("SubventionAttrib_Mnt").Value)
            Next

            ' Hidden columns stay in the band, so their values can still be read and written from
            ' code, as InitSubventionRowParDefaut does.
            .Columns("SubventionAttrib_Id").Hidden = True
            .Columns("Creance_Id").Hidden = True
            .Columns("SubventionAttrib_Num").Hidden = True
            .Columns("SubventionAttrib_Constat").Hidden = True
            .Columns("SubventionAttrib_Mnt").Hidden = True
            .Columns("Source_Id").Hidden = True
            .Columns("Compte_Id").Hidden = True
            .Columns("TypeAvance_Id").Hidden = True
            .Columns("SubventionVar_Id").Hidden = True
            .Columns("SubventionMotif_Id").Hidden = True
            ' Subvention_Id uses DropDownList, which only accepts entries from ListSubvention,
            ' while SubventionMotif_Lib uses DropDown, which also accepts typed text.
            .Columns("Subvention_Id").ValueList = ListSubvention()
            .Columns("Subvention_Id").Style = ColumnStyle.DropDownList
            .Columns("Subvention_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("SubventionMotif_Lib").ValueList = ListSubventionMotif()
            .Columns("SubventionMotif_Lib").Style = ColumnStyle.DropDown
            .Columns("SubventionMotif_Lib").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
            .Columns("Montant").Style = ColumnStyle.Double

            ' Supprimer is an unbound string column added once to carry a button per row.
            If Not .Columns.Exists("Supprimer") Then
                .Columns.Add("Supprimer", "")
            End If
            .Columns("Supprimer").Header.Caption = String.Empty
            .Columns("Supprimer").Width = 30
            .Columns("Supprimer").DataType = GetType(String)
            .Columns("Supprimer").Style = ColumnStyle.Button
            .Columns("Supprimer").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            .Columns("Supprimer").CellButtonAppearance.ForeColor = System.Drawing.Color.Red
            .Columns("Supprimer").CellButtonAppearance.FontData.Bold = DefaultableBoolean.True
            .Columns("Supprimer").CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Columns("Supprimer").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            ' The button column is styled as a bold red centred button in the last position, but
            ' here it stays hidden and its cells disabled.
            .Columns("Supprimer").Hidden = True
            .Columns("Supprimer").Header.VisiblePosition = .Columns.Count - 1
            .Columns("Supprimer").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

            For Each row In grdSubvention.Rows
                ' grdSubvention_ModificationEnCours is raised only for the assignment of the
                ' button text and lowered right after, so the write is marked as programmatic for
                ' code that reads the flag.
                grdSubvention_ModificationEnCours = True
                row.Cells("Supprimer").Value = "X"
                grdSubvention_ModificationEnCours = False
                ' A row whose SubventionVar_Id is not null gets its amount drawn in grey;
                ' InitSubventionRowParDefaut applies the same rule to new rows.
                If Not IsDBNull(row.Cells("SubventionVar_Id").Value) Then
                    row.Cells("Montant").Appearance.ForeColor = Color.Gray
                End If
            Next

            .Columns("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Subvention_Id").Width = 170
            .Columns("SubventionMotif_Lib").Width = 85
            .Columns("Montant").Width = 55
            .Columns("SubventionAttrib_Paiement_Separe").Width = 72
            .Columns("SubventionAttrib_Avant_RP").Width = 43
        End With

        ' Commits the cell values written above (Montant, Supprimer) to the grid's data source.
        grdSubvention.UpdateData()
        grdSubvention.RowSelectors = DefaultableBoolean.False
        ' With ResizeAllColumns the widths set above act as proportions: Subvention_Id at 170
        ' stays about three times as wide as Montant at 55 whatever the grid width.
        grdSubvention.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

    End Sub

#End Region


#Region "Subvention Taux"

    ''' <summary>
    ''' Loads the five fixed rate slots from Creance.ListeSubventionTaux, mapping
    ''' SubventionAttrib_Num 0, 1, 2, 3, 4 to the Z, A, B, C, D controls. For each number only the
    ''' first matching row is used. Each slot keeps the raw rate in its txt…_Num field, shows the
    ''' converted rate in its editor, and keeps the source and account ids in form fields.
    ''' </summary>
    Private Sub SelectSubventionTaux()

        Dim DRs() As DataRow

        ' ------------------------------------------------------
        DRs = Creance.ListeSubventionTaux.Tables(0).Select("SubventionAttrib_Num = 0")
        ' Example: if the table holds rows with SubventionAttrib_Num 0 and 2 only, slots Z and B
        ' are filled and slots A, C and D take the empty values below.
        If DRs.Length > 0 Then
            cboSubventionTauxZ.Value = DRs(0)("Subvention_Id")
            cboSubventionTauxZMotif.Text = DRs(0)("SubventionMotif_Lib")
            ' The raw rate is kept in txtSubventionTauxZ_Num; the editor shows AmountToDecimal of
            ' that value converted to Decimal.
            txtSubventionTauxZ_Num = DRs(0)("SubventionAttrib_Taux")
            txtSubventionTauxZ.Value = CDec(VELRELIA.Conversion.Convert.AmountToDecimal(txtSubventionTauxZ_Num))
            chkSubventionTauxZPaiementSepare.Checked = DRs(0)("SubventionAttrib_Paiement_Separe")

            Source_SubvTauxZ = DRs(0)("Source_Id")
            Compte_SubvTauxZ = DRs(0)("Compte_Id")
        Else
            ' With no row for this number the slot is cleared: combo value -1, empty motif, zero
            ' rates, unchecked box and zero source and account, so values loaded earlier do not
            ' remain.
            cboSubventionTauxZ.Value = -1
            cboSubventionTauxZMotif.Text = String.Empty
            txtSubventionTauxZ_Num = 0
            txtSubventionTauxZ.Value = 0
            chkSubventionTauxZPaiementSepare.Checked = False

            Source_SubvTauxZ = 0
            Compte_SubvTauxZ = 0
        End If

        ' ------------------------------------------------------
        DRs = Creance.ListeSubventionTaux.Tables(0).Select("SubventionAttrib_Num = 1")
        If DRs.Length > 0 Then
            cboSubventionTauxA.Value = DRs(0)("Subvention_Id")
            cboSubventionTauxAMotif.Text = DRs(0)("SubventionMotif_Lib")
            txtSubventionTauxA_Num = DRs(0)("SubventionAttrib_Taux")
            txtSubventionTauxA.Value = CDec(VELRELIA.Conversion.Convert.AmountToDecimal(txtSubventionTauxA_Num))
            chkSubventionTauxAPaiementSepare.Checked = DRs(0)("SubventionAttrib_Paiement_Separe")

            Source_SubvTauxA = DRs(0)("Source_Id")
            Compte_SubvTauxA = DRs(0)("Compte_Id")
        Else
            cboSubventionTauxA.Value = -1
            cboSubventionTauxAMotif.Text = String.Empty
            txtSubventionTauxA_Num = 0
            txtSubventionTauxA.Value = 0
            chkSubventionTauxAPaiementSepare.Checked = False

            Source_SubvTauxA = 0
            Compte_SubvTauxA = 0
        End If

        ' ------------------------------------------------------
        DRs = Creance.ListeSubventionTaux.Tables(0).Select("SubventionAttrib_Num = 2")
        If DRs.Length > 0 Then
            cboSubventionTauxB.Value = DRs(0)("Subvention_Id")
            cboSubventionTauxBMotif.Text = DRs(0)("SubventionMotif_Lib")
            txtSubventionTauxB_Num = DRs(0)("SubventionAttrib_Taux")
            txtSubventionTauxB.Value = CDec(VELRELIA.Conversion.Convert.AmountToDecimal(txtSubventionTauxB_Num))
            chkSubventionTauxBPaiementSepare.Checked = DRs(0)("SubventionAttrib_Paiement_Separe")

            Source_SubvTauxB = DRs(0)("Source_Id")
            Compte_SubvTauxB = DRs(0)("Compte_Id")
        Else
            cboSubventionTauxB.Value = -1
            cboSubventionTauxBMotif.Text = String.Empty
            txtSubventionTauxB_Num = 0
            txtSubventionTauxB.Value = 0
            chkSubventionTauxBPaiementSepare.Checked = False

            Source_SubvTauxB = 0
            Compte_SubvTauxB = 0
        End If

        ' ------------------------------------------------------
        DRs = Creance.ListeSubventionTaux.Tables(0).Select("SubventionAttrib_Num = 3")
        If DRs.Length > 0 Then
            cboSubventionTauxC.Value = DRs(0)("Subvention_Id")
            cboSubventionTauxCMotif.Text = DRs(0)("SubventionMotif_Lib")
            txtSubventionTauxC_Num = DRs(0)("SubventionAttrib_Taux")
            txtSubventionTauxC.Value = CDec(VELRELIA.Conversion.Convert.AmountToDecimal(txtSubventionTauxC_Num))
            chkSubventionTauxCPaiementSepare.Checked = DRs(0)("SubventionAttrib_Paiement_Separe")

            Source_SubvTauxC = DRs(0)("Source_Id")
            Compte_SubvTauxC = DRs(0)("Compte_Id")
        Else
            cboSubventionTauxC.Value = -1
            cboSubventionTauxCMotif.Text = String.Empty
            txtSubventionTauxC_Num = 0
            txtSubventionTauxC.Value = 0
            chkSubventionTauxCPaiementSepare.Checked = False

            Source_SubvTauxC = 0
            Compte_SubvTauxC = 0
        End If

        ' ------------------------------------------------------
        DRs = Creance.ListeSubventionTaux.Tables(0).Select("SubventionAttrib_Num = 4")
        If DRs.Length > 0 Then
            cboSubventionTauxD.Value = DRs(0)("Subvention_Id")
            cboSubventionTauxDMotif.Text = DRs(0)("SubventionMotif_Lib")
            txtSubventionTauxD_Num = DRs(0)("SubventionAttrib_Taux")
            txtSubventionTauxD.Value = CDec(VELRELIA.Conversion.Convert.AmountToDecimal(txtSubventionTauxD_Num))
            chkSubventionTauxDPaiementSepare.Checked = DRs(0)("SubventionAttrib_Paiement_Separe")

            Source_SubvTauxD = DRs(0)("Source_Id")
            Compte_SubvTauxD = DRs(0)("Compte_Id")
        Else
            cboSubventionTauxD.Value = -1
            cboSubventionTauxDMotif.Text = String.Empty
            txtSubventionTauxD_Num = 0
            txtSubventionTauxD.Value = 0
            chkSubventionTauxDPaiementSepare.Checked = False

            Source_SubvTauxD = 0
            Compte_SubvTauxD = 0
        End If

        chkSubventionTauxZPaiementSepare.Checked = False
        chkSubventionTauxAPaiementSepare.Checked = False
        chkSubventionTauxBPaiementSepare.Checked = False
        chkSubventionTauxCPaiementSepare.Checked = False
        chkSubventionTauxDPaiementSepare.Checked = False

        ' Puts back the default cursor.
        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub


    ''' <summary>
    ''' Fills row with defaults for the subsidy whose label is Subvention_Lib. It first looks for a
    ''' period row matching the period chosen in cboFiltrePeriode, then falls back to the subsidy
    ''' record alone. With rappel set it fills the recall columns (Rappel_Mnt_Rappel 0, both Rappel
    ''' flags False); otherwise it fills the attribution columns. The row's cells are written in
    ''' place.
    ''' </summary>
    Private Sub InitSubventionRowParDefaut(ByVal rappel As Boolean, ByVal Subvention_Lib As String, ByRef row As UltraGridRow)

        Dim DS As New DataSet
        ' retrieve the default
        Dim SQL As String = "  SELECT ELRETRA_SubventionPeriode.*, ELRETRA_Subvention.SubventionVar_Id, ELRETRA_Source.Source_Id, ELRETRA_Source.Compte_Id, ELRETRA_Source.TypeAvance_Id "
        SQL += " FROM ELRETRA_SubventionPeriode "
        SQL += "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionPeriode.Subvention_Id "
        SQL += "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_Subvention.Source_Id "
        SQL += "   LEFT JOIN ELRETRA_SubventionVar ON ELRETRA_Subvention.SubventionVar_Id = ELRETRA_SubventionVar.SubventionVar_Id "
        SQL += " WHERE ELRETRA_Subvention.Subvention_Lib = " & ToTxtBDD(Subvention_Lib)
        SQL &= vbTab & "  AND ELRETRA_SubventionPeriode.Periode_Id = " & cboFiltrePeriode.Value

        ' When the query fails, the database error is shown and the method returns before touching
        ' the row, including its colour.
        If Not Variables.BDD.ExecuteSelect(SQL, "SubventionPeriode", DS) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        ' Only the first matching period row is used when several match.
        If DS.Tables("SubventionPeriode").Rows.Count > 0 Then
            If rappel Then
                row.Cells("Subvention_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("Subvention_Id")
                row.Cells("Rappel_Mnt_Rappel").Value = 0
                row.Cells("Montant").Value = Nothing

                row.Cells("Rappel_Paiement_Separe").Value = False
                row.Cells("Rappel_Avant_RP").Value = False
                row.Cells("Source_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("Source_Id")
                row.Cells("Compte_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("Compte_Id")
                row.Cells("TypeAvance_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("TypeAvance_Id")

            Else
                row.Cells("Subvention_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("Subvention_Id")
                row.Cells("SubventionVar_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("SubventionVar_Id")
                ' If the period has no default amount, the stored amount becomes 0 and the display
                ' cell stays empty. Otherwise the stored cell gets the raw default and Montant
                ' gets its AmountToDecimal conversion.
                row.Cells("SubventionAttrib_Mnt").Value = IIf(IsDBNull(DS.Tables("SubventionPeriode").Rows(0)("SubventionPeriode_Mnt_Defo")), 0, DS.Tables("SubventionPeriode").Rows(0)("SubventionPeriode_Mnt_Defo"))
                row.Cells("Montant").Value = IIf(IsDBNull(DS.Tables("SubventionPeriode").Rows(0)("SubventionPeriode_Mnt_Defo")), Nothing, VELRELIA.Conversion.Convert.AmountToDecimal(DS.Tables("SubventionPeriode").Rows(0)("SubventionPeriode_Mnt_Defo")))
                row.Cells("SubventionAttrib_Paiement_Separe").Value = DS.Tables("SubventionPeriode").Rows(0)("SubventionPeriode_Paiement_Separe")
                row.Cells("SubventionAttrib_Avant_RP").Value = DS.Tables("SubventionPeriode").Rows(0)("SubventionPeriode_Avant_RP")
                row.Cells("Source_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("Source_Id")
                row.Cells("Compte_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("Compte_Id")
                row.Cells("TypeAvance_Id").Value = DS.Tables("SubventionPeriode").Rows(0)("TypeAvance_Id")
            End If
        Else
            ' Fallback when the subsidy has no row for the selected period: the same joins without
            ' the period table, so the flags come from Subvention_Paiement_Separe and
            ' Subvention_Avant_RP, and the amount starts at 0 with an empty display.
            SQL = "  SELECT ELRETRA_Subvention.*, ELRETRA_Source.Source_Id, ELRETRA_Source.Compte_Id, ELRETRA_Source.TypeAvance_Id "
            SQL += " FROM ELRETRA_Subvention "
            SQL += "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_Subvention.Source_Id "
            SQL += "   LEFT JOIN ELRETRA_SubventionVar ON ELRETRA_Subvention.SubventionVar_Id = ELRETRA_SubventionVar.SubventionVar_Id "
            SQL += " WHERE ELRETRA_Subvention.Subvention_Lib = " & ToTxtBDD(Subvention_Lib)

            If Not Variables.BDD.ExecuteSelect(SQL, "Subvention", DS) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If
            ' When neither query finds the label, the cells are left unchanged and only the colour
            ' step below runs.
            If DS.Tables("Subvention").Rows.Count > 0 Then

                If rappel Then
                    row.Cells("Subvention_Id").Value = DS.Tables("Subvention").Rows(0)("Subvention_Id")
                    row.Cells("Rappel_Mnt_Rappel").Value = 0
                    row.Cells("Montant").Value = Nothing

                    row.Cells("Rappel_Paiement_Separe").Value = False
                    row.Cells("Rappel_Avant_RP").Value = False
                    row.Cells("Source_Id").Value = DS.Tables("Subvention").Rows(0)("Source_Id")
                    row.Cells("Compte_Id").Value = DS.Tables("Subvention").Rows(0)("Compte_Id")
                    row.Cells("TypeAvance_Id").Value = DS.Tables("Subvention").Rows(0)("TypeAvance_Id")

                Else
                    row.Cells("Subvention_Id").Value = DS.Tables("Subvention").Rows(0)("Subvention_Id")
                    row.Cells("SubventionVar_Id").Value = DS.Tables("Subvention").Rows(0)("SubventionVar_Id")
                    row.Cells("SubventionAttrib_Mnt").Value = 0
                    row.Cells("Montant").Value = Nothing
                    row.Cells("SubventionAttrib_Paiement_Separe").Value = DS.Tables("Subvention").Rows(0)("Subvention_Paiement_Separe")
                    row.Cells("SubventionAttrib_Avant_RP").Value = DS.Tables("Subvention").Rows(0)("Subvention_Avant_RP")
                    row.Cells("Source_Id").Value = DS.Tables("Subvention").Rows(0)("Source_Id")
                    row.Cells("Compte_Id").Value = DS.Tables("Subvention").Rows(0)("Compte_Id")
                    row.Cells("TypeAvance_Id").Value = DS.Tables("Subvention").Rows(0)("TypeAvance_Id")
                End If
            End If
        End If

        ' The Exists check keeps this step from failing on a band without a SubventionVar_Id
        ' column. Color.Empty drops the cell-level colour so the column's default appearance
        ' applies again.
        If row.Band.Columns.Exists("SubventionVar_Id") AndAlso Not IsDBNull(row.Cells("SubventionVar_Id").Value) Then
            row.Cells("Montant").Appearance.ForeColor = Color.Gray
        Else
            row.Cells("Montant").Appearance.ForeColor = Color.Empty
        End If
    End Sub

#End Region

#Region "Rappel Subvention"

    ''' <summary>
    ''' Rebinds the recall-subsidy grid to a DataSet.Copy of Creance.ListeRappelSubvention, so edits
    ''' in the grid change the copy and not the Creance data directly.
    ''' </summary>
    Private Sub SelectListeRappelSubvention(ByVal Creance_Id As Integer)
        grdRappelSubvention.Clear()

        ' BeginUpdate holds painting during the bind and the ModifGridRappelSubvention call;
        ' EndUpdate then redraws the grid once with the final layout.
        grdRappelSubvention.BeginUpdate()

        grdRappelSubvention.DataSource = Creance.ListeRappelSubvention.Copy
        grdRappelSubvention.DataBind()
        ModifGridRappelSubvention()

        grdRappelSubvention.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub


#End Region

#End Region

#Region "Variables"

#Region "Métier"

#Region "Enumération"

#End Region

#Region "Routine"

#End Region

#Region "Fonction"

#End Region

#End Region

#Region "Contrôle"

#End Region

#End Region

#Region "Getter/Setter"

#End Region

End Class
