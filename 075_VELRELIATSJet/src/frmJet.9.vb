' Builds and runs the SQL behind the card screens of frmJet: the NavBarCJ navigation list, the
' detail sheet of one card with its sale and consumption journal entries, three tick-box grids of
' cards that can be sold, deleted or invoiced, and the tariff combo. Each query is assembled as a
' string and restricted by establishment: when cboFicheFiltreEtab is 0 or a common-card setting is
' on, the filter is every establishment in Autorisation.GetListEtab; otherwise it is the single
' chosen one. The result goes to NavBarCJ.Charger, BDD.ExecuteSelect or a grid's RempliGrid.
' SelectCJ and SelectListeConsommation both read _Jet_Id, so it must be set before either is
' called, and SelectCJ calls SelectListeConsommation itself once the sheet is filled.
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.Controls

Partial Public Class frmJet
    Inherits VELRELIA.Forms.FormTS

#Region "### SelectListe ###"
    ''' <summary>
    ''' Loads NavBarCJ with the Jet_Id, Jet_CJ and Jet_Utilisateur of every card that passes the
    ''' establishment and purge filters, sorted by cboTri, and positions the bar on the row whose
    ''' Jet_Id equals Id.
    ''' </summary>
    Private Sub SelectListeCJ(ByVal Id As Integer)
        Dim StrTri, StrIIF_Montant_Max As String
        Dim strSQL As String = String.Empty

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        StrTri = IIf(SensTri() = "ASC", "MIN", "MAX")
        StrIIF_Montant_Max = IIf(SensTri() = "ASC", "'2050-12-31 23:59:59'", "'0002-01-01 00:00:00'")

        strSQL = " SELECT DISTINCT Jet_Id, Jet_CJ, "
        strSQL &= " COALESCE( " & StrTri & "(Jet_Active), " & StrIIF_Montant_Max & ") AS Jet_Active, "
        strSQL &= " COALESCE( " & StrTri & "(Jet_Consomme), " & StrIIF_Montant_Max & ") AS Jet_Consomme, "
        strSQL &= " COALESCE( " & StrTri & "(Jet_Vendu), " & StrIIF_Montant_Max & ") AS Jet_Vendu, "
        strSQL &= " COALESCE( " & StrTri & "(Jet_Brule), " & StrIIF_Montant_Max & ") AS Jet_Brule, "
        strSQL &= " COALESCE( " & StrTri & "(Jet_Purge), " & StrIIF_Montant_Max & ") AS Jet_Purge "
        strSQL &= " FROM Jet_Tous"

        strSQL = "SELECT Jet_Id, Jet_Cj, Jet_Utilisateur FROM TSF_Jet As Jet"
        strSQL &= " INNER JOIN TSF_JetDistrib ON Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        ' "WHERE True" lets every later filter begin with AND, whichever filters are appended; the
        ' tab character only serves as whitespace.
        strSQL &= " WHERE" & ControlChars.Tab & "True"

        ' The common-card switch here is the ConfigCJCommun entry of ListParametre, converted with
        ' CBool; the card grids below use cboFicheFiltreEtab.ConfigCommune instead.
        If cboFicheFiltreEtab.Value = 0 OrElse CBool(ListParametre("ConfigCJCommun").Parametre_Valeur) Then
            strSQL &= " AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            strSQL &= " AND" & ControlChars.Tab & "Etab_Id = " & cboFicheFiltreEtab.Value
        End If

        ' Purged cards are kept out unless the user ticks chkAfficheCJPurgee.
        If chkAfficheCJPurgee.Checked = False Then
            strSQL &= " AND Jet_Purge Is Null"
        End If

        ' cboTri 0 sorts by card number then activation, 1 by activation then card, 2 by latest
        ' sale (JournalEncaiss) action date, 3 by latest JournalResto action date, 4 by Jet_Brule,
        ' 5 by Jet_Purge, 6 by user. Every key takes the SensTri() direction, and any other value
        ' adds no ORDER BY.
        Select Case CInt(cboTri.DataValue)
            Case 0
                strSQL &= " ORDER BY Jet_CJ " & SensTri() & ", Jet_Active " & SensTri()
            Case 1
                strSQL &= " ORDER BY Jet_Active " & SensTri() & ", Jet_CJ " & SensTri()
            Case 3
                strSQL &= " ORDER BY "
                strSQL &= " (SELECT Max(Journal_Date_Heure_Action) "
                strSQL &= "   FROM TSC_Journal"
                strSQL &= " INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
                strSQL &= "   WHERE TSC_Journal.Jet_Id = Jet.Jet_id) " & SensTri() & ", Jet_CJ " & SensTri()
            Case 2
                strSQL &= " ORDER BY "
                strSQL &= " (SELECT MAX(Journal_Date_Heure_Action)"
                strSQL &= "   FROM TSC_Journal"
                strSQL &= " INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
                strSQL &= "   WHERE TSC_Journal.Jet_Id = Jet.Jet_Id) " & SensTri() & ", Jet_CJ " & SensTri()
            Case 4
                strSQL &= " ORDER BY Jet_Brule " & SensTri() & ", Jet_CJ " & SensTri()
            Case 5
                strSQL &= " ORDER BY Jet_Purge " & SensTri() & ", Jet_CJ " & SensTri()
            Case 6
                strSQL &= " ORDER BY Jet_Utilisateur " & SensTri() & ", Jet_CJ " & SensTri()
        End Select

        ' The connection is assigned before Charger, which receives the query, the key column
        ' Jet_Id and the row to select.
        NavBarCJ.Connexion = BDD
        NavBarCJ.Charger(strSQL, "Jet_Id", Id)
    End Sub

    ''' <summary>
    ''' Fills the detail sheet for card _Jet_Id. The query inner-joins TSF_Quota, TSC_Tarif and
    ''' TSC_Prix and repeats the establishment and purge filters. A card missing any joined row, or
    ''' lying outside the filters, returns no row, and the sheet is then reset.
    ''' </summary>
    Private Sub SelectCJ()
        Dim strSQL As String = String.Empty
        Dim dsSource As DataSet
        Dim drSource As DataRow

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        strSQL = " SELECT		to_char(Jet_Active,'DD/MM/YY HH24:MI:SS') As Jet_Active,"
        strSQL += "			to_char(Jet_Brule,'DD/MM/YY HH24:MI:SS') As Jet_Brule,"
        strSQL += "			to_char(Jet_Purge,'DD/MM/YY HH24:MI:SS') As Jet_Purge,"
        strSQL += "			Jet_CJ,"
        strSQL += "			TSF_Jet.Tarif_Id,"
        strSQL += "			TSF_Jet.Jet_Utilisateur,"
        strSQL += "			TSF_Jet.Jet_Memo,"
        strSQL += "			TSF_Jet.JetDistrib_Id,"
        strSQL += "			TSF_JetDistrib.Etab_Id,"
        strSQL += "			TSC_Prix.Prix_Usage,"
        strSQL += "			TSC_Prix.Prix_Borne,"
        strSQL += "			TSC_Prix.Prix_Montant,"
        strSQL += "			TSF_Jet.Tarif_Mnt,"
        strSQL += "			TSC_Tarif.Appli_Id,"
        strSQL += "			TSF_Quota.Quota_Qte,"
        strSQL += "			to_char(TSF_Quota.Quota_Fin,'DD/MM/YY HH24:MI:SS') As Quota_Fin"
        strSQL += " FROM		TSF_Jet"
        strSQL += " INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        strSQL += " INNER JOIN TSF_Quota ON TSF_Jet.Jet_Id = TSF_Quota.jet_Id "
        strSQL += " INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id"
        ' The price row is matched on the card's tariff and on the quota's usage and bound, so one
        ' quota maps to one TSC_Prix line.
        strSQL += " INNER JOIN TSC_Prix ON (TSF_Jet.Tarif_Id = TSC_Prix.Tarif_Id and TSC_Prix.Prix_Usage = TSF_Quota.Quota_Usage AND TSC_Prix.Prix_Borne = TSF_Quota.Quota_Borne)"
        strSQL &= " WHERE		TSF_Jet.Jet_Id = " & _Jet_Id

        If cboFicheFiltreEtab.Value = 0 OrElse CBool(ListParametre("ConfigCJCommun").Parametre_Valeur) Then
            strSQL &= " AND TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            strSQL &= " AND" & ControlChars.Tab & "TSF_JetDistrib.Etab_Id = " & cboFicheFiltreEtab.Value
        End If

        If chkAfficheCJPurgee.Checked = False Then
            strSQL &= " AND Jet_Purge IsNull"
        End If

        dsSource = New DataSet
        ' On a failed query only the error is shown; ModeControlFiche is skipped and the cursor is
        ' restored at Fin.
        If Not BDD.ExecuteSelect(strSQL, "Liste", dsSource) Then
            System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If dsSource.Tables(0).Rows.Count > 0 Then
                drSource = dsSource.Tables(0).Rows(0)
                ' Any exception while copying values is shown as a message, and the fields set
                ' before it keep their new values. For example, CStr on a DBNull Jet_Utilisateur
                ' or Jet_Memo throws.
                Try
                    txtCarte.Text = CStr(drSource("Jet_CJ"))
                    txtActive.Value = drSource("Jet_Active")
                    txtBrule.Value = drSource("Jet_Brule")
                    txtPurge.Value = drSource("Jet_Purge")
                    cboFicheEtab.Value = drSource("Etab_Id")
                    ' The payment control takes its establishment from the combo just set, so both
                    ' show the same value.
                    ctrlEncaissement.Etab_Id = CInt(cboFicheEtab.Value)
                    cboDistributeur.Value = drSource("JetDistrib_Id")
                    dtLimiteValidite.Value = drSource("Quota_Fin")
                    txtQuantite.Value = Conversion.Convert.ToInt(drSource("Quota_Qte"))
                    txtUtilisateur.Text = CStr(drSource("Jet_Utilisateur"))
                    txtMemo.Text = CStr(drSource("Jet_Memo"))
                    cboAppli.Value = drSource("Appli_Id")
                    cboUsage.Value = drSource("Prix_Usage").ToString
                    ' The tariff combo is selected by a composite key: tariff 4, usage 1 and bound
                    ' 10 give "4;1;10". It is looked up among the Unique_Id values that
                    ' SelectTarifCJ makes the combo's ValueMember.
                    cboTarifCJ.Value = drSource("Tarif_Id") & ";" & drSource("Prix_Usage") & ";" & drSource("Prix_Borne")
                    _Tarif_Mnt = CInt(drSource("Tarif_Mnt"))
                    lblPrix_Montant.Text = String.Format("({0} {1})", Conversion.Convert.AmountToDecimal(_Tarif_Mnt), Environnement.Environnement.GetCurrencySymbol())
                    ' The balance starts at 0 and is recomputed below only for TS911 and
                    ' TSParking.
                    txtSolde.Text = 0
                    lblNumTicket.Text = (drSource("Jet_CJ") + 65525)

                    strSQL = " SELECT		TSC_Journal.Journal_Piece,"
                    strSQL += "			TSC_Journal.Journal_Id,"
                    strSQL += "			Journal_Date_Heure_Action As Journal_Date_Heure"
                    strSQL += " FROM		TSC_Journal"
                    strSQL += " INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
                    strSQL &= " WHERE		TSC_Journal.Jet_Id = " & _Jet_Id

                    ' The sale entries are added to the same DataSet as table "Encaiss". Only the
                    ' first returned row feeds the payment detail and txtVendu, and with no ORDER
                    ' BY the database decides which row that is.
                    If Not BDD.ExecuteSelect(strSQL, "Encaiss", dsSource) Then
                        System.Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Jumps to Fin, so the balance, the consumption list, the colours and
                        ' ModeControlFiche are all skipped; only the cursor is restored.
                        GoTo Fin
                    Else
                        If dsSource.Tables("Encaiss").Rows.Count > 0 Then
                            ctrlEncaissement.DetailEncaissement(CInt(dsSource.Tables("Encaiss").Rows(0).Item("Journal_Id")), CInt(dsSource.Tables("Encaiss").Rows(0).Item("Journal_Piece")))
                            txtVendu.Text = CDate(dsSource.Tables("Encaiss").Rows(0).Item("Journal_Date_Heure")).ToString("dd/MM/yy HH:mm:ss")
                        Else
                            ctrlEncaissement.Clear()
                            txtVendu.Text = ""
                        End If
                    End If

                    ' Balance is quota quantity minus the passages that CarteJetable counts for
                    ' the application's act. For example, a quantity of 10 with 3 counted passages
                    ' shows 7. The other listed applications leave it at 0.
                    Select Case CInt(cboAppli.Value)
                        Case Appli.TS911
                            txtSolde.Text = CInt(txtQuantite.Text) - CarteJetable.GetNbPassages(CInt(_Jet_Id), Acte.TS911_NbAppel)
                        Case Appli.TSParking
                            txtSolde.Text = CInt(txtQuantite.Text) - CarteJetable.GetNbPassages(CInt(_Jet_Id), Acte.TSPark_NbEntree)
                        Case Appli.TSPressing
                        Case Appli.TSModerato
                        Case Appli.TSBoutique
                        Case Appli.TSImpress
                        Case Appli.TSColis
                    End Select

                    ' Refreshes the consumption grid for the same _Jet_Id before ChangeColor runs.
                    SelectListeConsommation()
                    ChangeColor()
                Catch ex As System.Exception
                    System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Else
                ' When no row comes back, the sheet is cleared and its establishment is aligned
                ' with the filter combo.
                InitFicheCJ()

                cboFicheEtab.Value = cboFicheFiltreEtab.Value
            End If

            ' Runs after a found card, after a caught exception and after an empty result, but not
            ' after a failed first query.
            ModeControlFiche(False)
        End If

