' Loads, shows, checks and saves one form page: a grid of price bands, a single configuration row
' held in three combos and two text boxes, and two grids that map student regimes and price
' scales. SelectConfigValraZo fills the combos, reads the configuration row and then loads both
' mapping grids. Each Select method binds a fresh DataSet to its grid and then calls a formatter
' that looks columns up by the query's aliases. The mapping queries copy each editable key into a
' hidden "_Initial" column, which UpdateConfigValraZo compares with the edited value to choose
' between INSERT, UPDATE and DELETE. Read errors show a message box, while write errors throw so
' the caller can stop the save.
Imports VELRELIA.Global
Imports VELRELIA.Global.CollectiviteValraZo
Imports VELRELIA.Conversion

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmCollectivite
    Inherits VELRELIA.Forms.FormTS


#Region "ValraZo"

#Region "GestionGridTrancheTarifValraZo"
    ''' <summary>
    ''' Reads every price band, newest year first and codes ascending within a year. Amounts are
    ''' stored in hundredths and divided by 100 as float8, so a stored 1250 is shown as 12.5.
    ''' </summary>
    Private Sub SelectTrancheTarifValraZo()

        ' The hourglass is set before the query and restored at the end whether the select
        ' succeeds or fails.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Dim strSQL As String = "" & _
        "  SELECT Annee, Code, Libelle, Vqf::float8 / 100 AS Vqf, Tft::float8 / 100 AS Tft, Tff::float8 / 100 AS Tff, Trt::float8 / 100 AS Trt, Trf::float8 / 100 AS Trf, Cse::float8 / 100 AS Cse, Crb::float8 / 100 AS Crb, Crn::float8 / 100 AS Crn " & _
        " FROM COL_IdfTrancheTarif " & _
        " ORDER BY Annee DESC, Code ASC "

        'Execute SQL.
        Dim ds As New DataSet
        ' On failure the grid keeps its previous data source and is not reformatted.
        If Not Variables.BDD.ExecuteSelect(strSQL, "TrancheTarifValraZo", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Display in grid.
            Me.grdTrancheTarifValraZo.DataSource = ds
            ' Formatting runs only after binding, because the band columns come from the DataSet;
            ' renaming an alias in the query breaks the column lookups in the formatter.
            ModifGridTrancheTarifValraZo()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    Private Sub ModifGridTrancheTarifValraZo()

        'A integrer dans la grille TS2.
        Dim oBand As UltraGridBand = Me.grdTrancheTarifValraZo.Bands(0)
        Dim oColumn As UltraGridColumn
        For Each oColumn In oBand.Columns
            ' Each caption comes from the resource key built as the form name, a dot and the
            ' column key, so a column named Vqf reads its caption from the key ending in ".Vqf".
            oColumn.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & oColumn.Key)
        Next

        'Mise en forme et ordre d'affichage des colonnes.
        oBand.Columns("Annee").Width = 50
        oBand.Columns("Code").Width = 90
        oBand.Columns("Libelle").Width = 280
        oBand.Columns("Vqf").Width = 65
        oBand.Columns("Tft").Width = 55
        oBand.Columns("Tff").Width = 55
        oBand.Columns("Trt").Width = 55
        oBand.Columns("Trf").Width = 55
        oBand.Columns("Cse").Width = 55
        oBand.Columns("Crb").Width = 55
        oBand.Columns("Crn").Width = 30

        ' The leading "-" in each mask allows a sign; "n" marks a digit position and ".nn" gives
        ' two decimals.
        oBand.Columns("Vqf").MaskInput = "-nnnnnnnnnn" ' 10 digits.
        oBand.Columns("Tft").MaskInput = "-nnnnn.nn" ' 5 digits and 2 decimals.
        oBand.Columns("Tff").MaskInput = "-nnnnn.nn" ' 5 digits and 2 decimals.
        oBand.Columns("Trt").MaskInput = "-nnnnn.nn" ' 5 digits and 2 decimals.
        oBand.Columns("Trf").MaskInput = "-nnnnn.nn" ' 5 digits and 2 decimals.
        oBand.Columns("Cse").MaskInput = "-nnnnn.nn" ' 5 digits and 2 decimals.
        oBand.Columns("Crb").MaskInput = "-nnnnn.nn" ' 5 digits and 2 decimals.
        oBand.Columns("Crn").MaskInput = "-nnnnn.nn" ' 5 digits and 2 decimals.

        oBand.Columns("Vqf").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Tft").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Tff").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Trt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Trf").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Cse").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Crb").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Crn").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Tooltips are written directly in French and are not read from the resource manager like
        ' the captions.
        oBand.Columns("Vqf").Header.ToolTipText = "Valeur de Quotient Familial" & vbNewLine & "QF maximal inclus à la tranche associée"
        oBand.Columns("Tft").Header.ToolTipText = "Tarif Famille Ticket" & vbNewLine & "La part repas qui doit rester à la charge de la famille pour les élèves au mode Argent"
        oBand.Columns("Tff").Header.ToolTipText = "Tarif Famille Forfait" & vbNewLine & "La part repas qui doit rester à la charge de la famille pour les élèves au mode Forfait"
        oBand.Columns("Trt").Header.ToolTipText = "Tarif de Référence Ticket" & vbNewLine & "Le tarif de référence pour les élèves au mode Argent." & vbNewLine & "(Ce que l'établissement reçoit et conserve par repas)"
        oBand.Columns("Trf").Header.ToolTipText = "Tarif de Référence Forfait" & vbNewLine & "Le tarif de référence pour les élèves au mode Forfait" & vbNewLine & "(Ce que l'établissement reçoit et conserve par repas)"
        oBand.Columns("Cse").Header.ToolTipText = "Compensation Spécifique Etablissement" & vbNewLine & "Le montant reversé par l'établissement à la Région"
        oBand.Columns("Crb").Header.ToolTipText = "Compensation Régionale Brute" & vbNewLine & "Le montant brut d'aide pris en charge par la Région (utilisé pour les aides au Self)"
        oBand.Columns("Crn").Header.ToolTipText = "Compensation Régionale Nette" & vbNewLine & "Le montant net d'aide pris en charge par la Région (à titre indicatif)"

        ' Crn comes last in the query, so its 30-pixel width is only a minimum and it stretches to
        ' fill any remaining grid width.
        Me.grdTrancheTarifValraZo.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        Me.grdTrancheTarifValraZo.Pyjama()

    End Sub
