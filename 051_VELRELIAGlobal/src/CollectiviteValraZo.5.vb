' Sets up and checks the Region's self-service configuration for this collectivity. It reads the
' Region's tariff, aid source and variable subsidy ids from COL_IdfConfig, seeds the regime,
' justification-type and tranche tables, and links each TSC_Bareme to a tariff through
' COL_IdfBaremeTarif. ModifierBaremes walks the year's tranches in ascending Vqf order, finds or
' creates tariffs through DevinerTarifIdPourTranche, and writes ELRETRA period ceilings.
' VerifierInformationsRegion throws on the first missing piece of configuration. Every failed BDD
' call throws with BDD.ErrorMessage, so a failure part-way leaves the earlier statements applied.
Imports VELRELIA.Conversion
Imports VELRELIA.Configuration
Imports VELRELIA.Configuration.Configuration
Imports VELRELIA.Environnement
Imports VELRELIA.FichierTexte
Imports VELRELIA.DateTime
Imports VELRELIA.Validation
Imports VELRELIA.Outils
Imports HashTab = System.Collections.Hashtable
Imports ConvertisseurDonnee = VELRELIA.Conversion

Partial Public Class CollectiviteValraZo
    Inherits Collectivite

    ''' <summary>
    ''' Code of the per-meal regime row; it is inserted first by AutoRemplirTable_RegimeEleve.
    ''' </summary>
    Private Const QUALITE_TICKET As String = "TICKET"

    ''' <summary>
    ''' Etab_Id defaults to UN_MOINS when no establishment is given; the base class always receives
    ''' the ValraZo specificity.
    ''' </summary>
    Public Sub New(Optional ByVal Etab_Id As Integer = UN_MOINS)
        MyBase.New(Etab_Id, CollectiviteSpecificite.ValraZo)
    End Sub

    ''' <summary>
    ''' Tarif Self de la Région, lu dans la première ligne de COL_IdfConfig (UN_MOINS s'il n'est
    ''' pas renseigné).
    ''' </summary>
    Public Shared Function GetConfigTarif() As Integer
        Return GetConfigIdf("Tarif_Id")
    End Function

    ''' <summary>
    ''' Source d'aide Self de la Région, lue dans COL_IdfConfig (UN_MOINS si elle manque).
    ''' </summary>
    Public Shared Function GetConfigSourceAide() As Integer
        Return GetConfigIdf("Source_Id")
    End Function

    ''' <summary>
    ''' Subvention variable ELRETRA de la Région, lue dans COL_IdfConfig (UN_MOINS si elle manque).
    ''' </summary>
    Public Shared Function GetConfigSubventionVar() As Integer
        Return GetConfigIdf("SubventionVar_Id")
    End Function

    ''' <summary>
    ''' Shared by the three GetConfig getters, which each pass a fixed column name that is
    ''' concatenated straight into the SELECT. Only the first row of COL_IdfConfig is read.
    ''' </summary>
    Private Shared Function GetConfigIdf(ByVal sColonne As String) As Integer
        Dim ds As New DataSet
        ' A failed query throws, so the caller can tell a database error apart from an unset
        ' value, which returns UN_MOINS.
        If Not BDD.ExecuteSelect("SELECT " & sColonne & " FROM COL_IdfConfig", "IdfConfig", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        ' An empty table and a NULL column both give UN_MOINS, so callers cannot tell the two
        ' cases apart.
        If ds.Tables("IdfConfig").Rows.Count = 0 OrElse IsDBNull(ds.Tables("IdfConfig").Rows(0)(0)) Then Return UN_MOINS
        Return CInt(ds.Tables("IdfConfig").Rows(0)(0))
    End Function


#Region "Méthodes privées"

    Private Shared Sub AutoAssocierTarifAuxTranches(ByVal iTarif380 As Integer, ByVal iTarif400 As Integer)
        Dim sRequete As String

        '*** Tranches de la Région
        sRequete = "  INSERT INTO COL_IdfBaremeTarif "
        ' The tariff ids are concatenated as literals into the CASE, so the insert needs no
        ' parameters.
        sRequete &= " SELECT Bareme_Id, CASE CSE > 0 WHEN True THEN " & iTarif400 & " ELSE " & iTarif380 & " END AS Tarif_Id"
        sRequete &= " FROM TSC_Bareme"
        sRequete &= "   JOIN COL_IdfTrancheTarif ON TSC_Bareme.Bareme_Lib = COL_IdfTrancheTarif.Code"
        ' Only tranches of the highest Annee in the table are matched, whatever the current date.
        sRequete &= " WHERE COL_IdfTrancheTarif.Annee = (SELECT MAX(Annee) FROM COL_IdfTrancheTarif)"
        ' Barèmes that already have a tariff are skipped, so the method can run again without
        ' inserting duplicate links.
        sRequete &= "   AND Bareme_Id NOT IN (SELECT Bareme_Id FROM COL_IdfBaremeTarif)"

        If Not BDD.ExecuteInsert(sRequete) Then Throw New Exception(BDD.ErrorMessage)
    End Sub

    ''' <summary>
    ''' Creates an account and then an aid source pointing at it, and returns the new Source_Id.
    ''' </summary>
    Private Shared Function AutoCreerSourceAide() As Integer
        Dim iSourceId As Integer
        Dim iCompteId As Integer
        Dim sRequete As String

        '*** Création d'un nouveau compte
        iCompteId = GetNextIdTable("TSC_Compte", True)
        ' The account must exist before the source, because the AID_Source row stores its
        ' Compte_Id.
        sRequete = " INSERT INTO TSC_Compte (Compte_Id, Compte_Cpt_Affect, Compte_Lib, Compte_Bloque, Appli_Id) VALUES ("
        sRequete &= iCompteId & ","
        sRequete &= 44128 & ","
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD("Aide Région") & ","
        sRequete &= "False,"
        sRequete &= 4 & ")"
        ' If this insert fails the method throws before the source is created, so no source is
        ' left pointing at a missing account.
        If Not BDD.ExecuteInsert(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)

        '*** Création d'une nouvelle source d'aide
        iSourceId = GetNextIdTable("AID_Source", True)
        sRequete = " INSERT INTO AID_Source (Source_Id, Source_Lib, Compte_Id) VALUES ("
        sRequete &= iSourceId & ","
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD("C.R.") & ","
        sRequete &= iCompteId & ")"
        If Not BDD.ExecuteInsert(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)

        ' If the second insert fails, the account created above stays in TSC_Compte.
        Return iSourceId
    End Function

    ''' <summary>
    ''' Inserts the eight regime codes one by one with no existence check. A failure stops the
    ''' remaining rows and keeps those already inserted.
    ''' </summary>
    Private Shared Sub AutoRemplirTable_RegimeEleve()

        AutoRemplirTable_RegimeEleve_Ligne(QUALITE_TICKET, "A la prestation")
        AutoRemplirTable_RegimeEleve_Ligne("FORFAIT2J", "Au forfait 2 jours")
        AutoRemplirTable_RegimeEleve_Ligne("FORFAIT3J", "Au forfait 3 jours")
        AutoRemplirTable_RegimeEleve_Ligne("FORFAIT4J", "Au forfait 4 jours")
        AutoRemplirTable_RegimeEleve_Ligne("FORFAIT5J", "Au forfait 5 jours")
        AutoRemplirTable_RegimeEleve_Ligne("FORFAIT6J", "Au forfait 6 jours")
        AutoRemplirTable_RegimeEleve_Ligne("INTERNE", "Interne (repas du midi et du soir) - Pris dans l'établissement de scolarisation ou pas")
        AutoRemplirTable_RegimeEleve_Ligne("INT-EXTERN", "Elève externe à l'établissement d'accueil pour l'internat. Facturation par l'étab d'hébergement")
    End Sub

    ''' <summary>
    ''' Both texts go through ToTxtBDD so they are formatted as SQL text literals.
    ''' </summary>
    Private Shared Sub AutoRemplirTable_RegimeEleve_Ligne(ByVal sCode As String, ByVal sLibelle As String)
        Dim sRequete As String

        sRequete = "INSERT INTO COL_IdfRegimeEleve (Code, Libelle) VALUES ("
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD(sCode) & ","
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD(sLibelle) & ")"
        If Not BDD.ExecuteInsert(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)
    End Sub

    ''' <summary>
    ''' Inserts the six justification types in order with no existence check. A failing row throws
    ''' and leaves the earlier rows in place.
    ''' </summary>
    Private Shared Sub AutoRemplirTable_TypeJustQf()

        AutoRemplirTable_TypeJustQf_Ligne("CAF_ARS", "Caf - Attestation restauration scolaire")
        AutoRemplirTable_TypeJustQf_Ligne("CAF_AP_QF", "Caf - Attestation de paiement ou quotient familial")
        AutoRemplirTable_TypeJustQf_Ligne("REG_ARS", "Région - Attestation restauration scolaire")
        AutoRemplirTable_TypeJustQf_Ligne("SAN_JUS", "Sans justificatif")
        AutoRemplirTable_TypeJustQf_Ligne("CAS_PAR", "Cas particulier")
        AutoRemplirTable_TypeJustQf_Ligne("ATT_JUS", "En attente d'un justificatif")
    End Sub

    Private Shared Sub AutoRemplirTable_TypeJustQf_Ligne(ByVal sCode As String, ByVal sLibelle As String)
        Dim sRequete As String

        sRequete = "INSERT INTO COL_IdfTypeJustQf (Code, Libelle) VALUES ("
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD(sCode) & ","
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD(sLibelle) & ")"
        If Not BDD.ExecuteInsert(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)
    End Sub

    Private Shared Sub AutoRemplirTable_TrancheTarif()

        If Now.Date < #12/31/2015# Then
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_A", "Tarif à 1,50 € au ticket / Tarif à 1,20 € au forfait", 2015, 18300, 150, 120, 380, 350, 0, 230, 182)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_B", "Tarif à 1,70 € au ticket / Tarif à 1,40 € au forfait", 2015, 35300, 170, 140, 380, 350, 0, 210, 166)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_C", "Tarif à 1,90 € au ticket / Tarif à 1,60 € au forfait", 2015, 51800, 190, 160, 380, 350, 0, 190, 150)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_D", "Tarif à 2,10 € au ticket / Tarif à 1,80 € au forfait", 2015, 68900, 210, 180, 380, 350, 0, 170, 134)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_E", "Tarif à 2,30 € au ticket / Tarif à 2,00 € au forfait", 2015, 87400, 230, 200, 380, 350, 0, 150, 119)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_F", "Tarif à 2,50 € au ticket / Tarif à 2,20 € au forfait", 2015, 107800, 250, 220, 380, 350, 0, 130, 103)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_G", "Tarif à 2,70 € au ticket / Tarif à 2,40 € au forfait", 2015, 133300, 270, 240, 380, 350, 0, 110, 87)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_H", "Tarif à 3,00 € au ticket / Tarif à 2,70 € au forfait", 2015, 168900, 300, 270, 380, 350, 0, 80, 63)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_I", "Tarif à 3,50 € au ticket / Tarif à 3,20 € au forfait", 2015, 238800, 350, 320, 380, 350, 0, 30, 24)
            AutoRemplirTable_TrancheTarif_Ligne("TRANCHE_J", "Tarif à 4,00 € au ticket / Tarif à 3,70 € au forfait", 2015, 999999900, 400, 370, 380, 350, 20, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Column values are passed in the same order as the INSERT column list below. A call that
    ''' swaps two integer arguments would store them in the wrong columns without any error.
    ''' </summary>
    Private Shared Sub AutoRemplirTable_TrancheTarif_Ligne(ByVal sCode As String, ByVal sLibelle As String, ByVal iAnnee As Integer, ByVal iVqf As Integer, ByVal iTft As Integer, ByVal iTff As Integer, ByVal iTrt As Integer, ByVal iTrf As Integer, ByVal iCse As Integer, ByVal iCrb As Integer, ByVal iCrn As Integer)
        Dim sRequete As String

        sRequete = " INSERT INTO COL_IdfTrancheTarif (Code, Libelle, Annee, Vqf, Tft, Tff, Trt, Trf, Cse, Crb, Crn) VALUES ("
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD(sCode) & ", "
        sRequete &= ConvertisseurDonnee.Convert.ToTxtBDD(sLibelle) & ", "
        sRequete &= iAnnee & ", "
        sRequete &= iVqf & ", "
        sRequete &= iTft & ", "
        sRequete &= iTff & ", "
        sRequete &= iTrt & ", "
        sRequete &= iTrf & ", "
        sRequete &= iCse & ", "
        sRequete &= iCrb & ", "
        sRequete &= iCrn & ") "
        If Not BDD.ExecuteInsert(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)
    End Sub

    ''' <summary>
    ''' Throws on the first check that fails, with a message naming the missing setting. It returns
    ''' normally only when every check passes.
    ''' </summary>
    Private Shared Sub VerifierInformationsRegion(ByVal iAnnee As Integer)
        Dim ds As New DataSet
        Dim sRequete As String


        sRequete = "SELECT * FROM COL_IdfConfig"
        If Not BDD.ExecuteSelect(sRequete, "IdfConfig", ds, False) Then Throw New Exception(BDD.ErrorMessage)

        ' COL_IdfConfig must already hold at least one row, because Rows(0) is read directly.
        If IsDBNull(ds.Tables("IdfConfig").Rows(0)("Tarif_Id")) Then Throw New Exception("Tarif Self par défaut non renseigné.")
        If IsDBNull(ds.Tables("IdfConfig").Rows(0)("Source_Id")) Then Throw New Exception("Aide Self non renseignée.")
        If IsDBNull(ds.Tables("IdfConfig").Rows(0)("SubventionVar_Id")) Then Throw New Exception("Aide variable ELRETRA non renseignée.")

        sRequete = "  SELECT COUNT(*) "
        sRequete &= " FROM ELRETRA_Subvention "
        sRequete &= " WHERE SubventionVar_Id = (SELECT SubventionVar_Id FROM COL_IdfConfig)"
        If Not BDD.ExecuteSelect(sRequete, "IdfAideELRETRA", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        ' The configured variable subsidy must appear in exactly one ELRETRA_Subvention row; both
        ' 0 and 2 or more are rejected.
        If ds.Tables("IdfAideELRETRA").Rows(0)(0) <> 1 Then Throw New Exception("L'aide régionale variable doit être associée à une aide Droits Constatés et une seule.")

        If Not BDD.ExecuteSelect("SELECT COUNT(*) FROM COL_IdfTypeJustQf", "IdfTypeJustQf", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        If ds.Tables("IdfTypeJustQf").Rows(0)(0) = 0 Then Throw New Exception("Aucun type de justificatif de Quotient Familial n'a été récupéré auprès des serveurs de la Région.")

        If Not BDD.ExecuteSelect("SELECT COUNT(*) FROM COL_IdfRegimeEleve", "IdfRegimeEleve", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        If ds.Tables("IdfRegimeEleve").Rows(0)(0) = 0 Then Throw New Exception("Aucune qualité n'a été récupérée auprès des serveurs de la Région.")

        If Not BDD.ExecuteSelect("SELECT COUNT(*) FROM COL_IdfRegimeEleveRegime", "IdfRegimeEleveRegime", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        If ds.Tables("IdfRegimeEleveRegime").Rows(0)(0) = 0 Then Throw New Exception("Aucune correspondance entre les qualités de la Région et celles de LorbeVo n'a été saisie.")

        sRequete = "  SELECT COUNT(*) "
        sRequete &= " FROM TSC_Bareme "
        sRequete &= " WHERE Bareme_Id NOT IN (SELECT Bareme_Id FROM COL_IdfBaremeTarif) "
        If Not BDD.ExecuteSelect(sRequete, "IdfBaremeTarif", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        ' Every TSC_Bareme must have a tariff link, since any barème missing from
        ' COL_IdfBaremeTarif counts toward this total.
        If ds.Tables("IdfBaremeTarif").Rows(0)(0) > 0 Then Throw New Exception("Au moins une tranche de barème n'a pas de tarif Self associé.")

        sRequete = "  SELECT COUNT(*) "
        sRequete &= " FROM COL_IdfTrancheTarif "
        sRequete &= " WHERE Annee = " & iAnnee
        If Not BDD.ExecuteSelect(sRequete, "IdfTrancheTarif", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        ' Only tranches of the requested year count; rows from other years do not satisfy this
        ' check.
        If ds.Tables("IdfTrancheTarif").Rows(0)(0) = 0 Then Throw New Exception("Aucune tranche de tarif pour l'année " & iAnnee & " n'a été récupérée auprès des serveurs de la Région.")

        If Not BDD.ExecuteSelect("SELECT COUNT(*) FROM COL_IdfTypeJustQf", "IdfTypeJustQf", ds, False) Then Throw New Exception(BDD.ErrorMessage)
        If ds.Tables("IdfTypeJustQf").Rows(0)(0) = 0 Then Throw New Exception("Aucun type de justificatif de Quotient Familial n'a été récupéré auprès des serveurs de la Région.")
    End Sub

    ''' <summary>
    ''' Brings barèmes in line with the year's tranches. It walks the tranches from lowest to
    ''' highest Vqf, inserts or updates each barème, repoints its tariff link when the tranche's
    ''' Trt+Cse total changes, and writes the barème ceiling for each period of the school year. The
    ''' two ByRef flags are only ever set to True here, so the caller must reset them beforehand.
    ''' </summary>
    Private Shared Sub ModifierBaremes(ByVal iAnnee As Integer, ByRef bBaremesModifies As Boolean, ByRef bBaremesAjoutes As Boolean)
        Dim iBareme_Id As Integer
        Dim sBareme_Lib As String
        Dim sBareme_LibTmp As String
        Dim iBareme_Vqf As Integer
        Dim iBareme_VqfTmp As Integer
        Dim iTarif_Id As Integer
        Dim iTarif_IdPrec As Integer
        Dim iTarif_MontantPrec As Integer
        Dim sTarifsRecommandes As String
        Dim iTarif_IdTmp As Integer
        Dim iPeriode_Id As Integer
        Dim dr As DataRow
        Dim ds As New DataSet
        Dim dsTmp As DataSet
        Dim sRequete As String
        Dim i As Integer


        ' ORDER BY Vqf matters: the tariff carried from one iteration to the next assumes that the
        ' previous row is the next lower tranche.
        sRequete = "  SELECT Code, Vqf, (Trt+Cse) AS TarifTotal "
        sRequete &= " FROM COL_IdfTrancheTarif "
        sRequete &= " WHERE Annee = " & iAnnee
        sRequete &= " ORDER BY Vqf "
        If Not BDD.ExecuteSelect(sRequete, "IdfTrancheTarif", ds, False) Then Throw New Exception(BDD.ErrorMessage)

        sRequete = "  SELECT Periode_Id "
        sRequete &= " FROM TSC_Periode "
        sRequete &= " WHERE Appli_Id = " & 11
        ' The period window runs from 1 August of iAnnee to 31 July of the next year, and a period
        ' must lie wholly inside it.
        sRequete &= "   AND Periode_Debut >= " & ConvertisseurDonnee.Convert.ToDateBDD(New Date(iAnnee, 8, 1))
        sRequete &= "   AND Periode_Fin <= " & ConvertisseurDonnee.Convert.ToDateBDD(New Date(iAnnee + 1, 7, 31))
        If Not BDD.ExecuteSelect(sRequete, "Periode", ds, False) Then Throw New Exception(BDD.ErrorMessage)

        sBareme_Lib = ""
        iBareme_Id = 0
        sBareme_LibTmp = ""
        iBareme_Vqf = 0
        iBareme_VqfTmp = 0
        '*** tarif repérable dans la BDD
        iTarif_IdTmp = 0
        '*** tarif réellement recherché
        iTarif_IdPrec = -1
        iTarif_MontantPrec = 0
        ' Set of tariff ids already used by lower tranches, each stored as *id*. The delimiters
        ' keep id 1 from matching inside *12*.
        sTarifsRecommandes = ""

        '*** Barème
        For i = 0 To ds.Tables("IdfTrancheTarif").Rows.Count - 1
            dr = ds.Tables("IdfTrancheTarif").Rows(i)
            sBareme_Lib = dr("Code")
            iBareme_Vqf = dr("Vqf")

            ' The three trailing variables are read afterwards as the existing barème's label, Vqf
            ' and current tariff id.
            iBareme_Id = GetBaremeIdFromBaremeLibOuEquivalent(sBareme_Lib, sBareme_LibTmp, iBareme_VqfTmp, iTarif_IdTmp)

            If iBareme_Id < 1 Then
                '*** Ajout d'un barème
                iBareme_Id = Bareme.InsererBareme(sBareme_Lib, iBareme_Vqf, 0, 0, 0, 0, 0, True)
                ' The new barème gets no tariff link here; the code below runs only for barèmes
                ' that already exist.
                bBaremesAjoutes = True
            Else
                '*** Modif du barème
                If sBareme_Lib.CompareTo(sBareme_LibTmp) <> 0 OrElse iBareme_Vqf <> iBareme_VqfTmp Then
                    Bareme.ModifierBareme(iBareme_Id, sBareme_Lib, iBareme_Vqf, 0, 0, 0, 0, 0, True)

                    If iBareme_Vqf <> iBareme_VqfTmp Then
                        bBaremesModifies = True
                    End If
                End If

                If iTarif_IdTmp = 0 Then
                    ' A barème with no tariff inherits the previous tranche's tariff only when
                    ' both tranches have the same Trt+Cse total. For example, TRANCHE_B after
                    ' TRANCHE_A, both at 380, takes A's tariff. The first tranche always throws
                    ' here because iTarif_IdPrec is still -1.
                    If iTarif_IdPrec > 0 AndAlso iTarif_MontantPrec = dr("TarifTotal") Then
                        '*** Barème élevé sans tarif -> on lui donne le tarif de la tranche inférieure
                        sRequete = " INSERT INTO COL_IdfBaremeTarif (Bareme_Id, Tarif_Id) VALUES ( "
                        sRequete &= iBareme_Id & ", "
                        sRequete &= iTarif_IdPrec & ") "
                        ' iTarif_IdTmp stays 0 after this insert, so the ElseIf below later points
                        ' the link at iTarif_IdPrec again.
                        If Not BDD.ExecuteInsert(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)
                    Else
                        '*** Barème le plus élevé sans tarif --> erreur
                        Throw New Exception("La tranche '" & sBareme_LibTmp & "' n'a pas de tarif Self associé.")
                    End If
                End If

                If i = 0 Then
                    '*** On teste que le tarif du barème le plus élevé est équivalent ou supérieur au tarif du barème le plus bas de la Région
                    GetTarifInfos(iTarif_IdTmp, Appli.Self, Usage.Dejeuner, 1, iTarif_MontantPrec)
                    iTarif_IdPrec = iTarif_IdTmp
                End If

                ' A total different from the previous one means this tranche needs its own tariff,
                ' found or created by label.
                If iTarif_MontantPrec <> dr("TarifTotal") Then
                    ' Reusing the previous tariff, or one already claimed by a lower tranche,
                    ' would give two totals the same tariff, so a tariff matching this tranche's
                    ' amounts is looked up instead.
                    If iTarif_IdTmp = iTarif_IdPrec OrElse sTarifsRecommandes.Contains("*" & iTarif_IdTmp & "*") Then
                        '*** Le tarif n'a jamais existé ou a été associé à une tranche plus basse que la tranche en cours --> on ne fait que l'associer à la tranche en cours 
                        iTarif_IdTmp = DevinerTarifIdPourTranche(iAnnee, sBareme_Lib)
                        If iTarif_IdTmp < 1 Then Throw New Exception("Le tarif associé à la tranche '" & sBareme_LibTmp & "' convient à des tranches plus basses mais pas à celle-ci.")

                        sRequete = " UPDATE COL_IdfBaremeTarif "
                        sRequete &= " SET Tarif_Id = " & iTarif_IdTmp
                        sRequete &= " WHERE Bareme_Id = " & iBareme_Id
                        If Not BDD.ExecuteUpdate(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)

                        bBaremesModifies = True
                    Else
                        '*** La cible est déjà associée à une tranche basse --> on vérifie que la tranche en cours correspond à cette association, sinon on met à jour l'association
                        iTarif_Id = DevinerTarifIdPourTranche(iAnnee, sBareme_Lib)
                        If iTarif_Id < 1 Then Throw New Exception("Le tarif associé à la tranche '" & sBareme_LibTmp & "' convient à des tranches plus basses mais pas à celle-ci.")

                        ' The link is rewritten only when the tariff found differs, so an already
                        ' correct link leaves the flags untouched.
                        If iTarif_Id <> iTarif_IdTmp Then
                            iTarif_IdTmp = iTarif_Id

                            sRequete = " UPDATE COL_IdfBaremeTarif "
                            sRequete &= " SET Tarif_Id = " & iTarif_IdTmp
                            sRequete &= " WHERE Bareme_Id = " & iBareme_Id
                            If Not BDD.ExecuteUpdate(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)

                            bBaremesModifies = True
                        End If
                    End If
                ElseIf iTarif_IdTmp <> iTarif_IdPrec Then
                    '*** La cible est déjà associée à une tranche basse --> Le tarif que l'on vient de deviner s'applique à une tranche plus basse ou équivalente --> on met à jour l'association
                    iTarif_IdTmp = iTarif_IdPrec

                    sRequete = " UPDATE COL_IdfBaremeTarif "
                    sRequete &= " SET Tarif_Id = " & iTarif_IdTmp
                    sRequete &= " WHERE Bareme_Id = " & iBareme_Id
                    If Not BDD.ExecuteUpdate(sRequete, False) Then Throw New Exception(BDD.ErrorMessage)

                    bBaremesModifies = True
                End If
            End If

            ' Carried into the next iteration, which compares the next higher tranche against
            ' these values.
            iTarif_MontantPrec = dr("TarifTotal")
            iTarif_IdPrec = iTarif_IdTmp

            If Not sTarifsRecommandes.Contains("*" & iTarif_IdTmp & "*") Then
                sTarifsRecommandes &= "*" & iTarif_IdTmp & "*"
            End If

            '*** Enregistrement du plafond du barème pour les ELRETRA
            For Each drPeriode As DataRow In ds.Tables("Periode").Rows
                iPeriode_Id = drPeriode("Periode_Id")
                ' A fresh DataSet on each pass keeps the previous period's BaremePeriode rows from
                ' being read again.
                dsTmp = New DataSet
                sRequete = "  SELECT Bareme_Plafond_1_Enfant "
                sRequete &= " FROM ELRETRA_BaremePeriode "
                sRequete &= " WHERE Periode_Id = " & iPeriode_Id
                sRequete &= "   AND Bareme_Id = " & iBareme_Id
                If Not BDD.ExecuteSelect(sRequete, "BaremePeriode", dsTmp, False) Then Throw New Exception(BDD.ErrorMessage)

                If dsTmp.Tables("BaremePeriode").Rows.Count > 0 Then
                    If dsTmp.Tables("BaremePeriode").Rows(0)("Bareme_Plafond_1_Enfant") <> iBareme_Vqf Then
                        ELRETRA.ModifierBaremePeriode(iBareme_Id, iPeriode_Id, iBareme_Vqf, 0, 0, 0, 0, 0, True)
                        bBaremesModifies = True
                    End If
                Else
                    ELRETRA.InsererBaremePeriode(iBareme_Id, iPeriode_Id, iBareme_Vqf, 0, 0, 0, 0, 0, True)
                    bBaremesModifies = True
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Builds the label "Tarif &lt;Trt+Cse&gt;/&lt;Trf+Cse&gt; &lt;currency symbol&gt;" for the
    ''' tranche and returns the TSC_Tarif with exactly that label, creating it if it does not exist.
    ''' Returns -1 when the tranche has no row for iAnnee.
    ''' </summary>
    Private Shared Function DevinerTarifIdPourTranche(ByVal iAnnee As Integer, ByVal sTrancheLib As String) As Integer
        Dim dr As DataRow
        Dim iTarif_Id As Integer
        Dim dsTranche As DataSet
        Dim sTarifLib As String
        Dim sRequete As String

        iTarif_Id = -1
        dsTranche = New DataSet
        ' The cash and flat-rate totals both include Cse. For TRANCHE_J that gives 380+20 = 400
        ' and 350+20 = 370.
        sRequete = "  SELECT (Trt+Cse) AS TarifTotalArgent, (Trf+Cse) AS TarifTotalForfait "
        sRequete &= " FROM COL_IdfTrancheTarif "
        sRequete &= " WHERE Annee = " & iAnnee
        sRequete &= "   AND Code = " & ConvertisseurDonnee.Convert.ToTxtBDD(sTrancheLib)
        If Not BDD.ExecuteSelect(sRequete, "IdfTrancheTarif", dsTranche, False) Then Throw New Exception(BDD.ErrorMessage)

        If dsTranche.Tables("IdfTrancheTarif").Rows.Count > 0 Then
            dr = dsTranche.Tables("IdfTrancheTarif").Rows(0)

            ' The lookup depends on an exact text match, so the amount format and the currency
            ' symbol must match those used when the tariff was created.
            sTarifLib = "Tarif " & ConvertisseurDonnee.Convert.AmountToDecimal(dr("TarifTotalArgent")) & "/" & ConvertisseurDonnee.Convert.AmountToDecimal(dr("TarifTotalForfait")) & " " & Environnement.Environnement.GetCurrencySymbol()

            sRequete = "  SELECT Tarif_Id "
            sRequete &= " FROM TSC_Tarif "
            sRequete &= " WHERE Appli_Id = " & 1
            sRequete &= "   AND Tarif_Lib = " & ConvertisseurDonnee.Convert.ToTxtBDD(sTarifLib)
            If Not BDD.ExecuteSelect(sRequete, "Tarif", dsTranche, False) Then Throw New Exception(BDD.ErrorMessage)

            If dsTranche.Tables("Tarif").Rows.Count > 0 Then
                '*** Un tarif de Self 2015+ existe déjà
                iTarif_Id = dsTranche.Tables("Tarif").Rows(0)("Tarif_Id")
            Else
                '*** Création d'un tarif de Self 2015+
                iTarif_Id = InsererTarif(sTarifLib, dr("TarifTotalArgent"), -1, -1, -1, -1, True)
                If iTarif_Id < 1 Then Throw New Exception("Erreur de création du tarif " & sTarifLib & " pour la tranche " & sTrancheLib)
            End If
        End If

        Return iTarif_Id
    End Function

#End Region

End Class
