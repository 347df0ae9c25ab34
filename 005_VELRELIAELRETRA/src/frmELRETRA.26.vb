' Builds the data sets behind the contentieux editions of the frmELRETRA form. EditionContentieux
' reads the option picked on the contentieux tab and fills its ByRef outputs: edition number,
' title, filter, sort control, establishment id and first period id. It adds the RTF text blocks
' for that edition to the caller's Hashtable and then hands off to the matching Edition_ query
' method. Each query method builds one SQL string from the shared period grid, the edition's own
' filter and sort controls, and the shared establishment combo. Each returns the filled DataSet,
' or Nothing after showing the database error.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif

Partial Public Class frmELRETRA
    Inherits FormTS

#Region " Windows Form Designer generated code "

#End Region

#Region " Edition Contentieux "

    ''' <summary>
    ''' Works as a dispatcher with several outputs: iNumEdition, sTitreEdition, filterEdition,
    ''' triEdition, iIdEtab and iIdPeriode are written back to the caller, and htab gains entries
    ''' for the chosen edition. The caller must pass an htab that lacks those keys, because
    ''' Hashtable.Add throws on a duplicate key. When no option is chosen, the outputs keep whatever
    ''' values the caller passed in.
    ''' </summary>
    Private Function EditionContentieux(ByRef iNumEdition As Integer, ByRef iIdEtab As Integer, ByRef iIdPeriode As Integer, ByRef sTitreEdition As String, ByRef filterEdition As TS_Filtrer, ByRef triEdition As TS_ComboTri, ByRef htab As Hashtable) As DataSet
        Dim ds As DataSet = Nothing

        Dim bRepeat As Boolean = True

        ' The XMLEdit path is the edition directory plus the numeric value of mnuRecouvrement.
        ' WriteSelect receives the whole contentieux tab page before any of its controls are read
        ' below.
        Dim edi As New XMLEdit(VELRELIA.Global.Variables.EditionDir + "\" + CInt(VELRELIA.Edition.ELRETRA.mnuRecouvrement).ToString)
        edi.WriteSelect(tabPageEditionContentieux, True)

        If optEditionContentieux.Value <> Nothing Then
            ' An empty establishment combo gives 0. The query methods treat 0 the same as no
            ' selection and fall back to the authorised establishment list.
            iIdEtab = IIf(cboEditionContentieuxEtab.Value Is Nothing, 0, cboEditionContentieuxEtab.Value)

            Dim sPeriode As String = grdEditionContentieuxPeriode.Valeur
            If sPeriode.Length > 0 Then
                ' Only the first id in the comma list is kept. For example, a Valeur of "12, 15"
                ' splits into "12" and " 15", so iIdPeriode becomes 12. An empty grid leaves
                ' iIdPeriode unchanged.
                iIdPeriode = sPeriode.Split(CChar(","))(0).Trim
            End If

            ' Both sides are lowercased, so the option value matches the edition constant's text
            ' regardless of letter case. A value that matches no case leaves ds as Nothing.
            Select Case optEditionContentieux.Value.ToString.ToLower
                Case VELRELIA.Edition.ELRETRA.AutorisationPoursuite.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.AutorisationPoursuite
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    filterEdition = filterEditionAutorisationPoursuite
                    triEdition = triEditionAutorisationPoursuite

                    ' The key names differ between editions (Debut_RTF/Content_RTF here,
                    ' Corps_Rtf/Talon_Rtf and Haut_Rtf/Bas_Rtf below). They must match whatever
                    ' reads htab for that edition.
                    htab.Add("Debut_RTF", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionAutorisationPoursuiteHaut.Value))
                    htab.Add("Content_RTF", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionAutorisationPoursuiteCorps.Value))

                    ' This is the only branch whose query method also writes into htab: it adds
                    ' sAgentComptable and sOrdonnateur.
                    ds = Edition_AutorisationPoursuite(sTitreEdition, htab)

                Case VELRELIA.Edition.ELRETRA.LettreContentieuse.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.LettreContentieuse
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    filterEdition = filterEditionLettreContentieuse
                    triEdition = triEditionLettreContentieuse

                    htab.Add("Corps_Rtf", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionLettreContCorps.Value))
                    htab.Add("Talon_Rtf", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionLettreContTalon.Value))
                    ' The tear-off slip (talon) reuses the edition title as its heading.
                    htab.Add("sTitreTalon", sTitreEdition)

                    ' Only the title is passed here; htab is not handed to this query, unlike the
                    ' AutorisationPoursuite and EtatExecutoire branches.
                    ds = Edition_LettreContentieuse(sTitreEdition)

                Case VELRELIA.Edition.ELRETRA.LettreRecouvrement.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.LettreRecouvrement
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    filterEdition = filterEditionLettreRecouvrement
                    triEdition = triEditionLettreRecouvrement

                    ' LettreRecouvrement and EtatExecutoire use the same Haut_Rtf/Bas_Rtf keys,
                    ' but each reads its own pair of combos.
                    htab.Add("Haut_Rtf", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionLettreRecouvHaut.Value))
                    htab.Add("Bas_Rtf", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionLettreRecouvBas.Value))

                    ds = Edition_LettreRecouvrement(sTitreEdition)

                Case VELRELIA.Edition.ELRETRA.EtatExecutoire.ToString.ToLower
                    iNumEdition = VELRELIA.Edition.ELRETRA.EtatExecutoire
                    sTitreEdition = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(iNumEdition)

                    filterEdition = filterEditionEtatExecutoire
                    triEdition = triEditionEtatExecutoire

                    htab.Add("Haut_Rtf", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionEtatExecutoireHaut.Value))
                    htab.Add("Bas_Rtf", VELRELIA.Global.ELRETRA.GetEditionELRETRA_RTF(cboEditionEtatExecutoireBas.Value))

                    ds = Edition_EtatExecutoire(sTitreEdition, htab)

            End Select

        End If


        ' Nothing here means one of three things: no option was chosen, the option matched no
        ' case, or the called query method failed.
        Return ds

    End Function

    ''' <summary>
    ''' Runs two queries. The first reads the establishment's accounting setup into htab. The second
    ''' lists every claim not yet in litigation that still carries a debit balance on the claim
    ''' accounts.
    ''' </summary>
    Private Function Edition_AutorisationPoursuite(ByRef sTitreEdition As String, ByRef htab As Hashtable) As DataSet
        Dim ds As New DataSet
        Dim sListePeriode, sRq As String
        Dim sOrdreTri As String = "ASC"

        sRq = "  SELECT EtabRib_Ordonat, EtabRib_Comptable"
        sRq &= " FROM TSC_EtabRib"
        ' If no establishment is chosen, CInt(Nothing) gives 0, so the setup row is looked up for
        ' Etab_Id 0.
        sRq &= " WHERE Etab_Id = " & CInt(cboEditionContentieuxEtab.Value)

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sRq, "AutorisationPoursuiteEntete", ds) Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Only the first setup row is used, and a DBNull in either column becomes an empty string.
        ' Finding no row at all is reported as a configuration error, and the method returns
        ' Nothing.
        If ds.Tables(0).Rows.Count > 0 Then
            htab.Add("sAgentComptable", IIf(IsDBNull(ds.Tables(0).Rows(0)("EtabRib_Comptable")), "", ds.Tables(0).Rows(0)("EtabRib_Comptable")))
            htab.Add("sOrdonnateur", IIf(IsDBNull(ds.Tables(0).Rows(0)("EtabRib_Ordonat")), "", ds.Tables(0).Rows(0)("EtabRib_Ordonat")))
        Else
            msgBox.Show("Erreur dans la configuration comptable de l'établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' A pending cancellation stops here with Nothing. Otherwise ds is cleared, because its
        ' header values now live in htab.
        If TraitementAnnule Then
            Return Nothing
        Else
            ds = Nothing
        End If

        sRq = "  SELECT C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, "
        sRq &= "   (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRq &= "   (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, "
        sRq &= "   HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        ' The balance is the sum of credit minus debit over the claim's journal lines, with
        ' missing amounts counted as 0. It is then negated and divided by 100. For example, one
        ' line with debit 4550 and no credit gives -4550, then 4550, then 45.50. It is returned as
        ' text formatted by '999990D99', where D is the locale decimal separator.
        sRq &= "   To_Char( Float4( - SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) ) / 100 , '999990D99') AS Solde_Creance"
        sRq &= " FROM ELRETRA_Creance AS C"
        sRq &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        sRq &= "   INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sRq &= "   INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id"
        sRq &= "   INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id"
        sRq &= "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        sRq &= "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sRq &= "   INNER JOIN TSC_Compte AS Cpt ON Cpt.Compte_Id = J.Compte_Id"
        sRq &= "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        sRq &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = C.Etab_Id "
        sRq &= "   INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        ' Only claims not yet in litigation are listed. Only journal lines posted on the
        ' establishment's current or past claim account count toward the balance.
        sRq &= " WHERE C.Creance_Contentieux = False"
        sRq &= "   AND (Cpt.Compte_Id = EC.EtabConfig_CompteCreance OR Cpt.Compte_Id = EC.EtabConfig_CompteCreancePassee) "
        sListePeriode = grdEditionContentieuxPeriode.Valeur
        If sListePeriode <> "" Then
            ' The grid's comma list of period ids is placed straight into the IN clause. An empty
            ' list applies no period restriction.
            sRq &= " AND C.Periode_Id In (" & sListePeriode & ")"
        End If
        If filterEditionAutorisationPoursuite.Checked = True Then
            ' WhereValue is appended right after the previous condition with no joining keyword,
            ' so it has to start with its own AND.
            sRq &= filterEditionAutorisationPoursuite.WhereValue
        End If
        ' A chosen establishment above 0 narrows the list to that one. Otherwise the list covers
        ' every establishment returned by Autorisation.GetListEtab.
        If cboEditionContentieuxEtab.Value IsNot Nothing AndAlso cboEditionContentieuxEtab.Value > 0 Then
            sRq &= " AND C.Etab_Id = " & CInt(cboEditionContentieuxEtab.Value)
        Else
            sRq &= " AND C.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        sRq &= " GROUP BY C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Id, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRq &= " HI.HoteInfos_EreNom, HI.HoteInfos_ErePre, HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom"
        ' Keeps only claims whose credits fall short of their debits, meaning an amount is still
        ' owed. A claim that is settled exactly (net 0) is left out.
        sRq &= " HAVING(SUM(COALESCE(J.Journal_Mnt_Credit, 0) - COALESCE(J.Journal_Mnt_Debit, 0)) < 0)"
        If triEditionAutorisationPoursuite.Ordre = OrdreTri.DESC Then
            sOrdreTri = "DESC"
        End If

        ' With the division sort, the chosen direction applies to the division code only, and
        ' names are always ascending. The other sort applies the direction to both surname and
        ' first name.
        If triEditionAutorisationPoursuite.DataValue = Tri.DivisionEleveNiveauClasse Then
            sRq &= " ORDER BY Division_Divcod " & sOrdreTri & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre"
        Else
            sRq &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrdreTri & ", TSF_Hote.Hote_ElePre " & sOrdreTri
        End If

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sRq, "AutorisationPoursuite", ds) Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Lists claims already in litigation, with the balance computed only from lines on the
    ''' establishment's litigation account. Adds a period label built as the calendar-year label, "
    ''' : ", then the period label.
    ''' </summary>
    Private Function Edition_LettreContentieuse(ByRef sTitreEdition As String) As DataSet
        Dim ds As New DataSet
        Dim sListePeriode, sRq As String
        Dim sOrdreTri As String = "ASC"

        sRq = "  SELECT C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, "
        sRq &= "   (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRq &= "   (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, "
        sRq &= "   HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        sRq &= "   (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib,"
        sRq &= "   To_Char( Float4( - SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) ) / 100 , '999990D99') AS Solde_Creance"
        sRq &= " FROM ELRETRA_Creance AS C"
        sRq &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = C.Periode_Id"
        ' The leading vbTab is only whitespace inside the SQL text.
        sRq &= vbTab & "  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        sRq &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        sRq &= "   INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sRq &= "   INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id"
        sRq &= "   INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id"
        sRq &= "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        sRq &= "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sRq &= "   INNER JOIN TSC_Compte AS Cpt ON Cpt.Compte_Id = J.Compte_Id"
        sRq &= "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        sRq &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = C.Etab_Id "
        sRq &= "   INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        ' Selects the opposite set from Edition_AutorisationPoursuite: litigation claims only,
        ' with journal lines limited to the single litigation account.
        sRq &= " WHERE C.Creance_Contentieux = True"
        sRq &= "   AND Cpt.Compte_Id = EC.EtabConfig_CompteContentieux"
        sListePeriode = grdEditionContentieuxPeriode.Valeur
        If sListePeriode <> "" Then
            sRq &= " AND C.Periode_Id In (" & sListePeriode & ")"
        End If
        If filterEditionLettreContentieuse.Checked = True Then
            sRq &= filterEditionLettreContentieuse.WhereValue
        End If
        If cboEditionContentieuxEtab.Value IsNot Nothing AndAlso cboEditionContentieuxEtab.Value > 0 Then
            sRq &= " AND C.Etab_Id = " & CInt(cboEditionContentieuxEtab.Value)
        Else
            sRq &= " AND C.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        sRq &= " GROUP BY C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Id, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRq &= "   HI.HoteInfos_EreNom, HI.HoteInfos_ErePre, HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        sRq &= "   AnneeCivile_Lib, TSC_Periode.Periode_Lib"
        ' Uses the same owed-amount rule as the other editions: net credit minus debit must be
        ' below 0.
        sRq &= " HAVING(SUM(COALESCE(J.Journal_Mnt_Credit, 0) - COALESCE(J.Journal_Mnt_Debit, 0)) < 0)"
        If triEditionLettreContentieuse.Ordre = OrdreTri.DESC Then
            sOrdreTri = "DESC"
        End If

        ' Here too the sort direction reaches only the division code, and names stay ascending
        ' under the division sort.
        If triEditionLettreContentieuse.DataValue = Tri.DivisionEleveNiveauClasse Then
            sRq &= " ORDER BY Division_Divcod " & sOrdreTri & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
        Else
            sRq &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrdreTri & ", TSF_Hote.Hote_ElePre " & sOrdreTri
        End If

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sRq, "LettreContentieuse", ds) Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Uses the same selection as Edition_LettreContentieuse: litigation claims with an owed
    ''' balance on the litigation account. The balance comes back as a number rather than formatted
    ''' text.
    ''' </summary>
    Private Function Edition_LettreRecouvrement(ByRef sTitreEdition As String) As DataSet
        Dim ds As New DataSet
        Dim sListePeriode, sRq As String
        Dim sOrdreTri As String = "ASC"

        sRq = "  SELECT C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, "
        sRq &= "   (TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre) AS Hote_Eleve, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRq &= "   (HI.HoteInfos_EreNom || ' ' || HI.HoteInfos_ErePre) AS Hote_Responsable, "
        sRq &= "   HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        sRq &= "   (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib,"
        ' The cast to float8 comes before the division, so the result is numeric. For example, a
        ' net of -4550 gives 45.5, and any formatting is left to the consumer.
        sRq &= "   (- SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) )::float8 / 100) AS Solde_Creance"
        sRq &= " FROM ELRETRA_Creance AS C"
        sRq &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = C.Periode_Id"
        sRq &= vbTab & "  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        sRq &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        sRq &= "   INNER JOIN TSF_HoteInfos AS HI ON HI.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
        sRq &= "   INNER JOIN TSF_Division AS D ON D.Division_Id = TSF_Hote.Division_Id"
        sRq &= "   INNER JOIN TSF_Regime AS R ON R.Regime_Id = TSF_Hote.Regime_Id"
        sRq &= "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = C.Creance_Id"
        sRq &= "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sRq &= "   INNER JOIN TSC_Compte AS Cpt ON Cpt.Compte_Id = J.Compte_Id"
        sRq &= "   INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = C.Etab_Id"
        sRq &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = C.Etab_Id "
        sRq &= "   INNER JOIN TSF_EtabInfos AS EI ON EI.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
        sRq &= " WHERE C.Creance_Contentieux = True"
        sRq &= "   AND (Cpt.Compte_Id = EC.EtabConfig_CompteContentieux) "
        sListePeriode = grdEditionContentieuxPeriode.Valeur
        If sListePeriode <> "" Then
            sRq &= " AND C.Periode_Id In (" & sListePeriode & ")"
        End If
        If filterEditionLettreRecouvrement.Checked = True Then
            sRq &= filterEditionLettreRecouvrement.WhereValue
        End If
        If cboEditionContentieuxEtab.Value IsNot Nothing AndAlso cboEditionContentieuxEtab.Value > 0 Then
            sRq &= " AND C.Etab_Id = " & CInt(cboEditionContentieuxEtab.Value)
        Else
            sRq &= " AND C.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        sRq &= " GROUP BY C.Creance_Id, C.Creance_Lib, EtabInfos_Num_Etab, TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, R.Regime_Lib, D.Division_Divcod, TSF_Hote.Hote_Carte,"
        sRq &= "   HI.HoteInfos_EreNom, HI.HoteInfos_ErePre, HI.HoteInfos_EreAdr1, HI.HoteInfos_EreAdr2, HI.HoteInfos_EreCld, HI.HoteInfos_Erelcom,"
        sRq &= "   AnneeCivile_Lib, TSC_Periode.Periode_Lib "
        ' A claim is kept only while its debits exceed its credits on the litigation account.
        sRq &= " HAVING SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) < 0 "
        If triEditionLettreRecouvrement.Ordre = OrdreTri.DESC Then
            sOrdreTri = "DESC"
        End If

        If triEditionLettreRecouvrement.DataValue = Tri.DivisionEleveNiveauClasse Then
            ' Hote_Id is the last sort key. Two hosts with the same division and names therefore
            ' still come out as separate runs of rows, in a stable order.
            sRq &= " ORDER BY Division_Divcod " & sOrdreTri & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, Hote_Id"
        Else
            sRq &= " ORDER BY TSF_Hote.Hote_EleNom " & sOrdreTri & ", TSF_Hote.Hote_ElePre " & sOrdreTri & ", Hote_Id"
        End If

        ' The result table is named LettreRecouvrement, which is the name the consumer of this
        ' DataSet looks up.
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sRq, "LettreRecouvrement", ds) Then
            msgBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds
    End Function

#End Region

End Class
