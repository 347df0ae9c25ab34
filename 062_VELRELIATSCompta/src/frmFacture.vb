' Builds a two-level billing grid: a parent list of hosts with unbilled passages and the total
' each one owes, and a child list of those passages grouped by price line, linked on Hote_Id.
' SelectListeFacture runs both queries with the same filters into one DataSet and binds it.
' ModifGridFacture then sets the captions, hidden columns, dropdown lists and widths.
' SelectVisaNumFacture reads an establishment's invoice settings into spinners and an RTF editor,
' and SelectListeTva fills the VAT combo. Amounts are stored in hundredths and shown divided by
' 100.
Imports System.Resources
Imports System.Globalization.CultureInfo
Imports Microsoft.Win32

Imports VELRELIA.Global
Imports VELRELIA.Global.Controls
Imports VELRELIA.Forms
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.Edition
Imports VELRELIA.EspaceNum
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmFacture
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Holds VAT rates; SelectListeTva fills it with Tva_Taux as the value column.
    ''' </summary>
    Friend WithEvents cboTva As Infragistics.Win.UltraWinGrid.UltraCombo
    ''' <summary>
    ''' Its value "Forfait", "Argent" or "Les2" picks the debit filter added to both billing
    ''' queries.
    ''' </summary>
    Friend WithEvents optFacturerJours As Infragistics.Win.UltraWinEditors.UltraOptionSet
    ''' <summary>
    ''' When checked, both queries also keep journal entries whose act code is 1008, whatever their
    ''' debit.
    ''' </summary>
    Friend WithEvents chkFactureInclureCafeteria As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Resolves column captions from keys of the form "&lt;form name&gt;.&lt;column key&gt;".
    ''' </summary>
    Private rmLibelle As ResourceManager
    ''' <summary>
    ''' Recreated on each invoice read in SelectVisaNumFacture, loaded with the establishment's visa
    ''' text.
    ''' </summary>
    Private WithEvents fEditeurRTF As VELRELIA.Forms.frmEditeurRTF

