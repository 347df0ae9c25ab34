' Moves meal passages recorded on a shared pass card to individual hosts. Choosing an
' establishment fills the card and usage lists and sets the earliest meal date allowed. Any change
' of card, date, usage or terminal recounts the card's passages and invoiced passages for that day
' and clears the host selection. The host dialog stores a comma-separated id list in lstHote, and
' OK is enabled only when that list holds at least one and no more ids than the card has passages.
' The OK handler then works inside one database transaction: for each host it writes a self
' passage and deletes one uninvoiced passage from the card.
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.Conversion

Public Class frmTransfertRepas
    Inherits Forms.PopupTS

    ''' <summary>
    ''' Comma-separated host ids returned by the host dialog, or "" when none are selected;
    ''' SelectNbRepas clears it whenever the criteria change.
    ''' </summary>
    Private lstHote As String

    ''' <summary>
    ''' Message texts looked up by key, some prefixed with the form name, containing placeholders
    ''' that are replaced before display.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Usage labels looked up by usage value, used in event-log texts.
    ''' </summary>
    Private rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

    Private Sub frmTransfertRepas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.transfert.png")
        Me.cmdOk.AccesBoutons(Droit.DB_TRANSF)
        cboEtab.Init()

        cptBorne.Value = 1
        cptBorne.MinValue = 1
        ' The terminal counter can only range from 1 to the number of terminals in use for the SP
        ' application.
        cptBorne.MaxValue = Variables.ListAppli.Item(Appli.SP).Appli_Nb_Bornes_Used

    End Sub

#Region "Gestion du clavier"

    Private Sub frmPhoto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape
                Me.Close()
                Exit Sub

        End Select

    End Sub

