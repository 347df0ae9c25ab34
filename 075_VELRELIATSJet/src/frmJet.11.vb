' Builds the card reports shown in grdEditionCJ and loads the distributor list on the
' configuration tab. Each Edition method builds one SELECT from the same form state: the
' establishment combo cboEditionEtab, the recycle and ignore-date checkboxes, and the period
' tsPeriodeEdition. It fills the grid through RempliGrid, and two of them then let ModifDateVente
' overwrite Jet_Vendu with journal dates that have a TSC_JournalEncaiss row. ModifGridEditionCJ
' formats the columns those queries produce, so it must run after a fill, and its column keys must
' stay in step with the SELECT lists. EditionCartesJetables gives callers a detached copy of the
' grid data.
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.Database
Imports Infragistics.Win
Imports System.Windows.Forms


Partial Public Class frmJet
    Inherits FormTS


#Region "Editions"

    ''' <summary>
    ''' Lists rows of Jet_Consomme_Vendu with their tariff, quota and distributor, filtered by
    ''' establishment, purge state and consumption period, then replaces Jet_Vendu with dates found
    ''' by ModifDateVente.
    ''' </summary>
    Private Sub EditionCJConsommeVendu()

        Dim ds As New DataSet
        Dim sSQL As String

        ' Tarif_Mnt is held in hundredths, so it is divided by 100 and formatted as text with two
        ' decimals and the session's decimal separator: 450 gives 4.50. The raw Tarif_Mnt is still
        ' selected, and ModifGridEditionCJ hides it.
        sSQL = "SELECT DISTINCT Jet_Consomme_Vendu.Jet_Id, Jet_Consomme_Vendu.Etab_Id, Etab_Nom, Jet_Consomme_Vendu.Jet_Cj, Tarif_Num_Tarif, To_Char(Float4(Tarif_Mnt) / 100, '9990D99') As Prix_Montant, Tarif_Mnt, Quota_Qte,"

        ' Remaining meals are the quota minus every TSC_JournalResto entry linked through
        ' TSC_Journal to this Jet, whatever the period filter, returned as text "remaining/quota".
        ' Quota 10 with 3 entries gives "7/10". The value is not clamped, so 12 entries give
        ' "-2/10".
        sSQL += " ((Quota_Qte-(SELECT COUNT(JR.JournalResto_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalResto AS JR ON J.Journal_Id = JR.Journal_Id WHERE J.Jet_Id = TSF_Jet.Jet_Id)) || '/' || Quota_Qte)::text AS NbRepasRestant, "

        sSQL += " Jet_Consomme_Vendu.Jet_Active, Jet_Vendu, Jet_Consomme, Jet_Consomme_Vendu.Jet_Brule, Jet_Consomme_Vendu.Jet_Purge, Jet_Consomme_Vendu.Jet_Utilisateur, JetDistrib_Lib, Jet_Consomme_Vendu.JournalEncaiss_Id, Jet_Consomme_Vendu.JournalResto_Id "
        sSQL += " FROM	Jet_Consomme_Vendu "
        sSQL += "	INNER JOIN TSF_Jet ON Jet_Consomme_Vendu.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id"
        sSQL += "	INNER JOIN TSF_Quota ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL += " WHERE "

        ' A combo value of 0 means every establishment returned by Autorisation.GetListEtab,
        ' inserted as is into IN (...); any other value is one establishment id. Either branch
        ' leaves a complete first condition, so the fragments below can all start with AND.
        If cboEditionEtab.Value = 0 Then
            sSQL += " Jet_Consomme_Vendu.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        Else
            sSQL &= " Jet_Consomme_Vendu.Etab_Id = " & CLng(cboEditionEtab.Value) & " "
        End If

        ' Rows with a purge date are dropped unless the recycle box is ticked.
        If Not chkEditionRecycle.Checked Then
            sSQL += " AND Jet_Consomme_Vendu.Jet_Purge Is Null "
        End If

        ' The period is half-open: from the start day at midnight up to, but excluding, midnight
        ' after the end day. An end day D therefore keeps every time on D, and nothing from D+1.
        If Not chkEditionIgnoreDate.Checked Then
            sSQL += " AND Jet_Consomme >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString()) & " "
            sSQL += " AND Jet_Consomme < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString()) & " "
        End If
        sSQL += " ORDER BY Jet_CJ "
        ' Execution de la clause SQL
        If Not grdEditionCJ.RempliGrid(sSQL, False, False, True, False) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The grid's own DataTable is added to a DataSet, not a copy, so ModifDateVente edits the
        ' very rows the grid shows; UpdateData then commits those edits in the grid.
        ds.Tables.Add(grdEditionCJ.DataSource)
        ModifDateVente(ds)
        grdEditionCJ.UpdateData()
    End Sub

    ''' <summary>
    ''' Same report read from Jet_Consomme. Every column is qualified with that source, and no
    ''' ModifDateVente call follows, so Jet_Vendu shows the source's own value.
    ''' </summary>
    Private Sub EditionCJConsommeNonVendu()

        Dim ds As New DataSet
        Dim sSQL As String

        sSQL = "SELECT DISTINCT Jet_Consomme.Jet_Id, Jet_Consomme.Etab_Id, Etab_Nom, Jet_Consomme.Jet_Cj, Tarif_Num_Tarif, To_Char(Float4(Tarif_Mnt) / 100, '9990D99') As Prix_Montant, Tarif_Mnt, Quota_Qte,"

        sSQL += " ((Quota_Qte-(SELECT COUNT(JR.JournalResto_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalResto AS JR ON J.Journal_Id = JR.Journal_Id WHERE J.Jet_Id = TSF_Jet.Jet_Id)) || '/' || Quota_Qte)::text AS NbRepasRestant, "

        sSQL += " Jet_Consomme.Jet_Active, Jet_Consomme.Jet_Vendu, Jet_Consomme.Jet_Consomme, Jet_Consomme.Jet_Brule, Jet_Consomme.Jet_Purge, Jet_Consomme.Jet_Utilisateur, JetDistrib_Lib, Jet_Consomme.JournalEncaiss_Id, Jet_Consomme.JournalResto_Id "
        sSQL += " FROM	Jet_Consomme "
        sSQL += "	INNER JOIN TSF_Jet ON Jet_Consomme.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id"
        sSQL += "	INNER JOIN TSF_Quota ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL += " WHERE "

        If cboEditionEtab.Value = 0 Then
            sSQL += "Jet_Consomme.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        Else
            sSQL &= "Jet_Consomme.Etab_Id = " & CLng(cboEditionEtab.Value) & " "
        End If

        If Not chkEditionRecycle.Checked Then
            sSQL += " AND Jet_Consomme.Jet_Purge Is Null "
        End If

        If Not chkEditionIgnoreDate.Checked Then
            sSQL += " AND Jet_Consomme.Jet_Consomme >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString()) & " "
            sSQL += " AND Jet_Consomme.Jet_Consomme < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString()) & " "
        End If
        sSQL += " ORDER BY Jet_Consomme.Jet_CJ "
        ' Execution de la clause SQL
        If Not grdEditionCJ.RempliGrid(sSQL, False, False, True, False) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ds.Tables.Add(grdEditionCJ.DataSource)
        grdEditionCJ.UpdateData()
    End Sub

    ''' <summary>
    ''' Combines both sources with UNION, repeating the establishment, purge and period filters on
    ''' each half. UNION drops rows that are identical in both halves, and the single ORDER BY sorts
    ''' the merged result.
    ''' </summary>
    Private Sub EditionCJConsomme()

        Dim ds As New DataSet
        Dim sSQL As String

        ' Construction du SELECT
        sSQL = " SELECT DISTINCT Jet_Consomme_Vendu.Jet_Id, Jet_Consomme_Vendu.Etab_Id, Etab_Nom, Jet_Consomme_Vendu.Jet_Cj, Tarif_Num_Tarif, To_Char(Float4(Tarif_Mnt) / 100, '9990D99') As Prix_Montant, Tarif_Mnt, Quota_Qte,"

        ' Same remaining-meals text as the other reports, so both halves of the UNION return the
        ' same column.
        sSQL += " ((Quota_Qte-(SELECT COUNT(JR.JournalResto_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalResto AS JR ON J.Journal_Id = JR.Journal_Id WHERE J.Jet_Id = TSF_Jet.Jet_Id)) || '/' || Quota_Qte)::text AS NbRepasRestant, "

        sSQL += " Jet_Consomme_Vendu.Jet_Active, Jet_Vendu, Jet_Consomme, Jet_Consomme_Vendu.Jet_Brule, Jet_Consomme_Vendu.Jet_Purge, Jet_Consomme_Vendu.Jet_Utilisateur, JetDistrib_Lib, Jet_Consomme_Vendu.JournalEncaiss_Id, Jet_Consomme_Vendu.JournalResto_Id "
        sSQL += " FROM	Jet_Consomme_Vendu "
        sSQL += "	INNER JOIN TSF_Jet ON Jet_Consomme_Vendu.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id"
        sSQL += "	INNER JOIN TSF_Quota ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL += " WHERE "
        ' CLause WHERE
        If cboEditionEtab.Value = 0 Then
            sSQL += " Jet_Consomme_Vendu.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        Else
            sSQL &= " Jet_Consomme_Vendu.Etab_Id = " & CLng(cboEditionEtab.Value) & " "
        End If

        If Not chkEditionRecycle.Checked Then
            sSQL += " AND Jet_Consomme_Vendu.Jet_Purge Is Null "
        End If

        If Not chkEditionIgnoreDate.Checked Then
            sSQL += " AND Jet_Consomme_Vendu.Jet_Consomme >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString()) & " "
            sSQL += " AND Jet_Consomme_Vendu.Jet_Consomme < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString()) & " "
        End If

        ' Both SELECTs must keep the same number, order and types of columns. Any column added to
        ' one half must be added to the other, and to ModifGridEditionCJ if it is formatted there.
        sSQL += " UNION "
        sSQL += "SELECT DISTINCT Jet_Consomme.Jet_Id, Jet_Consomme.Etab_Id, Etab_Nom, Jet_Consomme.Jet_Cj, Tarif_Num_Tarif, To_Char(Float4(Tarif_Mnt) / 100, '9990D99') As Prix_Montant, Tarif_Mnt, Quota_Qte,"

        sSQL += " ((Quota_Qte-(SELECT COUNT(JR.JournalResto_Id) FROM TSC_Journal AS J INNER JOIN TSC_JournalResto AS JR ON J.Journal_Id = JR.Journal_Id WHERE J.Jet_Id = TSF_Jet.Jet_Id)) || '/' || Quota_Qte)::text AS NbRepasRestant, "

        sSQL += " Jet_Consomme.Jet_Active, Jet_Consomme.Jet_Vendu, Jet_Consomme.Jet_Consomme, Jet_Consomme.Jet_Brule, Jet_Consomme.Jet_Purge, Jet_Consomme.Jet_Utilisateur, JetDistrib_Lib, Jet_Consomme.JournalEncaiss_Id, Jet_Consomme.JournalResto_Id "
        sSQL += " FROM	Jet_Consomme "
        sSQL += "	INNER JOIN TSF_Jet ON Jet_Consomme.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id"
        sSQL += "	INNER JOIN TSF_Quota ON TSF_Quota.Jet_Id = TSF_Jet.Jet_Id"
        sSQL += "	INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL += " WHERE "

        If cboEditionEtab.Value = 0 Then
            sSQL += "Jet_Consomme.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        Else
            sSQL &= "Jet_Consomme.Etab_Id = " & CLng(cboEditionEtab.Value) & " "
        End If

        If Not chkEditionRecycle.Checked Then
            sSQL += " AND Jet_Consomme.Jet_Purge Is Null "
        End If

        If Not chkEditionIgnoreDate.Checked Then
            sSQL += " AND Jet_Consomme.Jet_Consomme >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString()) & " "
            sSQL += " AND Jet_Consomme.Jet_Consomme < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString()) & " "
        End If

        ' After a UNION only output column names can be sorted on, which is why Jet_CJ stays
        ' unqualified here.
        sSQL += " ORDER BY Jet_CJ "
        ' Execution de la clause SQL
        If Not grdEditionCJ.RempliGrid(sSQL, False, False, True, False) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ds.Tables.Add(grdEditionCJ.DataSource)
        ' Dates are replaced after the UNION, so rows from Jet_Consomme also get a Jet_Vendu from
        ' the journal when one exists.
        ModifDateVente(ds)
        grdEditionCJ.UpdateData()

    End Sub

    ''' <summary>
    ''' Finds journal dates that have a TSC_JournalEncaiss row, for Jets whose distributor belongs
    ''' to the chosen establishment(s), and writes the first match per Jet_Id into Jet_Vendu. The
    ''' rows of dsAModifier.Tables(0) are edited in place.
    ''' </summary>
    Private Sub ModifDateVente(ByRef dsAModifier As DataSet)

        Dim ds As New DataSet
        Dim sSQL As String

        ' DISTINCT works on the pair Jet_Id and date, so a Jet with several such entries at
        ' different times returns several rows. The loop takes the first, and no ORDER BY fixes
        ' which one that is.
        sSQL = "SELECT DISTINCT tsf_jet.Jet_Id, tsc_journal.journal_date_heure_action As Jet_Vendu "
        sSQL += " FROM TSF_Jet"
        sSQL += "	JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL += "	JOIN TSC_Journal ON TSF_Jet.Jet_Id = tsc_journal.jet_id"
        sSQL += "	JOIN TSC_Journalencaiss ON tsc_journal.journal_id = tsc_journalencaiss.journal_id"
        sSQL += " WHERE"
        ' CLause WHERE
        If cboEditionEtab.Value = 0 Then
            sSQL += " tsf_jetdistrib.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        Else
            sSQL &= " tsf_jetdistrib.Etab_Id = " & CLng(cboEditionEtab.Value) & " "
        End If

        ' Execution de la clause SQL
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSQL, "vendu", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim dr As DataRow
        Dim rowsConsomme() As DataRow
        ' The filter text is built from the row's Jet_Id, so it relies on a numeric id. Rows with
        ' no matching journal entry keep their current Jet_Vendu. "Jet_vendu" still resolves,
        ' because DataRow column lookup falls back to a case-insensitive match.
        For Each dr In dsAModifier.Tables(0).Rows
            rowsConsomme = ds.Tables("vendu").Select("Jet_Id = " & dr.Item("Jet_Id"))
            If rowsConsomme.Length > 0 Then
                dr.Item("Jet_vendu") = rowsConsomme(0).Item("Jet_Vendu")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors ModifDateVente, but joins TSC_JournalResto and writes the first matching action date
    ''' into Jet_Consomme.
    ''' </summary>
    Private Sub ModifDateConso(ByRef dsAModifier As DataSet)

        Dim ds As New DataSet
        Dim sSQL As String

        sSQL = "SELECT DISTINCT tsf_jet.Jet_Id, tsc_journal.journal_date_heure_action As Jet_Consomme "
        sSQL += " FROM TSF_Jet"
        sSQL += "	JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        sSQL += "	JOIN TSC_Journal ON TSF_Jet.Jet_Id = tsc_journal.jet_id"
        sSQL += "	JOIN TSC_JournalResto ON tsc_journal.journal_id = TSC_JournalResto.journal_id"
        sSQL += " WHERE"
        ' CLause WHERE
        If cboEditionEtab.Value = 0 Then
            sSQL += " TSF_JetDistrib.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        Else
            sSQL &= " TSF_JetDistrib.Etab_Id = " & CLng(cboEditionEtab.Value) & " "
        End If

        ' Execution de la clause SQL
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSQL, "consomme", ds) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim dr As DataRow
        Dim rowsConsomme() As DataRow
        For Each dr In dsAModifier.Tables(0).Rows
            rowsConsomme = ds.Tables(0).Select("Jet_Id = " & dr.Item("Jet_Id"))
            If rowsConsomme.Length > 0 Then
                dr.Item("Jet_Consomme") = rowsConsomme(0).Item("Jet_Consomme")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Formats band 0 after a fill. Every key named here must exist among the columns selected by
    ''' the Edition queries. All cells are read-only.
    ''' </summary>
    Private Sub ModifGridEditionCJ()

        Dim gbLigne As UltraWinGrid.UltraGridBand = grdEditionCJ.Bands(0)
        Dim gcColonne As UltraWinGrid.UltraGridColumn

        For Each gcColonne In gbLigne.Columns
            ' Header captions come from the resource manager under the form name, a dot and the
            ' column key: a form named X reads "X.Jet_CJ".
            gcColonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & gcColonne.Key)
            gcColonne.CellActivation = UltraWinGrid.Activation.NoEdit
        Next

        gbLigne.ColHeaderLines = 2

        gbLigne.Columns("Jet_Id").Hidden = True
        gbLigne.Columns("Etab_Id").Hidden = True
        ' The establishment name is shown only when the establishment combo is visible, and the
        ' purge date only when the recycle marker image is visible.
        gbLigne.Columns("Etab_Nom").Hidden = Not cboEditionEtab.Visible
        gbLigne.Columns("JetDistrib_Lib").Hidden = True
        gbLigne.Columns("JournalEncaiss_Id").Hidden = True
        gbLigne.Columns("JournalResto_Id").Hidden = True
        gbLigne.Columns("Jet_Purge").Hidden = Not imgAccoladeRecycle.Visible
        gbLigne.Columns("Tarif_Mnt").Hidden = True

        gbLigne.Columns("Jet_CJ").Width = 60
        gbLigne.Columns("Jet_Purge").Width = 90
        gbLigne.Columns("Jet_Active").Width = 90
        gbLigne.Columns("Jet_Brule").Width = 90
        gbLigne.Columns("Jet_Consomme").Width = 90
        gbLigne.Columns("Jet_Vendu").Width = 90
        gbLigne.Columns("Etab_Nom").Width = 150
        gbLigne.Columns("Prix_Montant").Width = 60
        gbLigne.Columns("Jet_Utilisateur").Width = 50
        gbLigne.Columns("NbRepasRestant").Width = 60
        gbLigne.Columns("Tarif_Num_Tarif").Width = 35

        ' The five date columns share one display format: two-digit day, month and year, then
        ' hours and minutes.
        gbLigne.Columns("Jet_Purge").Format = "dd/MM/yy HH:mm"
        gbLigne.Columns("Jet_Active").Format = "dd/MM/yy HH:mm"
        gbLigne.Columns("Jet_Brule").Format = "dd/MM/yy HH:mm"
        gbLigne.Columns("Jet_Consomme").Format = "dd/MM/yy HH:mm"
        gbLigne.Columns("Jet_Vendu").Format = "dd/MM/yy HH:mm"


        gbLigne.Columns("Jet_CJ").CellAppearance.TextHAlign = HAlign.Center
        gbLigne.Columns("Jet_Purge").CellAppearance.TextHAlign = HAlign.Right
        gbLigne.Columns("Jet_Active").CellAppearance.TextHAlign = HAlign.Right
        gbLigne.Columns("Jet_Brule").CellAppearance.TextHAlign = HAlign.Right
        gbLigne.Columns("Jet_Consomme").CellAppearance.TextHAlign = HAlign.Right
        gbLigne.Columns("Jet_Vendu").CellAppearance.TextHAlign = HAlign.Right
        gbLigne.Columns("Prix_Montant").CellAppearance.TextHAlign = HAlign.Center
        gbLigne.Columns("NbRepasRestant").CellAppearance.TextHAlign = HAlign.Right
        gbLigne.Columns("Tarif_Num_Tarif").CellAppearance.TextHAlign = HAlign.Center

        ' Pyjama (=rayures en alternance)
        grdEditionCJ.Pyjama(gbLigne, "Jet_Cj")
        grdEditionCJ.AutoFitStyle = UltraWinGrid.AutoFitStyle.ExtendLastColumn

    End Sub

    ''' <summary>
    ''' Returns Nothing when the grid has never been filled. Otherwise it returns a copy of the grid
    ''' table, renamed "CartesJetables", so callers can rename or change it without touching the
    ''' grid.
    ''' </summary>
    Private Function EditionCartesJetables() As DataSet

        If grdEditionCJ.DataSource Is Nothing Then
            Return Nothing
        End If

        Dim ds As New DataSet
        ds.Tables.Add(CType(grdEditionCJ.DataSource, DataTable).Copy)
        ds.Tables(0).TableName = "CartesJetables"

        Return ds

    End Function

    ''' <summary>
    ''' Queries the source directly instead of reading the grid. The table name is "Jet_" followed
    ''' by optEditionCJ.Value, so the option values must match a source suffix, such as "Consomme"
    ''' giving Jet_Consomme.
    ''' </summary>
    Private Function EditionCartesJetables_HS() As DataSet

        ' Edite les cartes jetables pour la période locale
        Dim sQuoi As String = String.Empty
        Dim ds As New DataSet
        Dim sTable As String = "Jet_" & optEditionCJ.Value

        sQuoi = "SELECT CJ.Jet_Id, CJ.Etab_Id, CJ.Etab_Nom, CJ.Jet_Cj, "
        sQuoi += "	TSF_Jet.Jet_Active, TSF_Jet.Jet_Brule, "
        sQuoi += "	CJ.Jet_Purge, CJ.Jet_Consomme, CJ.Jet_Vendu, "

        sQuoi += "	CJ.Jet_Utilisateur, "
        ' Unlike the grid reports, the price comes from TSC_Prix as a number, not formatted text,
        ' matched on tariff, quota usage and quota bound.
        sQuoi += "	TSC_Tarif.Tarif_Num_Tarif , FLOAT4(TSC_Prix.Prix_Montant) / 100 AS Prix_Montant, "
        sQuoi += "	TSF_JetDistrib.JetDistrib_Lib "

        sQuoi += "FROM " & sTable & " AS CJ "
        sQuoi += "	INNER JOIN TSF_Jet ON TSF_Jet.Jet_Id = CJ.Jet_Id "
        ' LEFT JOINs keep cards with no quota, tariff, price or distributor; those columns are
        ' then null.
        sQuoi += "	LEFT JOIN TSF_Quota ON TSF_Jet.Jet_Id = TSF_Quota.Jet_Id  "
        sQuoi += "	LEFT JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id "
        sQuoi += "	LEFT JOIN TSC_Prix ON ("
        sQuoi += "		TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "
        sQuoi += "		AND TSF_Quota.Quota_Usage = TSC_Prix.Prix_Usage "
        sQuoi += "		AND TSF_Quota.Quota_Borne = TSC_Prix.Prix_Borne) "
        sQuoi += "	LEFT JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "

        ' Clause WHERE
        sQuoi += "WHERE "

        If cboEditionEtab.Value = 0 Then
            sQuoi += " CJ.Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab() & ") "
        Else
            sQuoi &= " CJ.Etab_Id = " & CLng(cboEditionEtab.Value) & " "
        End If

        ' Here the period always applies and is measured on Jet_Active. The ignore-date and
        ' recycle boxes are not read, so purged cards are included.
        sQuoi += "	AND CJ.Jet_Active >= " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToShortDateString()) & " "
        sQuoi += "	AND CJ.Jet_Active < " & VELRELIA.Conversion.Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToShortDateString()) & " "

        sQuoi += "ORDER BY CJ.Jet_Cj "

        ' Execution de la clause SQL
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sQuoi, "CartesJetables", ds) Then
            Return Nothing
        End If

        ModifDateVente(ds)
        Return ds

    End Function

    Private Sub InitGridEdition()

        grdEditionCJ.Clear()

    End Sub
#End Region

#Region "Onglet Configuration"

    ''' <summary>
    ''' Grants the configuration tab and the distributor buttons under the same right; purging needs
    ''' its own right. The buttons start read-only.
    ''' </summary>
    Private Sub ChargeTabPageConfiguration()

        AccesTab(Droit.DROIT_CJ_ABS_ECART, tabJet.Tabs("Configuration"))

        ' Config tarifaire
        BoutonsJetDistrib.AccesBoutons(Droit.DROIT_CJ_ABS_ECART)

        cmdPurger.AccesBoutons(Droit.DROIT_PURGER)


        BoutonsJetDistrib.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture

        cboConfigEtab.InitTous()

        ' The ConfigCJCommun parameter decides whether the configuration is shared across
        ' establishments; SelectListeJetDistrib reads the same parameter.
        cboConfigEtab.ConfigCommune = CBool(ListParametre("ConfigCJCommun").Parametre_Valeur)
    End Sub

    ''' <summary>
    ''' Fills grdJetDistrib with the distributors, ordered by establishment and then label, and
    ''' formats the grid. A wait cursor is shown during the load.
    ''' </summary>
    Private Sub SelectListeJetDistrib()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        Dim sQuoi As String

        ' Construction du SELECT
        sQuoi = "  SELECT	JetDistrib_Id, "
        sQuoi += "			Etab_Id,"
        sQuoi += "			JetDistrib_Lib"
        sQuoi += " FROM		TSF_JetDistrib "

        ' Clause WHERE
        If cboConfigEtab.Value = 0 OrElse CBool(ListParametre("ConfigCJCommun").Parametre_Valeur) Then
            sQuoi += " WHERE	Etab_Id IN (" & VELRELIA.Global.Autorisation.GetListEtab & ") "
        Else
            sQuoi &= " WHERE	Etab_Id = " & CLng(cboConfigEtab.Value)
        End If

        sQuoi += " ORDER BY	Etab_Id, JetDistrib_Lib "

        ' Repainting is suspended during the fill and the formatting, so the grid is redrawn once
        ' at EndUpdate.
        grdJetDistrib.BeginUpdate()
        ' Exécute la requête
        grdJetDistrib.RempliGrid(sQuoi, True, False, False, False)
        ' Formatage de la Grille
        ModifGridJetDistrib()

        grdJetDistrib.EndUpdate()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

#End Region

End Class
