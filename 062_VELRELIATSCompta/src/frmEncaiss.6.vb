' Sets up the display of two Infragistics grids on the encashment form: the history grid, whose
' first band holds date-grouped debit rows and whose second band holds their credit lines, and the
' provenance grid. Columns are looked up by key, so both methods must run once the grids are bound
' and their bands contain those columns. The history setup does more than layout. It deletes rows,
' fills the computed Appli_Borne cell, writes the credit total to txtTotalCredit and ends with
' UpdateData so these cell edits reach the data source.
Imports VELRELIA.Environnement
Imports VELRELIA.[Global]
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass

Partial Public Class frmEncaiss
    Inherits VELRELIA.Forms.FormTS

#Region "Modif/Init grid"

    ''' <summary>
    ''' Band 0 is the parent level, with one row per debit entry. Band 1 is the child level, holding
    ''' that entry's credit lines. Both bands get synchronized column sizing.
    ''' </summary>
    Private Sub ModifGridEncaissHistoParDebit()
        Dim BandDate As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEncaissHisto.Bands(0)
        Dim BandCredit As Infragistics.Win.UltraWinGrid.UltraGridBand = grdEncaissHisto.Bands(1)
        Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        ' Chargement des libbelés des colonnes 
        Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand
        For Each oBand In grdEncaissHisto.Bands
            For Each oColumn In oBand.Columns
                ' Each header caption comes from a resource key built from the form name and the
                ' column key, for example "frmEncaiss.Hote_Elenom". This applies to every column
                ' of every band.
                oColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & oColumn.Key)
            Next
        Next

        'Invisibles
        BandDate.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        BandCredit.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        BandDate.Columns("Journal_Id").Hidden = True
        BandDate.Columns("Hote_Id").Hidden = True
        BandDate.Columns("Jet_Id").Hidden = True
        BandDate.Columns("Hote_Elecom").Hidden = True
        BandDate.Columns("Relation").Hidden = True
        BandDate.Columns("Journal_Mnt_Debit_Num").Hidden = True
        BandDate.Columns("Be_Id").Hidden = True
        BandDate.Columns("Fqe_Id").Hidden = True
        BandDate.Columns("Bfm_Id").Hidden = True
        BandDate.Columns("MultiEncaisseurs").Hidden = True

        BandCredit.Columns("Journal_Id").Hidden = True
        BandCredit.Columns("Journal_Piece").Hidden = True
        BandCredit.Columns("Hote_Id").Hidden = True
        BandCredit.Columns("Jet_Id").Hidden = True
        BandCredit.Columns("Relation").Hidden = True
        ' Creance_Id is hidden only for the Creance encashment type; for other types it stays
        ' visible.
        If Me._TypeEncaissement = [Global].Journal.TypeEncaiss.Creance Then
            BandCredit.Columns("Creance_Id").Hidden = True
        End If
        BandCredit.Columns("Journal_Mnt_Credit_Num").Hidden = True
        BandCredit.Columns("Fqe_Id").Hidden = True
        BandCredit.Columns("Bfm_Id").Hidden = True

        ' Largeurs
        BandDate.Columns("Jour").Width = 85
        BandDate.Columns("Hote_Elenom").Width = 105
        BandDate.Columns("Hote_Elepre").Width = 105
        BandDate.Columns("Division_Divcod").Width = 60
        BandDate.Columns("Journal_Mnt_Debit").Width = 60
        BandDate.Columns("Compte_Lib").Width = 135
        BandDate.Columns("Journal_Piece").Width = 45
        BandDate.Columns("JournalEncaiss_Tireur").Width = 135
        BandDate.Columns("JournalEncaiss_Num_Chq").Width = 90
        BandDate.Columns("Be_Num").Width = 45
        BandDate.Columns("Fqe_Num").Width = 45

        BandCredit.Columns("Compte_Lib_Credit").Width = 301
        ' In Creance mode, Compte_Lib_Credit gives up the width that Creance_Lib takes, so the
        ' credit columns fill the same space. For example, 301 − 100 leaves 201.
        If Me._TypeEncaissement = [Global].Journal.TypeEncaiss.Creance Then
            BandCredit.Columns("Creance_Lib").Width = 100
            BandCredit.Columns("Compte_Lib_Credit").Width -= BandCredit.Columns("Creance_Lib").Width
        End If
        BandCredit.Columns("Journal_Solde_Avant").Width = 80
        BandCredit.Columns("Journal_Mnt_Credit").Width = 60
        BandCredit.Columns("Journal_Solde_Apres").Width = 80
        BandCredit.Columns("Fqe_Num").Width = 45

        ' The mask shows date and time. With IncludeLiterals, the slashes and colons are kept in
        ' both the edited value and the displayed text.
        BandDate.Columns("Jour").MaskInput = "dd/mm/yy hh:mm:ss"
        BandDate.Columns("Jour").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandDate.Columns("Jour").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandDate.Columns("Jour").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        BandDate.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandDate.Columns("Journal_Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandDate.Columns("Be_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandDate.Columns("Fqe_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandCredit.Columns("Fqe_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Groupe de date
        grdEncaissHisto.Pyjama(grdEncaissHisto.Bands(0), "Jour")

        'Plus de ligne "Curently active row."
        grdEncaissHisto.ActiveRowAppearance = Nothing
        grdEncaissHisto.AfficheExpand = True

        BandCredit.Columns("Journal_Solde_Avant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandCredit.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandCredit.Columns("Journal_Solde_Apres").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Dim oColor As System.Drawing.Color
        BandDate.Columns("JournalEncaiss_Tireur").Header.Appearance.BackColor = oColor
        BandDate.Columns("JournalEncaiss_Num_Chq").Header.Appearance.BackColor = oColor
        BandDate.Columns("Appli_Borne").Header.Appearance.BackColor = oColor
        BandDate.Columns("Be_Num").Header.Appearance.BackColor = oColor

        ' The loop walks backwards because deleting a row shifts later indexes, and a forward loop
        ' would skip the row after each deletion. Parent rows with no credit children are removed
        ' without a prompt.
        For i As Integer = grdEncaissHisto.Rows.Count - 1 To 0 Step -1
            If grdEncaissHisto.Rows(i).ChildBands.HasChildRows = False Then
                grdEncaissHisto.Rows(i).Delete(False)
            ElseIf CType(grdEncaissHisto.Rows(i).Cells("MultiEncaisseurs").Value, Boolean) Then
                grdEncaissHisto.Rows(i).Cells("Journal_Piece").Appearance.BackColor = Color.Cyan
                grdEncaissHisto.Rows(i).Cells("Journal_Piece").ToolTipText = "Attention, cette pièce comptable représente un même encaissement réparti entre plusieurs personnes"
            End If
        Next
        'tooltip suppléémentaire
        BandCredit.Columns("Journal_Piece").Header.ToolTipText = rmLibelle.GetString(Me.Name & ".journal_piece_compta")

        ' Credits are summed as the raw numeric amounts from Journal_Mnt_Credit_Num across all
        ' child rows of all remaining parents. For example, credits of 1500 and 2500 give 4000
        ' before conversion.
        Dim iCredit As Integer = 0
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdEncaissHisto.Rows
            For Each ligneCredit As Infragistics.Win.UltraWinGrid.UltraGridRow In row.ChildBands(0).Rows
                iCredit += ligneCredit.Cells("Journal_Mnt_Credit_Num").Value
                ' The label depends only on parent cells, so a parent with several credit lines
                ' has Appli_Borne rewritten once per line with the same result. A parent with no
                ' Appli_Id gets the resource text for the internal application.
                If String.IsNullOrEmpty(row.Cells("Appli_Id").Text) Then
                    'Si appli_ts
                    row.Cells("Appli_Borne").Value = rmLibelle.GetString(Me.Name & ".appli_ts")
                Else
                    ' Any failure while looking up the application or the terminal label is
                    ' swallowed, and that row's Appli_Borne keeps its previous value.
                    Try
                        Dim sAppliBorne As String = Variables.ListAppli(row.Cells("Appli_Id").Value).Appli_Lib
                        If Not String.IsNullOrEmpty(row.Cells("JournalEncaiss_Borne").Text) Then
                            ' The terminal label at family display level is appended in
                            ' parentheses only when it is non-blank, giving "application label
                            ' (terminal label)".
                            Dim sLibBorne As String = Variables.ListLibBorne.GetLibBorne(row.Cells("Appli_Id").Value, row.Cells("JournalEncaiss_Borne").Value, [Global].LibBorne.TypeAffichage.Famille)
                            If sLibBorne.Trim.Length > 0 Then
                                sAppliBorne &= String.Format(" ({0})", sLibBorne)
                            End If
                        End If
                        row.Cells("Appli_Borne").Value = sAppliBorne
                    Catch ex As Exception

                    End Try
                End If
            Next ligneCredit
        Next
        ' The integer total is converted to a decimal amount for display only after all rows are
        ' summed.
        Me.txtTotalCredit.Text = Conversion.Convert.AmountToDecimal(iCredit)

        ' Commits the pending cell edits, such as the Appli_Borne values, back to the bound data.
        grdEncaissHisto.UpdateData()
    End Sub

    ''' <summary>
    ''' The provenance grid has a single band. The raw Borne code is hidden and only its label is
    ''' shown, and ExtendLastColumn stretches the last visible column to fill the remaining grid
    ''' width.
    ''' </summary>
    Private Sub ModifGridProvenance()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdProvenance.Bands(0)
        band.Columns("Borne").Hidden = True
        band.Columns("Appli_Lib").Width = 120
        band.Columns("Borne_Lib").Width = 80
        band.Columns("Borne_Lib").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdProvenance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

    End Sub
#End Region

End Class
