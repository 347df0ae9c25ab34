' Builds the data behind two printed documents of the frmELRETRA form.
' Edition_AvisDetaille_AdapterPourGARSALIX takes an edition DataSet whose Creances, ForfaitRO,
' BourseAides and Paiements tables are already filled. It flattens them into one Operations table
' of debit/credit lines, links that table to Creances and adds a Logo table. Edition_Relance
' builds and runs a SQL query for the outstanding claims of the selected period, filtered by the
' form's checkboxes. It drops rows by bursary status while advancing the shared progress bar, and
' it refuses to return data when any selected claim has no constat.
#Region "Imports"
Imports System.Object
Imports System.Data
Imports System.IO
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports VELRELIA.Passe
Imports VELRELIA.Database
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Edition
Imports VELRELIA.Message
Imports VELRELIA.Maintenance
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme
Imports VELRELIA.DateTime
Imports VELRELIA.Ressources

#End Region

Partial Public Class frmELRETRA
    Inherits FormTS

#Region "Déclarations"

#End Region

    ''' <summary>
    ''' Precondition: dsEdition must not already hold an Operations or Logo table or a relOperations
    ''' relation, because Tables.Add and Relations.Add throw on duplicate names, so the method can
    ''' run only once per DataSet. It returns False when a balance lookup or the logo query fails,
    ''' and the tables added before the failure stay in dsEdition.
    ''' </summary>
    Private Function Edition_AvisDetaille_AdapterPourGARSALIX(ByRef dsEdition As DataSet) As Boolean

        dsEdition.Tables.Add("Operations")

        dsEdition.Tables("Operations").Columns.Add("Creance_Id", GetType(Decimal))
        dsEdition.Tables("Operations").Columns.Add("Operation", GetType(String))
        dsEdition.Tables("Operations").Columns.Add("Debit", GetType(Decimal))
        dsEdition.Tables("Operations").Columns.Add("Credit", GetType(Decimal))
        dsEdition.Tables("Operations").Columns.Add("Observation", GetType(String))
        dsEdition.Tables("Operations").Columns.Add("Paiement_Separe", GetType(Boolean))

        'Ajout des opérations "Solde période précédente"
        Dim rCreance As DataRow
        Dim rSoldeO As DataRow
        ' Balances are handled as integers produced by Conversion.Convert.AmountToInteger and are
        ' turned back into decimals with AmountToDecimal only when written to the row.
        Dim dSoldePeriodePrec As Integer
        Dim dSoldeCreanceActuel As Integer
        Dim dSoldeO As Integer

        For Each rCreance In dsEdition.Tables("Creances").Rows

            dSoldePeriodePrec = Conversion.Convert.AmountToInteger(rCreance("SoldePeriode_Mnt"))

            dSoldeCreanceActuel = 0
            ' GetSoldeCreance fills dSoldeCreanceActuel through its second argument. If the lookup
            ' fails for any claim, the whole adaptation is abandoned.
            If Not GetSoldeCreance(CInt(rCreance("Creance_Id")), dSoldeCreanceActuel) Then
                Return False
            End If
            ' The opening line is the previous-period balance minus the current balance. For
            ' example, 5000 - 3000 = 2000 goes to Credit, and 1000 - 4000 = -3000 becomes a Debit
            ' of 3000.
            dSoldeO = dSoldePeriodePrec - dSoldeCreanceActuel

            rSoldeO = dsEdition.Tables("Operations").NewRow

            rSoldeO("Creance_Id") = rCreance("Creance_Id")
            rSoldeO("Operation") = "Solde période précédente"
            ' Exactly one of Debit and Credit is filled and the other is DBNull; a zero difference
            ' lands in Credit.
            rSoldeO("Debit") = IIf(dSoldeO < 0, Conversion.Convert.AmountToDecimal(-dSoldeO), DBNull.Value)
            rSoldeO("Credit") = IIf(dSoldeO >= 0, Conversion.Convert.AmountToDecimal(dSoldeO), DBNull.Value)
            rSoldeO("Observation") = DBNull.Value
            rSoldeO("Paiement_Separe") = False

            dsEdition.Tables("Operations").Rows.Add(rSoldeO)

        Next

        'Ajout du Forfait ou Remise d'ordre de la première sous-créance
        Dim rRO As DataRow
        Dim rOperation As DataRow

        For Each rRO In dsEdition.Tables("ForfaitRO").Rows

            rOperation = dsEdition.Tables("Operations").NewRow

            rOperation("Creance_Id") = rRO("Creance_Id")

            ' Below 999 the row is a forfait (RO_Num 0) or a remise d'ordre; 999 is a remise de
            ' principe; 1000 is a recall whose kind is given by RO_Num 1 to 3. Any other
            ' combination leaves Operation and Observation null.
            Select Case rRO("SousCreance_Num")
                Case Is < 999
                    If rRO("RO_Num") = 0 Then
                        rOperation("Operation") = "Forfait"
                        ' Substring strips the fixed label prefix, so "Forfait : X" gives "X". A
                        ' Libelle shorter than the prefix makes Substring throw.
                        rOperation("Observation") = rRO("Libelle").ToString.Substring("Forfait : ".Length)
                    Else
                        rOperation("Operation") = "Remise d'ordre"
                        ' A remise d'ordre keeps its full label, with no prefix removed.
                        rOperation("Observation") = rRO("Libelle")
                    End If
                Case 999
                    rOperation("Operation") = "Remise de principe"
                    rOperation("Observation") = rRO("Libelle").ToString.Substring("Remise : ".Length)
                Case 1000
                    Select Case rRO("RO_Num")
                        Case 1
                            rOperation("Operation") = "Rappel de forfait"
                            rOperation("Observation") = rRO("Libelle").ToString.Substring("Rap. Forfait : ".Length)
                        Case 2
                            rOperation("Operation") = "Rappel de remise d'ordre"
                            rOperation("Observation") = rRO("Libelle").ToString.Substring("Rap. RO : ".Length)
                        Case 3
                            rOperation("Operation") = "Rappel de remise de principe"
                            rOperation("Observation") = rRO("Libelle").ToString.Substring("Rap. RP : ".Length)
                    End Select
            End Select

            ' The sign of Montant picks the column: a positive amount is a debit, and zero or a
            ' negative amount is a credit with its sign flipped (-1500 gives Credit 1500). Montant
            ' is copied as stored, without the AmountToDecimal conversion applied to the opening
            ' balances.
            rOperation("Debit") = IIf(rRO("Montant") > 0, rRO("Montant"), DBNull.Value)
            rOperation("Credit") = IIf(rRO("Montant") <= 0, -rRO("Montant"), DBNull.Value)
            rOperation("Paiement_Separe") = False

            dsEdition.Tables("Operations").Rows.Add(rOperation)

        Next

        'Ajout des bourses et aides
        Dim rBA As DataRow

        For Each rBA In dsEdition.Tables("BourseAides").Rows

            rOperation = dsEdition.Tables("Operations").NewRow

            rOperation("Creance_Id") = rBA("Creance_Id")

            ' Case order matters: -1 also satisfies Is < 1000, so it has to be tested first to be
            ' classed as a bursary. Tri1 values above 1000 leave Operation and Observation null.
            Select Case rBA("Tri1")
                Case -1
                    rOperation("Operation") = "Bourse"
                    ' "Bourses (" is removed from the front and TrimEnd drops every trailing ")",
                    ' so "Bourses (X)" gives "X".
                    rOperation("Observation") = rBA("Libelle").ToString.Substring("Bourses (".Length).TrimEnd(")")

                Case Is < 1000
                    rOperation("Operation") = "Aide"
                    rOperation("Observation") = rBA("Libelle")

                Case 1000
                    Select Case rBA("Tri2")
                        Case 4
                            rOperation("Operation") = "Rappel de bourse"
                            rOperation("Observation") = rBA("Libelle").ToString.Substring("Rap. Bourse : ".Length)
                        Case Else
                            rOperation("Operation") = "Rappel d'aide"
                            ' Any recall other than Tri2 = 4 is treated as an aid recall, and only
                            ' the generic "Rap. " prefix is removed.
                            rOperation("Observation") = rBA("Libelle").ToString.Substring("Rap. ".Length)
                    End Select
            End Select

            rOperation("Debit") = IIf(rBA("Montant") > 0, rBA("Montant"), DBNull.Value)
            rOperation("Credit") = IIf(rBA("Montant") <= 0, -rBA("Montant"), DBNull.Value)
            ' Only bursary and aid lines carry the separate-payment flag from their source row;
            ' every other kind of operation sets it to False.
            rOperation("Paiement_Separe") = rBA("Paiement_Separe")

            dsEdition.Tables("Operations").Rows.Add(rOperation)

        Next

        'Ajout des paiements
        Dim rPaiement As DataRow

        For Each rPaiement In dsEdition.Tables("Paiements").Rows

            rOperation = dsEdition.Tables("Operations").NewRow

            rOperation("Creance_Id") = rPaiement("Creance_Id")
            ' The payment's own label becomes the operation name, and no observation is kept.
            rOperation("Operation") = rPaiement("Libelle")
            rOperation("Observation") = DBNull.Value
            rOperation("Debit") = IIf(rPaiement("Montant") > 0, rPaiement("Montant"), DBNull.Value)
            rOperation("Credit") = IIf(rPaiement("Montant") <= 0, -rPaiement("Montant"), DBNull.Value)
            rOperation("Paiement_Separe") = False

            dsEdition.Tables("Operations").Rows.Add(rOperation)

        Next


        Dim relation As DataRelation

        Dim dbCreances As DataColumn = dsEdition.Tables("Creances").Columns("Creance_Id")
        Dim dbOperations As DataColumn = dsEdition.Tables("Operations").Columns("Creance_Id")

        ' With createConstraints set to False, no unique key is forced on Creances.Creance_Id and
        ' Operations rows may carry an id that has no parent. The relation lets each claim's
        ' operations be reached as child rows.
        relation = New DataRelation("relOperations", dbCreances, dbOperations, False)
        dsEdition.Relations.Add(relation)

        '-------------------------------

        Dim sSQL As String
        ' Image_Logo is selected as an empty bytea column so that the Logo table already has a
        ' column to receive the image bytes loaded below.
        sSQL = "SELECT Config_Logo, null::bytea as Image_Logo FROM CAN_Config"

        If Not BDD.ExecuteSelect(sSQL, "Logo", dsEdition) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Only the first configuration row is used.
        If dsEdition.Tables("Logo").Rows.Count > 0 Then
            If Not IsDBNull(dsEdition.Tables("Logo").Rows(0).Item("Config_Logo")) Then
                If File.Exists(CStr(dsEdition.Tables("Logo").Rows(0).Item("Config_Logo"))) Then
                    ' The file named by Config_Logo is loaded as an image and stored as a byte
                    ' array in Image_Logo.
                    dsEdition.Tables("Logo").Rows(0).Item("Image_Logo") = Graphisme.Image.ToByteArray(System.Drawing.Image.FromFile(CStr(dsEdition.Tables("Logo").Rows(0).Item("Config_Logo"))))
                End If
                ' When no image bytes could be produced, for example because the file is missing,
                ' the path is cleared so that the report sees no logo at all.
                If IsDBNull(dsEdition.Tables("Logo").Rows(0).Item("Image_Logo")) OrElse dsEdition.Tables("Logo").Rows(0).Item("Image_Logo") Is Nothing Then
                    dsEdition.Tables("Logo").Rows(0).Item("Config_Logo") = DBNull.Value
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns a DataSet holding only the Relance table, or Nothing when a query fails, no claim
    ''' matches, or a selected claim has no constat. The method appends to sTitreEdition and
    ''' lstCreance_Id and adds the key "bAfficherTranche" to htab; Hashtable.Add throws if that key
    ''' is already present.
    ''' </summary>
    Private Function Edition_Relance(ByRef sTitreEdition As String, ByVal filter As TS_Filtrer, ByRef lstCreance_Id As String, ByRef htab As Hashtable) As DataSet

        Dim bAfficherRessourceBareme As Boolean

        ' Création du dsTemp pour la requête Relance
        Dim dsTemp As New DataSet

        Dim nCountRow As Integer
        Dim sSQL As String

        Dim sOrdreTri As String = "ASC"

        ' dProgress is a form-level field, reset here so that this run's progress bar starts from
        ' zero.
        dProgress = 0

        ' Requête SQL Relance
        sSQL = " SELECT C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, C.Hote_Id, COALESCE(B.Bareme_Lib,'') AS Bareme_Lib, "
        sSQL &= " (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sSQL &= " (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, "
        sSQL &= " HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        ' The balance is total debit minus total credit, divided by 100 and formatted by
        ' PostgreSQL To_Char. For example, debits of 12550 and no credits give 125.50. D is the
        ' locale decimal separator.
        sSQL &= " To_Char( Float4( - SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) ) / 100 , '999990D99') AS Solde_Creance "
        sSQL &= " FROM ELRETRA_Creance AS C"
        sSQL &= " INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        sSQL &= " INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sSQL &= " INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id"
        sSQL &= " INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id"
        ' These inner joins on the journal drop any claim that has no journal line.
        sSQL &= " INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        sSQL &= " INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sSQL &= " INNER JOIN TSC_Compte AS Cpt ON Cpt.Compte_Id = J.Compte_Id"
        sSQL &= " INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        sSQL &= " INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = C.Etab_Id "
        sSQL &= " INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        sSQL &= " LEFT JOIN TSC_HoteRib ON (TSC_HoteRib.Hote_Id = TSF_Hote.Hote_Id AND TSC_HoteRib.HoteRib_Rib_Principal) "
        sSQL &= " LEFT JOIN TSC_Bareme B ON B.Bareme_Id = C.Bareme_Id "
        ' Only journal lines posted to the establishment's current or past claim account count
        ' toward the balance.
        sSQL &= " WHERE (Cpt.Compte_Id = EC.EtabConfig_CompteCreance OR Cpt.Compte_Id = EC.EtabConfig_CompteCreancePassee)"
        sSQL &= "   AND C.Creance_Contentieux = False"
        sSQL &= "   AND C.Periode_Id = " & CInt(cboEditionAvisPeriode.Value)

        ' WhereValue is appended as is, so it must begin with its own AND.
        If filter.Checked Then
            sSQL &= filter.WhereValue
        End If

        ' Avis reçus
        ' Ajoute la classe sur le Where
        If chkAvisDetailleAvisRecuOui.Checked AndAlso Not chkAvisDetailleAvisRecuNon.Checked Then
            ' In each Oui/Non pair below, a condition is added only when exactly one box is
            ' ticked; both or neither ticked means no filter.
            sSQL &= " AND C.Creance_Avis_Detail IS NOT Null "
        ElseIf Not chkAvisDetailleAvisRecuOui.Checked AndAlso chkAvisDetailleAvisRecuNon.Checked Then
            sSQL &= " AND C.Creance_Avis_Detail IS Null "
        End If

        ' Créances non constatées
        ' Ajoute la classe sur le Where
        If chkAvisDetailleNonConstateOui.Checked AndAlso Not chkAvisDetailleNonConstateNon.Checked Then
            ' The logic is inverted here: "non constatée Oui" means keeping the claims that have
            ' no Creance_Constat.
            sSQL &= " AND C.Creance_Constat IS Null "
        ElseIf Not chkAvisDetailleNonConstateOui.Checked AndAlso chkAvisDetailleNonConstateNon.Checked Then
            sSQL &= " AND C.Creance_Constat IS NOT Null "
        End If

        ' Prélèvable
        ' Ajoute la classe sur le Where
        If chkAvisDetaillePrelevableOui.Checked AndAlso Not chkAvisDetaillePrelevableNon.Checked Then
            ' Bank details come through a LEFT JOIN on the principal RIB only, so a host without
            ' one has a null flag and counts as not direct-debitable.
            sSQL &= " AND HoteRib_AutorisePrelev = True "
        ElseIf Not chkAvisDetaillePrelevableOui.Checked AndAlso chkAvisDetaillePrelevableNon.Checked Then
            sSQL &= " AND (HoteRib_AutorisePrelev Is Null OR HoteRib_AutorisePrelev = False) "
        End If

        ' Dernière constatation
        ' Ajoute la classe sur le Where
        If chkAvisDetailleDerniereConstatOui.Checked AndAlso Not chkAvisDetailleDerniereConstatNon.Checked Then
            ' The claim must belong to the highest constat number of the same period and
            ' establishment. With the <> variant, claims whose Creance_Constat is null are also
            ' excluded, because a comparison with null is never true in SQL.
            sSQL &= " AND C.Creance_Constat = (SELECT Max(Constat_Num) FROM ELRETRA_Constat WHERE ELRETRA_Constat.Periode_Id = " & CInt(cboEditionAvisPeriode.Value) & " AND ELRETRA_Constat.Etab_Id = C.Etab_Id ) "
        ElseIf Not chkAvisDetailleDerniereConstatOui.Checked AndAlso chkAvisDetailleDerniereConstatNon.Checked Then
            sSQL &= " AND C.Creance_Constat <> (SELECT Max(Constat_Num) FROM ELRETRA_Constat WHERE ELRETRA_Constat.Periode_Id = " & CInt(cboEditionAvisPeriode.Value) & " AND ELRETRA_Constat.Etab_Id = C.Etab_Id ) "
        End If

        ' Ajout d'une condition sur l'établissement
        If cboEditionAvisEtab.Value IsNot Nothing AndAlso cboEditionAvisEtab.Value > 0 Then
            ' A positive establishment choice restricts the query to that establishment; otherwise
            ' every establishment returned by Autorisation.GetListEtab is allowed.
            sSQL &= " AND C.Etab_Id = " & CInt(cboEditionAvisEtab.Value)
        Else
            sSQL &= " AND C.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' The GROUP BY must list every non-aggregated selected column so that SUM can produce one
        ' balance per claim.
        sSQL &= " GROUP BY C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, C.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Id, COALESCE(B.Bareme_Lib,''), R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sSQL &= " HI.HoteInfos_EreNom, HI.HoteInfos_ErePre, HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom"

        ' Only claims where debits exceed credits, meaning an amount is still owed, are kept. A
        ' claim with a zero balance is left out.
        sSQL &= " HAVING(SUM(COALESCE(J.Journal_Mnt_Credit, 0) - COALESCE(J.Journal_Mnt_Debit, 0)) < 0)"

        ' Each reminder level reads its own sort control. An option value outside the three levels
        ' adds no ORDER BY. In the division sort the direction applies only to the division; in
        ' the name sort it applies to last and first name. Hote_Id breaks ties.
        Select Case optEditionAvis.Value.ToString.ToLower
            Case "Relance1".ToLower
                'TS-Combo certifié ?
                If triEditionRelance1.Ordre = OrdreTri.Descendant Then
                    sOrdreTri = "DESC"
                End If

                If triEditionRelance1.DataValue = Tri.Division Then
                    sSQL &= " ORDER BY Division_Divcod " & sOrdreTri & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Id"
                Else
                    sSQL &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrdreTri & ", TSF_Hote.Hote_ElePre " & sOrdreTri & ", TSF_Hote.Hote_Id"
                End If

            Case "Relance2".ToLower
                'TS-Combo certifié ?
                If triEditionRelance2.Ordre = OrdreTri.Descendant Then
                    sOrdreTri = "DESC"
                End If

                If triEditionRelance2.DataValue = Tri.Division Then
                    sSQL &= " ORDER BY Division_Divcod " & sOrdreTri & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Id"
                Else
                    sSQL &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrdreTri & ", TSF_Hote.Hote_ElePre " & sOrdreTri & ", TSF_Hote.Hote_Id"
                End If

            Case "Relance3".ToLower
                'TS-Combo certifié ?
                If triEditionRelance3.Ordre = OrdreTri.Descendant Then
                    sOrdreTri = "DESC"
                End If

                If triEditionRelance3.DataValue = Tri.Division Then
                    sSQL &= " ORDER BY Division_Divcod " & sOrdreTri & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Id"
                Else
                    sSQL &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrdreTri & ", TSF_Hote.Hote_ElePre " & sOrdreTri & ", TSF_Hote.Hote_Id"
                End If

        End Select

        If Not BDD.ExecuteSelect(sSQL, "Relance", dsTemp) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' No matching claim returns Nothing before htab, the title or the id list are touched.
        If dsTemp.Tables("Relance").Rows.Count = 0 Then
            Return Nothing
        End If

        ' Test si une ressource de barème est utilisée
        bAfficherRessourceBareme = Bareme.IsBaremeLibUtiliseEtNettoyage(dsTemp.Tables("Relance"), False)
        ' The result of the barème check is passed to the report through htab.
        htab.Add("bAfficherTranche", bAfficherRessourceBareme)

        nCountRow = dsTemp.Tables("Relance").Rows.Count

        Dim i As Integer
        Dim bInclureLigneActuelle As Boolean = True
        ' The loop runs backwards so that RemoveAt(i) does not shift the rows still to be visited.
        For i = dsTemp.Tables("Relance").Rows.Count - 1 To 0 Step -1

            ' The bursary pair works like the SQL filters: rows are removed only when exactly one
            ' box is ticked. IsHoteBoursier is called once for each row.
            bInclureLigneActuelle = True

            ' Dans le cas où nous n'avons besoin que des boursiers et que notre élève en cours n'en est pas un
            If chkAvisDetailleBoursierOui.Checked AndAlso Not chkAvisDetailleBoursierNon.Checked Then
                ' On supprime la ligne
                If Not IsHoteBoursier(CInt(dsTemp.Tables("Relance").Rows(i)("Hote_Id")), CInt(cboEditionAvisPeriode.Value)) Then
                    bInclureLigneActuelle = False
                End If

                ' Dans le cas où nous n'avons pas besoin des boursiers et que notre élève en cours en est un
            ElseIf Not chkAvisDetailleBoursierOui.Checked AndAlso chkAvisDetailleBoursierNon.Checked Then
                If IsHoteBoursier(CInt(dsTemp.Tables("Relance").Rows(i)("Hote_Id")), CInt(cboEditionAvisPeriode.Value)) Then

                    ' On supprime la ligne
                    bInclureLigneActuelle = False

                End If

            End If

            If Not bInclureLigneActuelle Then
                dsTemp.Tables("Relance").Rows.RemoveAt(i)
            End If

            ' Avancement de la progressBar
            dProgress += (100 / nCountRow)
            If dProgress > fMain.ProgressBar.Position + 1 Then
                fMain.ProgressBar.Position = dProgress
                fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If

        Next i

        ' The period text is added to the title on a new line.
        sTitreEdition &= vbCrLf & "Période " & cboEditionAvisPeriode.Texte

        ' Liste des lst_Creance_Id
        Dim rCreance As DataRow

        For Each rCreance In dsTemp.Tables("Relance").Rows

            If lstCreance_Id.Length > 0 Then
                lstCreance_Id &= ","
            End If

            ' Ids are joined with commas; for example, claims 12 and 15 give "12,15". The list is
            ' then reused in the IN clause below.
            lstCreance_Id &= rCreance("Creance_Id")

        Next

        ' If the bursary filter removed every row, the list stays empty, this check is skipped and
        ' an empty Relance table is returned instead of Nothing.
        If lstCreance_Id.Length > 0 Then

            Dim dsTmp As DataSet
            Dim nCount As Integer

            dsTmp = New DataSet

            ' This counts the selected claims that have not yet been constatées.
            sSQL = "  SELECT COUNT(Creance_Id) AS NbCreancesNonConstatees "
            sSQL &= " FROM ELRETRA_Creance "
            sSQL &= " WHERE Creance_Constat IS Null "
            sSQL &= "   AND Creance_Id IN (" & lstCreance_Id & ") "

            If Not BDD.ExecuteSelect(sSQL, "CreancesNonConstatees", dsTmp) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            If dsTmp.Tables("CreancesNonConstatees").Rows.Count > 0 Then
                nCount = CInt(dsTmp.Tables("CreancesNonConstatees").Rows(0)("NbCreancesNonConstatees"))
                If nCount > 0 Then
                    ' Any claim without a constat blocks the whole print run. The message uses
                    ' singular or plural forms depending on nCount.
                    msgBox.Show("Impression des relances impossible" & vbCrLf & vbCrLf _
                           & CStr(nCount) & " créance" & IIf(nCount > 1, "s", "") _
                           & " parmi celles dont vous voulez éditer l'avis détaillé " _
                           & IIf(nCount > 1, "n'ont pas été constatées.", "n'a pas été constatée."), _
                           Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Return Nothing
                End If
            End If
        End If

        Return dsTemp

    End Function

End Class
