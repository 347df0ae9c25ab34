' Builds the data sets behind the direct-debit reports of the prélèvement form, and runs its
' DiskTG tab, where stored debit lines are listed and a bank file can be regenerated. Each Edition
' function builds a SQL string from fixed joins, the bVisuDivisionSortante setting, and either the
' user's filter or the authorised establishments. It runs that string through BDD and returns the
' DataSet, or Nothing when a required bank identifier is missing. The mandate edition also writes
' missing RUMs to the database inside a transaction. PrelevementAppli chooses between ELRETRA and
' TS behaviour: ChargeFeuille uses it to create the shared _diskTG object, and the DiskTG methods
' use it to pick lines and file type, so it must be set before the form loads.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Affichage
Imports VELRELIA.Validation
Imports VELRELIA.Ressources
Imports VELRELIA.DataClass
Imports VELRELIA.TSCompta.DiskTG

Partial Public Class frmPrelevement
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Modes the form can debit for. unique is an alias with the same value as TS (1), so
    ''' comparisons against TS also match unique.
    ''' </summary>
    Public Enum PrelevAppli
        ELRETRA = 0
        TS = 1
        ' Nom employé par 072 TS
        unique = TS
    End Enum

    ''' <summary>
    ''' Programme pour lequel la fenêtre prélève (072 TS : PrelevAppli.unique, avant son chargement).
    ''' </summary>
    Public Property PrelevementAppli() As PrelevAppli
        Get
            Return _PrelevementAppli
        End Get
        Set(ByVal value As PrelevAppli)
            _PrelevementAppli = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the hosts that can be debited, with their main RIB, SEPA mandate data and paying
    ''' institution. On a query failure it shows the error and still returns MyDataSet, which may
    ''' then be Nothing.
    ''' </summary>
    Private Function EditionPrelevementListePrelevable() As DataSet
        Dim MyDataSet As DataSet = Nothing

        Dim strSQL As String = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Regime.Regime_Lib,"
        strSQL &= "	Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre,"
        strSQL &= "	HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom,"
        strSQL &= "	TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, TSC_HoteRib.HoteRib_Titulaire, TSC_HoteRib.HoteRib_Code_Paiement, "
        strSQL &= "	TSC_EtabPayeur.EtabPayeur_Lib, LieuCompens_Lib, HoteSepa_Rum, HoteSepa_DateSignatureMandat "
        strSQL &= " FROM TSF_Hote "
        ' Both INNER JOINs drop a host unless it has a SEPA row and a RIB that is both principal
        ' and authorised for debit.
        strSQL &= "   INNER JOIN TSC_HoteSepa ON TSC_HoteSepa.Hote_Id = TSF_Hote.Hote_Id "
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "	INNER JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id AND HoteRib_Rib_Principal AND HoteRib_AutorisePrelev)"
        strSQL &= "	LEFT JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id "
        strSQL &= "	LEFT JOIN TSC_LieuCompens ON TSC_HoteRib.LieuCompens_Id = TSC_LieuCompens.LieuCompens_Id "
        strSQL &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        strSQL &= " WHERE TSF_Hote.Hote_Supprime = False "
        ' Unless the configuration allows outgoing divisions, only hosts in a non-outgoing
        ' division are kept. The IS Null branch is needed because the LEFT JOIN gives a host
        ' without a division a null Division_Sortante, which would fail the "= False" test.
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            strSQL &= "	AND (TSF_Division.Division_Sortante = False "
            strSQL &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        ' An empty filter falls back to every establishment the user is authorised for. A
        ' non-empty WhereValue is appended as is, so it must begin with its own AND and replaces
        ' the establishment restriction.
        If filterEditionPrelevable.WhereValue.Length = 0 Then
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            strSQL &= filterEditionPrelevable.WhereValue
        End If
        strSQL &= " ORDER BY Hote_Elenom, Hote_Elepre"

        If BDD.ExecuteSelect(strSQL, "Hote", MyDataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return MyDataSet
    End Function

    ''' <summary>
    ''' Returns the hosts with their establishment's name, address and NNE, for the debit request
    ''' letter. It returns Nothing when the NNE is not configured.
    ''' </summary>
    Private Function EditionPrelevementDemande() As DataSet
        'Retourne la liste des hôtes
        Dim MyDataSet As DataSet = Nothing

        Dim strSQL As String = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Regime.Regime_Lib,"
        strSQL &= "	Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre,"
        strSQL &= "	HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom,"
        strSQL &= " TSF_Etab.Etab_Nom, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Adr1, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Adr2, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Cp, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Ville, "
        strSQL &= " EtabRib_Num_Nne"
        strSQL &= " FROM TSF_Hote "
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        strSQL &= " INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        strSQL &= " INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        ' INNER JOIN on the establishment RIB drops hosts whose establishment has no TSC_EtabRib
        ' row.
        strSQL &= "	INNER JOIN TSC_EtabRib ON TSF_Hote.Etab_Id = TSC_EtabRib.Etab_Id"
        strSQL &= " WHERE TSF_Hote.Hote_Supprime = False "
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            strSQL &= "	AND (TSF_Division.Division_Sortante = False "
            strSQL &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        If filterEditionDemande.WhereValue.Length = 0 Then
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            strSQL &= filterEditionDemande.WhereValue
        End If
        strSQL &= " ORDER BY Hote_Elenom, Hote_Elepre"

        If BDD.ExecuteSelect(strSQL, "Hote", MyDataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' Only the first row's NNE is read. If it is blank after trimming (a DB null counts as an
        ' empty string), the user is told where to set it and no data set is returned. An empty
        ' result skips the check.
        If MyDataSet IsNot Nothing AndAlso MyDataSet.Tables("Hote").Rows.Count > 0 Then
            If SiDbNull(MyDataSet.Tables("Hote").Rows(0).Item("EtabRib_Num_Nne"), Conversion.Convert.RetourDbNull.ChaineVide).Trim() = "" Then
                Dim Message As String = "Vous devez obligatoirement renseigner le Numéro National Emetteur (NNE)." & vbCrLf & _
                    vbCrLf & _
                    "Pour le paramétrer, il suffit d'aller dans le menu Configuration / Etablissements"
                MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
        End If

        Return MyDataSet
    End Function

    ''' <summary>
    ''' Returns hosts with their SEPA mandate data and the establishment ICS for printing mandates.
    ''' Before returning, it gives a newly generated RUM to every listed host that lacks one.
    ''' </summary>
    Private Function EditionPrelevementMandatSepa() As DataSet
        'Retourne la liste des hôtes
        Dim MyDataSet As DataSet = Nothing

        Dim strSQL As String = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Regime.Regime_Lib,"
        strSQL &= "	Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre,"
        strSQL &= "	HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom,"
        strSQL &= " TSF_Etab.Etab_Nom, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Adr1, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Adr2, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Cp, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Ville, "
        strSQL &= " EtabRib_Ics, HoteSepa_Rum, HoteSepa_Id "
        strSQL &= " FROM TSF_Hote "
        strSQL &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        strSQL &= "	INNER JOIN TSC_HoteSepa ON TSF_Hote.Hote_Id = TSC_HoteSepa.Hote_Id"
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        strSQL &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        strSQL &= "   INNER JOIN TSC_EtabRib ON TSF_Hote.Etab_Id = TSC_EtabRib.Etab_Id"
        strSQL &= " WHERE TSF_Hote.Hote_Supprime = False "
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            strSQL &= "	AND (TSF_Division.Division_Sortante = False "
            strSQL &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        If filterEditionMandatSepa.WhereValue.Length = 0 Then
            strSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            strSQL &= filterEditionMandatSepa.WhereValue
        End If
        strSQL &= " ORDER BY Hote_Elenom, Hote_Elepre"

        If BDD.ExecuteSelect(strSQL, "Hote", MyDataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        If MyDataSet IsNot Nothing AndAlso MyDataSet.Tables("Hote").Rows.Count > 0 Then
            ' Every row's ICS is checked. The first blank one aborts with a message before any
            ' database write, so nothing is assigned when configuration is incomplete.
            For Each Record As DataRow In MyDataSet.Tables("Hote").Rows
                If SiDbNull(Record.Item("EtabRib_Ics"), Conversion.Convert.RetourDbNull.ChaineVide).Trim() = "" Then
                    Dim Message As String = "Vous devez obligatoirement renseigner l'Identifiant Créancier Sepa (ICS)." & vbCrLf & _
                        vbCrLf & _
                        "Pour le paramétrer, il suffit d'aller dans le menu Configuration / Etablissements / Identité Bancaire"
                    MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
            Next

            ' The RUM assignments below run in one transaction. Any failure, including a null
            ' suggestion from GenerateRUM, jumps to RollBackErreur so no partial set of RUMs is
            ' committed.
            If BDD.Open() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo RollBackErreur
            End If

            If BDD.BeginTransaction(False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo RollBackErreur
            End If

            'Attribue une RUM aux hôtes qui n'en ont pas
            For Each Record As DataRow In MyDataSet.Tables("Hote").Rows
                If SiDbNull(Record.Item("HoteSepa_Rum"), Conversion.Convert.RetourDbNull.ChaineVide).Trim() = "" Then
                    Dim RUM_Suggere As String = Sepa.GenerateRUM(CInt(Record.Item("Hote_Id")))
                    If RUM_Suggere Is Nothing Then GoTo RollBackErreur
                    If Sepa.AttribuerNouvelleRUM(CInt(Record.Item("HoteSepa_Id")), RUM_Suggere, Date.MinValue) = False Then GoTo RollBackErreur
                    ' Writing the new RUM into the in-memory row lets the returned data set show
                    ' it without a second query.
                    Record.Item("HoteSepa_Rum") = RUM_Suggere
                End If
            Next

            ' Commit and close run only after every row has been handled. A failure at either step
            ' still goes through the rollback path and returns Nothing.
            If BDD.CommitTransaction(False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo RollBackErreur
            End If

            If BDD.Close() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo RollBackErreur
            End If
        End If

        ' Normal exit. The label below is reached only by GoTo from the transaction steps.
        Return MyDataSet

' Rolls back and closes the connection, showing any error. Exceptions are swallowed, and this path
' always returns Nothing whatever the rollback result.
RollBackErreur:
        Try
            If BDD.RollbackTransaction(False) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
            If BDD.Close() = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns hosts whose RUM starts with "++", together with their main non-CMC7 RIB (IBAN, BIC,
    ''' holder) and the establishment ICS, for the SEPA migration notice.
    ''' </summary>
    Private Function EditionPrelevementAvisMigrationSepa() As DataSet
        'Retourne la liste des hôtes
        Dim MyDataSet As DataSet = Nothing

        Dim strSQL As String = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Regime.Regime_Lib,"
        strSQL &= "	Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre,"
        strSQL &= "	HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom,"
        strSQL &= " TSF_Etab.Etab_Nom, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Adr1, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Adr2, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Cp, "
        strSQL &= " TSF_EtabInfos.EtabInfos_Ville, "
        strSQL &= " EtabRib_Ics, HoteSepa_Rum, HoteSepa_Id, HoteRib_Iban, HoteRib_Bic, HoteRib_Titulaire "
        strSQL &= " FROM TSF_Hote "
        strSQL &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        strSQL &= "	INNER JOIN TSC_HoteSepa ON TSF_Hote.Hote_Id = TSC_HoteSepa.Hote_Id"
        strSQL &= "	INNER JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id AND HoteRib_Rib_Principal AND HoteRib_AutorisePrelev AND HoteRib_Cmc7 = false)"
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
        strSQL &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
        strSQL &= "   INNER JOIN TSC_EtabRib ON TSF_Hote.Etab_Id = TSC_EtabRib.Etab_Id"
        strSQL &= " WHERE HoteSepa_Rum LIKE '++%' "
        ' When the filter is unchecked, the default conditions are applied: not deleted, not
        ' hidden, not blocked, and in an authorised establishment. When it is checked, its
        ' WhereValue replaces all of them, deleted-host exclusion included.
        If filterEditionAvisMigrationSepa.Checked = False Then
            strSQL &= "AND TSF_Hote.Hote_Supprime = False "
            strSQL &= "AND TSF_Hote.Hote_Cache = False "
            strSQL &= "AND TSF_Hote.Hote_Fiche_Bloque = False "
            ' With the UseStagiaire parameter off, hosts whose Hote_Elecom equals 2 are excluded.
            If CBool(ListParametre("UseStagiaire").Parametre_Valeur) = False Then
                strSQL &= "AND TSF_Hote.Hote_Elecom <> " & 2 & " "
            End If
            If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                ' Same outgoing-division rule as the other editions, written with an explicit IS
                ' NOT Null test on the first branch.
                strSQL &= "AND ((TSF_Hote.Division_Id IS NOT Null "
                strSQL &= "	AND TSF_Division.Division_Sortante = False) "
                strSQL &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
            strSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            strSQL &= filterEditionAvisMigrationSepa.WhereValue & " "
        End If
        strSQL &= " ORDER BY TSF_Hote.Hote_EleNom ASC, TSF_Hote.Hote_ElePre ASC "

        ' Unlike the other editions, a failed query returns Nothing at once, so the loop below
        ' never reads a missing data set.
        If BDD.ExecuteSelect(strSQL, "Hote", MyDataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' The message names the establishment whose ICS is blank. The first such row stops the
        ' edition and returns Nothing.
        For Each Record As DataRow In MyDataSet.Tables(0).Rows
            If SiDbNull(Record.Item("EtabRib_Ics"), Conversion.Convert.RetourDbNull.ChaineVide).Trim() = "" Then
                Dim Message As String = "Vous devez obligatoirement renseigner l'Identifiant Créancier Sepa (ICS) de l'établissement '" & Record.Item("Etab_Nom") & "'." & vbCrLf & _
                    vbCrLf & _
                    "Pour le paramétrer, il suffit d'aller dans le menu Configuration / Etablissements / Identité Bancaire"
                MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If
        Next

        Return MyDataSet
    End Function

    ''' <summary>
    ''' Applies the Prélèvement right to the DiskTG tab and its buttons, then fills the
    ''' establishment combo that SelectListeDiskTG reads.
    ''' </summary>
    Private Sub ChargeTabPageDiskTG()
        Autorisation.AccesTab(Droit.Prélèvement, tabPrelevement.Tabs("DiskTG"))

        cmdRegenererDiskTG.AccesBoutons(Droit.Prélèvement)
        cmdValiderDiskTG.AccesBoutons(Droit.Prélèvement)
        BoutonsSupprimerDiskTG.AccesBoutons(Droit.Prélèvement)
        cboEtabDiskTG.Init()
    End Sub

    ''' <summary>
    ''' Loads the stored debit lines of the selected establishment into grdDiskTG. It does nothing
    ''' when no establishment is chosen.
    ''' </summary>
    Private Sub SelectListeDiskTG()
        Dim MyDataSet As New DataSet
        Dim strSQL As String
        Dim Champ As String = String.Empty
        If cboEtabDiskTG.Value Is Nothing Then Exit Sub

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        strSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, "
        strSQL &= "	HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        strSQL &= "	HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Code_Paiement, HoteRib_Titulaire, EtabPayeur_Lib, "
        ' Amounts are stored in hundredths. For example, DiskTG_Mnt 12345 becomes 123.45, with D
        ' giving the database's locale decimal separator.
        strSQL &= "	TO_CHAR(FLOAT4(DiskTG_Mnt) / 100, '999990D99') AS DiskTG_Mnt, DiskTG_Date, "
        ' In ELRETRA mode, division and regime come from the ELRETRA_Creance row joined below. In
        ' TS mode they come from the host's own division and regime tables.
        If _PrelevementAppli = PrelevAppli.ELRETRA Then
            strSQL &= " Creance_Lib, ELRETRA_Creance.Division_Divcod, ELRETRA_Creance.Regime_Lib"
        Else
            strSQL &= " Division_Divcod, Regime_Lib "
        End If
        strSQL &= " FROM TSC_DiskTG "
        If _PrelevementAppli = PrelevAppli.ELRETRA Then
            strSQL &= " INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_DiskTG.Creance_Id "
        End If
        strSQL &= "	LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        strSQL &= "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        strSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        strSQL &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        ' Testing the host's Etab_Id here drops any DiskTG line with no matching host, despite the
        ' LEFT JOIN.
        strSQL &= " WHERE TSF_Hote.Etab_Id = " & CInt(cboEtabDiskTG.Value) & " "
        ' Only debit lines are listed, never deposit lines. ELRETRA mode shows only lines tied to a
        ' creance and TS mode only lines without one, so the two modes never show the same line.
        strSQL &= "	AND TSC_DiskTG.Caution_Id IS Null "
        If _PrelevementAppli = PrelevAppli.ELRETRA Then
            strSQL &= "	AND TSC_DiskTG.Creance_Id IS NOT Null "
        Else
            strSQL &= "	AND TSC_DiskTG.Creance_Id IS Null "
        End If
        ' Only lines flagged as prélèvement are listed.
        strSQL &= "	AND TSC_DiskTG.DiskTG_Prelevement "
        strSQL &= " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        ' The same query fills a "Hote" table and then a "Compte" table. The grid is rebound only
        ' when both succeed; on any failure the previous grid content stays.
        If BDD.ExecuteSelect(strSQL, "Hote", MyDataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf BDD.ExecuteSelect(strSQL, "Compte", MyDataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdDiskTG.BeginUpdate()
            grdDiskTG.DataSource = MyDataSet
            grdDiskTG.DataBind()
            ' Clearing sorted columns keeps the ORDER BY order from the query rather than a sort
            ' left by an earlier binding.
            grdDiskTG.Bands(0).SortedColumns.Clear()
            ModifGridDiskTG()
            grdDiskTG.EndUpdate()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
    End Sub

    ''' <summary>
    ''' Sets captions from the resource file, keyed as form name plus column key, and hides columns
    ''' kept only for later use. It also shows the compensation date panel.
    ''' </summary>
    Private Sub ModifGridDiskTG()
        Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand

        oBand = grdDiskTG.Bands(0)

        For Each oColonne As Infragistics.Win.UltraWinGrid.UltraGridColumn In oBand.Columns
            oColonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & oColonne.Key)
        Next

        ' Hidden columns stay in the bound data. DiskTG_Date, for example, is still read below to
        ' fill the date label.
        oBand.Columns("Hote_Id").Hidden = True
        oBand.Columns("HoteInfos_Erenom").Hidden = True
        oBand.Columns("HoteInfos_Erepre").Hidden = True
        oBand.Columns("HoteInfos_Ereadr1").Hidden = True
        oBand.Columns("HoteInfos_Ereadr2").Hidden = True
        oBand.Columns("HoteInfos_Erecld").Hidden = True
        oBand.Columns("HoteInfos_Erelcom").Hidden = True
        oBand.Columns("Division_Divcod").Hidden = True
        oBand.Columns("Regime_Lib").Hidden = True
        oBand.Columns("DiskTG_Date").Hidden = True
        oBand.Columns("HoteRib_Code_Paiement").Hidden = True

        oBand.Columns("DiskTG_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdDiskTG.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        grdDiskTG.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        grdDiskTG.RowSelectors = Infragistics.Win.DefaultableBoolean.True

        grdDiskTG.UpdateData()

        If grdDiskTG.Rows.Count > 0 Then
            pnlDiskTGDateComp.Visible = True
            ' The first row's DiskTG_Date is shown as the compensation date. RegenererDiskTG
            ' parses this label with CDate, so it needs at least one listed line.
            lblDiskTGDateComp.Text = grdDiskTG.Rows(0).Cells("DiskTG_Date").Value.ToString
        Else
            pnlDiskTGDateComp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Asks for file parameters, then regenerates the bank file through the shared _diskTG. It
    ''' returns True only when regeneration succeeds; a cancelled dialog or a failed regeneration
    ''' falls through to the default False.
    ''' </summary>
    Private Function RegenererDiskTG() As Boolean
        Dim fDiskTGInfo As New frmDiskTGInfo

        ' The dialog is prefilled with the displayed compensation date, today as session date, the
        ' selected establishment, and the file type matching the current mode.
        fDiskTGInfo.DateCompensation = CDate(lblDiskTGDateComp.Text)
        fDiskTGInfo.DateSeance = Date.Now
        fDiskTGInfo.Etab_Id = CInt(cboEtabDiskTG.Value())
        fDiskTGInfo.TypeDisk = IIf(_PrelevementAppli = PrelevAppli.ELRETRA, DiskTG.TypeDiskTG.PrelevementELRETRA, DiskTG.TypeDiskTG.Prelevement)
        If fDiskTGInfo.ShowDialog() = Windows.Forms.DialogResult.OK Then
            System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
            ' Every choice from the dialog is copied onto _diskTG before RegenererDiskTG, which
            ' works from these properties.
            _diskTG.Etab_Id = cboEtabDiskTG.Value
            _diskTG.EtabDisk_Id = fDiskTGInfo.EtabDisk_Id
            _diskTG.DateCompens = fDiskTGInfo.DateCompensation
            _diskTG.DateSeance = fDiskTGInfo.DateSeance
            _diskTG.FormatDisk = fDiskTGInfo.FormatDisk
            _diskTG.MessageReleveBancaire = fDiskTGInfo.MessageReleveBancaire
            _diskTG.Reference2 = fDiskTGInfo.Reference2
            _diskTG.CompresserZip = fDiskTGInfo.CompresserZip
            If _diskTG.RegenererDiskTG() = True Then
                ' The alphabetical list and the bordereau are printed only if requested, and only
                ' after a successful regeneration. EditionDiskTG is always printed in that case.
                If fDiskTGInfo.EditionAlphabetique = True Then
                    _diskTG.EditionListe(False)
                End If

                If fDiskTGInfo.EditionBordereau Then
                    _diskTG.EditionBordereau()
                End If

                _diskTG.EditionDiskTG()

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Loads the form hidden, opens the Prelevement tab first, then creates _diskTG with the file
    ''' type of the current mode.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        'On suit le sens de parcours des Tab
        tabPrelevement.Tabs("Prelevement").Tag = True
        tabPrelevement.Tabs("Prelevement").Selected = True

        ChargeTabPrelevement()

        ResetTab()
        ' _diskTG is created only here, so PrelevementAppli must be set before ChargeFeuille runs.
        ' RegenererDiskTG uses this object afterwards.
        Select Case _PrelevementAppli
            Case PrelevAppli.TS
                _diskTG = New TSCompta.DiskTG(DiskTG.TypeDiskTG.Prelevement)
            Case PrelevAppli.ELRETRA
                _diskTG = New TSCompta.DiskTG(DiskTG.TypeDiskTG.PrelevementELRETRA)
        End Select

        Me.Visible = True
        Me.Focus()

        ' Called after the form is visible, so it runs once the form is shown and focused.
        PrevenirSiVirementEnAttente()
    End Sub

End Class
