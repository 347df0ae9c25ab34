' Applies one row of prepared import data to an existing record identified by Hote_Id. It branches
' on oImport.TypeDonnees and calls the matching insert-or-update helper, and for the Fiche type it
' also applies a generated SET clause to TSF_HoteInfos. Optional sub-updates run only when
' oImport._dtImportFinal contains their columns, so the import table's column set decides which
' tables are touched. The locals NewBourse, BourseLibelle, OppositionAjoutee and PieceEncaiss are
' passed to the helpers and read afterwards to decide whether a history event is written. Every
' failure jumps to the single Erreur label, which logs and counts the error and returns False.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Shared

Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Module modFunctions

    ''' <summary>
    ''' Returns True only when every step for this row succeeds. dr must hold Hote_Id, Hote_Elenom
    ''' and Hote_Elepre, and a null Hote_Id makes CInt throw instead of reaching Erreur. ListChamps
    ''' is used only for the Fiche type.
    ''' </summary>
    Private Function UpdateFiche(ByVal dr As DataRow, ByVal ListChamps As SelectField) As Boolean

        Dim ChaineSql As String = String.Empty
        Dim MsgEvenement As String
        Dim PeriodeEvenement As Integer
        Dim HoteClause As String = String.Empty
        ' Filled by the HoteInfos select before the UPDATE runs, so the Elenoet value it holds is
        ' the one before this row was applied; the Elenoet comparison further down relies on that.
        Dim rs As DataSet = Nothing

        Dim Hote_Id As Integer
        Dim HoteInfos_Id As Integer
        Dim HoteNomPrenom As String

        Hote_Id = CInt(dr.Item("Hote_Id"))
        ' Stays 0 unless the Fiche branch finds a non-empty HoteInfos clause.
        HoteInfos_Id = 0

        ' The combined name is used for the status bar, the log lines and the renaming error
        ' message.
        HoteNomPrenom = dr.Item("Hote_Elenom").ToString.Trim & " " & dr.Item("Hote_Elepre").ToString.Trim

        If oImport.TypeDonnees = TypeDonnees.Fiche Then
            '' Mise à jour des données sur les élèves (TSF_Hote)
            If UpdateTSF_Hote(dr) = False Then GoTo Erreur
            ' AndAlso short-circuits, so the bank details helper is called only when at least one
            ' of the two columns exists in the import table.
            If (oImport._dtImportFinal.Columns.Contains("HoteRib_Rib") = True OrElse oImport._dtImportFinal.Columns.Contains("HoteRib_Iban") = True) _
                AndAlso InsertOrUpdate_TSC_HoteRib(Hote_Id, dr) = False Then GoTo Erreur
            '' Mise à jour des signataires du forfait
            If oImport._dtImportFinal.Columns.Contains("ForfaitModule_Lun") OrElse _
                oImport._dtImportFinal.Columns.Contains("ForfaitModule_Mar") OrElse _
                oImport._dtImportFinal.Columns.Contains("ForfaitModule_Mer") OrElse _
                oImport._dtImportFinal.Columns.Contains("ForfaitModule_Jeu") OrElse _
                oImport._dtImportFinal.Columns.Contains("ForfaitModule_Ven") OrElse _
                oImport._dtImportFinal.Columns.Contains("ForfaitModule_Sam") OrElse _
                oImport._dtImportFinal.Columns.Contains("ForfaitModule_Dim") Then
                ' Any one of the seven day columns is enough to trigger the profile update; which
                ' days are written is left to UpdateTSF_HoteProfil.
                If UpdateTSF_HoteProfil(Hote_Id, dr) = False Then GoTo Erreur
            End If
            ' Mise à jour des jours d'inscription à la restauration scolaire
            If oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Lun") OrElse _
            oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Mar") OrElse _
            oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Mer") OrElse _
            oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Jeu") OrElse _
            oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Ven") OrElse _
            oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Sam") OrElse _
            oImport._dtImportFinal.Columns.Contains("DroitRestoGrille_Dim") Then
                ' As with the profile, a single day column present is enough to call
                ' InsertOrUpdateGridResto for the row.
                If InsertOrUpdateGridResto(Hote_Id, dr) = False Then GoTo Erreur
            End If

            ' Each balance column is handled independently, and its name is passed so the helper
            ' knows which balance to write; a missing column leaves that balance untouched.
            If oImport._dtImportFinal.Columns.Contains("Solde_Self") Then
                If InsertOrUpdate_Solde(Hote_Id, dr, "Solde_Self") = False Then GoTo Erreur
            End If
            If oImport._dtImportFinal.Columns.Contains("Solde_Cafet") Then
                If InsertOrUpdate_Solde(Hote_Id, dr, "Solde_Cafet") = False Then GoTo Erreur
            End If
            If oImport._dtImportFinal.Columns.Contains("Solde_Photocopie") Then
                If InsertOrUpdate_Solde(Hote_Id, dr, "Solde_Photocopie") = False Then GoTo Erreur
            End If
        End If

        ' This flag is shared by the Bourse, AideELRETRA and RevenuELRETRA helpers. The event
        ' section reads it afterwards, and only a True value produces a message for those types.
        Dim NewBourse As Boolean = False
        Dim BourseLibelle As String = ""
        If oImport.TypeDonnees = TypeDonnees.Bourse Then
            ' Mise à jour des données sur les bourses (TSE_Bourse)
            If InsertOrUpdate_Bourse(Hote_Id, dr, NewBourse, BourseLibelle) = False Then GoTo Erreur
        End If

        If oImport.TypeDonnees = TypeDonnees.AideELRETRA Then
            ' Mise à jour des données sur les aides ELRETRA (ELRETRA_Aide)
            If InsertOrUpdate_AideELRETRA(Hote_Id, dr, NewBourse) = False Then GoTo Erreur
        End If

        Dim OppositionAjoutee As Boolean = False
        If oImport.TypeDonnees = TypeDonnees.Opposition Then
            ' Mise à jour des données sur les oppositions (TSF_HoteOpposition)
            If InsertOrUpdate_Opposition(Hote_Id, dr, OppositionAjoutee) = False Then GoTo Erreur
        End If

        ' A value of -1 means no piece number; only a positive value returned by the helper is
        ' appended to the event message.
        Dim PieceEncaiss As Integer = -1
        If oImport.TypeDonnees = TypeDonnees.Encaiss Then
            ' Mise à jour des données sur les encaissements (TSE_Encaiss)
            If InsertOrUpdate_Encaiss(Hote_Id, dr, PieceEncaiss) = False Then GoTo Erreur
        End If

        If oImport.TypeDonnees = TypeDonnees.Revenu Then
            ' Mise à jour des données sur les revenus (TSF_HoteInfos)
            If InsertOrUpdate_Revenu(Hote_Id, dr) = False Then GoTo Erreur
        End If

        If oImport.TypeDonnees = TypeDonnees.RevenuELRETRA Then
            ' Mise à jour des données sur les revenus ELRETRA (ELRETRA_Creance)
            If InsertOrUpdate_RevenuELRETRA(Hote_Id, dr, NewBourse) = False Then GoTo Erreur
        End If

        ' Mise à jour des données de la table TSF_HoteInfos
        If oImport.TypeDonnees = TypeDonnees.Fiche Then
            ' Returns a comma-separated list of assignments, each starting with a column name. An
            ' empty result means no HoteInfos column is in the import, and the whole HoteInfos
            ' step, including renaming, is skipped.
            HoteClause = ListChamps.GetUpdateHoteInfos(dr)

            If HoteClause <> String.Empty Then
                ' Intégration de la table TSF_HoteInfos dans TSF_Hote
                If Not BDD.ExecuteSelect("SELECT TSF_Hote.HoteInfos_Id, HoteInfos_Elenoet FROM TSF_Hote INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id WHERE Hote_Id = " & CStr(Hote_Id), "HoteInfos", rs, False) Then GoTo Erreur
                ' A record with no joined HoteInfos row is treated as a failure rather than
                ' creating one.
                If rs.Tables("HoteInfos").Rows.Count <= 0 Then GoTo Erreur
                HoteInfos_Id = CInt(rs.Tables("HoteInfos").Rows(0).Item("HoteInfos_Id"))

                Dim InfoResponsable1_Mail1 As String = ""
                ' The e-mail rewriting below happens only when the payment setting is active;
                ' otherwise the clause is used as built.
                If VELRELIA.Global.Data.IsPaiementInternetActif = True Then
                    Dim LisStrTemp() As String
                    ' RemoveEmptyEntries drops empty pieces, so a doubled or trailing comma
                    ' produces no empty assignment.
                    LisStrTemp = HoteClause.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)

                    Dim ValeurTemp As String
                    ' The MailSortant parameter is read as a bit field tested by IsBitTrue at
                    ' positions 1, 2 and 3, which enable the protection of Mail1, Mail2 and
                    ' Mail2_Bis respectively.
                    Dim AutreMailCourant As Integer = CInt(Variables.ListParametre("MailSortant").Parametre_Valeur)
                    ' This is a correlated condition on the outer UPDATE's TSF_HoteInfos row. It
                    ' is true when a linked INT_HoteEspaceNum row allows neither payment nor
                    ' reservation.
                    Dim CriteresAutreMailCourant As String = " EXISTS ( SELECT 1 FROM INT_HoteEspaceNum "
                    CriteresAutreMailCourant &= " INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id AND INT_HoteEspaceNum.Hote_Id = TSF_Hote.Hote_Id"
                    CriteresAutreMailCourant &= " WHERE NOT HoteEspacenum_AutorisePaiement AND NOT HoteEspacenum_AutoriseReserv)"

                    For Idx As Integer = 0 To LisStrTemp.Length - 1
                        ValeurTemp = LisStrTemp(Idx)
                        ' Example: the piece " HoteInfos_Mail1 = 'x'" becomes " HoteInfos_Mail1 =
                        ' CASE WHEN HoteInfos_Mail1 Is Null OR HoteInfos_Mail1 = '' OR EXISTS
                        ' (...) THEN 'x' ELSE HoteInfos_Mail1 END". A stored address is therefore
                        ' replaced only when it is empty or the linked account has neither
                        ' authorisation.
                        If VELRELIA.Conversion.Convert.IsBitTrue(AutreMailCourant, 1) AndAlso (ValeurTemp.Trim.ToLower.StartsWith("HoteInfos_Mail1".ToLower)) Then
                            InfoResponsable1_Mail1 = ValeurTemp.Substring(ValeurTemp.IndexOf("=") + 1).Trim
                            ValeurTemp = " HoteInfos_Mail1 ="
                            ValeurTemp &= " CASE"
                            ValeurTemp &= " WHEN HoteInfos_Mail1 Is Null"
                            ValeurTemp &= "  OR HoteInfos_Mail1 = ''"
                            ValeurTemp &= "  OR " & CriteresAutreMailCourant
                            ValeurTemp &= " THEN " & InfoResponsable1_Mail1
                            ValeurTemp &= " ELSE HoteInfos_Mail1"
                            ValeurTemp &= " END"
                            LisStrTemp(Idx) = ValeurTemp
                        ElseIf VELRELIA.Conversion.Convert.IsBitTrue(AutreMailCourant, 2) AndAlso (ValeurTemp.Trim.ToLower.StartsWith("HoteInfos_Mail2".ToLower) AndAlso Not ValeurTemp.Trim.ToLower.StartsWith("HoteInfos_Mail2_Bis".ToLower)) Then
                            ' The same variable holds the imported value for whichever of the
                            ' three columns matched, and it also serves as the "something was
                            ' rewritten" flag tested after the loop.
                            InfoResponsable1_Mail1 = ValeurTemp.Substring(ValeurTemp.IndexOf("=") + 1).Trim
                            ValeurTemp = " HoteInfos_Mail2 ="
                            ValeurTemp &= " CASE "
                            ValeurTemp &= " WHEN HoteInfos_Mail2 Is Null"
                            ValeurTemp &= "  OR HoteInfos_Mail2 = ''"
                            ValeurTemp &= "  OR " & CriteresAutreMailCourant
                            ValeurTemp &= " THEN " & InfoResponsable1_Mail1
                            ValeurTemp &= " ELSE HoteInfos_Mail2"
                            ValeurTemp &= " END"
                            LisStrTemp(Idx) = ValeurTemp
                        ElseIf VELRELIA.Conversion.Convert.IsBitTrue(AutreMailCourant, 3) AndAlso ValeurTemp.Trim.ToLower.StartsWith("HoteInfos_Mail2_Bis".ToLower) Then
                            InfoResponsable1_Mail1 = ValeurTemp.Substring(ValeurTemp.IndexOf("=") + 1).Trim
                            ValeurTemp = " HoteInfos_Mail2_Bis ="
                            ValeurTemp &= " CASE"
                            ValeurTemp &= " WHEN HoteInfos_Mail2_Bis Is Null"
                            ValeurTemp &= "  OR HoteInfos_Mail2_Bis = ''"
                            ValeurTemp &= "  OR " & CriteresAutreMailCourant
                            ValeurTemp &= " THEN " & InfoResponsable1_Mail1
                            ValeurTemp &= " ELSE HoteInfos_Mail2_Bis"
                            ValeurTemp &= " END"
                            LisStrTemp(Idx) = ValeurTemp
                        End If
                    Next

                    ' The pieces are rejoined only when a mail assignment was found; otherwise
                    ' HoteClause keeps the exact text produced by GetUpdateHoteInfos.
                    If InfoResponsable1_Mail1 <> "" Then
                        HoteClause = String.Join(",", LisStrTemp)

                        ' This is a safeguard so the SET list never ends with a comma before the
                        ' WHERE.
                        If HoteClause.Trim.EndsWith(",") Then HoteClause = HoteClause.Substring(0, HoteClause.Length - 1)
                    End If

                End If

                ' HoteInfos_Id comes from the select above, not from dr, so the update targets the
                ' HoteInfos row currently linked to this Hote_Id.
                ChaineSql = " UPDATE TSF_HoteInfos SET " & HoteClause & " WHERE HoteInfos_Id = " & HoteInfos_Id
                If BDD.ExecuteUpdate(ChaineSql, False) = False Then GoTo Erreur

                ' Gestion du responsable associé
                If GererLeSwitchEntreLesResponsables1et2SiBesoin(dr, HoteInfos_Id) = False Then GoTo Erreur

                ' Renaming runs only when the application entry at index 11 is active, Elenoet is
                ' among the imported columns, and the imported value differs from the value read
                ' before the update (after trimming, case-sensitive).
                If ListAppli.Item(11).IsActivate AndAlso _
                    oImport._dtImportFinal.Columns.Contains("HoteInfos_Elenoet") AndAlso _
                    dr.Item("HoteInfos_Elenoet").ToString.Trim.CompareTo(rs.Tables("HoteInfos").Rows(0).Item("HoteInfos_Elenoet").ToString.Trim) <> 0 Then
                    ' Renommage des créances ELRETRA (si elles existent)
                    If ELRETRA.RenommerCreances(-1, Hote_Id, False) = False Then
                        ' The modal message stops the import until it is acknowledged, and the row
                        ' is then still counted as an error through Erreur.
                        MessageBox.Show("Erreur lors du renommage des créances de " & HoteNomPrenom, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Erreur
                    End If

                End If
            End If
        End If

        ' An empty message means no event is recorded. A period of -1 routes any message to
        ' SetEvenFiche instead of the ELRETRA variant.
        MsgEvenement = ""
        PeriodeEvenement = -1

        Select Case oImport.TypeDonnees
            Case TypeDonnees.Fiche
                MsgEvenement = "Mise à jour de données"
            Case TypeDonnees.Bourse
                If NewBourse = True Then
                    MsgEvenement = "Importation de la bourse " & BourseLibelle
                    PeriodeEvenement = oImport.BoursePeriode
                End If
            Case TypeDonnees.Opposition
                If OppositionAjoutee = True Then

                End If
            Case TypeDonnees.Encaiss
                ' The amount must be non-null, non-empty and convert through AmountToInteger to a
                ' positive value; a zero or negative amount records no event.
                If IsDBNull(dr.Item("Encaiss_Montant")) = False AndAlso dr.Item("Encaiss_Montant").ToString.Length > 0 AndAlso VELRELIA.Conversion.Convert.AmountToInteger(dr.Item("Encaiss_Montant")) > 0 Then
                    MsgEvenement = "Importation d'un encaissement de " & dr.Item("Encaiss_Montant").ToString.Trim & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol
                    If PieceEncaiss > 0 Then MsgEvenement &= " (Pièce : " & PieceEncaiss & ")"
                End If
            Case TypeDonnees.AideELRETRA
                If NewBourse = True Then
                    MsgEvenement = "Importation de l'aide ELRETRA '" & oImport.AideELRETRALib & "' de " & dr.Item("AideELRETRA_Montant").ToString.Trim & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol
                    PeriodeEvenement = oImport.AideELRETRAPeriode
                End If
            Case TypeDonnees.Revenu
                ' The parameter only changes the wording. Both branches read
                ' HoteInfos_Revenu_Fiscal, presenting it as fiscal income with a currency symbol
                ' when True, or as a family quotient without one when False.
                If CBool(Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
                    If IsDBNull(dr.Item("HoteInfos_Revenu_Fiscal")) = False AndAlso dr.Item("HoteInfos_Revenu_Fiscal").ToString.Length > 0 AndAlso VELRELIA.Conversion.Convert.AmountToInteger(dr.Item("HoteInfos_Revenu_Fiscal")) > 0 Then
                        MsgEvenement = "Importation d'un revenu fiscal de " & dr.Item("HoteInfos_Revenu_Fiscal").ToString.Trim & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol
                        If IsDBNull(dr.Item("HoteInfos_Nb_Enfants_Charge")) = False AndAlso dr.Item("HoteInfos_Nb_Enfants_Charge").ToString.Length > 0 AndAlso dr.Item("HoteInfos_Nb_Enfants_Charge") > 0 Then MsgEvenement &= " avec " & dr.Item("HoteInfos_Nb_Enfants_Charge") & " enfants à charge"
                    ElseIf IsDBNull(dr.Item("HoteInfos_Nb_Enfants_Charge")) = False AndAlso dr.Item("HoteInfos_Nb_Enfants_Charge").ToString.Length > 0 AndAlso dr.Item("HoteInfos_Nb_Enfants_Charge") > 0 Then
                        MsgEvenement = "Importation du nombre de " & dr.Item("HoteInfos_Nb_Enfants_Charge").ToString.Trim & " enfants à charge"
                    End If
                Else
                    If IsDBNull(dr.Item("HoteInfos_Revenu_Fiscal")) = False AndAlso dr.Item("HoteInfos_Revenu_Fiscal").ToString.Length > 0 AndAlso VELRELIA.Conversion.Convert.AmountToInteger(dr.Item("HoteInfos_Revenu_Fiscal")) > 0 Then
                        MsgEvenement = "Importation d'un quotient familial de " & dr.Item("HoteInfos_Revenu_Fiscal").ToString.Trim
                    End If
                End If
            Case TypeDonnees.RevenuELRETRA
                If NewBourse = True Then
                    If CBool(Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
                        ' This mirrors the Revenu case with the Creance_ columns, but it is
                        ' reached only when the helper set NewBourse.
                        If IsDBNull(dr.Item("Creance_Revenu_Fiscal")) = False AndAlso dr.Item("Creance_Revenu_Fiscal").ToString.Length > 0 AndAlso VELRELIA.Conversion.Convert.AmountToInteger(dr.Item("Creance_Revenu_Fiscal")) > 0 Then
                            MsgEvenement = "Importation ELRETRA d'un revenu fiscal de " & dr.Item("Creance_Revenu_Fiscal").ToString.Trim & " " & VELRELIA.Environnement.Environnement.GetCurrencySymbol
                            If IsDBNull(dr.Item("Creance_Nb_Enfants_Charge")) = False AndAlso dr.Item("Creance_Nb_Enfants_Charge").ToString.Length > 0 AndAlso dr.Item("Creance_Nb_Enfants_Charge") > 0 Then MsgEvenement &= " avec " & dr.Item("Creance_Nb_Enfants_Charge") & " enfants à charge"
                        ElseIf IsDBNull(dr.Item("Creance_Nb_Enfants_Charge")) = False AndAlso dr.Item("Creance_Nb_Enfants_Charge").ToString.Length > 0 AndAlso dr.Item("Creance_Nb_Enfants_Charge") > 0 Then
                            MsgEvenement = "Importation ELRETRA du nombre de " & dr.Item("Creance_Nb_Enfants_Charge").ToString.Trim & " enfants à charge"
                        End If
                    Else
                        If IsDBNull(dr.Item("Creance_Revenu_Fiscal")) = False AndAlso dr.Item("Creance_Revenu_Fiscal").ToString.Length > 0 AndAlso VELRELIA.Conversion.Convert.AmountToInteger(dr.Item("Creance_Revenu_Fiscal")) > 0 Then
                            MsgEvenement = "Importation ELRETRA d'un quotient familial de " & dr.Item("Creance_Revenu_Fiscal").ToString.Trim
                        End If
                    End If

                    ' The period is set whenever NewBourse is True, even if no message was built,
                    ' but without a message no event is written.
                    PeriodeEvenement = oImport.RevenuELRETRAPeriode
                End If
        End Select

        If MsgEvenement.Length > 0 Then
            ' Bourse, AideELRETRA and RevenuELRETRA with a positive period go to the ELRETRA
            ' event; every other message, and any period of 0 or less, is recorded as an update
            ' act on the record.
            If PeriodeEvenement > 0 Then
                If Evenement.SetEvenFicheELRETRA(Hote_Id, MsgEvenement, PeriodeEvenement) = False Then GoTo Erreur
            Else
                If Evenement.SetEvenFiche(Hote_Id, Acte.ACTE_MISEAJOUR, MsgEvenement) = False Then GoTo Erreur
            End If
        End If

        ' Affichage de la situation
        If Variables.fMain IsNot Nothing Then Variables.fMain.StatusBarTexte = "Modification : " & HoteNomPrenom
        Variables.Trace.AddToLogFile("UPDATE : " & HoteNomPrenom)
        ' The success counter is incremented only after the event and log are written, so a row is
        ' counted exactly once as either an update or an error.
        cptFiche.Update += 1
        Return True

Erreur:
        ' Every failing step lands here, and BDD.ErrorMessage is logged with the name so the
        ' failing row can be identified.
        Variables.Trace.AddToLogFile("ERROR UPDATE (" & HoteNomPrenom & ") - " & BDD.ErrorMessage)
        cptFiche.Erreur += 1
        Return False

    End Function

End Module