#Region " Liste Facture "
    ''' <summary>
    ''' Loads hosts ("Hote") and their passages ("Passage") into one DataSet, relates them on
    ''' Hote_Id and binds the result to grdFacture. The two queries must keep the same WHERE clauses
    ''' so that every child row has a parent host.
    ''' </summary>
    Private Sub SelectListeFacture()
        Dim ds As New DataSet
        Dim Req As String

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        req = "  SELECT DISTINCT "
        ' Constant false column that ModifGridFacture turns into the checkbox selection column.
        req = req & "   False::Boolean As Select,"
        req = req & "   TSF_Hote.Hote_Id, "
        req = req & "   TSF_Hote.Hote_EleNom, "
        req = req & "   TSF_Hote.Hote_ElePre, "
        req = req & "   TSF_Hote.Hote_Elecom, "
        req = req & "   TSF_Division.Division_Divcod, "
        req = req & "   TSF_Regime.Regime_Lib, "
        req = req & "   TSF_Hote.Hote_Mode, "
        req = req & "   TSF_Hote.Hote_Carte, "
        ' The effective amount is the journal debit, or the resto tariff when there is no debit.
        ' For example, a null debit with a tariff of 450 counts as 450. The sum stays numeric so
        ' it can be computed with, and the next column formats it.
        req = req & "   SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif)) AS Mnt_A_Regler_Num, "
        ' Divides hundredths by 100 for display, so 450 becomes 4.50, using the locale decimal
        ' separator (D in TO_CHAR).
        req = req & "   TO_CHAR(COALESCE(SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif)),0)::float8/100, '999999D99') As Mnt_A_Regler, "
        req = req & "   TSF_HoteInfos.HoteInfos_Erenom, "
        req = req & "   TSF_HoteInfos.HoteInfos_Erepre, "
        req = req & "   TSF_HoteInfos.HoteInfos_Ereadr1, "
        req = req & "   TSF_HoteInfos.HoteInfos_Ereadr2, "
        req = req & "   TSF_HoteInfos.HoteInfos_Erecld, "
        req = req & "   TSF_HoteInfos.HoteInfos_Erelcom "
        req = req & " FROM TSF_Hote "
        ' Inner joins keep only hosts with at least one journal entry that has a resto line.
        req = req & "   INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        req = req & "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
        req = req & "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        req = req & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        req = req & "   LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        req = req & " WHERE TSC_Journal.Journal_Passage_Ok "

        ' "Forfait" keeps entries with no debit and "Argent" keeps entries with a debit. "Les2"
        ' adds no condition. The parentheses stop the optional cafeteria OR from escaping the
        ' surrounding AND chain.
        Select Case optFacturerJours.Value
            Case "Forfait"
                req = req & " AND (" & CStr(IIf(chkFactureInclureCafeteria.Checked, "TSC_Journal.Journal_Acte = " & 1008 & " OR ", ""))
                req = req & "TSC_Journal.Journal_Mnt_Debit IS Null) "
            Case "Argent"
                req = req & " AND (" & CStr(IIf(chkFactureInclureCafeteria.Checked, "TSC_Journal.Journal_Acte = " & 1008 & " OR ", ""))
                req = req & "TSC_Journal.Journal_Mnt_Debit IS NOT Null) "
            Case "Les2"

        End Select

        ' Only passages not yet attached to an invoice can be billed.
        req = req & "   AND TSC_JournalResto.Facture_Id IS Null "

        ' Shared screen filters, plus the host filter when it is active; the child query appends
        ' the same ones.
        req = req & RequeteWhere("")
        If filterHoteFacture.Checked Then
            req = req & filterHoteFacture.WhereValue
        End If

        req = req & " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Elecom, TSF_Division.Division_Divcod, "
        req = req & "   TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, "
        req = req & "   TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, TSF_HoteInfos.HoteInfos_Ereadr1, "
        req = req & "   TSF_HoteInfos.HoteInfos_Ereadr2, TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom "
        req = req & " ORDER BY TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_Id "

        If BDD.ExecuteSelect(req, "Hote", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' A cancellation during the first query resets the grid instead of binding partial
            ' data.
            If TraitementAnnule Then
                InitGridFacture()
                Exit Sub
            End If

            'Lecture de l'ensemble des passages
            Dim dr As DataRelation

            ' Child rows hold one line per host, division, regime, act, usage, label and effective
            ' price. Each line has a passage count and its total, so 3 passages at 450 give
            ' NbPassages 3 and Mnt_A_Regler 13.50.
            req = "  SELECT TSF_Hote.Hote_Id, "
            ' Division here comes from the journal entry, not from the host as in the parent
            ' query, and null becomes an empty string.
            req = req & "   COALESCE(TSC_Journal.Division_Divcod,'') as Division_Divcod, Regime_Lib, "
            req = req & "   Journal_Acte, "
            req = req & "   Journal_Usage, "
            ' The label gains " (aides déduites)" when the effective amount differs from the
            ' tariff. For example, a debit of 300 against a tariff of 450 shows the label with
            ' this suffix.
            req = req & "   (JournalResto_Lib_Tarif || CASE COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0) <> JournalResto_Mnt_Tarif WHEN True THEN ' (aides déduites)' ELSE '' END ) AS JournalResto_Lib_Tarif, "
            req = req & "   TO_CHAR(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0)::float8/100, '999999D99') As Tarif_A_Regler, "
            req = req & "   COUNT(JournalResto_Id) AS NbPassages, "
            req = req & "   SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0)) AS Mnt_A_Regler_Num, "
            req = req & "   TO_CHAR(SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0))::float8/100, '999999D99') As Mnt_A_Regler "
            req = req & " FROM TSC_Journal "
            req = req & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
            req = req & "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
            req = req & "   LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSC_Journal.Regime_Id "
            req = req & " WHERE TSC_Journal.Journal_Passage_Ok "

            Select Case optFacturerJours.Value
                Case "Forfait"
                    req = req & " AND (" & CStr(IIf(chkFactureInclureCafeteria.Checked, "TSC_Journal.Journal_Acte = " & 1008 & " OR ", ""))
                    req = req & "TSC_Journal.Journal_Mnt_Debit IS Null) "
                Case "Argent"
                    req = req & " AND (" & CStr(IIf(chkFactureInclureCafeteria.Checked, "TSC_Journal.Journal_Acte = " & 1008 & " OR ", ""))
                    req = req & "TSC_Journal.Journal_Mnt_Debit IS NOT Null) "
                Case "Les2"

            End Select

            req = req & "   AND TSC_JournalResto.Facture_Id IS Null "

            req = req & RequeteWhere("")
            If filterHoteFacture.Checked Then
                req = req & filterHoteFacture.WhereValue
            End If

            ' Grouping on the COALESCE expression keeps passages with different effective prices
            ' on separate lines.
            req = req & " GROUP BY TSF_Hote.Hote_Id, Division_Divcod, Regime_Lib, TSC_Journal.Journal_Acte, Journal_Usage, JournalResto_Lib_Tarif, COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif, 0), JournalResto_Mnt_Tarif "
            req = req & " ORDER BY Division_Divcod, Regime_Lib, Journal_Acte, Journal_Usage, JournalResto_Lib_Tarif "
            If BDD.ExecuteSelect(req, "Passage", ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' A DataRelation also adds a foreign-key constraint by default, so a Passage row
                ' whose Hote_Id is absent from Hote would be rejected.
                dr = New DataRelation("relA", ds.Tables("Hote").Columns("Hote_Id"), _
                ds.Tables("Passage").Columns("Hote_Id"))
                ds.Relations.Add(dr)

                ' Completer les grids avec les donnees
                grdFacture.BeginUpdate()
                ' With the relation in the DataSet, Bands(0) shows hosts and Bands(1) shows their
                ' passages.
                grdFacture.DataSource = ds
                grdFacture.DataBind()

                ' Clearing grid sorts keeps the ORDER BY order of each query.
                grdFacture.Bands(0).SortedColumns.Clear()
                grdFacture.Bands(1).SortedColumns.Clear()

                If TraitementAnnule Then
                    InitGridFacture()
                    Exit Sub
                End If

                ' Runs inside BeginUpdate/EndUpdate so the layout changes repaint once.
                ModifGridFacture()

                grdFacture.EndUpdate()
            End If
        End If

        ' Ends the processing state that TraitementAnnule reports on.
        StopTraitement()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Lays out both bands by column key. Each key must match a SQL alias from SelectListeFacture,
    ''' or the Columns(...) lookup fails.
    ''' </summary>
    Private Sub ModifGridFacture()

        Dim o As UltraGridColumn
        Dim b(1) As UltraGridBand

        b(0) = grdFacture.Bands(0)
        b(1) = grdFacture.Bands(1)

        ' Removes unbound columns left from an earlier binding before the captions and layout are
        ' reapplied.
        b(0).Columns.ClearUnbound()
        b(1).Columns.ClearUnbound()

        ' Parametre les libelles de colonnes
        For Each o In b(0).Columns
            o.Header.Caption = rmLibelle.GetString(Me.Name & "." & o.Key)
        Next
        For Each o In b(1).Columns
            o.Header.Caption = rmLibelle.GetString(Me.Name & "." & o.Key)
        Next

        ' Marks "Select" as the grid's selection column and rebinds so it takes effect.
        grdFacture.ColonneSelect = "Select"
        grdFacture.SetSelectColonne("Select")
        grdFacture.DataBind()

        'Colonnes invisibles
        b(0).Columns("Hote_Id").Hidden = True
        b(0).Columns("Hote_Mode").Hidden = True
        b(0).Columns("HoteInfos_Erenom").Hidden = True
        b(0).Columns("HoteInfos_Erepre").Hidden = True
        b(0).Columns("HoteInfos_Ereadr1").Hidden = True
        b(0).Columns("HoteInfos_Ereadr2").Hidden = True
        b(0).Columns("HoteInfos_Erecld").Hidden = True
        b(0).Columns("HoteInfos_Erelcom").Hidden = True
        b(0).Columns("Mnt_A_Regler_Num").Hidden = True

        b(1).Columns("Hote_Id").Hidden = True
        b(1).Columns("Mnt_A_Regler_Num").Hidden = True
        ' The act column shows only when application 3 of ListAppli is active.
        b(1).Columns("Journal_Acte").Hidden = Not ListAppli(3).IsActivate()
        'Colonnes Liste
        b(0).Columns("Hote_Mode").ValueList = ListeMode()
        b(0).Columns("Hote_Mode").Style = ColumnStyle.DropDownList
        b(0).Columns("Hote_Mode").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        b(0).Columns("Hote_Elecom").ValueList = ListeTypeHote()
        b(0).Columns("Hote_Elecom").Style = ColumnStyle.DropDownList
        b(0).Columns("Hote_Elecom").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        b(1).Columns("Journal_Acte").ValueList = ListeActe()
        b(1).Columns("Journal_Acte").Style = ColumnStyle.DropDownList
        b(1).Columns("Journal_Acte").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        b(1).Columns("Journal_Usage").ValueList = ListeUsage(Appli.Tournee)
        b(1).Columns("Journal_Usage").Style = ColumnStyle.DropDownList
        b(1).Columns("Journal_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate


        'Divers propriétés
        grdFacture.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdFacture.AllowColSizing = AllowColSizing.Free

        ' Equal minimum, maximum and width fix the checkbox column at 30 pixels.
        b(0).Columns("Select").MinWidth = 30
        b(0).Columns("Select").MaxWidth = 30
        b(0).Columns("Select").Width = 30
        b(0).Columns("Hote_EleNom").Width = 110
        b(0).Columns("Hote_ElePre").Width = 110
        b(0).Columns("Division_Divcod").Width = 80
        b(0).Columns("Hote_Elecom").Width = 80
        b(0).Columns("Hote_Mode").Width = 80
        b(0).Columns("Regime_Lib").Width = 80
        b(0).Columns("Hote_Carte").Width = 80
        b(0).Columns("Mnt_A_Regler").Width = 110

        b(1).Columns("Division_Divcod").Width = 80
        b(1).Columns("Regime_Lib").Width = 80
        b(1).Columns("Journal_Acte").Width = 100
        b(1).Columns("Journal_Usage").Width = 110
        b(1).Columns("JournalResto_Lib_Tarif").Width = 150
        b(1).Columns("Tarif_A_Regler").Width = 85
        b(1).Columns("NbPassages").Width = 80
        b(1).Columns("Mnt_A_Regler").Width = 110

        ' Numeric-looking columns are right-aligned, although the amounts arrive as TO_CHAR text.
        b(0).Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        b(0).Columns("Mnt_A_Regler").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        b(1).Columns("Tarif_A_Regler").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        b(1).Columns("NbPassages").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        b(1).Columns("Mnt_A_Regler").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        grdFacture.Pyjama()

    End Sub

#End Region

    ''' <summary>
    ''' Reads the invoice settings of establishment Etab_Id. When bFacture is True it fills the
    ''' invoice delay, invoice number and visa editor. Otherwise it fills only the payment delay. A
    ''' non-positive id returns before any query.
    ''' </summary>
    Private Sub SelectVisaNumFacture(ByVal Etab_Id As Integer, ByVal bFacture As Boolean)
        Dim req As String

        If Etab_Id <= 0 Then Exit Sub
        Dim ds As New DataSet
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)

        req = "SELECT EtabCompta_Num_Fact, EtabCompta_Visa_Fact, EtabCompta_Delai_Exig "
        req = req & " FROM TSC_EtabCompta "
        ' Etab_Id is an Integer, so it is concatenated as digits.
        req = req & " WHERE Etab_Id = " & Etab_Id.ToString

        If BDD.ExecuteSelect(req, "NumFacture", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf bFacture Then
            ' Null columns fall back to a delay of 10 and an invoice number of 1.
            spnDelaiExigFacture.Value = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("EtabCompta_Delai_Exig")), 10, ds.Tables(0).Rows(0).Item("EtabCompta_Delai_Exig"))
            spnNumFacture.Value = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("EtabCompta_Num_Fact")), 1, ds.Tables(0).Rows(0).Item("EtabCompta_Num_Fact"))

            ' A null visa becomes an empty string before it reaches the new editor.
            fEditeurRTF = New frmEditeurRTF(CStr(VELRELIA.Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("EtabCompta_Visa_Fact"), VELRELIA.Conversion.Convert.RetourDbNull.ChaineVide)))
        Else
            ' The payment path uses the same delay column and default, but a different spinner.
            spnDelaiExigReglement.Value = IIf(IsDBNull(ds.Tables(0).Rows(0).Item("EtabCompta_Delai_Exig")), 10, ds.Tables(0).Rows(0).Item("EtabCompta_Delai_Exig"))
        End If

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

    ''' <summary>
    ''' Fills cboTva with every VAT rate in Tva_Id order, plus an extra "Aucune" entry with code 0.
    ''' Rates are stored in hundredths, so 2000 is shown as 20.00 %.
    ''' </summary>
    Private Sub SelectListeTva()
        Dim Req As String

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Sablier)
        Req = "SELECT Tva_Taux, TO_CHAR(Tva_Taux::float8 / 100,'9999D99 %') AS Tva_Lib "
        Req = Req & "FROM TSC_Tva "
        Req = Req & "ORDER BY TSC_Tva.Tva_Id "

        ' Remplir pour annee non ferme
        Dim aItem As Item
        Dim a As New ArrayList

        ' Extra entry handed to RempliCombo alongside the query rows, giving a zero-rate choice
        ' that is not stored in TSC_Tva.
        aItem = New Item
        aItem.Code = CStr(0)
        aItem.Libelle = "Aucune"
        a.Add(aItem)

        RempliCombo(Req, cboTva, "Tva_Taux", "Tva_Lib", a)
        ' Selects the first row by default when the combo is not empty.
        If cboTva.Rows.Count > 0 Then cboTva.SelectedRow = cboTva.Rows(0)
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

End Class