Fin:
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Fills grdConsommation with one row per TSC_JournalResto journal entry of card _Jet_Id,
    ''' giving the action date as text and the serial number.
    ''' </summary>
    Private Sub SelectListeConsommation()
        Dim dsListe As System.Data.DataSet
        Dim strSQL As String = String.Empty

        dsListe = New System.Data.DataSet
        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        strSQL = " SELECT		to_char(TSC_Journal.Journal_Date_Heure_Action,'DD/MM/YY HH24:MI:SS') As Jet_Consomme, Journal_Num_Serie"
        strSQL &= " FROM		TSC_Journal"
        strSQL &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id  = TSC_JournalResto.Journal_Id"
        strSQL &= " WHERE		TSC_Journal.Jet_Id = " & _Jet_Id
        strSQL &= "	ORDER BY	Jet_Consomme ASC"

        ' BeginUpdate and EndUpdate bracket both the fill and the column setup in
        ' ModifGridConsommation, so the grid redraws once.
        grdConsommation.BeginUpdate()
        grdConsommation.RempliGrid(strSQL, True, False, False, False)

        ModifGridConsommation()

        grdConsommation.EndUpdate()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region "### Carte vendable, supprimable & facturable ###"
    ''' <summary>
    ''' Lists cards of the application chosen in cboAppliCarteActive that have no sale journal entry
    ''' and are neither burnt nor purged, within the establishment filter. The Selection column
    ''' starts false so the user can tick rows.
    ''' </summary>
    Private Sub SelectListeCarteVendable()
        Dim strSQL As String = String.Empty

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        strSQL = "SELECT	DISTINCT Jet.Jet_Id, False::boolean As Selection, "
        ' Prix_Montant shows Tarif_Mnt divided by 100 through the pattern '9990D99', so 1250
        ' becomes 12.50 with the locale's decimal mark; Prix_Montant_Num keeps the raw integer.
        ' Qte is an empty text column that is filled on the client.
        strSQL &= "  Jet.Jet_Cj, To_Char(FLOAT4(Tarif_Mnt) / 100, '9990D99') As Prix_Montant, ''::varchar As Qte,"
        strSQL &= " Tarif_Mnt As Prix_Montant_Num,"
        ' Qte_Conso counts the card's JournalResto entries and Jet_Consomme takes their latest
        ' action date.
        strSQL &= " (SELECT COUNT(Jet_Id)"
        strSQL &= "   FROM TSC_Journal     "
        strSQL &= "    INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id     "
        strSQL &= "     WHERE TSC_Journal.Jet_Id = Jet.Jet_Id) As Qte_Conso,"
        strSQL &= "  Quota_Qte,"
        strSQL &= " (SELECT MAX(Journal_Date_Heure_Action)"
        strSQL &= "    FROM TSC_Journal"
        strSQL &= "     INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
        strSQL &= "      WHERE TSC_Journal.Jet_Id = Jet.Jet_Id) As Jet_Consomme"
        strSQL &= " FROM TSF_Jet As Jet"
        strSQL &= " 	INNER JOIN TSF_JetDistrib ON jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        strSQL &= "   INNER JOIN TSF_Quota As Quota ON jet.Jet_Id = Quota.Jet_Id	"
        strSQL &= " WHERE NOT EXISTS ("
        strSQL &= "   SELECT 1 FROM TSC_Journal "
        strSQL &= "       INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_journalEncaiss.Journal_Id"
        strSQL &= "   WHERE TSC_Journal.Jet_Id = Jet.Jet_Id)"
        strSQL &= " AND Jet_Brule Is Null AND Jet_Purge Is Null"
        strSQL &= " AND Quota.Appli_Id = " & cboAppliCarteActive.Value


        If cboFicheFiltreEtab.Value = 0 OrElse cboFicheFiltreEtab.ConfigCommune = True Then
            strSQL &= " AND TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Else
            strSQL &= " AND TSF_JetDistrib.Etab_Id = " & cboFicheFiltreEtab.Value
        End If

        strSQL &= " ORDER BY" & ControlChars.Tab & "Jet_Cj"

        grdCarte.BeginUpdate()
        grdCarte.RempliGrid(strSQL, True, False, False, False)
        ' Turns Qte into a computed column, so consumed 3 with quota 10 shows "3 / 10". It has to
        ' run after RempliGrid, because the DataTable exists only then, and before
        ' ModifGridCarteVendable lays out the columns.
        CType(grdCarte.DataSource, DataTable).Columns("Qte").Expression = "Convert(Qte_Conso, 'System.String') + ' / ' + Convert(Quota_Qte, 'System.String')"
        ModifGridCarteVendable()
        grdCarte.EndUpdate()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub
    ''' <summary>
    ''' Lists cards of the chosen application that have no journal entry of any kind and are not
    ''' purged, so burnt cards still appear. Sorting is by card number, and each row carries a
    ''' tick-box Selection column.
    ''' </summary>
    Private Sub SelectListeCarteSupprimable()
        Dim strSQL As String = String.Empty

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        strSQL = "SELECT	DISTINCT Jet.Jet_Id, False::boolean As Selection, "
        strSQL &= "  Jet.Jet_Cj, "
        strSQL &= " To_Char(Float4(Tarif_Mnt) / 100, '9990D99') As Prix_Montant,"
        strSQL &= " Tarif_Mnt As Prix_Montant_Num,"
        strSQL &= " Quota_Qte, Jet_Active"
        strSQL &= " FROM TSF_Jet As Jet"
        strSQL &= " 	INNER JOIN TSF_JetDistrib ON jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        strSQL &= "   INNER JOIN TSF_Quota As Quota ON jet.Jet_Id = Quota.Jet_Id	"
        strSQL &= " WHERE NOT EXISTS ("
        strSQL &= "   SELECT 1 FROM TSC_Journal WHERE TSC_Journal.Jet_Id = Jet.Jet_Id)"
        strSQL &= " AND Jet_Purge Is Null"
        strSQL &= " AND Quota.Appli_Id = " & cboAppliCarteActive.Value

        If cboFicheFiltreEtab.Value = 0 OrElse cboFicheFiltreEtab.ConfigCommune = True Then
            strSQL &= " AND TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Else
            strSQL &= " AND TSF_JetDistrib.Etab_Id = " & cboFicheFiltreEtab.Value
        End If

        strSQL &= " ORDER BY Jet_Cj"

        grdCarte.BeginUpdate()
        grdCarte.RempliGrid(strSQL, True, False, False, False)
        ModifGridCarteSupprimable()
        grdCarte.EndUpdate()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Lists sold, unburnt and unpurged cards of the chosen application, one row per card, user,
    ''' receipt, application, usage, account and action date. Each row carries the summed debit both
    ''' raw and formatted, the lowest Jet_Id of the group and NbCj, the number of joined rows.
    ''' </summary>
    Private Sub SelectListeCarteFacturable()
        Dim strSQL As String = String.Empty

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        strSQL = "  SELECT MIN(TSF_Jet.Jet_Id) AS Jet_Id, False::boolean As Selection, "
        strSQL &= "   Jet_Cj, Jet_Utilisateur, SUM(Journal_Mnt_Debit) AS MntTotal_Num, TO_CHAR(SUM(Journal_Mnt_Debit)::float8/100, '9990D99') AS MntTotal, "
        ' Builds the Repas text from the summed quota, a space, the usage label and a plural mark.
        ' A total of 3 gives 3, the label and a trailing s.
        strSQL &= " SUM(Quota_Qte) || ' ' || CASE Quota_Usage "

        Dim i As Integer
        ' One WHEN branch is emitted for every Usage enum value, with its label taken from rmUsage
        ' under the value's number, so a usage outside the enum yields NULL and the whole Repas
        ' concatenation becomes NULL.
        For Each i In System.Enum.GetValues(GetType(VELRELIA.Global.Usage))
            strSQL &= ControlChars.Tab & "WHEN " & i & " THEN '" & rmUsage.GetString(CStr(i)) & "' "
        Next

        ' The plural "s" is added only when the summed quota is above 1.
        strSQL &= ControlChars.Tab & "END || CASE SUM(Quota_Qte) > 1 WHEN True THEN 's' ELSE '' END AS Repas, "
        strSQL &= "   Journal_Date_Heure_Action, (Compte_Cpt_Affect || ' - ' || Compte_Lib) AS MoyPaiement_Lib, Journal_Piece, "
        strSQL &= "   TSF_Quota.Appli_Id, "
        strSQL &= "   COUNT(TSF_Jet.Jet_Id) AS NbCj"
        strSQL &= " FROM TSF_Jet "
        strSQL &= "   INNER JOIN TSF_JetDistrib on TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        strSQL &= "   INNER JOIN TSC_Journal on TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
        strSQL &= "   INNER JOIN TSC_JournalEncaiss on TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        strSQL &= "   INNER JOIN TSC_Compte on TSC_Compte.Compte_Id = TSC_Journal.Compte_Id "
        strSQL &= "   INNER JOIN TSF_Quota on TSF_Quota.Jet_id = TSF_Jet.Jet_Id "
        strSQL &= " WHERE Jet_Brule Is Null AND Jet_Purge Is Null"
        strSQL &= "   AND TSF_Quota.Appli_Id = " & cboAppliCarteActive.Value

        If cboFicheFiltreEtab.Value = 0 OrElse cboFicheFiltreEtab.ConfigCommune = True Then
            strSQL &= " AND TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Else
            strSQL &= " AND TSF_JetDistrib.Etab_Id = " & cboFicheFiltreEtab.Value
        End If

        strSQL &= " GROUP BY Jet_Cj, Jet_Utilisateur, Journal_Piece, TSF_Quota.Appli_Id, Quota_Usage, Compte_Cpt_Affect, Compte_Lib, Journal_Date_Heure_Action "
        ' Newest sales come first, and card number breaks ties in descending order.
        strSQL &= " ORDER BY Journal_Date_Heure_Action DESC, Jet_Cj DESC "

        grdCarte.BeginUpdate()
        grdCarte.RempliGrid(strSQL, True, False, False, False)
        ModifGridCarteFacturable()
        grdCarte.EndUpdate()

        System.Windows.Forms.Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region "### Prix ###"
    ''' <summary>
    ''' Assigns clsTarif's application, label resources and control name, and only then calls
    ''' SelectComboTarif to fill cboTarifCJ. The combo is afterwards keyed on Unique_Id, the key
    ''' SelectCJ uses, and its Prix_Usage column is hidden.
    ''' </summary>
    Private Sub SelectTarifCJ()
        clsTarif.Appli_Id = -1
        clsTarif.rmLibelle = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
        clsTarif.ctrlName = "TS_HoteSelf"
        clsTarif.SelectComboTarif(cboTarifCJ, True)
        cboTarifCJ.ValueMember = "Unique_Id"
        cboTarifCJ.DisplayLayout.Bands(0).Columns("Prix_Usage").Hidden = True
    End Sub
#End Region

End Class
