' Builds three semicolon-separated CSV exports (self passages, cafeteria passages and badge sales)
' of per-host account movements over a chosen period, then saves them to a folder the user picks.
' The generate button first validates the period and then calls GenererFichier. GenererFichier
' runs CalculerMouvements once per TypeCalcul, turns each DataTable into text with
' ConvertirDataTableEnLignesCSV, and passes the three texts to EnregistrerFichiers. If the files
' are saved, the user can open Explorer on the first file and open the external synchronisation
' page.
Imports System.IO
Imports VELRELIA.Conversion.Convert

Public Class frmPelviTec

#Region "Déclarations"

    ''' <summary>
    ''' Selects the journal action code, the output column names and the affectation application
    ''' codes that CalculerMouvements puts into its query.
    ''' </summary>
    Private Enum TypeCalcul
        PassagesSelf
        PassagesCafet
        VentesBadges
    End Enum

#End Region

#Region "Evenements Fiche"

    ''' <summary>
    ''' The period control starts on the whole previous month, so the default period never reaches
    ''' past today.
    ''' </summary>
    Private Sub frmPelviTec_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tsPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.MONTH)
        'on initialise au mois précédent pour ne pas envoyer de dates dans le futur !
        tsPeriode.DateDebut = New Date(Now.AddMonths(-1).Year, Now.AddMonths(-1).Month, 1)
        ' The end date is the day before the first day of the next month, which is the last day of
        ' the start month. In a January, Year and Month both come from the same shifted date, so
        ' the start falls in December of the prior year.
        tsPeriode.DateFin = tsPeriode.DateDebut.AddMonths(1).AddDays(-1)
    End Sub

    Private Sub cmdGenererFichier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGenererFichier.Click
        ' Nothing is queried or written unless both dates are set and ordered.
        If Not IsSaisieValide() Then Return
        GenererFichier()
    End Sub

    Private Sub lnkEdulog_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEdulog.LinkClicked
        OuvrirPageEdulog()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Comparing a Date to Nothing compares it with the default Date value, so an unset date in the
    ''' control fails here. Equal start and end dates pass and give a one-day period.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean
        If tsPeriode.DateDebut = Nothing Then
            MessageBox.Show("Veuillez indiquer la date de début.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            tsPeriode.Focus()
            Return False
        ElseIf tsPeriode.DateFin = Nothing Then
            MessageBox.Show("Veuillez indiquer la date de fin.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            tsPeriode.Focus()
            Return False
        ElseIf tsPeriode.DateDebut > tsPeriode.DateFin Then
            MessageBox.Show("La date de fin ne peut pas être inférieure à la date de début.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            tsPeriode.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs the whole export. Any exception raised along the way, including a failed query in
    ''' CalculerMouvements, is shown in a single error box.
    ''' </summary>
    Private Sub GenererFichier()
        Try
            ' The form is disabled and the wait panel shown during the queries. The Finally block
            ' undoes this on success, on error and on the early Exit Sub.
            Me.Cursor = Cursors.WaitCursor
            pnlPatienter.Visible = True
            Me.Enabled = False
            'Variables
            Dim dateDebut As Date = tsPeriode.DateDebut.Date
            ' Each CalculerMouvements call below gets dateFin plus one day as an exclusive bound,
            ' so movements at any time on the last day are included.
            Dim dateFin As Date = tsPeriode.DateFin.Date
            Dim dtConsosSelf As New DataTable("ConsosSelf")
            Dim dtConsosCafet As New DataTable("ConsosCafet")
            Dim dtVentesBadges As New DataTable("VentesBadges")
            Dim sCsv_ConsosSelf As String
            Dim sCsv_ConsosCafet As String
            Dim sCsv_VentesBadges As String
            Dim sPeriode As String
            Dim sFichierEnregistre As String
            Dim sExtensionFichier As String
            Dim sNomFichierConsosSelf As String
            Dim sNomFichierConsosCafet As String
            Dim sNomFichierVentesBadges As String
            ''Récupération des informations concernant les passages self
            CalculerMouvements(dtConsosSelf, dateDebut, dateFin.AddDays(1), TypeCalcul.PassagesSelf)
            ''Récupération des informations concernant les passages cafet
            CalculerMouvements(dtConsosCafet, dateDebut, dateFin.AddDays(1), TypeCalcul.PassagesCafet)
            ''Récupération du nombre de badges vendus
            CalculerMouvements(dtVentesBadges, dateDebut, dateFin.AddDays(1), TypeCalcul.VentesBadges)
            ''Génération des fichiers CSV
            sCsv_ConsosSelf = ConvertirDataTableEnLignesCSV(dtConsosSelf)
            sCsv_ConsosCafet = ConvertirDataTableEnLignesCSV(dtConsosCafet)
            sCsv_VentesBadges = ConvertirDataTableEnLignesCSV(dtVentesBadges)
            ' The "nothing to save" message appears only when all three exports are empty. If just
            ' one or two are empty, their files are still written with no content.
            If sCsv_ConsosSelf.Trim.Length = 0 AndAlso sCsv_ConsosCafet.Trim.Length = 0 AndAlso sCsv_VentesBadges.Trim.Length = 0 Then
                MessageBox.Show("Aucune donnée à enregistrer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ''Définition de la période concernée
            sPeriode = "Du " & dateDebut.ToString("yyyy-MM-dd") & " au " & dateFin.ToString("yyyy-MM-dd") & " - "
            ''Définition de la fin usuelle des noms de fichiers
            sExtensionFichier = " (export du " & Now.ToString("yyyy-MM-dd") & " " & Now.Hour.ToString("00") & "h" & Now.Minute.ToString("00") & "m" & Now.Second.ToString("00") & "s).csv"
            ' Every name has the form "Du <start> au <end> - <label> (export du <date>
            ' <hh>h<mm>m<ss>s).csv". Because of the timestamp, a later export does not overwrite
            ' an earlier one unless both happen within the same second.
            sNomFichierConsosSelf = sPeriode & "COMPTE SELF" & sExtensionFichier
            sNomFichierConsosCafet = sPeriode & "COMPTE CAFETERIA" & sExtensionFichier
            sNomFichierVentesBadges = sPeriode & "COMPTE BADGES OU CARTES" & sExtensionFichier
            ''Ecriture dans les fichiers CSV
            sFichierEnregistre = EnregistrerFichiers(sNomFichierConsosSelf, sCsv_ConsosSelf, _
                                                     sNomFichierConsosCafet, sCsv_ConsosCafet, _
                                                     sNomFichierVentesBadges, sCsv_VentesBadges)
            ' EnregistrerFichiers returns an empty string when the folder dialog is cancelled, so
            ' nothing else happens in that case.
            If sFichierEnregistre.Length > 0 Then
                If MessageBox.Show("Fichiers enregistrés avec succès dans le dossier :" & vbCrLf & vbCrLf & sFichierEnregistre & vbCrLf & vbCrLf & "Voulez-vous les importer maintenant dans EDULOG ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Explorer opens on the self file only, and only after the user answers Yes.
                    OuvrirExplorateur(Path.Combine(sFichierEnregistre, sNomFichierConsosSelf))
                    OuvrirPageEdulog()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Erreur lors de la génération des fichiers utiles aux transferts comptables de LORBEVO vers EDULOG." & vbCrLf & vbCrLf & "Détails :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Restoring the form here is needed because otherwise an exception would leave it
            ' disabled.
            Me.Cursor = Cursors.Default
            pnlPatienter.Visible = False
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Fills dtMouvements with one row per host and account, holding period sums in currency units.
    ''' Dates are inclusive at the start and exclusive at the end. If the query fails, it throws
    ''' with the database error message. If no table comes back, dtMouvements is set to Nothing.
    ''' </summary>
    Private Sub CalculerMouvements(ByRef dtMouvements As DataTable, ByVal dateDebutIncluse As Date, ByVal dateFinExclue As Date, ByVal eTypeCalcul As TypeCalcul)
        ''Variables
        Dim ds As New DataSet
        ' The converted dates are pasted into the SQL text exactly as ToDateBDD returns them.
        Dim sDateDebut As String = ToDateBDD(CStr(dateDebutIncluse.Date))
        Dim sDateFin As String = ToDateBDD(CStr(dateFinExclue.Date))
        Dim sqlScript As String
        ' -1 and "RIEN" are only placeholders. Each TypeCalcul branch below sets the values its
        ' own query parts use.
        Dim iActeTraite As Integer = -1
        Dim sColNomSumValue As String = "RIEN"
        Dim sColNomCount As String = "RIEN"

        ' Used only in the tsc_cptaffect join below, where the host's hote_elecom value picks one
        ' of these three codes.
        Dim iCptAffectApplicationSelf As Integer = -1
        Dim iCptAffectApplicationCafet As Integer = -1
        Dim iCptAffectApplicationParents As Integer = -1

        ''Définitions spécifiques au type des calculs (self, cafet, cartes...)
        Select Case eTypeCalcul
            Case TypeCalcul.PassagesSelf
                iActeTraite = 1006
                sColNomSumValue = "Total_Conso_Self"
                sColNomCount = "Nb_Passages_Self"
                iCptAffectApplicationSelf = 10
                iCptAffectApplicationCafet = 11
                iCptAffectApplicationParents = 12

            Case TypeCalcul.PassagesCafet
                iActeTraite = 1008
                sColNomSumValue = "Total_Conso_Cafet"
                sColNomCount = "Nb_Passages_Cafet"
                iCptAffectApplicationSelf = 20
                iCptAffectApplicationCafet = 21
                iCptAffectApplicationParents = 22

            ' This branch leaves the three application codes at -1 and sColNomCount at "RIEN",
            ' because the badge query uses neither the join nor the count column.
            Case TypeCalcul.VentesBadges
                iActeTraite = 1004
                sColNomSumValue = "Total_Vente_Badges"
                ''Pas de décomposition par produit pour les ventes de badges
        End Select

        ''Création de la requête de traitement
        sqlScript = ""

        ''Création de la requête d'extraction des informations
        sqlScript = "  SELECT *, Solde_Fin_Annee_Sco - Solde_Debut_Annee_Sco as Montant_Pour_Facture_AnneeSco"
        ' The inner query computes per-group sums. The outer query adds the period difference,
        ' filters out all-zero rows and sorts the result.
        sqlScript += " FROM"
        sqlScript += " ("
        ' ID_PARTENAIRE joins the establishment id, the etabinfos code and the host id with
        ' dashes. ID_Aurore comes from the left join, so it is NULL for hosts without a matching
        ' correspondence.
        sqlScript += " SELECT hote_id_partenaire as ID_Aurore, H.Etab_id || '-' || etabinfos_code_2p5 || '-' || H.hote_id as ID_PARTENAIRE, etabinfos_num_etab, H.hote_id, hote_elenom, hote_elepre, hote_naissance, hoteinfos_ine, hoteinfos_identifiant, hote_elecom,"
        sqlScript += "        compte_cpt_affect as numero_compte, compte_lib,"
        ' Amounts are summed as credit minus debit, divided by 100.0 and rounded to 2 decimals.
        ' For example, a credit of 1250 with no debit adds 12.50. This column is the balance of
        ' everything before the start date.
        sqlScript += "        ROUND(SUM(COALESCE(CASE Journal_Date_Heure_Action <  " & sDateDebut & _
                                                 "                                                                                                WHEN True THEN coalesce(journal_mnt_credit,0)-coalesce(journal_mnt_debit,0) ELSE 0 END,0)) / 100.0,2) as Solde_Debut_Annee_Sco,"
        ' Only action codes 1001 and 1002 within the period are summed here.
        sqlScript += "        ROUND(SUM(COALESCE(CASE Journal_Date_Heure_Action >= " & sDateDebut & _
                                                 " AND Journal_Date_Heure_Action < " & sDateFin & _
                                                 " AND journal_acte in (1001,1002)                   WHEN True THEN coalesce(journal_mnt_credit,0)-coalesce(journal_mnt_debit,0) ELSE 0 END,0)) / 100.0,2) as Total_Encaiss_Prelev,"
        ' The sum for the action code chosen by TypeCalcul goes under the column name chosen by
        ' TypeCalcul.
        sqlScript += "        ROUND(SUM(COALESCE(CASE Journal_Date_Heure_Action >= " & sDateDebut & _
                                                 " AND Journal_Date_Heure_Action < " & sDateFin & _
                                                 " AND journal_acte = " & iActeTraite & _
                                                 "                  WHEN True THEN coalesce(journal_mnt_credit,0)-coalesce(journal_mnt_debit,0) ELSE 0 END,0)) / 100.0,2) as " & sColNomSumValue & ","
        If eTypeCalcul = TypeCalcul.VentesBadges Then
            ''Pas de compatge du nombre de passages pour les ventes de badges
        Else
            ' A row counts as one passage only when journal_passage_ok is true and a debit is
            ' present. Credits or failed passages with the same action code add 0.
            sqlScript += "          SUM(         CASE Journal_Date_Heure_Action >= " & sDateDebut & _
                                                   " AND Journal_Date_Heure_Action < " & sDateFin & _
                                                   " AND journal_acte = " & iActeTraite & _
                                                   "                  WHEN True THEN (CASE journal_passage_ok And journal_mnt_debit is not NULL WHEN TRUE THEN 1 ELSE 0 END ) ELSE 0 END) as " & sColNomCount & ","
        End If
        ' Covers the period's other action codes. For rows with a non-null journal_acte, the three
        ' period columns split the period between them, so their sum matches
        ' Montant_Pour_Facture_AnneeSco apart from each column's own rounding.
        sqlScript += "        ROUND(SUM(COALESCE(CASE Journal_Date_Heure_Action >= " & sDateDebut & _
                                                 " AND Journal_Date_Heure_Action < " & sDateFin & _
                                                 " AND journal_acte not in (1001,1002," & _
                                                        iActeTraite & _
                                                 ") WHEN True THEN coalesce(journal_mnt_credit,0)-coalesce(journal_mnt_debit,0) ELSE 0 END,0)) / 100.0,2) as Total_Autres_Mouvements,"
        ' Has no lower bound, so this balance includes everything before the exclusive end date.
        ' Subtracting the opening balance in the outer SELECT leaves only the period's net
        ' movement.
        sqlScript += "        ROUND(SUM(COALESCE(CASE                                               Journal_Date_Heure_Action < " & sDateFin & _
                                                 "                                                   WHEN True THEN coalesce(journal_mnt_credit,0)-coalesce(journal_mnt_debit,0) ELSE 0 END,0)) / 100.0,2) as Solde_Fin_Annee_Sco"
        sqlScript += " FROM tsf_hote as H"
        sqlScript += "   INNER JOIN tsf_hoteinfos using (hoteinfos_id)"
        sqlScript += "   INNER JOIN tsf_etab E on E.Etab_Id = H.etab_id"
        sqlScript += "   INNER JOIN tsf_etabinfos EI on EI.EtabInfos_Id = E.etabinfos_id"
        sqlScript += "   INNER JOIN tsc_journal as J on (J.hote_id = H.hote_id)"
        ' Only accounts whose compte_cpt_affect starts with 4 are joined, and the match ignores
        ' case.
        sqlScript += "   INNER JOIN tsc_compte as C on (C.Compte_id = J.compte_id AND compte_cpt_affect ilike '4%')"
        ' The left join keeps hosts that have no correspondence for the partner named 'aurore'.
        sqlScript += "   LEFT  JOIN (SELECT hote_id, hote_id_partenaire FROM syn_hotecorrespondance JOIN syn_partenaire USING (partenaire_id) WHERE nom = 'aurore') as P on P.hote_id = H.hote_id"
        If eTypeCalcul = TypeCalcul.VentesBadges Then
            sqlScript += " WHERE compte_cpt_affect = '4758850000'"
            sqlScript += "   AND h.hote_id <> 6557 " '' On ne compte pas les ventes de badges à la maison des Parents
        Else
            ' The account must be assigned, for the host's establishment, to the application code
            ' chosen from hote_elecom: 0 gives the self code, 1 the parents code, 2 the cafeteria
            ' code, and any other value gives -1.
            sqlScript += " INNER JOIN tsc_cptaffect on (tsc_cptaffect.etab_id = H.etab_id AND tsc_cptaffect.compte_id = C.Compte_id" & _
                         " AND tsc_cptaffect.cptaffect_application = case H.hote_elecom" & _
                         " when 0 then " & iCptAffectApplicationSelf & _
                         " when 1 then " & iCptAffectApplicationParents & _
                         " when 2 then " & iCptAffectApplicationCafet & _
                         " else -1 end)"
        End If
        ' A row is kept if any money column is non-zero. The passage count is not checked, so a
        ' row whose only activity is passages with zero amounts is dropped.
        sqlScript += " GROUP BY hote_id_partenaire, H.Etab_id, etabinfos_code_2p5, etabinfos_num_etab, H.hote_id, hote_elenom, hote_elepre, hote_naissance, hoteinfos_ine, hoteinfos_identifiant, hote_elecom, compte_cpt_affect, compte_lib" & _
                     " ) as MaTable" & _
                     " WHERE Solde_Debut_Annee_Sco <> 0" & _
                     "    OR Total_Encaiss_Prelev <> 0" & _
                     "    OR " & sColNomSumValue & " <> 0" & _
                     "    OR Total_Autres_Mouvements <> 0" & _
                     "    OR Solde_Fin_Annee_Sco <> 0" & _
                     " ORDER BY hote_elenom, hote_elepre, hote_id, numero_compte"

        ' The exception carries the database layer's message up to GenererFichier's Catch.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sqlScript, "Mouvements", ds) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
            dtMouvements = ds.Tables.Item(0)
        Else
            dtMouvements = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes a header line of column names, then one line per row, all separated by semicolons.
    ''' Each line ends with vbCrLf. A Nothing or empty table gives an empty string, which
    ''' GenererFichier reads as "no data".
    ''' </summary>
    Private Function ConvertirDataTableEnLignesCSV(ByVal dt As DataTable) As String
        ''Variables
        Dim contenu As String = ""
        Dim entetes As String = ""
        Dim ligne As String
        Dim dc As DataColumn
        Dim dr As DataRow

        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return ""

        ''Récupération du nom de chaque colonne
        For Each dc In dt.Columns
            ' The separator goes before every field except the first, so no line ends with a
            ' trailing semicolon.
            If entetes.Length > 0 Then entetes &= ";"
            entetes &= dc.ColumnName
        Next dc
        ''Boucle pour chaque enregistrement
        For Each dr In dt.Rows
            ligne = ""
            ''Boucle sur chaque colonne
            For i As Integer = 0 To dt.Columns.Count - 1
                If i > 0 Then ligne &= ";"
                dc = dt.Columns(i)
                ' A null value adds nothing, but its separator is still written, so every line
                ' keeps the header's field count.
                If Not IsDBNull(dr(dc)) Then
                    If dc.DataType Is GetType(String) Then
                        ligne &= """" & dr(dc) & """" ''Format alphanumérique
                    ElseIf dc.DataType Is GetType(Date) Then
                        ligne &= CDate(dr(dc)).ToString("yyyy-MM-dd") ''Format date
                    ElseIf dc.DataType Is GetType(Decimal) Then
                        ' Decimals are formatted with the current culture and then any comma is
                        ' changed to a dot. For example, "12,50" becomes "12.50", so the decimal
                        ' point cannot be confused with the decimal comma.
                        ligne &= dr(dc).ToString.Replace(",", ".") ''Format décimal U.S.
                    Else
                        ligne &= dr(dc) ''Format numérique
                    End If
                End If
            Next i
            ' Every line ends with vbCrLf, so the returned text ends with a line break.
            contenu &= ligne & vbCrLf
        Next dr
        ''Retour final
        Return entetes & vbCrLf & contenu

    End Function

    ''' <summary>
    ''' Asks for a target folder and writes the three texts under their names there. It returns the
    ''' chosen folder, or an empty string if the dialog is cancelled.
    ''' </summary>
    Private Function EnregistrerFichiers(ByVal sNomFichierConsosSelf As String, ByVal sContenuCSV_ConsosSelf As String, _
                                         ByVal sNomFichierConsosCafet As String, ByVal sContenuCSV_ConsosCafet As String, _
                                         ByVal sNomFichierVentesBadges As String, ByVal sContenuCSV_VentesBadges As String) As String
        ''Variables
        Dim fb As New FolderBrowserDialog
        ''Récupération du chemin
        fb.SelectedPath = ChargerParametre("CheminPelviTec")
        ' If no folder was saved before, the dialog opens on this default folder.
        If fb.SelectedPath = "" Then fb.SelectedPath = "C:\VELRELIA\ECHANGES"
        ' The chosen folder is saved before any file is written, so it is kept even if a write
        ' then throws.
        If fb.ShowDialog = DialogResult.OK Then
            ''Sauvegarde du chemin retenu par l'utilisateur
            SauverParametre("CheminPelviTec", fb.SelectedPath)
            ''Ecriture des fichiers
            File.WriteAllText(Path.Combine(fb.SelectedPath, sNomFichierConsosSelf), sContenuCSV_ConsosSelf)
            ' File.WriteAllText replaces any existing file of the same name, and an empty text
            ' gives an empty file.
            File.WriteAllText(Path.Combine(fb.SelectedPath, sNomFichierConsosCafet), sContenuCSV_ConsosCafet)
            File.WriteAllText(Path.Combine(fb.SelectedPath, sNomFichierVentesBadges), sContenuCSV_VentesBadges)
            ''Retour du chemin complet
            Return fb.SelectedPath
        End If
        ''Annulation si besoin
        Return ""
    End Function

    Private Sub OuvrirExplorateur(ByVal sFichier As String)
        ' The /select switch opens Explorer with the file highlighted. The path is quoted because
        ' the generated names contain spaces and parentheses.
        Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\explorer.exe", "/select,""" & sFichier & """")
    End Sub

    Private Sub OuvrirPageEdulog()
        ' Starting a web address through Process.Start hands it to the shell, which opens it in
        ' the default browser.
        Process.Start("https://etablissement.example/synchro/synchro/")
    End Sub

#End Region

End Class