#End Region

    ' Indique si une saisie est valide.
    Private Function IsSaisieValideConfigValraZo() As Boolean

        'Tarif Self.
        If Me.cboConfigValraZoTarif.Value Is Nothing Then
            ' Checks run in a fixed order and stop at the first error, with focus on the control
            ' to fix. UpdateConfigValraZo puts these three values straight into its SQL, so none
            ' may be Nothing.
            MessageBox.Show("Veuillez sélectionner la tarif Self lié à la Région", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.cboConfigValraZoTarif.Focus()
            Return False
        End If

        'Aide Self.
        If Me.cboConfigValraZoSource.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner l'aide Self liée à la Région", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.cboConfigValraZoSource.Focus()
            Return False
        End If

        'Aide ELRETRA variable.
        If Me.cboConfigValraZoSubventionVar.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner l'aide variable ELRETRA liée à la Région", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.cboConfigValraZoSubventionVar.Focus()
            Return False
        End If

        'Qualités des élèves.
        Dim rowRegimeEleveRegimeValraZo As UltraGridRow
        ' For each regime row, the region code and the meals per day must be filled together or
        ' left empty together; an empty pair means the regime is not mapped, while a code with no
        ' meal count is rejected.
        For Each rowRegimeEleveRegimeValraZo In Me.grdRegimeEleveRegimeValraZo.Rows
            If (IsDBNull(rowRegimeEleveRegimeValraZo.Cells("CodeRegion").Value) AndAlso Not IsDBNull(rowRegimeEleveRegimeValraZo.Cells("NbRepasParJour").Value)) OrElse _
               (Not IsDBNull(rowRegimeEleveRegimeValraZo.Cells("CodeRegion").Value) AndAlso IsDBNull(rowRegimeEleveRegimeValraZo.Cells("NbRepasParJour").Value)) Then
                Me.grdRegimeEleveRegimeValraZo.CellFocus(rowRegimeEleveRegimeValraZo.Cells("CodeRegion"), "Pour mettre en relation une qualité de LorbeVo et une de la Région, il faut renseigner la qualité et le nombre de repas aidés par jour (généralement 1 par jour, voir 2 pour les internes).")
                Return False
            End If
            ' The comparison uses the cell value under late binding: 0 or a negative count is
            ' rejected, while 1 or 2 passes.
            If Not IsDBNull(rowRegimeEleveRegimeValraZo.Cells("NbRepasParJour").Value) AndAlso rowRegimeEleveRegimeValraZo.Cells("NbRepasParJour").Value <= 0 Then
                Me.grdRegimeEleveRegimeValraZo.CellFocus(rowRegimeEleveRegimeValraZo.Cells("NbRepasParJour"), "Le nombre de repas aidés par jour doit être au moins égal à 1.")
                Return False
            End If
        Next

        'Grille tranches tarifaires
        Dim rowBaremeTarifValraZo As UltraGridRow
        ' Unlike regime rows, a price-scale row may not stay empty. Because the load query lists
        ' every scale through a LEFT JOIN, each scale must have a tariff before the save can go
        ' ahead.
        For Each rowBaremeTarifValraZo In Me.grdBaremeTarifValraZo.Rows
            If IsDBNull(rowBaremeTarifValraZo.Cells("Tarif_Id").Value) Then
                Me.grdBaremeTarifValraZo.CellFocus(rowBaremeTarifValraZo.Cells("Tarif_Id"), "Veuillez indiquer le tarif Self à appliquer à cette tranche de barème.")
                Return False
            End If
        Next

        ' Reached only when all three combos are set and every row of both grids has passed its
        ' checks.
        Return True

    End Function

    ' Mise à jour des tables.
    Private Sub UpdateConfigValraZo()

        'Tables principale.
        Dim strSQL As String = "" & _
        "  UPDATE COL_IdfConfig " & _
        " SET "
        ' Combo values are joined in unquoted as numeric ids, while the two folder texts are
        ' converted with Convert.ToTxtBDD. The statement has no WHERE clause, so it rewrites every
        ' row of COL_IdfConfig, which matches SelectConfigValraZo reading only the first row.
        strSQL &= "   Tarif_Id = " & Me.cboConfigValraZoTarif.Value & ", "
        strSQL &= "   Source_Id = " & Me.cboConfigValraZoSource.Value & ", "
        strSQL &= "   SubventionVar_Id = " & Me.cboConfigValraZoSubventionVar.Value & ", "
        strSQL &= "   IdfConfig_Rep_Dossiers = " & Convert.ToTxtBDD(Me.txtConfigValraZoRepDossiers.Text) & ", "
        strSQL &= "   IdfConfig_Rep_RepasPris = " & Convert.ToTxtBDD(Me.txtConfigValraZoRepRepasPris.Text)
        ' Throwing here skips all grid writes below, so the mapping tables are only touched after
        ' the configuration row has been written.
        If Not Variables.BDD.ExecuteUpdate(strSQL, False) Then
            Throw New System.Exception(Variables.BDD.ErrorMessage)
        End If

        'Table qualités des élèves.
        Dim rowRegimeEleveRegimeValraZo As UltraGridRow
        For Each rowRegimeEleveRegimeValraZo In Me.grdRegimeEleveRegimeValraZo.Rows
            ' Rows the user did not edit are skipped, so an unchanged grid sends no statements.
            If rowRegimeEleveRegimeValraZo.DataChanged Then
                ' The choice depends on the edited code and the loaded code: no new code with an
                ' old code deletes the mapping, no new code and no old code does nothing, a new
                ' code with an old code updates it, and a new code without an old code inserts it.
                If IsDBNull(rowRegimeEleveRegimeValraZo.Cells("CodeRegion").Value) Then
                    If Not IsDBNull(rowRegimeEleveRegimeValraZo.Cells("Code_Initial").Value) Then 'Si avant c'était affecté, c'est donc suppression.

                        'Execute SQL.
                        strSQL = " DELETE FROM COL_IdfRegimeEleveRegime "
                        ' The row is found by the loaded code plus Regime_Id, because the Code
                        ' column itself may be the value that changed.
                        strSQL &= " WHERE Code = " & Convert.ToTxtBDD(rowRegimeEleveRegimeValraZo.Cells("Code_Initial").Value)
                        strSQL &= "   AND Regime_Id = " & rowRegimeEleveRegimeValraZo.Cells("Regime_Id").Value
                        If Not Variables.BDD.ExecuteDelete(strSQL, False) Then Throw New System.Exception(Variables.BDD.ErrorMessage)

                    End If
                Else
                    If Not IsDBNull(rowRegimeEleveRegimeValraZo.Cells("Code_Initial").Value) Then 'Si avant c'était affecté, c'est donc une modification.

                        'Execute SQL.
                        strSQL = " UPDATE COL_IdfRegimeEleveRegime SET "
                        strSQL &= " Code = " & Convert.ToTxtBDD(rowRegimeEleveRegimeValraZo.Cells("CodeRegion").Value)
                        ' The meal count is joined in unquoted as a number; validation has already
                        ' ensured it is present and at least 1.
                        strSQL &= ",NbRepasParJour = " & rowRegimeEleveRegimeValraZo.Cells("NbRepasParJour").Value
                        strSQL &= " WHERE Code = " & Convert.ToTxtBDD(rowRegimeEleveRegimeValraZo.Cells("Code_Initial").Value)
                        strSQL &= "   AND Regime_Id = " & rowRegimeEleveRegimeValraZo.Cells("Regime_Id").Value
                        If Not Variables.BDD.ExecuteUpdate(strSQL, False) Then Throw New System.Exception(Variables.BDD.ErrorMessage)

                    Else 'Sinon création.

                        'Execute SQL.
                        strSQL = " INSERT INTO COL_IdfRegimeEleveRegime (Regime_Id, Code, NbRepasParJour) VALUES ( "
                        ' Regime_Id comes from the hidden column, which the formatter keeps in the
                        ' band even though it is not shown.
                        strSQL &= rowRegimeEleveRegimeValraZo.Cells("Regime_Id").Value & ", "
                        strSQL &= Convert.ToTxtBDD(rowRegimeEleveRegimeValraZo.Cells("CodeRegion").Value) & ", "
                        strSQL &= rowRegimeEleveRegimeValraZo.Cells("NbRepasParJour").Value & ") "
                        If Not Variables.BDD.ExecuteInsert(strSQL, False) Then Throw New System.Exception(Variables.BDD.ErrorMessage)

                    End If
                End If
            End If
        Next

        'Table barèmes de tarifs.
        Dim rowBaremeTarifValraZo As UltraGridRow
        For Each rowBaremeTarifValraZo In Me.grdBaremeTarifValraZo.Rows
            If rowBaremeTarifValraZo.DataChanged Then
                ' A null Tarif_Initial means the LEFT JOIN found no COL_IdfBaremeTarif row for
                ' this scale, so a new row is inserted instead of updated.
                If Not IsDBNull(rowBaremeTarifValraZo.Cells("Tarif_Initial").Value) Then 'Si avant c'était affecté, c'est donc une modification.

                    'Execute SQL.
                    strSQL = " UPDATE COL_IdfBaremeTarif SET "
                    ' Tarif_Id is never null here because IsSaisieValideConfigValraZo rejects
                    ' empty tariffs.
                    strSQL &= " Tarif_Id = " & rowBaremeTarifValraZo.Cells("Tarif_Id").Value
                    ' Price-scale mappings are keyed by Bareme_Id alone, so at most one tariff row
                    ' per scale is changed.
                    strSQL &= " WHERE Bareme_Id = " & rowBaremeTarifValraZo.Cells("Bareme_Id").Value
                    If Not Variables.BDD.ExecuteUpdate(strSQL, False) Then Throw New System.Exception(Variables.BDD.ErrorMessage)

                Else 'Sinon création.

                    'Execute SQL.
                    strSQL = " INSERT INTO COL_IdfBaremeTarif (Bareme_Id, Tarif_Id) VALUES ( "
                    strSQL &= rowBaremeTarifValraZo.Cells("Bareme_Id").Value & ", "
                    ' There is no delete branch for scales, because validation refuses an empty
                    ' Tarif_Id.
                    strSQL &= rowBaremeTarifValraZo.Cells("Tarif_Id").Value & ") "
                    If Not Variables.BDD.ExecuteInsert(strSQL, False) Then Throw New System.Exception(Variables.BDD.ErrorMessage)

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The three combos are filled before their values are set, so each stored id can match an item
    ''' already in its list.
    ''' </summary>
    Private Sub SelectConfigValraZo()


        Dim ds As New DataSet

        'Listes déroulantes ressources.
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeTarif(Appli.ValraZo), Me.cboConfigValraZoTarif)

        ' Aid sources are sorted by label; the combo stores Source_Id and shows Source_Lib.
        Dim strSQL As String = "" & _
        "  SELECT Source_Id, Source_Lib " & _
        " FROM AID_Source " & _
        " ORDER BY Source_Lib "
        VELRELIA.Global.Controls.RempliCombo(strSQL, Me.cboConfigValraZoSource, "Source_Id", "Source_Lib")

        ' The variable subsidy list follows the same pattern, storing SubventionVar_Id and showing
        ' SubventionVar_Lib.
        strSQL = "" & _
        "  SELECT SubventionVar_Id, SubventionVar_Lib " & _
        " FROM ELRETRA_SubventionVar " & _
        " ORDER BY SubventionVar_Lib "
        VELRELIA.Global.Controls.RempliCombo(strSQL, Me.cboConfigValraZoSubventionVar, "SubventionVar_Id", "SubventionVar_Lib")

        'Select SQL.
        strSQL = "" & _
        "  SELECT Tarif_Id, Source_Id, SubventionVar_Id, IdfConfig_Rep_Dossiers, IdfConfig_Rep_RepasPris " & _
        " FROM COL_IdfConfig "
        ' If this read fails, the method returns before either mapping grid is loaded.
        If Not Variables.BDD.ExecuteSelect(strSQL, "ConfigValraZo", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Affichage (Valueur par défault forcé, donc table remplie dès le départ logiquement).
        If ds.Tables("ConfigValraZo").Rows.Count > 0 Then
            ' Only the first row is read. Null ids become a null combo value and null folders
            ' become an empty string; if the table has no rows, the controls keep whatever values
            ' they held before.
            Me.cboConfigValraZoTarif.Value = Convert.SiDbNull(ds.Tables("ConfigValraZo").Rows(0).Item("Tarif_Id"), Convert.RetourDbNull.ValeurNulle)
            Me.cboConfigValraZoSource.Value = Convert.SiDbNull(ds.Tables("ConfigValraZo").Rows(0).Item("Source_Id"), Convert.RetourDbNull.ValeurNulle)
            Me.cboConfigValraZoSubventionVar.Value = Convert.SiDbNull(ds.Tables("ConfigValraZo").Rows(0).Item("SubventionVar_Id"), Convert.RetourDbNull.ValeurNulle)
            Me.txtConfigValraZoRepDossiers.Text = Convert.SiDbNull(ds.Tables("ConfigValraZo").Rows(0).Item("IdfConfig_Rep_Dossiers"), Convert.RetourDbNull.ChaineVide)
            Me.txtConfigValraZoRepRepasPris.Text = Convert.SiDbNull(ds.Tables("ConfigValraZo").Rows(0).Item("IdfConfig_Rep_RepasPris"), Convert.RetourDbNull.ChaineVide)
        End If

        'Tables filles.
        SelectRegimeEleveRegimeValraZo()
        ' The mapping grids are loaded last, after the combos, and each one handles its own cursor
        ' and errors.
        SelectBaremeTarifValraZo()

    End Sub

#Region "rdRegimeEleveRegimeValraZo"
    ''' <summary>
    ''' The LEFT JOIN lists every TSF_Regime row, mapped or not. Code is selected twice: CodeRegion
    ''' is edited, while Code_Initial keeps the loaded value for the save to compare. An unmapped
    ''' regime has both set to null.
    ''' </summary>
    Private Sub SelectRegimeEleveRegimeValraZo()

        'Sablier.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'Execute SQL.
        Dim strSQL As String = "" & _
        "  SELECT TSF_Regime.Regime_Id, Regime_Lib, Code AS Code_Initial, Code AS CodeRegion, NbRepasParJour " & _
        " FROM TSF_Regime " & _
        "   LEFT JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSF_Regime.Regime_Id " & _
        " ORDER BY Regime_Lib "

        'Execute SQL.
        Dim ds As New DataSet
        If Not Variables.BDD.ExecuteSelect(strSQL, "RegimeEleveRegimeValraZo", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Affichage.
            Me.grdRegimeEleveRegimeValraZo.DataSource = ds
            ' Formatting runs only when the bind succeeded, since it needs the band's columns.
            ModifGridRegimeEleveRegimeValraZo()
        End If

        'Reprise curseur.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

    Private Sub ModifGridRegimeEleveRegimeValraZo()

        'A integrer dans la grille TS2.
        Dim oBand As UltraGridBand = Me.grdRegimeEleveRegimeValraZo.Bands(0)
        ' Two header lines leave room for the longer captions over the narrow columns.
        oBand.ColHeaderLines = 2
        ' The id and loaded-code columns are hidden, not removed, so UpdateConfigValraZo can still
        ' read them from each row.
        oBand.Columns("Regime_Id").Hidden = True
        oBand.Columns("Code_Initial").Hidden = True
        Dim oColumn As UltraGridColumn
        For Each oColumn In oBand.Columns
            oColumn.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & oColumn.Key)
        Next

        'Liste codes Région IDF.
        oBand.Columns("CodeRegion").ValueList = ListeRegimeEleve(True)
        oBand.Columns("CodeRegion").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        ' The drop-down button only appears on the active cell, which keeps the grid uncluttered.
        oBand.Columns("CodeRegion").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        oBand.Columns("CodeRegion").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        ' Light green marks the two columns that are set up for editing here.
        oBand.Columns("CodeRegion").CellAppearance.BackColor = Color.LightGreen

        'Liste nb repas par jour rempli.
        oBand.Columns("NbRepasParJour").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        oBand.Columns("NbRepasParJour").CellAppearance.BackColor = Color.LightGreen
        oBand.Columns("NbRepasParJour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Ordre d'affichage des colonnes.
        oBand.Columns("Regime_Lib").Width = 110
        oBand.Columns("CodeRegion").Width = 120
        oBand.Columns("NbRepasParJour").Width = 60

        ' NbRepasParJour is the last column, so it stretches beyond its 60-pixel width to fill the
        ' grid.
        Me.grdRegimeEleveRegimeValraZo.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        Me.grdRegimeEleveRegimeValraZo.Pyjama()

    End Sub
#End Region

#Region "rdBaremeTarifValraZo"
    ''' <summary>
    ''' Same pattern as the regime grid: the LEFT JOIN lists every TSC_Bareme row, and Tarif_Id is
    ''' copied into Tarif_Initial so the save can tell a new mapping from a changed one.
    ''' </summary>
    Private Sub SelectBaremeTarifValraZo()

        'Sablier.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        'Execute SQL.
        Dim strSQL As String = "" & _
        "  SELECT TSC_Bareme.Bareme_Id, Bareme_Lib, Tarif_Id AS Tarif_Initial, Tarif_Id " & _
        " FROM TSC_Bareme " & _
        "   LEFT JOIN COL_IdfBaremeTarif ON COL_IdfBaremeTarif.Bareme_Id = TSC_Bareme.Bareme_Id " & _
        " ORDER BY Bareme_Lib "

        'Execute SQL.
        Dim ds As New DataSet
        ' On failure the error is shown and the grid keeps its previous data.
        If Not Variables.BDD.ExecuteSelect(strSQL, "BaremeTarifValraZo", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Affichage.
            Me.grdBaremeTarifValraZo.DataSource = ds
            ' ModifGridBaremeTarifValraZo is called only after the DataSet is bound, since it
            ' works on the band built from it.
            ModifGridBaremeTarifValraZo()
        End If

        'Reprise curseur.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

    End Sub

#End Region

#End Region

End Class
