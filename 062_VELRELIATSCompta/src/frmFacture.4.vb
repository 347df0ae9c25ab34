' Code behind the invoice history grid of this form. ModifGridHisto lays out the grid's two bands
' once data is loaded, fills a readable billed period on each top-level row, ticks every row and
' sets grdHisto.NbSelect. The rows whose "Select" cell is True drive everything else.
' IsFacturesSupprimables checks them against the database, DeleteFactures removes them in one
' transaction, and AccesBoutonsHisto enables buttons from the selection count. RequeteWhereHisto
' supplies SQL filter fragments for the history list or for one invoice's journal lines, and
' RegenererDiskTransfert rebuilds dsEditionFacture and writes a file from it.
Imports VELRELIA.Affichage
Imports VELRELIA.Config
Imports VELRELIA.Global

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.ControlsLook


Partial Public Class frmFacture
    Inherits VELRELIA.Forms.FormTS

#Region " Déclarations des variables et constantes "

#End Region


#Region " Méthodes "

    ''' <summary>
    ''' Runs after the history data is bound. It sets captions, hidden columns, editors, widths and
    ''' alignment on band 0 (invoices) and band 1, computes Periode_Facturee, selects all rows,
    ''' refreshes the buttons and finally calls StopTraitement.
    ''' </summary>
    Private Sub ModifGridHisto()
        Dim band As UltraGridBand = grdHisto.Bands(0)
        Dim bandgeneral As UltraGridBand = grdHisto.Bands(1)

        ' Unbound columns from an earlier call are cleared first, so adding the "select" column
        ' again does not meet the one left from before.
        band.Columns.ClearUnbound()
        bandgeneral.Columns.ClearUnbound()

        'Gestion du libellé d'une colonne = Libellé provenant de la base de données
        For Each col As UltraGridColumn In band.Columns
            ' Each caption comes from the resource manager under the key Name & "." & column key,
            ' so a column without a resource entry gets whatever GetString returns for a missing
            ' key.
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next
        For Each col As UltraGridColumn In bandgeneral.Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next

        'Ajouter la colonne "Select" pour sélectionner un element pour le rendre modifiable
        band.Columns.Add("select", "")
        ' Boolean column shown as a checkbox in the second position; the default of True makes new
        ' rows start selected.
        band.Columns("select").DataType = GetType(System.Boolean)
        band.Columns("select").Header.VisiblePosition = 1
        band.Columns("select").DefaultCellValue = True

        grdHisto.ColonneSelect = "select"
        grdHisto.SetSelectColonne("Select")
        grdHisto.DataBind()

        'Suppression des colonnes cachées
        band.Columns("Facture_Id").Hidden = True
        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Mode").Hidden = True
        band.Columns("Regime_Lib").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("Hote_Carte").Hidden = True

        band.Columns("HoteInfos_Erenom").Hidden = True
        band.Columns("HoteInfos_Erepre").Hidden = True
        band.Columns("HoteInfos_Ereadr1").Hidden = True
        band.Columns("HoteInfos_Ereadr2").Hidden = True
        band.Columns("HoteInfos_Erecld").Hidden = True
        band.Columns("HoteInfos_Erelcom").Hidden = True

        band.Columns("Mnt_Facture_Num").Hidden = True
        band.Columns("Facture_Mnt_Regle").Hidden = True
        band.Columns("Facture_Facture").Hidden = True
        band.Columns("Facture_Creance").Hidden = True
        band.Columns("Facture_Date_Debut").Hidden = True
        band.Columns("Facture_Date_Fin").Hidden = True
        band.Columns("Facture_Tva_Num").Hidden = True
        band.Columns("Facture_Tva").Hidden = True
        ' The Rolmre code column is visible only when the bRolmre setting is True; False is passed
        ' as the fallback, so a missing setting keeps it hidden.
        band.Columns("Facture_CodeRolmre").Hidden = Not CType(ConfigTS.Value("bRolmre", False), Boolean)

        bandgeneral.Columns("Facture_Id").Hidden = True
        bandgeneral.Columns("Hote_Id").Hidden = True
        bandgeneral.Columns("Mnt_Facture_Num").Hidden = True
        ' Journal_Acte is shown only when the fourth entry (index 3) of ListAppli is activated.
        bandgeneral.Columns("Journal_Acte").Hidden = Not ListAppli.Item(3).IsActivate


        'Format pour la colonne Facture_Date_Heure
        band.Columns("Facture_Date_Heure").Style = ColumnStyle.DropDownCalendar
        ' The date-time is shown as day/month/year hours:minutes and is disabled, so it can be
        ' read but not edited.
        band.Columns("Facture_Date_Heure").MaskInput = "dd/mm/yy hh:mm"
        band.Columns("Facture_Date_Heure").CellActivation = Activation.Disabled

        'Alimentation des colonnes pour la liste de Mode
        band.Columns("Hote_Mode").ValueList = Liste.ListeMode
        band.Columns("Hote_Mode").Style = ColumnStyle.DropDownList
        band.Columns("Hote_Mode").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Alimentation des colonnes pour la liste de Type d'hote
        band.Columns("Hote_Elecom").ValueList = Liste.ListeTypeHote
        band.Columns("Hote_Elecom").Style = ColumnStyle.DropDownList
        band.Columns("Hote_Elecom").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Alimentation des colonnes pour la liste de la colonne Acte
        bandgeneral.Columns("Journal_Acte").ValueList = Liste.ListeActe
        bandgeneral.Columns("Journal_Acte").Style = ColumnStyle.DropDownList
        bandgeneral.Columns("Journal_Acte").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        'Alimentation des colonnes pour la liste de l'usage
        bandgeneral.Columns("Journal_Usage").ValueList = Liste.ListeUsage(Appli.ClotureResto)
        bandgeneral.Columns("Journal_Usage").Style = ColumnStyle.DropDownList
        bandgeneral.Columns("Journal_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        grdHisto.RowSelectors = DefaultableBoolean.False
        ' Synchronized sizing keeps column widths of the two bands aligned when the user resizes
        ' one.
        grdHisto.AllowColSizing = AllowColSizing.Synchronized

        ' Equal min and max widths fix the checkbox column at 30 pixels.
        band.Columns("Select").MinWidth = 30
        band.Columns("Select").MaxWidth = 30
        band.Columns("Facture_Num_Fact").Width = 70
        band.Columns("Facture_CodeRolmre").Width = 80
        band.Columns("Facture_Date_Heure").Width = 95
        band.Columns("Hote_EleNom").Width = 100
        band.Columns("Hote_ElePre").Width = 100
        band.Columns("Division_Divcod").Width = 80
        band.Columns("Hote_Elecom").Width = 80
        band.Columns("Hote_Mode").Width = 80
        band.Columns("Regime_Lib").Width = 80
        band.Columns("Hote_Carte").Width = 80
        band.Columns("Facture_Titre").Width = 150
        band.Columns("Mnt_Facture").Width = 100
        band.Columns("Facture_Date_Limite").Width = 75
        band.Columns("Periode_Facturee").Width = 165
        band.Columns("Facture_TVA").Width = 60

        bandgeneral.Columns("Division_Divcod").Width = 80
        bandgeneral.Columns("Regime_Lib").Width = 80
        bandgeneral.Columns("Journal_Acte").Width = 100
        bandgeneral.Columns("Journal_Usage").Width = 110
        bandgeneral.Columns("JournalResto_Lib_Tarif").Width = 150
        bandgeneral.Columns("Tarif_Facture").Width = 85
        bandgeneral.Columns("NbPassages").Width = 80
        bandgeneral.Columns("Mnt_Facture").Width = 110

        band.Columns("Facture_Num_Fact").CellAppearance.TextHAlign = HAlign.Center
        band.Columns("Hote_Carte").CellAppearance.TextHAlign = HAlign.Center
        band.Columns("Mnt_Facture").CellAppearance.TextHAlign = HAlign.Center
        band.Columns("Facture_Date_Limite").CellAppearance.TextHAlign = HAlign.Right
        band.Columns("Facture_Tva").CellAppearance.TextHAlign = HAlign.Center

        bandgeneral.Columns("Tarif_Facture").CellAppearance.TextHAlign = HAlign.Center
        bandgeneral.Columns("NbPassages").CellAppearance.TextHAlign = HAlign.Center
        bandgeneral.Columns("Mnt_Facture").CellAppearance.TextHAlign = HAlign.Center

        ' Periode_Facturee is only computed when both dates are present; otherwise the cell is
        ' left as loaded. A period from day 1 to the last day of the same month (DaysInMonth gives
        ' 28 to 31) shows as month name and year in the current culture. Equal dates show "Journée
        ' du" plus the date, and any other range shows "Du … au …".
        For Each row As UltraGridRow In grdHisto.Rows
            If Not IsDBNull(row.Cells("Facture_Date_Debut").Value) AndAlso Not IsDBNull(row.Cells("Facture_Date_Fin").Value) Then
                Dim Debut As Date = CType(row.Cells("Facture_Date_Debut").Value, Date)
                Dim Fin As Date = CType(row.Cells("Facture_Date_Fin").Value, Date)
                ' Debut = Fin compares full date-time values, so equal days with different times
                ' fall into the "Du … au …" case.
                If Debut.Month = Fin.Month AndAlso Debut.Year = Fin.Year AndAlso Debut.Day = 1 AndAlso Fin.Day = System.DateTime.DaysInMonth(Fin.Year, Fin.Month) Then
                    row.Cells("Periode_Facturee").Value = Debut.ToString("MMMM") & " " & Debut.ToString("yyyy")
                ElseIf Debut = Fin Then
                    row.Cells("Periode_Facturee").Value = "Journée du " & VELRELIA.DateTime.DateTime.ToShortDateString(Debut, True)
                Else
                    row.Cells("Periode_Facturee").Value = "Du " & Debut.ToShortDateString & " au " & Fin.ToShortDateString
                End If
            End If

            ' Every row ends up ticked, which is why NbSelect can simply be set to the row count
            ' afterwards.
            row.Cells("Select").Value = True
        Next
        ' NbSelect must be set before AccesBoutonsHisto, which reads it to enable the buttons.
        grdHisto.NbSelect = grdHisto.Rows.Count
        AccesBoutonsHisto()

        ' Pushes the cell values written in the loop back to the bound data source before the
        ' striping is applied.
        grdHisto.UpdateData()
        grdHisto.Pyjama()
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Returns a fragment that starts with AND, so the caller must append it after an existing
    ''' WHERE condition. Values are concatenated straight into the SQL text.
    ''' </summary>
    Private Function RequeteWhereHisto(ByVal rowFacture As UltraGridRow) As String
        Dim sRequete As String = "    AND TSF_Hote.Etab_Id = " & cboEtabHisto.Value

        If rowFacture Is Nothing Then
            ' Without a row, invoices are kept by date within the chosen period. The end bound is
            ' exclusive on the day after DateFin, so an end of day 10 gives "< day 11" and every
            ' time on day 10 is included.
            sRequete &= " AND TSC_Facture.Facture_Date_Heure >= " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString) & " "
            sRequete &= " AND TSC_Facture.Facture_Date_Heure < " & Conversion.Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString) & " "
        Else
            ' With a row, journal actions are taken over that invoice's own period for its host,
            ' using the same exclusive next-day end. Both period dates must be non-null, or CDate
            ' fails.
            sRequete &= " AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(CDate(rowFacture.Cells("Facture_Date_Debut").Value).ToShortDateString) & " "
            sRequete &= " AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(CDate(rowFacture.Cells("Facture_Date_Fin").Value).AddDays(1).ToShortDateString) & " "
            sRequete &= " AND TSF_Hote.Hote_Id = " & rowFacture.Cells("Hote_Id").Value

            ' Keeps lines with no journal entry (Journal_Id null), plus journal entries whose act
            ' is ModifPresence or Option done in ModifHote mode.
            sRequete &= " AND ( "
            sRequete &= "      TSC_Journal.Journal_Id IS Null "
            sRequete &= "      OR"

            sRequete &= "      (    TSC_Journal.Journal_Acte IN (" & Acte.ModifPresence & "," & Acte.Option & ")"
            sRequete &= "       AND TSC_Journal.Journal_Mode = " & Mode.ModifHote
            sRequete &= "      ) "

            sRequete &= "     ) "
        End If

        Return sRequete
    End Function

#Region "Suppression"

    ''' <summary>
    ''' Returns False when nothing is selected or the query fails (after showing the error). It
    ''' returns True only when no selected invoice is linked through TSC_JournalResto to a journal
    ''' line with a non-null Bfm_Id.
    ''' </summary>
    Private Function IsFacturesSupprimables() As Boolean
        Dim ds As New DataSet
        Dim Requete As String = ""
        Dim sIdFacture As String = ""

        For Each row As UltraGridRow In grdHisto.Rows
            If CBool(row.Cells("Select").Value) Then
                If sIdFacture.Length > 0 Then sIdFacture &= ","
                ' Selected ids are trimmed and joined with commas, e.g. ids 12, 15 and 20 give
                ' "12,15,20", which goes into the IN list below.
                sIdFacture &= row.Cells("Facture_Id").Text.Trim
            End If
        Next
        If sIdFacture.Length = 0 Then Return False

        Requete = "  SELECT DISTINCT TSC_Facture.Facture_Id "
        Requete &= " FROM TSC_Facture "
        Requete &= "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Facture_Id = TSC_Facture.Facture_Id "
        Requete &= "   INNER JOIN TSC_Journal ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
        Requete &= " WHERE TSC_Facture.Facture_Id IN (" & sIdFacture & ") "
        Requete &= "   AND TSC_Journal.Bfm_Id IS NOT Null "

        If Not Variables.BDD.ExecuteSelect(Requete, "FacturesBloquess", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Any returned row means at least one selected invoice is blocked, so deletion is refused.
        Return (ds.Tables(0).Rows.Count = 0)
    End Function


    ''' <summary>
    ''' Opens the connection, starts a transaction, and for each selected row unlinks its journal
    ''' lines, deletes the invoice and records a host event. It then commits, closes, logs one
    ''' software event and reloads the list. Any failure shows the error and jumps to
    ''' FinSuppression, where only the cursor is restored.
    ''' </summary>
    Private Sub DeleteFactures()
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinSuppression
        End If
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinSuppression
        End If

        Dim nbFacture As Integer = 0
        Dim Requete As String

        For Each row As UltraGridRow In grdHisto.Rows
            If CBool(row.Cells("Select").Value) Then
                'Si facture on supprime la reference a la facture de la tableau TSC_JournalResto
                Requete = "  UPDATE TSC_JournalResto "
                Requete &= " SET "
                Requete &= "   Facture_Id = Null "
                Requete &= " WHERE Facture_Id = " & row.Cells("Facture_Id").Value & " "
                If Not Variables.BDD.ExecuteUpdate(Requete, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinSuppression
                End If

                Requete = "  DELETE "
                Requete &= " FROM TSC_Facture "
                Requete &= " WHERE Facture_Id = " & row.Cells("Facture_Id").Value & " "
                If Not Variables.BDD.ExecuteDelete(Requete, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo FinSuppression
                End If

                'Insertion de l'évenement de suppression de la facture
                SetEvenFiche(row.Cells("Hote_Id").Value, Acte.SuppressionDiskTrans, "Suppression de la facture n°" & row.Cells("Facture_Num_Fact").Value & " d'un montant de " & row.Cells("Mnt_Facture").Text.Trim())
                nbFacture += 1
            End If
        Next

        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinSuppression
        End If

        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinSuppression
        End If

        'Insertion d'un évenement Logiciel pour indiquer la suppression des factures
        SetEvenSoft(Acte.SuppressionDiskTrans, "Suppression de " & nbFacture & " facture" & IIf(nbFacture > 1, "s", ""))

        ' The active row position is saved around SelectListeHisto, which reloads the list, so the
        ' user's place is restored afterwards.
        grdHisto.ActiveRowSave()
        SelectListeHisto()
        grdHisto.ActiveRowRestaure()

FinSuppression:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

#Region "Régénération des fichiers Diskette"


    ''' <summary>
    ''' Rebuilds the edition dataset with the progress bar shown. It reports when there is no data;
    ''' otherwise it completes the edition data and writes the file for the establishment chosen in
    ''' cboEtabHisto.
    ''' </summary>
    Private Sub RegenererDiskTransfert()
        Cursor.Current = Curseur(Curseurs.Attente)

        'Lancement de la barre de progression
        Variables.fMain.ProgressBar.Visible = True

        'Création du dataset correspondant à de nouvelles éditions de factures
        dsEditionFacture = EditionDuplicata()

        'Arret de la barre de progression
        Variables.fMain.ProgressBar.Visible = False

        'Si le dataset est vide, on le signale
        If dsEditionFacture Is Nothing OrElse dsEditionFacture.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            MessageBox.Show(CStr(rmMessage.GetObject(Name & ".MsgBoxAucuneDonnee")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' CompleterEditionFacture and StopAnnulation run before CreationFichierROLMRE, which
            ' receives the completed dsEditionFacture.
            CompleterEditionFacture(False)
            StopAnnulation()

            'On lance la regeneration du fichier
            If CreationFichierROLMRE(cboEtabHisto.Value, dsEditionFacture, True) Then
                MessageBox.Show("Regénération du fichier réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Une erreur est survenue lors de la regénération du fichier.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        StopTraitement()
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

#Region "Boutons"

    ''' <summary>
    ''' Counts rows whose "Select" cell is True, using the same test as the deletion code.
    ''' </summary>
    Private Function GetNbSelection() As Integer
        Dim nbSelect As Integer = 0

        For Each row As UltraGridRow In grdHisto.Rows
            If CBool(row.Cells("Select").Value) Then nbSelect = nbSelect + 1
        Next

        Return nbSelect
    End Function

    ''' <summary>
    ''' The duplicate, print and regenerate buttons need at least one selected row and read-write
    ''' access to EditFacture. BoutonsHistorique needs a selection and read-write access to
    ''' DiskTransfert. All of them rely on grdHisto.NbSelect being current.
    ''' </summary>
    Private Sub AccesBoutonsHisto()
        cmdDuplicata.Enabled = (grdHisto.NbSelect > 0 AndAlso Autorisation.TypeAcces(Droit.EditFacture) = TypeAcces.ReadWrite)
        cmdImprimerHistoFacture.Enabled = (grdHisto.NbSelect > 0 AndAlso Autorisation.TypeAcces(Droit.EditFacture) = TypeAcces.ReadWrite)
        cmdRegenererDiskTransfert.Enabled = (grdHisto.NbSelect > 0 AndAlso Autorisation.TypeAcces(Droit.EditFacture) = TypeAcces.ReadWrite)

        BoutonsHistorique.Enabled = (grdHisto.NbSelect > 0 AndAlso Autorisation.TypeAcces(Droit.DiskTransfert) = TypeAcces.ReadWrite)
    End Sub

#End Region

#End Region

End Class