#End Region

    ''' <summary>
    ''' Choosing an establishment reloads the pass cards and usages, which in turn fires the
    ''' value-changed handlers that recount the passages.
    ''' </summary>
    Private Sub cboEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtab.ValueChanged

        SelectListeCartePass()

        VELRELIA.Global.Controls.RempliCombo(Liste.ListeUsage(Appli.SP), cboUsage)

        Dim dtLastDateBFM As Date
        dtLastDateBFM = VELRELIA.Global.Data.GetLastDateBFM(cboEtab.Value)
        ' CDate(Nothing) is Date.MinValue, so this branch runs when no last BFM date is found; the
        ' lower bound then falls back to 1 Jan 1753. Otherwise the earliest allowed meal date is
        ' the day after the last BFM date.
        If dtLastDateBFM = CDate(Nothing) Then
            dtRepas.MinDate = New Date(1753, 1, 1)
        Else
            dtRepas.MinDate = dtLastDateBFM.AddDays(1)
        End If

    End Sub

    Private Sub cboCarte_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCarte.ValueChanged

        SelectNbRepas()

    End Sub

    Private Sub dtRepas_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtRepas.ValueChanged

        SelectNbRepas()

    End Sub

    Private Sub cboUsage_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUsage.ValueChanged

        SelectNbRepas()

    End Sub

    Private Sub cptBorne_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cptBorne.ValueChanged

        SelectNbRepas()

    End Sub

    ''' <summary>
    ''' Opens host selection with the blocked, hidden and deleted filters set to False, then counts
    ''' the returned ids. For example, "12,15,40" gives 3.
    ''' </summary>
    Private Sub cmdSelectHote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click

        Dim frmListeHote As New Forms.frmHoteSelect

        With frmListeHote
            .FiltreFicheBloque = False
            .FiltreFicheCache = False
            .FiltreFicheSupprime = False
            If .ShowDialog = DialogResult.OK Then lstHote = .Valeur Else lstHote = ""
            .Dispose()
        End With
        frmListeHote = Nothing

        If lstHote <> "" Then
            lblQuantiteHote.Text = lstHote.Split(",").Length
        Else
            lblQuantiteHote.Text = 0
        End If

        ' OK needs at least one host, no more hosts than passages on the card, and update rights
        ' on transfers. With 5 passages, choosing 6 hosts leaves OK disabled.
        If lblQuantiteHote.Text > 0 And Integer.Parse(lblQuantiteHote.Text) <= Integer.Parse(lblQuantitePass.Text) Then
            cmdOk.Enabled = (Autorisation.TypeAcces(Droit.DB_TRANSF) = TypeAcces.Mettre_à_jour)
        Else
            cmdOk.Enabled = False
        End If

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)

        Dim aHotes() As String
        aHotes = lstHote.Split(",")

        ' Only uninvoiced passages can be moved. With 5 passages of which 2 are invoiced, at most
        ' 3 hosts may be chosen, and choosing 4 stops here.
        If CInt(lblQuantiteFactures.Text) > 0 Then
            If (CInt(lblQuantitePass.Text) - CInt(lblQuantiteFactures.Text)) < aHotes.Length Then
                MessageBox.Show("Impossible de transférer des repas déjà facturés.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If
        End If

        Dim blnTransfert As Boolean = False

        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' From here until the commit succeeds, a jump to Fin rolls back the transaction and closes
        ' the connection.
        blnTransfert = True

        If (aHotes.Length > 0) Then
            ' Summary event on the card. The usage label takes an "s" when more than one host is
            ' involved, e.g. "Transfert de 3 <usage>s du <day>".
            Dim strEvenFiche As String = "Transfert de " & aHotes.Length & " "
            strEvenFiche &= rmUsage.GetString(Me.cboUsage.Value)
            strEvenFiche &= IIf(aHotes.Length > 1, "s", "")
            strEvenFiche &= " du " & CDate(Me.dtRepas.Value).ToString("ddd dd/MM/yy")
            Evenement.SetEvenFiche(Me.cboCarte.Value, Acte.TRANSPAS, strEvenFiche)
        End If

        Dim dtDateHeure As Date = dtRepas.Value
        Dim dtDebJour As Date = dtDateHeure.Date
        ' The day window runs from midnight of the chosen date to midnight of the next day.
        Dim dtFinJour As Date = dtDateHeure.AddDays(1).Date
        Dim i As Integer
        Dim nbR As Integer = 0
        For i = 0 To aHotes.Length - 1

            Try
                ' Checks whether the host already has passages of this usage on this terminal that
                ' day; if so, the user must confirm.
                nbR = Resto.GetNbPassages(CInt(aHotes(i)), Acte.SELFPAS, cboUsage.Value, dtDebJour, dtFinJour, cptBorne.Value)

                If nbR > 0 Then

                    Dim strNvFact As String = ""

                    Dim tHote As New Hote(aHotes(i))
                    ' Any answer other than Yes, including Cancel, aborts the whole transfer, and
                    ' Fin rolls back the hosts already processed.
                    If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxDejaPasse").ToString.Replace("[NOM_PRENOM]", tHote.Hote_Elenom + " " + tHote.Hote_Elepre).Replace("[NBPASSAGES]", nbR).Replace("[USAGE]", cboUsage.Text).Replace("[JOUR]", dtDateHeure.ToShortDateString), Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                        MessageBox.Show("Transfert des repas interrompu par l'utilisateur.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        GoTo Fin
                    End If
                End If

            Catch ex As Exception

            End Try

            ' Each host gets one new passage, and one passage is removed from the card, so the
            ' card loses as many passages as hosts were selected.
            InsertSelfPassage(aHotes(i))
            DeletePassage()

        Next

        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Cleared once committed, so Fin neither rolls back nor closes the connection again.
        blnTransfert = False

        If Not Variables.BDD.Close() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        MessageBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxTermine")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        ' Still set only when the transaction was begun but not committed, whether through a user
        ' refusal or a commit failure.
        If blnTransfert Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                Exit Sub
            End If
            If Not Variables.BDD.Close() Then
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills the card list with the non-deleted, non-hidden pass cards of the chosen establishment,
    ''' ordered by card number.
    ''' </summary>
    Private Sub SelectListeCartePass()

        Dim strRequete As String

        strRequete = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
        strRequete &= "FROM TSF_Hote "
        strRequete &= "WHERE TSF_Hote.Hote_Supprime = False "
        strRequete &= "AND TSF_Hote.Hote_Cache = False "
        strRequete &= "AND TSF_Hote.Hote_Carte_Pass = True "
        strRequete &= "AND TSF_Hote.Etab_Id = " & CInt(cboEtab.Value) & " "
        strRequete &= "ORDER BY TSF_Hote.Hote_Carte "

        VELRELIA.Global.Controls.RempliCombo(strRequete, cboCarte, "Hote_Id", "Hote_Carte")

    End Sub

    ''' <summary>
    ''' Counts all passages and invoiced passages on the card for the chosen usage, day and
    ''' terminal, or shows 0 and 0 when card, date or usage is missing. It then resets the host
    ''' selection and disables OK so that no selection made under earlier criteria can be submitted.
    ''' </summary>
    Private Sub SelectNbRepas()

        If Not (cboCarte.Value Is Nothing) And Not (dtRepas.Value Is Nothing) And Not (cboUsage.Value Is Nothing) Then

            Dim dtDebJour As Date
            Dim dtFinJour As Date

            Dim dtDateHeure As Date = dtRepas.Value
            dtDebJour = dtDateHeure.Date
            dtFinJour = dtDateHeure.AddDays(1).Date

            lblQuantitePass.Text = Resto.GetNbPassages(cboCarte.Value, Acte.SELFPAS, cboUsage.Value, dtDebJour, dtFinJour, cptBorne.Value)
            lblQuantiteFactures.Text = Resto.GetNbPassagesFactures(Me.cboCarte.Value, Acte.SELFPAS, Me.cboUsage.Value, dtDebJour, dtFinJour, Me.cptBorne.Value, TypeHote.Tous, False, 0)

        Else

            lblQuantitePass.Text = "0"
            lblQuantiteFactures.Text = "0"

        End If

        ' Hosts can be chosen only when the card has passages to give.
        If lblQuantitePass.Text = "0" Then
            cmdSelectHote.Enabled = False
        Else
            cmdSelectHote.Enabled = True
        End If

        If lblQuantiteFactures.Text = "0" Then
            lblQuantiteFactures.Visible = False
            lblTitreQuantiteFactures.Visible = False
        Else
            lblQuantiteFactures.Visible = True
            lblTitreQuantiteFactures.Visible = True
        End If

        lstHote = ""
        lblQuantiteHote.Text = 0
        cmdOk.Enabled = False

    End Sub

    ''' <summary>
    ''' Builds a self passage for one host. The host's type, mode and regime come from TSF_Hote, the
    ''' accounts come from the host type and establishment, and the tariff comes from the host,
    ''' usage and terminal.
    ''' </summary>
    Private Sub InsertSelfPassage(ByVal Hote_Id As Integer)


        Dim dtHeureFinRepas As Date = Resto.GetHeureFinRepas(cboUsage.Value)
        Dim dtHeureM1Min As Date = dtHeureFinRepas.AddMinutes(-1)
        ' The passage is stamped one minute before the meal's end time on the chosen day. For
        ' example, an end time of 13:30 gives 13:29:00.
        Dim dtDateHeure As New Date(dtRepas.Value.Year, dtRepas.Value.Month, dtRepas.Value.Day, dtHeureM1Min.Hour, dtHeureM1Min.Minute, dtHeureM1Min.Second)
        Dim nUsage As Usage = cboUsage.Value
        Dim nBorne As Integer = cptBorne.Value
        Dim EtablissementComptableId, CompteGeneralId As Integer
        Dim TypeHote As TypeHote
        Dim strNvFact As String

        Dim pStrRequeteSelect As String
        pStrRequeteSelect = "SELECT Hote_EleCom, Hote_Mode, Hote_Elenom, Hote_Elepre, Regime_Id "
        pStrRequeteSelect &= "FROM TSF_Hote "
        pStrRequeteSelect &= "WHERE Hote_Id = " & Hote_Id & " "

        Dim dsDonnees As New DataSet
        If Not Variables.BDD.ExecuteSelect(pStrRequeteSelect, "Hote", dsDonnees) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Mode As Mode
        Dim Regime_Id As Integer

        TypeHote = CType(dsDonnees.Tables(0).Rows(0).Item("Hote_EleCom"), TypeHote)
        Mode = CType(dsDonnees.Tables(0).Rows(0).Item("Hote_Mode"), Mode)
        Regime_Id = CType(dsDonnees.Tables(0).Rows(0).Item("Regime_Id"), Integer)

        Resto.GetCompteSelf(TypeHote, cboEtab.Value, EtablissementComptableId, CompteGeneralId)

        strNvFact = ""
        Dim Passage_Tarif_Id As Integer
        Dim Tarif_Id As Integer
        VELRELIA.Global.Data.GetTarif(Hote_Id, Appli.SP, nUsage, nBorne, Passage_Tarif_Id, strNvFact, Tarif_Id)

        Dim lgAnomalie As Long = 0
        ' When the forgotten-card box is checked, the anomaly value is raised by the bit that
        ' Conversion.Convert.EncodeToBit(14) returns; otherwise it stays 0.
        If Me.chkAnomalieCarteOubliee.Checked Then
            lgAnomalie = lgAnomalie + Conversion.Convert.EncodeToBit(14)
        End If

        ' The host's current account balance and a fresh serial number are passed along with the
        ' passage.
        Resto.SavePassageSelf(Hote_Id, Acte.SELFPAS, nUsage, Tarif_Id, dtDateHeure, Mode, Regime_Id, nBorne, EtablissementComptableId, CompteGeneralId, Journal.GetSoldeCompte(EtablissementComptableId, Hote_Id), CStr(Passage_Tarif_Id), strNvFact, lgAnomalie, CStr(rmMessage.GetObject("frmTransfertRepas.Detail")), False, CStr(Utils.GetNumSerie()))

        ' Per-host event naming the card the meal came from.
        Dim strEvenFiche As String = "Transfert d'1 " & rmUsage.GetString(nUsage) & " du " & dtDateHeure.ToString("ddd dd/MM/yy")
        strEvenFiche &= " depuis la carte passe n°" & cboCarte.Text
        Evenement.SetEvenFiche(Hote_Id, Acte.TRANSPAS, strEvenFiche)
    End Sub

    ''' <summary>
    ''' Removes one uninvoiced passage from the card for the chosen usage, day (00:00:00 to
    ''' 23:59:59) and terminal. The subquery picks a single serial number with LIMIT 1, and every
    ''' TSC_Journal row carrying that serial number is deleted. This runs after InsertSelfPassage
    ''' within the open transaction.
    ''' </summary>
    Private Sub DeletePassage()

        Dim dtDateHeure As Date = dtRepas.Value
        Dim dtDateHeureDebut As Date = New Date(dtDateHeure.Year, dtDateHeure.Month, dtDateHeure.Day, 0, 0, 0)
        Dim dtDateHeureFin As Date = New Date(dtDateHeure.Year, dtDateHeure.Month, dtDateHeure.Day, 23, 59, 59)

        Dim strRequete As String
        strRequete = "DELETE "
        strRequete &= "FROM TSC_Journal "
        strRequete &= "WHERE Journal_Num_Serie = "
        strRequete &= "(SELECT  DISTINCT TSC_Journal.Journal_Num_Serie "
        strRequete &= "FROM TSC_Journal INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        strRequete &= "WHERE TSC_Journal.Journal_Passage_Ok "
        strRequete &= "AND TSC_Journal.Hote_Id = " & CInt(cboCarte.Value) & " "
        strRequete &= "AND TSC_Journal.Journal_Acte = " & Acte.SELFPAS & " "
        strRequete &= "AND TSC_Journal.Journal_Usage = " & CInt(cboUsage.Value) & " "
        strRequete &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtDateHeureDebut.ToString) & " "
        strRequete &= "AND TSC_Journal.Journal_Date_Heure_Action <= " & Conversion.Convert.ToDateBDD(dtDateHeureFin.ToString) & " "
        strRequete &= "AND TSC_JournalResto.JournalResto_Borne = " & CInt(cptBorne.Value) & " "
        strRequete &= "AND TSC_JournalResto.Facture_Id IS Null "
        strRequete &= "LIMIT 1) "

        If Not Variables.BDD.ExecuteDelete(strRequete) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

    End Sub

End Class
