' Activates, sells and checks disposable cards (CJ) and prints their tickets. InsertFicheCJ
' activates a contiguous range of card numbers through CarteJetable.ActiveCarte and returns a
' table in the GetTableCj schema. InsertVente then walks that table and posts one cash-in journal
' entry per selected row, all under one journal piece number. IsPossible and GetEtatCj query
' TSF_Jet and TSC_Journal to decide whether a card number can be consumed, sold, cancelled or
' burned. InitFicheCJ resets the entry controls, and the two print routines copy the printer
' settings before building and sending a receipt or invoice ticket.
Imports VELRELIA.[Global]

Partial Public Class frmJet
    Inherits VELRELIA.Forms.FormTS

#Region " Declarations "

#End Region

#Region " Windows Form Designer generated code "

#End Region

#Region " Methods "

    ''' <summary>
    ''' Builds the empty schema that InsertFicheCJ fills and InsertVente reads (Selection,
    ''' Prix_Montant_Num, Quota_Qte, Jet_Id), so column names must stay identical in all three
    ''' places. Prix_Montant keeps the amount as shown in the tariff combo, while Prix_Montant_Num
    ''' holds its integer form used for arithmetic.
    ''' </summary>
    Private Function GetTableCj() As DataTable
        Dim oTable As New DataTable

        Dim oColId As DataColumn = oTable.Columns.Add("Jet_Id", GetType(Integer))
        Dim oColSelect As DataColumn = oTable.Columns.Add("Selection", GetType(Boolean))
        Dim oColCj As DataColumn = oTable.Columns.Add("Jet_Cj", GetType(Integer))
        Dim oColPrix As DataColumn = oTable.Columns.Add("Prix_Montant", GetType(String))
        Dim oColPrixNum As DataColumn = oTable.Columns.Add("Prix_Montant_Num", GetType(Integer))
        Dim oColQuota As DataColumn = oTable.Columns.Add("Quota_Qte", GetType(Integer))

        Return oTable
    End Function

    ''' <summary>
    ''' Limits the combo's rows to those whose Etab_Id equals the establishment chosen in
    ''' cboFicheEtab. Existing filters are cleared first so repeated calls do not stack conditions.
    ''' cboFicheEtab.Value must be set, since ToString is called on it.
    ''' </summary>
    Private Sub InitColumnFilters(ByVal combo As Infragistics.Win.UltraWinGrid.UltraCombo)

        combo.Rows.ColumnFilters.ClearAllFilters()
        combo.Rows.ColumnFilters("Etab_Id").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, cboFicheEtab.Value.ToString())

    End Sub

    ''' <summary>
    ''' Blanks every card entry field and resets _Tarif_Mnt with them, so no price from a previous
    ''' card carries over into the next entry.
    ''' </summary>
    Private Sub InitFicheCJ()

        'Init controls
        txtCarteDebut.Value = Nothing
        txtCarteFin.Value = Nothing
        txtCarte.Value = Nothing

        cboAppli.Value = Nothing
        cboUsage.Value = Nothing
        cboDistributeur.Value = Nothing
        dtLimiteValidite.Value = Nothing
        cboTarifCJ.Value = Nothing
        txtQuantite.Value = Nothing
        txtUtilisateur.Text = ""
        txtMemo.Text = ""
        txtActive.Text = ""
        txtBrule.Text = ""
        txtPurge.Text = ""
        txtVendu.Text = ""
        txtSolde.Text = ""
        lblPrix_Montant.Text = ""
        _Tarif_Mnt = 0

        ctrlEncaissement.Clear()

        ' The grid's DataSource is cast to DataTable and only its rows are emptied, which keeps
        ' the grid bound to the same table and columns; it is skipped when the grid is unbound.
        If grdConsommation.DataSource Is Nothing = False Then CType(grdConsommation.DataSource, DataTable).Clear()

    End Sub

    ''' <summary>
    ''' Activates every card number from txtCarteDebut to txtCarteFin inclusive with the tariff,
    ''' distributor, user, application, quantity, usage, kiosk price, memo and validity date on the
    ''' form. Returns one pre-selected row per card for InsertVente, or Nothing as soon as an
    ''' activation returns -1, so callers must test for Nothing.
    ''' </summary>
    Private Function InsertFicheCJ() As DataTable
        Dim oQuota As Integer = 0
        Dim nJetId As Integer
        Dim lstCodeCj As String = String.Empty
        Dim NumCJ As Integer
        Dim dtCarte As DataTable = GetTableCj()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)
        ' oQuota is the card count minus one: for start 100 and end 104 it is 4, and the loop 0 To
        ' 4 activates five cards, 100 to 104. If end is below start, the loop body never runs and
        ' an empty table comes back.
        oQuota = txtCarteFin.Value - txtCarteDebut.Value

        For NumCJ = 0 To oQuota
            Dim intCarte As Integer

            intCarte = CType(txtCarteDebut.Value + NumCJ, Integer)

            ' The same active tariff row is read for every card, so all cards in the range share
            ' one price, kiosk price and quantity; Prix_Montant is converted to an integer amount
            ' before being passed.
            nJetId = CarteJetable.ActiveCarte(intCarte, _
                                              CType(cboTarifCJ.ActiveRow.Cells("Tarif_Id").Value, Integer), _
                                              Conversion.Convert.AmountToInteger(cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value), _
                                              CType(cboDistributeur.Value, Integer), _
                                              txtUtilisateur.Text, _
                                              CType(cboAppli.Value, Integer), _
                                              CType(txtQuantite.Text, Integer), _
                                              CType(cboUsage.Value, Usage), _
                                              CType(cboTarifCJ.ActiveRow.Cells("Prix_Borne").Value, Integer), _
                                              txtMemo.Text, _
                                              CType(dtLimiteValidite.Value, Date))

            If nJetId = -1 Then Return Nothing
            ' After the loop, _Jet_Id holds the id of the last card activated in the range.
            _Jet_Id = nJetId

            Dim NewRow As DataRow = dtCarte.NewRow
            NewRow("Jet_Id") = nJetId
            ' Rows start selected, so InsertVente posts every card unless Selection is cleared in
            ' between.
            NewRow("Selection") = True
            NewRow("Jet_Cj") = intCarte
            NewRow("Prix_Montant") = cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value
            NewRow("Prix_Montant_Num") = Conversion.Convert.AmountToInteger(cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value)
            ' The quantity text is stored as is; the column's Integer type converts it on
            ' assignment.
            NewRow("Quota_Qte") = txtQuantite.Text
            dtCarte.Rows.Add(NewRow)

        Next

        'Initialisation de l'onglet "Accueil"
        If cboAppli.Value = Appli.repas OrElse _
           cboAppli.Value = Appli.snack Then

            'Calcul du prix total de la vente
            txtTotalCJRepasNonConsommes.Text = CType(Conversion.Convert.ToInt(txtTotalCJRepasNonConsommes.Text) + _
                                               ((oQuota + 1) * _
                                                  IIf(txtQuantite.Value Is Nothing, 0, txtQuantite.Value)), String)

        End If

        ' Only reached when every activation succeeded. Just before this, for meal or snack
        ' applications, the unconsumed-meal total on the Accueil tab grows by cards times
        ' quantity: five cards of 10 meals each add 50.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        Return dtCarte

    End Function

    ''' <summary>
    ''' Posts the sale. One new piece number is fetched from NextValeur('Journal_Piece') and shared
    ''' by every entry. Each selected row then yields one cash-in entry that credits
    ''' ctrlEncaissement.CompteId and debits CompteDebit_Id. Returns True only if at least one row
    ''' was selected and every insert succeeded, and stops at the first failed insert.
    ''' </summary>
    Private Function InsertVente(ByVal dtCarte As DataTable) As Boolean
        Dim ok As Boolean = False
        Dim dsResult As New DataSet
        Dim oDetailCredit As New VELRELIA.[Global].Journal.DetailCredit
        Dim oDetailEncaiss As VELRELIA.[Global].Journal.DetailEncaiss
        Dim nJournaPiece_Id As Integer

        If VELRELIA.[Global].Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsResult) = False Then
            Return False
        Else
            ' The first column of the first result row is the piece number that groups all entries
            ' of this sale.
            nJournaPiece_Id = CType(dsResult.Tables(0).Rows(0)(0), Integer)
        End If

        ' Payment details are read once from the control and reused for every card.
        oDetailEncaiss = ctrlEncaissement.InfoEncaiss

        For Each dtRow As DataRow In dtCarte.Rows

            If CType(dtRow("Selection"), Boolean) = True Then

                ' oDetailCredit is one object reused across rows; both fields are overwritten on
                ' each pass before the insert.
                oDetailCredit.Compte_Credit_Id = ctrlEncaissement.CompteId
                ' Credit equals unit price times quota: Prix_Montant_Num 350 with Quota_Qte 10
                ' gives 3500.
                oDetailCredit.Mnt_Credit = CType(dtRow("Prix_Montant_Num"), Integer) * CType(dtRow("Quota_Qte"), Integer)

                If VELRELIA.[Global].Journal.InsertEncaiss(oDetailCredit, oDetailEncaiss, ctrlEncaissement.CompteDebit_Id, oDetailCredit.Mnt_Credit, CType(dtRow("Jet_Id"), Integer), nJournaPiece_Id) = False Then Return False

                ok = True

            End If

        Next

        Return ok

    End Function

    ''' <summary>
    ''' With no application chosen, each of repas, snack and prestation must have an account id
    ''' above zero. With one chosen, only that application is checked. A GetCompteId result of zero
    ''' or less counts as no account.
    ''' </summary>
    Private Function IsCompte4Exist() As Boolean

        If cboAppli.Value Is Nothing = True Then

            Dim oListAppli As Infragistics.Win.ValueList = VELRELIA.[Global].Liste.ListeAppli(Appli.repas & "," & Appli.snack & "," & Appli.prestation)
            Dim oListItemAppli As Infragistics.Win.ValueListItem

            For Each oListItemAppli In oListAppli.ValueListItems

                If GetCompteId(CType(oListItemAppli.DataValue, Appli)) <= 0 Then Return False

            Next

            Return True

        Else

            If GetCompteId(CType(cboAppli.Value, VELRELIA.[Global].Appli)) <= 0 Then
                Return False
            Else
                Return True
            End If

        End If

    End Function

    ''' <summary>
    ''' Decides whether operation opCj is allowed on the card whose number is in txtCarte,
    ''' considering only cards that are neither burned nor purged. Consume needs quota minus
    ''' consumed entries above zero, cancel-consume needs at least one consumed entry, sell needs no
    ''' sale entry, cancel-sale needs one, and burn needs an existing card not yet burned. No
    ''' matching card gives False.
    ''' </summary>
    Private Function IsPossible(ByVal opCj As OperationCj, Optional ByVal numSerie As String = "") As Boolean

        Dim ds As New DataSet
        Dim select_Cmd As String = String.Empty

        Select Case opCj

            Case OperationCj.Consommer, OperationCj.AnnulerConso

                'contrôle si le CJ en cours n'est pas déjà consommé
                select_Cmd = " SELECT DISTINCT Jet_Id, "
                ' The subquery counts this card's journal entries carrying the two resto cancel
                ' acts, optionally restricted to one serial number; COALESCE turns a missing count
                ' into 0.
                select_Cmd &= " COALESCE((SELECT COUNT(Jet_Id) FROM TSC_Journal "
                select_Cmd &= " INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
                select_Cmd &= " WHERE Journal_Acte IN (" & VELRELIA.[Global].Acte.AnnCreditRestoAppro & "," & VELRELIA.[Global].Acte.AnnCreditRestoConso & ")"

                If String.IsNullOrEmpty(numSerie) = False Then
                    ' Quotes in numSerie are doubled so the value stays within the SQL string
                    ' literal.
                    select_Cmd &= " AND Journal_Num_Serie = '" & numSerie.Replace("'", "''") & "'"
                End If

                select_Cmd &= " AND Jet.Jet_Id = TSC_Journal.Jet_Id), 0) As Consomme,"
                select_Cmd &= " COALESCE((SELECT Quota_Qte FROM tsf_quota WHERE Jet_Id = Jet.Jet_Id), 0) As Quota"
                select_Cmd &= " FROM TSF_Jet Jet"
                ' txtCarte.Value is concatenated unquoted, so it has to hold a number for the
                ' query to parse.
                select_Cmd &= " WHERE Jet_Cj = " & txtCarte.Value
                select_Cmd &= " AND Jet_Brule Is Null"
                select_Cmd &= " AND Jet_Purge Is Null"

                If VELRELIA.[Global].Variables.BDD.ExecuteSelect(select_Cmd, "CJ", ds) = False Then
                    MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return True
                End If

                If ds.Tables(0).Rows.Count > 0 AndAlso IsDBNull(ds.Tables(0).Rows(0)("Jet_Id")) = False Then
                    Select Case opCj
                        Case OperationCj.Consommer
                            ' With Quota 10 and Consomme 10 the difference is 0 and consumption is
                            ' refused; Consomme 9 leaves 1 and allows it.
                            Return ds.Tables(0).Rows(0)("Quota") - ds.Tables(0).Rows(0)("Consomme") > 0
                        Case OperationCj.AnnulerConso
                            Return ds.Tables(0).Rows(0)("Consomme") > 0
                    End Select
                Else
                    Return False
                End If

            Case OperationCj.Vendre, OperationCj.AnnulerVente

                'contrôle si le CJ en cours n'est pas déjà Vendu
                select_Cmd = " SELECT DISTINCT Jet_Id, "
                select_Cmd &= " COALESCE((SELECT COUNT(Jet_Id) FROM TSC_Journal "
                select_Cmd &= " INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
                select_Cmd &= " WHERE Journal_Acte IN (" & VELRELIA.[Global].Acte.EncaissRestoVente & ") "
                select_Cmd &= " AND Jet.Jet_Id = TSC_Journal.Jet_Id),0) As Vendu"
                select_Cmd &= " FROM TSF_Jet Jet"
                select_Cmd &= " WHERE Jet_Cj = " & txtCarte.Value
                select_Cmd &= " AND Jet_Brule Is Null"
                select_Cmd &= " AND Jet_Purge Is Null"

                If VELRELIA.[Global].Variables.BDD.ExecuteSelect(select_Cmd, "CJ", ds) = False Then
                    MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return True
                End If

                If ds.Tables(0).Rows.Count > 0 AndAlso IsDBNull(ds.Tables(0).Rows(0)("Jet_Id")) = False Then
                    Select Case opCj
                        Case OperationCj.Vendre
                            ' Any sale entry makes Vendu 1 or more, so selling is allowed only
                            ' when the count is exactly 0.
                            Return ds.Tables(0).Rows(0)("Vendu") = 0
                        Case OperationCj.AnnulerVente
                            Return ds.Tables(0).Rows(0)("Vendu") > 0
                    End Select
                Else
                    Return False
                End If

            Case OperationCj.Bruler

                select_Cmd = " SELECT Jet_Brule "
                select_Cmd &= " FROM TSF_Jet"
                select_Cmd &= " WHERE Jet_Cj = " & txtCarte.Value
                select_Cmd &= " AND Jet_Purge Is Null"

                If VELRELIA.[Global].Variables.BDD.ExecuteSelect(select_Cmd, "CJ", ds) = False Then
                    MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return True
                End If

                ' No row means the number is unknown or purged, and a non-null Jet_Brule means the
                ' card is already burned; both refuse the burn.
                If ds.Tables(0).Rows.Count = 0 OrElse _
                  (ds.Tables(0).Rows.Count > 0 AndAlso IsDBNull(ds.Tables(0).Rows(0)("Jet_Brule")) = False) Then
                    Return False
                Else
                    Return True
                End If

            Case Else
                Return Nothing

        End Select

    End Function

    ''' <summary>
    ''' Returns -1 when the query fails (after showing the error), 0 when no unburned, unpurged card
    ''' has number numCj, 1 when the card exists with no journal entry of the selected acts, and 2
    ''' otherwise. vente selects the sale act; otherwise the two resto cancel acts are searched.
    ''' </summary>
    Private Function GetEtatCj(ByVal numCj As Integer, Optional ByVal vente As Boolean = False) As Integer

        Dim ds As New DataSet
        Dim lib_Req As String = String.Empty

        'contrôle si le CJ en cours n'est pas déjà pre-imprimée
        lib_Req = " SELECT DISTINCT Jet_Id, "
        lib_Req &= " (SELECT Jet_Id FROM TSC_Journal WHERE Jet.Jet_Id = TSC_Journal.Jet_Id "

        If vente Then
            lib_Req &= "   AND Journal_Acte IN (" & VELRELIA.[Global].Acte.EncaissRestoVente & ") "
        Else
            lib_Req &= "   AND Journal_Acte IN (" & VELRELIA.[Global].Acte.AnnCreditRestoAppro & "," & VELRELIA.[Global].Acte.AnnCreditRestoConso & ") "
        End If

        ' LIMIT 1 keeps the subquery to a single value when the card has several matching entries;
        ' only whether one exists matters.
        lib_Req &= " LIMIT 1) As JetIdJournal"
        lib_Req &= " FROM TSF_Jet Jet"
        lib_Req &= " WHERE Jet_Cj = " & numCj.ToString
        lib_Req &= " AND Jet_Brule Is Null"
        lib_Req &= " AND Jet_Purge Is Null"

        If VELRELIA.[Global].Variables.BDD.ExecuteSelect(lib_Req, "Liste", ds) = False Then
            MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                'le CJ n'existe pas
                Return 0
            ElseIf ds.Tables(0).Rows.Count > 0 AndAlso _
                  IsDBNull(ds.Tables(0).Rows(0)("Jet_Id")) = False AndAlso _
                  IsDBNull(ds.Tables(0).Rows(0)("JetIdJournal")) = True Then
                'le CJ existe et aucune opération dessus
                Return 1
            Else
                'le CJ existe et est déjà utilisé pour un autre ticket
                Return 2
            End If
        End If

    End Function

    ''' <summary>
    ''' Prints a receipt whose data come from EditionReçuEncaissement called with id 0. The ticket
    ''' is built from the establishment name and address, the total from the Encaissement table, a
    ''' payment label and the currency name. Any exception, including a missing row, is shown in a
    ''' message box and ends printing.
    ''' </summary>
    Private Sub ImprimeTicket(ByVal numTicket As Integer)

        Try
            'ouverture du port COM
            Dim nPortCOM As Integer = VELRELIA.[Global].Variables.ConfigTS.Value("iImprimanteCOM", 1)
            Dim nModel As Integer = VELRELIA.[Global].Variables.ConfigTS.Value("iImprimanteType", 0)
            Dim chaine_Ticket As String = ""

            ' The printer settings are copied from ConfigTS into ConfigEVROTEC before the printer
            ' driver is created. The defaults are COM 1 and model 0.
            VELRELIA.[Global].Variables.ConfigEVROTEC.Value("bKSKLecteurRS232") = CStr(True)
            VELRELIA.[Global].Variables.ConfigEVROTEC.Value("iKSKImpPortCom") = CStr(nPortCOM)
            VELRELIA.[Global].Variables.ConfigEVROTEC.Value("iKSKImpModel") = CStr(nModel)

            Dim title As String
            Dim nRecuId As Integer
            Dim ticketTS As DataSet

            Dim oDetailEncaiss As VELRELIA.[Global].Journal.DetailEncaiss
            Dim LibMP As String

            Dim ohDonnees As Hashtable = Nothing
            Dim oPrintRepas As Boolean = False
            Dim oTicket As DriverPIC.frmTransPIC

            'Get dataset
            ohDonnees = New Hashtable
            nRecuId = 0
            ticketTS = EditionReçuEncaissement(nRecuId)

            'Adresse de l'établissement

            title = ticketTS.Tables(0).Rows(0)("Etab_Nom") & vbCrLf
            ' Each address line gets a line break only when it is not blank, so an empty Adr2
            ' leaves no empty line on the ticket.
            title &= ticketTS.Tables(0).Rows(0)("EtabInfos_Adr1") & IIf(ticketTS.Tables(0).Rows(0)("EtabInfos_Adr1").ToString.Trim = "", "", vbCrLf)
            title &= ticketTS.Tables(0).Rows(0)("EtabInfos_Adr2") & IIf(ticketTS.Tables(0).Rows(0)("EtabInfos_Adr2").ToString.Trim = "", "", vbCrLf)
            title &= ticketTS.Tables(0).Rows(0)("EtabInfos_cp") & " "
            title &= ticketTS.Tables(0).Rows(0)("EtabInfos_Ville") & vbCrLf & vbCrLf
            title &= StrDup(5, " ")
            title &= StrDup(15, "-") & vbCrLf & vbCrLf
            title &= "Reçu"

            'Encaissement
            ohDonnees.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.CB, title)
            ohDonnees.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.LogoURL, "")
            ohDonnees.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.TotalTTC, ticketTS.Tables("Encaissement").Rows(0)("Journal_Mnt_Debit"))

            oDetailEncaiss = New VELRELIA.[Global].Journal.DetailEncaiss

            LibMP = ticketTS.Tables("Encaissement").Rows(0)("Compte_Lib")

            Try
                ' Keeps the account label up to the first '-'. With no '-', IndexOf returns -1,
                ' Substring throws, and the empty Catch leaves the full label.
                LibMP = LibMP.Substring(0, LibMP.IndexOf("-"))
            Catch
            End Try

            ' Breaks the payment label onto a new line after the word "achat".
            LibMP = LibMP.Replace("achat ", "achat" & vbCrLf)

            oDetailEncaiss.MoyPaiement_Lib = LibMP.ToLower
            ohDonnees.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.MoyenPaiement, oDetailEncaiss)
            ' The currency name is made plural by appending "s".
            ohDonnees.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Monnaie, Conversion.Convert.GetLibMonnaie(Environnement.Environnement.GetCurrencySymbol) & "s")

            'Impression
            oTicket = New DriverPIC.frmTransPIC(VELRELIA.[Global].Acteur.AutoLavage, Appli.kiosk)
            oTicket.ImprimerTicketRecu(0, ohDonnees)
            ' The port is closed right after the print call, so an exception during printing jumps
            ' to the Catch before this line.
            oTicket.FermerPortRS232()

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Prints an invoice for the card ids in lstJetId. sFacture and nEtabId are handed to
    ''' EditionFacture and read afterwards as the invoice text and establishment id. The
    ''' establishment header is queried with that id, and then header, invoice text and timestamp
    ''' are sent to the printer as one plain-text ticket.
    ''' </summary>
    Private Sub ImprimeTicketFacture(ByVal numTicket As Integer, ByVal lstJetId As String)

        Try
            'ouverture du port COM
            Dim nPortCOM As Integer = VELRELIA.[Global].Variables.ConfigTS.Value("iImprimanteCOM", 1)
            Dim nModel As Integer = VELRELIA.[Global].Variables.ConfigTS.Value("iImprimanteType", 0)
            Dim ticket As String = ""
            Dim chaine_Ticket As String = ""

            VELRELIA.[Global].Variables.ConfigEVROTEC.Value("bKSKLecteurRS232") = CStr(True)
            VELRELIA.[Global].Variables.ConfigEVROTEC.Value("iKSKImpPortCom") = CStr(nPortCOM)
            VELRELIA.[Global].Variables.ConfigEVROTEC.Value("iKSKImpModel") = CStr(nModel)

            Dim ohDonnees As Hashtable = Nothing
            Dim oPrintRepas As Boolean = False
            Dim oTicket As DriverPIC.frmTransPIC

            ohDonnees = New Hashtable

            'Get dataset
            Dim ticketTS As DataSet
            Dim SQLCmd As String
            Dim RSEtab As DataSet
            Dim sFacture As String = ""
            Dim nEtabId As Integer = -1
            Dim theTitle As String

            'Construction of the ticket
            ticketTS = EditionFacture(lstJetId, sFacture, nEtabId)

            'recupere le Header
            RSEtab = New DataSet
            SQLCmd = " SELECT Etab_Nom, EtabInfos_Adr1, EtabInfos_Adr2, EtabInfos_cp, EtabInfos_Ville "
            SQLCmd &= " FROM TSF_Etab "
            SQLCmd &= " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id"
            ' nEtabId starts at -1; if it still holds that value, no row is returned and reading
            ' Rows(0) throws into the Catch.
            SQLCmd &= " WHERE Etab_Id = " & nEtabId

            If VELRELIA.[Global].Variables.BDD.ExecuteSelect(SQLCmd, "Etab", RSEtab) Then

                'Impression de l'entete et de la facture
                theTitle = RSEtab.Tables(0).Rows(0)("Etab_Nom") & vbCrLf
                theTitle &= RSEtab.Tables(0).Rows(0)("EtabInfos_Adr1") & IIf(RSEtab.Tables(0).Rows(0)("EtabInfos_Adr1").ToString.Trim = "", "", vbCrLf)
                theTitle &= RSEtab.Tables(0).Rows(0)("EtabInfos_Adr2") & IIf(RSEtab.Tables(0).Rows(0)("EtabInfos_Adr2").ToString.Trim = "", "", vbCrLf)
                theTitle &= RSEtab.Tables(0).Rows(0)("EtabInfos_cp") & " "
                theTitle &= RSEtab.Tables(0).Rows(0)("EtabInfos_Ville") & vbCrLf & vbCrLf
                theTitle &= StrDup(5, " ")
                theTitle &= StrDup(15, "-") & vbCrLf & vbCrLf

                ' Each " en" in the invoice text starts a new line beginning with "en".
                sFacture = sFacture.Replace(" en", vbCrLf & "en")

                ticket = theTitle
                ticket &= sFacture
                ticket &= vbCrLf & vbCrLf
                ' hh gives the 12-hour hour, so 14:05:09 prints as 02:05:09 after the abbreviated
                ' day name and date.
                ticket &= "Le " & Date.Now.ToString("ddd dd/MM/yy hh:mm:ss")

                'Impression
                oTicket = New DriverPIC.frmTransPIC(VELRELIA.[Global].Acteur.AutoLavage, Appli.kiosk)
                oTicket.ImprimerTicket(ticket, True)

                oTicket.FermerPortRS232()

            Else

                ' On a failed header query nothing is printed and the database error is shown
                ' instead.
                MessageBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

End Class
