' Sets up the reminder-subsidy grid and recomputes the grant amount on the host form.
' ModifGridRappelSubvention adds display-only columns, copies each row's stored reminder amount
' into an editable Montant column, hides internal columns and commits the changes to the data
' source. ActualiserMontantBourse reads the current creance level and the text boxes and stores
' the grant total in both a numeric field and the displayed box.
Imports TS.Global.modMain
Imports System.Drawing.Color
Imports System.Data.SqlClient
Imports VELRELIA.Forms

Imports VELRELIA.Global.MsgBox
Imports VELRELIA.Global.Fichier

Imports VELRELIA.Conversion.Convert

Imports VELRELIA.TSMaintenance
Imports VELRELIA.TSCompta.modFonctionsTS

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Déclaration des objets graphiques"
#End Region
#Region "Méthodes"
    Private Sub ModifGridRappelSubvention()

        With Me.grdRappelSubvention.Bands(0)

            .ColHeaderLines = 2

            If Not .Columns.Exists("Montant") Then
                .Columns.Add("Montant")
                .Columns("Montant").DataType = GetType(Double)
                ' Montant takes the visible position of Rappel_Mnt_Rappel, which is hidden below,
                ' so the amount shows where the source column was.
                .Columns("Montant").Header.VisiblePosition = .Columns("Rappel_Mnt_Rappel").Header.VisiblePosition
            End If

            Dim wCol As Infragistics.Win.UltraWinGrid.UltraGridColumn
            For Each wCol In .Columns
                ' Each caption is looked up in the resource manager under the form name plus the
                ' column key, e.g. "frmHote.Montant".
                wCol.Header.Caption = Me.rmLibelle.GetString(Me.Name & "." & wCol.Key)
            Next

            'Transfert le contenu de la colonne Montant acassol (Rappel_Mnt_Rappel) dans la colonne Montant
            Dim wRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            ' This runs on every call, so Montant is refilled from Rappel_Mnt_Rappel each time the
            ' grid is set up, not only when the column is first added.
            For Each wRow In Me.grdRappelSubvention.Rows
                wRow.Cells("Montant").Value = Convert.AmountToDecimal(wRow.Cells("Rappel_Mnt_Rappel").Value)
            Next

            .Columns("Rappel_Id").Hidden = True
            .Columns("Creance_Id").Hidden = True
            .Columns("Rappel_Lib").Hidden = True
            .Columns("Rappel_Famille").Hidden = True
            .Columns("Rappel_Constat").Hidden = True
            .Columns("Rappel_Paiement_Separe").Hidden = True
            .Columns("Rappel_Avant_RP").Hidden = True
            .Columns("Rappel_Mnt_Rappel").Hidden = True
            .Columns("Source_Id").Hidden = True
            .Columns("Compte_Id").Hidden = True
            .Columns("TypeAvance_Id").Hidden = True

            ' ---------------------------------------------------------- getion de la colonne Subvention_Id


            .Columns("Subvention_Id").ValueList = modFonctions.ListSubvention()
            ' The DropDownList style limits Subvention_Id to entries of the value list, and the
            ' drop-down button shows only on the active cell.
            .Columns("Subvention_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList

            .Columns("Subvention_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

            ' ---------------------------------------------------------- getion de la colonne Montant

            .Columns("Montant").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double

            ' ---------------------------------------------------------- Création de la colonne Supprimer

            If Not .Columns.Exists("Supprimer") Then
                .Columns.Add("Supprimer", "")
            End If
            .Columns("Supprimer").Header.Caption = String.Empty
            .Columns("Supprimer").Width = 30
            .Columns("Supprimer").DataType = GetType(String)
            .Columns("Supprimer").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
            .Columns("Supprimer").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
            .Columns("Supprimer").CellButtonAppearance.ForeColor = Red
            .Columns("Supprimer").CellButtonAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .Columns("Supprimer").CellButtonAppearance.TextHAlign = Infragistics.Win.HAlign.Center
            .Columns("Supprimer").CellButtonAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
            .Columns("Supprimer").Hidden = True
            .Columns("Supprimer").Header.VisiblePosition = .Columns.Count - 1
            ' The Supprimer column exists but stays hidden and disabled, so its button cannot be
            ' clicked in this setup.
            .Columns("Supprimer").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

            For Each wRow In Me.grdRappelSubvention.Rows
                ' The flag is true only while each "X" is written and is reset right after,
                ' marking these writes as made by this setup.
                Me.grdRappelSubvention_ModificationEnCours = True
                wRow.Cells("Supprimer").Value = "X"
                Me.grdRappelSubvention_ModificationEnCours = False
            Next


            .Columns("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Subvention_Id").Width = 165
            .Columns("Rappel_Motif").Width = 100
            .Columns("Montant").Width = 60
        End With

        ' Commits the cell values written above, Montant and Supprimer, to the bound data.
        Me.grdRappelSubvention.UpdateData()
        Me.grdRappelSubvention.RowSelectors = Infragistics.Win.DefaultableBoolean.False


        ' Applied after the explicit widths, so the grid rescales those widths to fill its area.
        Me.grdRappelSubvention.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

    End Sub

    Private Sub ActualiserMontantBourse()

        Dim wIsPartCharge As Boolean = False
        ' With no creance, or an empty one, wIsPartCharge stays False and the rate is ignored.
        If Not Me.Creance Is Nothing AndAlso Not Me.Creance.IsEmpty Then
            If Me.Creance.Niveau_Id > 4 Then
                wIsPartCharge = True
            Else
                wIsPartCharge = False
            End If
        End If

        ' Days times daily amount, times the rate only above level 4: daily 10, 3 days and rate
        ' 0.5 give 15 at Niveau_Id 5 and 30 at Niveau_Id 4, before AmountToInteger.
        Me.txtBourseMontant_Num = Convert.AmountToInteger(Me.MntBoursePeriode1Jour * Me.txtBourseNbJours.Value * IIf(wIsPartCharge, Me.txtBourseTauxPart.Value, 1))
        Me.txtBourseMontant.Value = convert.AmountToDecimal(Me.txtBourseMontant_Num)

    End Sub
#End Region

End Class
