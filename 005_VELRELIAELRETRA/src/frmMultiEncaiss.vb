' Loads a set of créance rows, chosen by a comma-separated id list, into grdCreance so the user
' can enter an encaissement for each one and then apply them all in a single database transaction.
' Each row carries an amount, cheque number, tireur, paying establishment, compensation place and
' detail, which the user can type or copy from the header controls with cmdPropager. cmdAppliquer
' validates the grid and runs AppliquerEncaissMultiple through StartTraitement. That method writes
' journal movements for each row and marks processed rows with Encaiss_Applique, which a grid
' filter then hides. lstCreance must be set before the form loads, Periode_Id is recorded with the
' batch history, and lstCreanceModifiee reports the rows that were applied.
Imports VELRELIA.Global
Imports VELRELIA.Message
Imports VELRELIA.Validation
Imports VELRELIA.Forms
Imports VELRELIA.Conversion

Public Class frmMultiEncaiss
    ''' <summary>
    ''' Comma-separated créance ids, read once by SelectListeCreance during Load; any piece that
    ''' does not parse as a Long is dropped.
    ''' </summary>
    Private _lstCreance As String
    Public Property lstCreance() As String
        Get
            Return _lstCreance
        End Get
        Set(ByVal Value As String)
            _lstCreance = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays -1 unless the caller sets it, and is passed unchanged to InsertSaisieMultipleHisto
    ''' once a batch has been processed.
    ''' </summary>
    Private _Periode_Id As Integer = -1
    Public Property Periode_Id() As Integer
        Get
            Return _Periode_Id
        End Get
        Set(ByVal Value As Integer)
            _Periode_Id = Value
        End Set
    End Property

    Private _lstCreanceModifiee As String = String.Empty
    ''' <summary>
    ''' Rebuilt on every read by scanning grdCreance.Rows, filtered-out rows included, for rows
    ''' whose Encaiss_Applique flag was set by AppliquerEncaissMultiple; for example, applied rows
    ''' 12 and 15 give "12,15", and no applied rows give "".
    ''' </summary>
    Public ReadOnly Property lstCreanceModifiee() As String
        Get
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            _lstCreanceModifiee = ""
            For Each row In grdCreance.Rows
                If CBool(row.Cells("Encaiss_Applique").Value) Then
                    ' The comma is added only between ids, so the list never starts or ends with
                    ' one.
                    If _lstCreanceModifiee.Length > 0 Then _lstCreanceModifiee += ","
                    _lstCreanceModifiee &= row.Cells("Creance_Id").Value
                End If
            Next
            Return _lstCreanceModifiee
        End Get
    End Property

    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the grid column captions in ModifGridCreance, looked up under the key form name +
    ''' "." + column key.
    ''' </summary>
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' SelectListeCreance has to run first because SelectListeMoyPaiement filters payment accounts
    ''' by the establishments of the loaded rows; both combos then get value 0, which is the blank
    ''' entry inserted at index 0 by ListEtabPayeur and ListLieuCompensation.
    ''' </summary>
    Private Sub frmMultiEncaiss_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        SelectListeCreance()
        SelectListeMoyPaiement()

        VELRELIA.Global.Controls.RempliCombo(ListEtabPayeur(), cboEtabPayeur)
        cboEtabPayeur.Value = 0

        VELRELIA.Global.Controls.RempliCombo(ListLieuCompensation(), cboLieuCompens)
        cboLieuCompens.Value = 0

        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks up to four Yes/No/Cancel questions in a fixed order: amount, paying establishment,
    ''' compensation place, detail. Yes writes that value into every grid row, No skips only that
    ''' field, and Cancel at any step restores the table as it was before the click, which also
    ''' undoes fields already copied during this click.
    ''' </summary>
    Private Sub cmdPropager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPropager.Click

        If Not IsSaisieValideInfos() Then Exit Sub

        ' The copy is taken before any cell changes, so the Annuler label can bring back the exact
        ' state from before the click.
        Dim dtBackup As DataTable = DirectCast(grdCreance.DataSource, DataTable).Copy
        Dim rep As DialogResult
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        'Dans le cas où un montant a été défini pour l'encaissement
        If optMntfixe.Checked Then
            ' The question shows the visible row count, while the loop below writes to each row of
            ' grdCreance.Rows.
            rep = msgBox.Show("Voulez-vous propager le montant de " & txtMontant.Value & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol() & " aux " & grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If rep = Windows.Forms.DialogResult.Yes Then
                For Each row In grdCreance.Rows
                    row.Cells("MntEncaiss").Value = txtMontant.Value
                Next
            ElseIf rep = Windows.Forms.DialogResult.Cancel Then
                GoTo Annuler
            End If
        Else
            rep = msgBox.Show("Voulez-vous propager un montant égal au reste dû des " & grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If rep = Windows.Forms.DialogResult.Yes Then
                For Each row In grdCreance.Rows
                    ' A negative Solde is an amount still owed, so its opposite is used and
                    ' clamped at zero; for example, Solde -45.50 gives 45.50, and Solde 12 gives
                    ' 0.
                    row.Cells("MntEncaiss").Value = Math.Max(0, -row.Cells("Solde").Value)
                Next
            ElseIf rep = Windows.Forms.DialogResult.Cancel Then
                GoTo Annuler
            End If
        End If

        ' This question and the later ones are asked whatever the answer about the amount was,
        ' unless that answer was Cancel.
        rep = msgBox.Show("Voulez-vous propager l'établissement payeur '" & cboEtabPayeur.Text & "' aux " & grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If rep = Windows.Forms.DialogResult.Yes Then
            For Each row In grdCreance.Rows
                row.Cells("EtabPayeur_Id").Value = cboEtabPayeur.Value
            Next
        ElseIf rep = Windows.Forms.DialogResult.Cancel Then
            GoTo Annuler
        End If

        rep = msgBox.Show("Voulez-vous propager le lieu de compensation '" & cboLieuCompens.Text & "' aux " & grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If rep = Windows.Forms.DialogResult.Yes Then
            For Each row In grdCreance.Rows
                row.Cells("LieuCompens_Id").Value = cboLieuCompens.Value
            Next
        ElseIf rep = Windows.Forms.DialogResult.Cancel Then
            GoTo Annuler
        End If

        rep = msgBox.Show("Voulez-vous propager le libellé '" & txtDetail.Text & "' aux " & grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        If rep = Windows.Forms.DialogResult.Yes Then
            For Each row In grdCreance.Rows
                row.Cells("Detail").Value = txtDetail.Text
            Next
            ' Yes on the last question keeps all the copied values and leaves before the restore
            ' code; No does the same at the Else branch.
            Exit Sub
        ElseIf rep = Windows.Forms.DialogResult.Cancel Then
            GoTo Annuler
        Else
            Exit Sub
        End If
' Reached only through the GoTo statements taken on Cancel; rebinding to the backup copy throws
' away every change this click made to the cells.
Annuler:
        grdCreance.DataSource = dtBackup
        grdCreance.DataBind()

    End Sub

    ''' <summary>
    ''' Counts the rows that will actually be processed, asks for confirmation, warns again when
    ''' some of them are au contentieux, and then hands the work to AppliquerEncaissMultiple, which
    ''' reports progress on the grid's own progress bar.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAppliquer.Click

        If Not IsSaisieValideGrid() Then Exit Sub

        Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.AttenteTraitement)
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim nb As Integer = 0
        Dim nbEnContentieux As Integer = 0
        For Each row In grdCreance.Rows
            ' Uses the same test as AppliquerEncaissMultiple (not filtered, not hidden, amount
            ' above zero), so the number shown matches the number of encaissements that will be
            ' written.
            If Not row.IsFilteredOut AndAlso Not row.Hidden AndAlso row.Cells("MntEncaiss").Value > 0 Then
                nb += 1
                If row.Cells("Creance_Contentieux").Value = True Then nbEnContentieux += 1
            End If
        Next

        If msgBox.Show("Vous êtes sur le point d'effectuer un encaissement sur " & nb & " créances." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If nbEnContentieux > 0 Then
                If msgBox.Show("ATTENTION : parmi les " & nb & " encaissements à effectuer, " & nbEnContentieux & " le sont sur des créances qui sont au contentieux." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                    Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                    Exit Sub
                End If
            End If

            StartTraitement(AddressOf AppliquerEncaissMultiple, grdCreance.ProgressBar)
            ' Applied rows become filtered out, which changes the set of visible establishments,
            ' so the payment-account list is queried again.
            SelectListeMoyPaiement()
        End If
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFermer.Click
        ' Any answer other than Yes keeps the form open.
        If msgBox.Show("Confirmez-vous la fermeture de cette fenêtre ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Me.Close()
    End Sub

    '---------------------------
    '  FONCTIONS PRIVEES
    '---------------------------
    Private Function ListEtabPayeur() As Infragistics.Win.ValueList
        ' Builds the list of active paying establishments sorted by label, used both for
        ' cboEtabPayeur and for the EtabPayeur_Id grid column; each call runs the query again.
        Dim valueList As New Infragistics.Win.ValueList
        Dim strSql As String
        Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.AttenteBDD)
        strSql = "SELECT EtabPayeur_Id, EtabPayeur_Lib "
        strSql += "FROM TSC_EtabPayeur "
        strSql += "WHERE EtabPayeur_Actif "
        strSql += "ORDER BY EtabPayeur_Lib "
        valueList = VELRELIA.Global.Controls.RempliValueList(strSql, "EtabPayeur_Id", "EtabPayeur_Lib")
        ' Inserts at index 0 an item with data value 0 and a blank display text, so a value of 0
        ' means that no establishment is chosen.
        valueList.ValueListItems.Insert(0, 0, " ")
        Windows.Forms.Cursor.Current = Affichage.Curseur()
        Return valueList
    End Function

    ''' <summary>
    ''' Same pattern as ListEtabPayeur for the active compensation places, again with a blank item
    ''' of value 0 at the top.
    ''' </summary>
    Private Function ListLieuCompensation() As Infragistics.Win.ValueList
        Dim valueList As New Infragistics.Win.ValueList
        Dim strSql As String
        Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.AttenteBDD)
        strSql = "SELECT LieuCompens_Id, LieuCompens_Lib "
        strSql += "FROM TSC_LieuCompens "
        strSql += "WHERE LieuCompens_Actif "
        strSql += "ORDER BY LieuCompens_Lib "
        valueList = VELRELIA.Global.Controls.RempliValueList(strSql, "LieuCompens_Id", "LieuCompens_Lib")
        valueList.ValueListItems.Insert(0, 0, " ")
        Windows.Forms.Cursor.Current = Affichage.Curseur()
        Return valueList
    End Function

    ''' <summary>
    ''' Fills cboMoyPaiement with accounts that have a TSC_MoyPaiement entry, labelled "Compte_Lib -
    ''' Compte_Cpt_Affect". When rows are visible, an account is kept only if it is linked through
    ''' TSC_CompteEtab to every distinct establishment among those rows. For example, visible rows
    ''' from establishments 3 and 7 give the list "3,7" and the count 2, so an account linked only
    ''' to 3 counts 1 and is left out. With no visible rows, any account linked to at least one
    ''' authorised establishment is kept.
    ''' </summary>
    Private Sub SelectListeMoyPaiement()
        Dim iNbEtabGrid As Integer = 0
        Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.AttenteBDD)
        Dim strSql As String
        strSql = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        strSql += "FROM TSC_MoyPaiement "
        strSql += "	INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        strSql += " WHERE      (SELECT COUNT(DISTINCT TSC_CompteEtab.Etab_Id) "
        strSql += "             FROM TSC_CompteEtab "
        strSql += "             WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' GetListeEtab must run before iNbEtabGrid is read on the next line, because it sets that
        ' count ByRef.
        If grdCreance.Rows.VisibleRowCount > 0 Then
            strSql += "               AND TSC_CompteEtab.Etab_Id IN (" & GetListeEtab(iNbEtabGrid) & ") "
            strSql += "           ) = " & iNbEtabGrid
        Else
            strSql += "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            strSql += "           ) > 0 "
        End If
        strSql += " ORDER BY Compte_Cpt_Affect "

        ' Remembers the current selection before the combo is refilled, then selects it again only
        ' if that account is still among the new items.
        Dim Compte_Id As Integer = 0
        If Not cboMoyPaiement.Value Is Nothing Then Compte_Id = cboMoyPaiement.Value
        VELRELIA.Global.Controls.RempliCombo(strSql, cboMoyPaiement, "Compte_Id", "Lib")
        If Not Compte_Id = 0 Then
            Dim item As Infragistics.Win.ValueListItem
            For Each item In cboMoyPaiement.Items
                If item.DataValue = Compte_Id Then
                    cboMoyPaiement.Value = Compte_Id
                    Exit For
                End If
            Next item
        End If
        Windows.Forms.Cursor.Current = Affichage.Curseur()
    End Sub

    ''' <summary>
    ''' Returns the distinct Etab_Id values of the visible, non-filtered rows as a comma list and
    ''' sets their count through iNbEtabGrid. To test for a duplicate, the list is wrapped in
    ''' asterisks and each comma becomes "*,*", so every id sits between asterisks and "*1*" cannot
    ''' match inside "12"; for example, "12,5" becomes "*12*,*5*", so the search for "*5*" succeeds
    ''' and the search for "*1*" fails.
    ''' </summary>
    Private Function GetListeEtab(ByRef iNbEtabGrid As Integer) As String
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim strGetListeEtab As String = ""
        ' The count is reset here because it is passed ByRef and the caller may pass a variable
        ' that already holds a value.
        iNbEtabGrid = 0
        For Each row In grdCreance.Rows
            If Not row.IsFilteredOut AndAlso Not row.Hidden Then
                If Not ("*" & strGetListeEtab & "*").Replace(",", "*,*").Contains("*" & row.Cells("Etab_Id").Value & "*") Then
                    If strGetListeEtab.Length > 0 Then strGetListeEtab += ","
                    strGetListeEtab &= row.Cells("Etab_Id").Value
                    iNbEtabGrid += 1
                End If
            End If
        Next
        Return strGetListeEtab
    End Function

    ''' <summary>
    ''' Builds the tireur choices for one host, whose data values are 0, 1, 2… in the order added,
    ''' with upper-cased names as display text. The tireur of the host's most recent journal
    ''' encaissement comes first, then the two names from HoteInfos, then the host's own name, and
    ''' names already present are skipped. It also sets the ByRef paying establishment and
    ''' compensation place from that last encaissement, and leaves them untouched when there is
    ''' none. If a query fails, an error is shown and the list built so far is returned.
    ''' </summary>
    Private Function SelectListeTireur(ByVal _HoteId As Integer, ByRef _EtabPayeur_Id As Integer, ByRef _LieuCompens_Id As Integer) As Infragistics.Win.ValueList
        Dim ListValue As New Infragistics.Win.ValueList
        Dim strNomComplet As String = ""
        Dim strValue As String = ""
        Dim ds As DataSet
        Dim strSQL As String = "" & _
        "  SELECT	Hote_Elenom," & _
        "			Hote_Elepre," & _
        "			HoteInfos_Erenom," & _
        "			HoteInfos_Erepre," & _
        "			HoteInfos_Erenom_Bis," & _
        "			HoteInfos_Erepre_Bis" & _
        " FROM		TSF_Hote" & _
        " LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id" & _
        " WHERE		TSF_Hote.Hote_Id = " & _HoteId

        ' Both queries fill the same DataSet; "Hote" is added first, which is why ds.Tables(0)
        ' refers to it further down.
        ds = New DataSet
        If Not BDD.ExecuteSelect(strSQL, "Hote", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ListValue
        End If

        'Récup du tireur de la dernière vente de la créance
        strSQL = " SELECT JournalEncaiss_Tireur, JournalEncaiss_Etab_Payeur, JournalEncaiss_Lieu_Compens, Compte_Id"
        strSQL += " FROM TSC_JournalEncaiss"
        strSQL += "	INNER JOIN TSC_Journal ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id"
        strSQL += " WHERE TSC_Journal.Hote_Id = " & _HoteId
        strSQL += " ORDER BY Journal_Date_Heure DESC "
        strSQL += " LIMIT 1 "
        If Not BDD.ExecuteSelect(strSQL, "LastVente", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ListValue
        End If
        ' When a previous encaissement exists, its tireur becomes item 0, which ModifGridCreance
        ' selects by setting the cell to 0.
        If ds.Tables("LastVente").Rows.Count > 0 Then
            strValue = ds.Tables("LastVente").Rows(0).Item("JournalEncaiss_Tireur").ToString.ToUpper
            strNomComplet = strValue + ","
            ListValue.ValueListItems.Add(ListValue.ValueListItems.Count, strValue)
            _EtabPayeur_Id = GetEtabPayeurId(ds.Tables("LastVente").Rows(0).Item("JournalEncaiss_Etab_Payeur"), "", 0, False)
            _LieuCompens_Id = GetLieuCompensId(ds.Tables("LastVente").Rows(0).Item("JournalEncaiss_Lieu_Compens"), False)
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            With ds.Tables(0).Rows(0)
                'BOURSIER 1
                If Not IsDBNull(.Item("HoteInfos_Erenom")) AndAlso .Item("HoteInfos_Erenom") <> "" Then
                    strValue = (.Item("HoteInfos_Erenom") & " " & .Item("HoteInfos_Erepre")).ToString.ToUpper
                    ' strNomComplet keeps every name added so far, each followed by a comma, and
                    ' is searched to avoid adding the same name twice.
                    If strNomComplet.IndexOf(strValue + ",") = -1 Then
                        ListValue.ValueListItems.Add(ListValue.ValueListItems.Count, strValue)
                        strNomComplet += strValue & ","
                    End If
                End If
                'BOURSIER 2
                If Not IsDBNull(.Item("HoteInfos_Erenom_Bis")) AndAlso .Item("HoteInfos_Erenom_Bis") <> "" Then
                    strValue = (.Item("HoteInfos_Erenom_Bis") & " " & .Item("HoteInfos_Erepre_Bis")).ToString.ToUpper
                    If strNomComplet.IndexOf(strValue + ",") = -1 Then
                        ListValue.ValueListItems.Add(ListValue.ValueListItems.Count, strValue)
                        strNomComplet += strValue & ","
                    End If
                End If
                'HOTE
                strValue = (.Item("Hote_Elenom") & " " & .Item("Hote_Elepre")).ToString.ToUpper
                ' The host's name is added last, so it is item 0 only when no previous tireur and
                ' no HoteInfos name was found.
                If strNomComplet.IndexOf(strValue) = -1 Then
                    ListValue.ValueListItems.Add(ListValue.ValueListItems.Count, strValue)
                    strNomComplet += strValue & ","
                End If
            End With
        End If
        Return ListValue
    End Function

#Region "RempliGrid"

    ''' <summary>
    ''' Loads the créances to edit. Besides the stored data, the query returns constant columns
    ''' (Encaiss_Applique false, MntEncaiss 0, blank text, null ids) that serve as the editable
    ''' input for each row. Solde is SoldeCreance divided by 100, so a stored -4550 is shown as
    ''' -45.5. Rows are limited to the parsed ids and to the establishments returned by
    ''' Autorisation.GetListEtab.
    ''' </summary>
    Private Sub SelectListeCreance()
        Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.AttenteBDD)
        fMain.ProgressBar.Position = 0
        fMain.ProgressBar.Visible = True
        'Remplissage de la grille
        Dim strSql_Select As String = "  SELECT ELRETRA_Creance.Creance_Id, Creance_Contentieux, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, " & _
        "   COALESCE(TSF_Division.Division_Divcod,'') AS Division_Divcod, " & _
        "   TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, " & _
        "   ELRETRA_Creance.Etab_Id, " & _
        "   Float8(CreanceSolde.SoldeCreance)/100 AS Solde, " & _
        "   False::boolean AS Encaiss_Applique, " & _
        "   0::float8 AS MntEncaiss, ''::varchar(50) AS NumChq, ''::varchar(50) AS Tireur, " & _
        "   Null::numeric AS EtabPayeur_Id, Null::numeric AS LieuCompens_Id, ''::varchar(50) AS Detail " & _
        " FROM ELRETRA_Creance " & _
        "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id " & _
        "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id " & _
        "   INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & _
        "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "

        'Test d'autorisation
        Dim lstIds As New List(Of String)
        ' Concatenating with "" turns a Nothing list into an empty string before Split; the ids
        ' are rebuilt from parsed Longs, so "12, 15,abc" gives the IN list "12,15".
        For Each strId As String In ("" & _lstCreance).Split(","c)
            Dim lId As Long
            If Long.TryParse(strId.Trim, lId) Then lstIds.Add(lId.ToString)
        Next
        strSql_Select += " WHERE ELRETRA_Creance.Creance_Id IN (" & String.Join(",", lstIds.ToArray) & ") "
        strSql_Select += "   AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

        strSql_Select += " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id, Creance_Id "

        ' The fill and the whole layout in ModifGridCreance run between BeginUpdate and EndUpdate,
        ' so the grid redraws once at the end.
        grdCreance.BeginUpdate()
        grdCreance.RempliGrid(strSql_Select, True, False, False, False)
        ModifGridCreance()
        grdCreance.EndUpdate()

        fMain.ProgressBar.Visible = False
        ' Called after the grid is filled so that the establishment filter in the payment-account
        ' query sees the loaded rows.
        SelectListeMoyPaiement()
        Windows.Forms.Cursor.Current = Affichage.Curseur()
    End Sub

    ''' <summary>
    ''' Sets the captions, hidden columns, editors, colours and widths, then goes through every row
    ''' to give it its own tireur list and default payer and compensation values. Rows au
    ''' contentieux are painted red, and the main progress bar advances as rows are processed.
    ''' </summary>
    Private Sub ModifGridCreance()
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdCreance.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        'Affectation des libellés des colonnes (dans la band 0 par défaut)
        For Each col In Band.Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next col
        'Affectation des propriétés des colonnes
        grdCreance.ModeEdit = VELRELIA.ControlsLook.ModeEdit.CellEdit

        Band.Columns("Creance_Id").Hidden = True
        Band.Columns("Creance_Contentieux").Hidden = True
        Band.Columns("Hote_Id").Hidden = True
        Band.Columns("Etab_Id").Hidden = True
        Band.Columns("Regime_Lib").Hidden = True
        Band.Columns("Hote_Mode").Hidden = True
        Band.Columns("Encaiss_Applique").Hidden = True

        Band.Columns("Solde").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        Band.Columns("MntEncaiss").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        ' The input mask allows three integer digits and two decimals, and together with MaxValue
        ' it caps each row's amount at 999.99.
        Band.Columns("MntEncaiss").MaskInput = "nnn.nn"

        Band.Columns("MntEncaiss").MaxValue = 999.99

        Band.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("MntEncaiss").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        Band.Columns("EtabPayeur_Id").ValueList = ListEtabPayeur()
        Band.Columns("EtabPayeur_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Band.Columns("EtabPayeur_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        Band.Columns("LieuCompens_Id").ValueList = ListLieuCompensation()
        Band.Columns("LieuCompens_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        Band.Columns("LieuCompens_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        Band.Columns("Tireur").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        Band.Columns("Tireur").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        Band.Columns("Hote_EleNom").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Band.Columns("Hote_ElePre").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Band.Columns("Division_Divcod").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Band.Columns("Regime_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Band.Columns("Hote_Mode").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Band.Columns("Solde").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Band.Columns("MntEncaiss").CellAppearance.BackColor = Color.LightGreen
        Band.Columns("NumChq").CellAppearance.BackColor = Color.LightGreen
        Band.Columns("Tireur").CellAppearance.BackColor = Color.LightGreen
        Band.Columns("EtabPayeur_Id").CellAppearance.BackColor = Color.LightGreen
        Band.Columns("LieuCompens_Id").CellAppearance.BackColor = Color.LightGreen
        Band.Columns("Detail").CellAppearance.BackColor = Color.LightGreen

        Band.Columns("Hote_EleNom").Width = 100
        Band.Columns("Hote_ElePre").Width = 80
        Band.Columns("Division_Divcod").Width = 70
        Band.Columns("Regime_Lib").Width = 70
        Band.Columns("Hote_Mode").Width = 70
        Band.Columns("Solde").Width = 60
        Band.Columns("MntEncaiss").Width = 60
        Band.Columns("NumChq").Width = 110
        Band.Columns("Tireur").Width = 115
        Band.Columns("EtabPayeur_Id").Width = 115
        Band.Columns("LieuCompens_Id").Width = 115
        Band.Columns("Detail").Width = 110

        'On enlève le remplissage de largeur automatique
        grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        'FILTRES
        If grdCreance.Bands(0).ColumnFilters.Item("Encaiss_Applique").FilterConditions.Count = 0 Then
            grdCreance.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            grdCreance.Bands(0).ColumnFilters.Item("Encaiss_Applique").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, False)
        End If

        Dim drow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim nb As Integer = 0
        Dim percent As Decimal = 0
        Dim iEtabPayeur As Integer = -1
        Dim iLieuCompens As Integer = -1
        ' Never assigned, so it keeps Color's default value, which non-contentieux rows receive as
        ' their back colour.
        Dim backcolor As Color
        For Each drow In grdCreance.Rows
            iEtabPayeur = -1
            iLieuCompens = -1
            ' Each row runs the two SelectListeTireur queries, and -1 is reset before the call so
            ' that a host with no previous encaissement leaves the payer and compensation cells
            ' unchanged.
            drow.Cells("Tireur").ValueList = SelectListeTireur(drow.Cells("Hote_Id").Value, iEtabPayeur, iLieuCompens)
            ' Selects the first candidate, which is the last tireur used for this host when one
            ' exists.
            drow.Cells("Tireur").Value = 0
            If iEtabPayeur >= 0 Then drow.Cells("EtabPayeur_Id").Value = iEtabPayeur
            If iLieuCompens >= 0 Then drow.Cells("LieuCompens_Id").Value = iLieuCompens
            If drow.Cells("Creance_Contentieux").Value = True Then
                nb += 1
                drow.Appearance.BackColor = Color.Red
            Else
                drow.Appearance.BackColor = backcolor
            End If

            ' Adds 100/Count for each row and moves the bar only when the total is more than one
            ' point past the current position; with 300 rows each row adds about 0.33, so the bar
            ' moves about every three or four rows. With no rows the loop body never runs, so
            ' there is no division by zero.
            percent += 100 / grdCreance.Rows.Count
            If percent > fMain.ProgressBar.Position + 1 Then
                fMain.ProgressBar.Position = percent
                fMain.ProgressBar.LabelMessage = percent.ToString("0.0") & "%"
            End If

        Next drow
        ' The contentieux legend is shown only when at least one loaded row is au contentieux.
        grpCreanceContentieux.Visible = (nb > 0)
        ' Pushes the values written into the cells back to the underlying DataTable.
        grdCreance.UpdateData()

    End Sub

    ''' <summary>
    ''' Runs through StartTraitement and writes every encaissement inside one transaction. Any
    ''' failure, or a cancel request seen through TraitementAnnule, jumps to SortieParAnnulation,
    ''' which rolls everything back, so the commit happens only after every row has succeeded. For
    ''' each row it writes a debit on the chosen payment account, credits the créance for the part
    ''' still owed, credits any remainder to the advance account configured for the establishment,
    ''' logs an event and rebalances the créance. The report is displayed before the commit step.
    ''' </summary>
    Private Sub AppliquerEncaissMultiple()

        Dim iCreance_Id As Integer
        Dim iTypeAvance As Integer
        Dim compte_Id As Integer
        Dim dtDate As Date
        Dim decPourcentage As Decimal

        Dim bTraitement As Boolean = False

        Dim dsReturn As DataSet
        Dim dsTP As DataSet
        Dim rapport As VELRELIA.Forms.frmRapport
        'Pour le rapport
        Dim rap As New VELRELIA.Global.clsRapport

        rapport = New VELRELIA.Forms.frmRapport
        rapport.Succes = False

        Dim iHoteID As Integer
        Dim iMode As Integer
        Dim iMontant As Integer
        Dim iCptSolde As Integer
        Dim iMajSolde As Integer
        Dim iCptDebit As Integer
        Dim iPieceId As Integer
        Dim iMvtId As Integer
        Dim strDetail As String

        Dim iAvanceRestante As Integer
        Dim iNbCreances As Integer
        Dim iNbCreancesModifBourses As Integer
        Dim lstCreanceTraitee As String
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim row2 As DataRow
        Dim strDetailRapport As String

        Dim strSql_Select As String = String.Empty
        dsTP = New DataSet

        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo SortieParAnnulation
        End If
        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo SortieParAnnulation
        End If

        ' From here on, a true bTraitement tells the exit code that a rollback is needed; it
        ' becomes false only after a successful commit.
        bTraitement = True
        grdCreance.ProgressBar.Visible = True

        decPourcentage = 0
        dtDate = Now()
        iCreance_Id = 0
        iHoteID = 0
        iCptDebit = 0
        iCptSolde = 0
        iTypeAvance = 0
        compte_Id = 0
        iMontant = 0
        iMajSolde = 0
        iAvanceRestante = 0
        dsReturn = New DataSet
        iPieceId = 0
        iMvtId = 0
        strDetailRapport = String.Empty
        lstCreanceTraitee = ""
        iNbCreancesModifBourses = 0
        iNbCreances = 0

        ' A first pass counts the qualifying rows, both for the report header and as the divisor
        ' for the progress percentage.
        For Each row In grdCreance.Rows
            If Not row.IsFilteredOut AndAlso Not row.Hidden AndAlso row.Cells("MntEncaiss").Value > 0 Then iNbCreances += 1
            If TraitementAnnule Then GoTo SortieParAnnulation
        Next
        rap.Add("Ajout d'un encaissement pour " & iNbCreances & " créances")
        rap.Add("")
        For Each row In grdCreance.Rows
            If Not row.IsFilteredOut AndAlso Not row.Hidden AndAlso row.Cells("MntEncaiss").Value > 0 Then
                iCreance_Id = row.Cells("Creance_Id").Value
                iHoteID = row.Cells("Hote_Id").Value
                iMode = row.Cells("Hote_Mode").Value
                ' The grid amount is converted into the integer form that the journal and balance
                ' values below are compared in.
                iMontant = VELRELIA.Conversion.Convert.AmountToInteger(row.Cells("MntEncaiss").Value)
                strDetail = row.Cells("Detail").Text
                ' A new DataSet for each row keeps "AvanceTP" from holding rows from an earlier
                ' créance.
                dsTP = New DataSet

                'Recup compte débiteur 
                iCptDebit = GetCompteCreance(iCreance_Id)
                ' A debit account number below 1 is treated as a failure and cancels the whole
                ' batch.
                If iCptDebit < 1 Then GoTo SortieParAnnulation

                ' Récupère le solde de la créance
                If Not GetSoldeCreance(iCreance_Id, iCptSolde) Then
                    GoTo SortieParAnnulation
                End If
                If TraitementAnnule Then GoTo SortieParAnnulation

                'Récupère le numéro de pièce à affecter au mouvement
                dsReturn = New DataSet
                ' A single piece number is taken for each row and shared by its debit and credit
                ' movements, which ties them together; it is also the number listed in the history
                ' detail.
                If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsReturn, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo SortieParAnnulation
                End If
                iPieceId = CInt(dsReturn.Tables(0).Rows(0).Item(0))

                'Insertion du mouvement de débit
                iMvtId = InsertDebitJournal( _
                    iHoteID, _
                    iPieceId, _
                    iMontant, _
                    iMode, _
                    Acte.ELRETRA_Encaissement, _
                    strDetail, _
                    dtDate, _
                    CInt(cboMoyPaiement.Value), _
                    31683, _
                    0 _
                )
                ' The debit goes to the account selected in cboMoyPaiement; a movement id below 1
                ' means the insert failed.
                If iMvtId < 1 Then GoTo SortieParAnnulation

                'Insertion du journal encaissement
                If Not InsertJournalEncaiss(iMvtId, row.Cells("EtabPayeur_Id").Text.Trim, row.Cells("LieuCompens_Id").Text.Trim, row.Cells("NumChq").Text, row.Cells("Tireur").Text, -1, -1, False, "", 0) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo SortieParAnnulation
                End If

                ' A negative balance is what is still owed. For example, a balance of -3000 with
                ' an amount of 5000 gives 3000 credited to the créance and 2000 left over for the
                ' advance; a balance of 0 or above sends the full 5000 to the advance.
                iMajSolde = 0
                If iCptSolde < 0 Then
                    iMajSolde = Math.Min(-iCptSolde, iMontant)
                End If
                iAvanceRestante = iMontant - iMajSolde

                'Crédit sur la créance selon le cas
                If iMajSolde > 0 Then
                    iMvtId = InsertCreditJournal( _
                        iHoteID, _
                        iPieceId, _
                        iMajSolde, _
                        iMode, _
                        Acte.ELRETRA_Encaissement, _
                        strDetail, _
                        dtDate, _
                        iCptDebit, _
                        31683, _
                        0 _
                    )
                    If iMvtId < 1 Then GoTo SortieParAnnulation
                    ' Links the credit movement to the créance with type 0, as opposed to the
                    ' advance type used for the remainder below.
                    If InsertJournalCreance(iMvtId, iCreance_Id, 0, 0) < 1 Then GoTo SortieParAnnulation
                End If
                If TraitementAnnule Then GoTo SortieParAnnulation
                If iAvanceRestante > 0 Then
                    'Crédit sur compte TP
                    strSql_Select = "  SELECT ELRETRA_TypeAvance.TypeAvance_Id, ELRETRA_TypeAvance.Compte_Id "
                    strSql_Select += " FROM ELRETRA_TypeAvance "
                    strSql_Select += "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss = ELRETRA_TypeAvance.TypeAvance_Id "
                    strSql_Select += "   INNER JOIN ELRETRA_Creance ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
                    strSql_Select += " WHERE Creance_Id = " & iCreance_Id
                    ' Looks up the advance type configured as EtabConfig_TypeAvanceRappelEncaiss
                    ' for the créance's establishment, together with its account, which receives
                    ' the excess amount.
                    If Not BDD.ExecuteSelect(strSql_Select, "AvanceTP", dsTP, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo SortieParAnnulation
                    End If
                    ' With no configuration row the excess cannot be placed, so the whole batch is
                    ' cancelled with a message.
                    If dsTP.Tables("AvanceTP").Rows.Count = 0 Then
                        msgBox.Show("Veuillez vérifier la configuration droits constatés des établissements", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo SortieParAnnulation
                    End If
                    iTypeAvance = dsTP.Tables("AvanceTP").Rows(0).Item("TypeAvance_Id")
                    compte_Id = dsTP.Tables("AvanceTP").Rows(0).Item("Compte_Id")
                    iMvtId = InsertCreditJournal( _
                        iHoteID, _
                        iPieceId, _
                        iAvanceRestante, _
                        iMode, _
                        Acte.ELRETRA_Encaissement, _
                        strDetail, _
                        dtDate, _
                        compte_Id, _
                        31683, _
                        0 _
                    )
                    If iMvtId < 1 Then GoTo SortieParAnnulation
                    ' The remainder's credit movement is linked to the créance with the configured
                    ' advance type.
                    If InsertJournalCreance(iMvtId, iCreance_Id, 0, iTypeAvance) < 1 Then GoTo SortieParAnnulation
                End If
                If TraitementAnnule Then GoTo SortieParAnnulation

                'Historiser événement
                SetEvenFiche(iHoteID, Acte.ELRETRA_Encaissement, "Encaissement ELRETRA de " & row.Cells("MntEncaiss").Value & " " & Environnement.GetCurrencySymbol() & " (Pièce : " & iPieceId & ")")

                ' Piece numbers are joined with "¤" and stored as the detail of the batch history.
                If strDetailRapport.Length > 0 Then strDetailRapport += "¤"
                strDetailRapport &= iPieceId

                'Re-équilibrage créance
                If Not ReequilibrerCreance(iCreance_Id) Then GoTo SortieParAnnulation

                rap.Add(row.Cells("Hote_EleNom").Value & " " & row.Cells("Hote_ElePre").Value)

                If TraitementAnnule Then GoTo SortieParAnnulation

                ' This code runs only for a qualifying row, so iNbCreances is at least 1 here and
                ' the division is safe.
                decPourcentage += 100 / iNbCreances
                If decPourcentage > grdCreance.ProgressBar.Position + 1 Then
                    grdCreance.ProgressBar.Position = decPourcentage
                    grdCreance.ProgressBar.LabelMessage = decPourcentage.ToString("0.0") & "%"
                End If

                ' The ids collected here are used both for the batch history and to mark the grid
                ' rows after processing.
                If lstCreanceTraitee.Length > 0 Then lstCreanceTraitee += ","
                lstCreanceTraitee &= iCreance_Id
            End If
        Next

        decPourcentage = 100
        grdCreance.ProgressBar.Position = decPourcentage
        grdCreance.ProgressBar.LabelMessage = decPourcentage.ToString("0.0") & "%"

        rap.Add("")
        rap.Add(iNbCreances & " encaissements ont été réalisés avec succès")
        ' A history entry is written only when at least one créance was processed, and a failure
        ' to write it still cancels the whole batch.
        If lstCreanceTraitee.Length > 0 Then

            Dim strInfoOrig As String = String.Empty
            strInfoOrig = iNbCreances & " encaissements ajoutés (" & _
                IIf(txtMontant.Value > 0, txtMontant.Value & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol() & " ", "") & _
                "par le moyen de paiement '" & cboMoyPaiement.Text & "')"

            If Not InsertSaisieMultipleHisto( _
                Periode_Id, _
                VELRELIA.Global.ELRETRASaisieMultiple.SaisieMultipleEncaissAjout, _
                strInfoOrig, _
                lstCreanceTraitee, _
                strDetailRapport) Then GoTo SortieParAnnulation
        End If

        ' Splitting an empty list gives one empty element, which matches no Creance_Id in the loop
        ' below.
        Dim tab() As String = lstCreanceTraitee.Split(",")

        rapport.Succes = True
        rapport.AfficheRapport(rap)

        If TraitementAnnule Then GoTo SortieParAnnulation

        Dim rep As DialogResult
        If iNbCreancesModifBourses > 0 Then
            rep = msgBox.Show(iNbCreancesModifBourses & " des " & grdCreance.Rows.VisibleRowCount & " créances affichées dans la liste n'ont pas pu recevoir la modification de Bourse." & vbCrLf & "Voulez-vous annuler les modifications de bourse faites sur les autres créances ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        Else
            rep = Windows.Forms.DialogResult.No
        End If

        If Not rep = Windows.Forms.DialogResult.Yes Then

            If TraitementAnnule Then GoTo SortieParAnnulation

            grdCreance.BeginUpdate()

            ' Marks every processed row in the DataTable as applied, which makes the
            ' Encaiss_Applique filter hide it and lets lstCreanceModifiee report it.
            For Each row2 In DirectCast(grdCreance.DataSource, DataTable).Rows
                Dim i As Integer
                For i = 0 To tab.Length - 1
                    If tab(i).CompareTo(row2("Creance_Id")) = 0 Then
                        row2("Encaiss_Applique") = True
                        Exit For
                    End If
                Next
            Next

            grdCreance.EndUpdate()

            ' Adds the filter if it is missing, or resets its first condition to Equals False, so
            ' applied rows are always hidden after a batch.
            If grdCreance.Bands(0).ColumnFilters.Item("Encaiss_Applique").FilterConditions.Count = 0 Then
                grdCreance.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                grdCreance.Bands(0).ColumnFilters.Item("Encaiss_Applique").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, False)
            Else
                grdCreance.Bands(0).ColumnFilters.Item("Encaiss_Applique").FilterConditions.Item(0).ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals
                grdCreance.Bands(0).ColumnFilters.Item("Encaiss_Applique").FilterConditions.Item(0).CompareValue = False
            End If

            If TraitementAnnule Then GoTo SortieParAnnulation

            ' If the commit fails, bTraitement stays true, so the code at SortieParAnnulation
            ' attempts a rollback.
            If Not BDD.CommitTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                bTraitement = False
                If Not BDD.Close Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End If

' Reached both at the normal end and through every GoTo; the rollback and close run only while a
' transaction is still open. If the rollback or close fails, StopTraitement is called early and
' the progress bar is left visible.
SortieParAnnulation:
        StopAnnulation()
        If bTraitement Then
            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
            If Not BDD.Close Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If
        grdCreance.ProgressBar.Visible = False

        StopTraitement()
    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' Checks the header values before cmdPropager copies them to the rows; the checks run in order
    ''' and focus the first control that fails. The blank combo entry has value 0 and is not
    ''' Nothing, so it passes.
    ''' </summary>
    Private Function IsSaisieValideInfos() As Boolean
        ErrorProvider.Clear()

        ' The amount is checked even when the "combler" option is selected and txtMontant is
        ' disabled.
        If txtMontant.Value < 0 Then
            txtMontant.Focus()
            ErrorProvider.SetIconAlignment(txtMontant, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtMontant, "Le montant de l'encaissement doit être positif")
            Return False
        End If

        If cboEtabPayeur.Value Is Nothing Then
            cboEtabPayeur.Focus()
            ErrorProvider.SetIconAlignment(cboEtabPayeur, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboEtabPayeur, "Veuillez sélectionner un établissement payeur dans la liste")
            Return False
        End If

        If cboLieuCompens.Value Is Nothing Then
            cboLieuCompens.Focus()
            ErrorProvider.SetIconAlignment(cboLieuCompens, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboLieuCompens, "Veuillez sélectionner un lieu de compensation dans la liste")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Requires a payment mode, then requires every row in grdCreance.Rows, filtered rows included,
    ''' to have an amount; 0 is accepted and means that row is skipped.
    ''' </summary>
    Private Function IsSaisieValideGrid() As Boolean
        ErrorProvider.Clear()
        grdCreance.ClearCellError()

        If cboMoyPaiement.Value Is Nothing Then
            cboMoyPaiement.Focus()
            ErrorProvider.SetIconAlignment(cboMoyPaiement, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboMoyPaiement, "Veuillez sélectionner un mode de paiement dans la liste")
            Return False
        End If

        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In grdCreance.Rows
            ' Focuses the first empty amount cell and reports the error on it, so only one error
            ' is shown at a time.
            If row.Cells("MntEncaiss").Value Is Nothing OrElse row.Cells("MntEncaiss").Text.Length = 0 Then
                grdCreance.CellFocus(row.Cells("MntEncaiss"), "Veuillez indiquer un montant pour l'encaissement (0 si vous ne voulez pas encaisser pour lui)")
                Return False
            End If
        Next

        Return True
    End Function


#End Region

    Private Sub TypeMontant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optMntCombler.CheckedChanged, optMntfixe.CheckedChanged
        ' Shared by both options: the amount can be edited only when a fixed amount is chosen.
        txtMontant.Enabled = optMntfixe.Checked
    End Sub

End Class
