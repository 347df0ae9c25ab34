' Writes imported rows to the database: one routine stores a host's bank details in TSC_HoteRib,
' the other turns a balance column into opening journal entries. Both read optional columns from
' oImport._dtImportFinal and treat an absent, DBNull or empty column as "not supplied". SQL is
' built by concatenation, with text values passed through ToTxtBDD. Each routine returns False as
' soon as a lookup or database call fails, and True when there is nothing to write.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Reflection
Imports VELRELIA.Environnement


Imports TypeCompte = VELRELIA.Global.TypeCompte
Imports TypeSolde = VELRELIA.Global.TypeSolde
Imports TypeCodeFamille = VELRELIA.Global.TypeCodeFamille
Imports TypeCodeServiceFamille = VELRELIA.Global.TypeCodeServiceFamille
Imports TypeCodeJournal = VELRELIA.Global.TypeCodeJournal
Imports Texte = VELRELIA.Global.Texte
Imports MFact = VELRELIA.Global.MFact
Imports Infragistics.Win.UltraWinGrid


Imports VELRELIA.Message.Message

Partial Module modFunctions

#Region "Écriture BDD"

    ''' <summary>
    ''' Finds or derives a RIB, IBAN and BIC for the host, then either updates the row that already
    ''' holds the same RIB or inserts a new one. It returns True without writing anything when no
    ''' RIB can be obtained. It returns False if the payer establishment or clearing place id is
    ''' below 1, or if a query fails.
    ''' </summary>
    Private Function InsertOrUpdate_TSC_HoteRib(ByVal Hote_Id As Integer, ByVal dr As DataRow) As Boolean

        ' True means the imported RIB becomes the principal one. It is cleared when Sepa.HasRum
        ' reports a RUM for the host, so that host's current principal RIB is left untouched.
        Dim bAddRib As Boolean = True

        Dim sSql As String = ""
        ' Each bVentil/bPrelev flag records that the row supplied that field. The UPDATE branch
        ' overwrites only flagged fields, while the INSERT always uses the value, supplied or
        ' default.
        Dim bVentilEncaissement As Boolean = False
        Dim bVentilReglement As Boolean = False
        Dim bVentilEtabPayeur As Boolean = False
        Dim bVentilLieuCompens As Boolean = False
        Dim bPrelev As Boolean = False


        Dim dsTmp As New DataSet()

        Dim Titulaire As String 'eventuel nom prenom
        Dim sIban As String = ""
        Dim sBic As String = ""
        Dim sRib As String = ""
        Dim CodePaiement As String = ""

        Dim autorisePrelev As Boolean = False

        Titulaire = dr("Hote_EleNom")
        CodePaiement = "03" '(Par défaut, versement direct dans la base)

        If oImport._dtImportFinal.Columns.Contains("HoteRib_Rib") Then
            If Not Information.IsDBNull(dr("HoteRib_Rib")) Then
                ' Strips "=", double quotes and spaces, then upper-cases the value, so a
                ' spreadsheet cell such as ="fr76 1234" becomes FR761234.
                sRib = dr("HoteRib_Rib").Replace("=", "").Replace("""", "").Replace(" ", "").ToString().ToUpper().Trim()
            End If
        End If

        If oImport._dtImportFinal.Columns.Contains("HoteRib_Iban") Then
            If Not Information.IsDBNull(dr("HoteRib_Iban")) Then
                sIban = dr("HoteRib_Iban").Replace("=", "").Replace("""", "").Replace(" ", "").ToString().ToUpper().Trim()
            End If
        End If

        If oImport._dtImportFinal.Columns.Contains("HoteRib_Bic") Then
            If Not Information.IsDBNull(dr("HoteRib_Bic")) Then
                sBic = dr("HoteRib_Bic").Replace("=", "").Replace("""", "").Replace(" ", "").ToString().ToUpper().Trim()
            End If
        End If


        ' With no RIB, the RIB is taken as the IBAN minus its first four characters: "FR761234567"
        ' gives "1234567". The length check stops Substring(4) from throwing on a short IBAN.
        If sRib.Trim().Length = 0 AndAlso sIban.Trim().Length > 4 Then
            sRib = sIban.Substring(4)
        End If

        ' A missing IBAN or BIC is derived from a RIB longer than 10 characters, using the RIB's
        ' first ten characters for the lookup. A failed or throwing lookup falls back to country
        ' "FR", and the looked-up BIC is used only when none was imported.
        If sIban.Trim().Length = 0 OrElse sBic.Trim().Length = 0 Then
            If sRib.Trim().Length > 10 Then


                Dim sCodePays As String = ""
                Dim sBicAuto As String = ""
                Try
                    If Not VELRELIA.Global.Iban.GetBICPaysDepuisBanqueGuichet(sRib.Substring(0, 10), sCodePays, sBicAuto) Then
                        sCodePays = "FR"
                    Else
                        If sBic.Trim().Length = 0 Then
                            sBic = sBicAuto
                        End If
                    End If
                Catch ex As Exception
                    sCodePays = "FR"
                End Try

                If sIban.Trim().Length = 0 Then
                    Try
                        ' A failure to compute the IBAN is swallowed, so sIban stays empty and is
                        ' neither inserted as a value nor updated later.
                        sIban = VELRELIA.Global.Iban.GetIBANDepuisRIB(sRib, sCodePays)
                    Catch ex As Exception

                    End Try

                End If

            End If

        End If

        ' Without a RIB there is nothing to match on or insert, and the row still counts as
        ' imported.
        If sRib.Trim().Length = 0 Then
            Return True
        End If


        ' Holder precedence runs from the pupil surname, to the financial guardian's name with an
        ' optional first name, to an explicit HoteRib_Titulaire, which wins when present.
        If oImport._dtImportFinal.Columns.Contains("RespFinancier_Nom") AndAlso Not Information.IsDBNull(dr("RespFinancier_Nom")) AndAlso dr("RespFinancier_Nom").ToString().Length > 0 Then
            Titulaire = dr("RespFinancier_Nom")
            bVentilReglement = True
            If oImport._dtImportFinal.Columns.Contains("RespFinancier_Prenom") AndAlso Not Information.IsDBNull(dr("RespFinancier_Prenom")) AndAlso dr("RespFinancier_Prenom").ToString().Length > 0 Then
                Titulaire &= " " & dr("RespFinancier_Prenom")
            End If
        End If

        If oImport._dtImportFinal.Columns.Contains("HoteRib_Titulaire") AndAlso Not Information.IsDBNull(dr("HoteRib_Titulaire")) AndAlso dr("HoteRib_Titulaire").ToString().Length > 0 Then
            Titulaire = dr("HoteRib_Titulaire")
            bVentilReglement = True
        End If


        If oImport._dtImportFinal.Columns.Contains("HoteRib_Code_Paiement") AndAlso Not Information.IsDBNull(dr("HoteRib_Code_Paiement")) AndAlso dr("HoteRib_Code_Paiement").ToString().Length > 0 Then
            CodePaiement = dr("HoteRib_Code_Paiement")
            bVentilEncaissement = True
        End If

        Dim sEtabPayeur As String = "Non spécifié"
        If oImport._dtImportFinal.Columns.Contains("HoteRib_Etab_Payeur") AndAlso Not Information.IsDBNull(dr("HoteRib_Etab_Payeur")) AndAlso dr("HoteRib_Etab_Payeur").ToString().Length > 0 Then
            sEtabPayeur = dr("HoteRib_Etab_Payeur")
            bVentilEtabPayeur = True
        End If
        ' The establishment name defaults to "Non spécifié" and is passed together with the BIC.
        ' An id below 1 aborts the routine before any write to TSC_HoteRib.
        Dim EtabPayeurId As Integer = VELRELIA.Global.Data.GetEtabPayeurId(sEtabPayeur, sBic, 0, True)

        If EtabPayeurId < 1 Then
            Return False
        End If

        ' Default clearing place when the column is not supplied.
        Dim sLieuCompens As String = "FRANCE"

        If oImport._dtImportFinal.Columns.Contains("HoteRib_Lieu_Compens") AndAlso Not Information.IsDBNull(dr("HoteRib_Lieu_Compens")) AndAlso dr("HoteRib_Lieu_Compens").ToString().Length > 0 Then
            sLieuCompens = dr("HoteRib_Lieu_Compens")
            bVentilLieuCompens = True
        End If
        Dim LieuCompensId As Integer = VELRELIA.Global.Data.GetLieuCompensId(sLieuCompens, True)

        If LieuCompensId < 1 Then
            Return False
        End If


        If oImport._dtImportFinal.Columns.Contains("HoteRib_AutorisePrelev") AndAlso Not Information.IsDBNull(dr("HoteRib_AutorisePrelev")) AndAlso dr("HoteRib_AutorisePrelev").ToString().Length > 0 Then
            ' Only the exact value "O" grants the authorisation. Any other non-empty value sets
            ' False, and because bPrelev is still set, an existing row is overwritten with False.
            autorisePrelev = dr("HoteRib_AutorisePrelev").ToString().Equals("O")
            bPrelev = True
        End If

        If (VELRELIA.Global.Sepa.HasRum(Hote_Id)) Then
            bAddRib = False
        End If

        ' Every RIB of the host is demoted first, so after the update or insert below the imported
        ' RIB is the host's only principal one. This step runs only when bAddRib is True.
        If bAddRib Then
            sSql = "  UPDATE TSC_HoteRib "
            sSql += " SET HoteRib_Rib_Principal = False "
            sSql += " WHERE Hote_Id = " & Hote_Id

            If Not VELRELIA.Global.Variables.BDD.ExecuteUpdate(sSql, False) Then
                Return False
            End If
        End If


        ' The match is on the cleaned RIB for this host. If several rows match, only the first
        ' returned row is updated.
        sSql = "  SELECT HoteRib_Id "
        sSql &= " FROM TSC_HoteRib "
        sSql &= " WHERE Hote_Id = " & Hote_Id
        sSql &= "   AND HoteRib_Rib = " & VELRELIA.Conversion.Convert.ToTxtBDD(sRib)

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSql, "RIB", dsTmp, False) Then
            Return False
        End If

        If dsTmp.Tables("RIB").Rows.Count > 0 Then
            sSql = "  UPDATE TSC_HoteRib "
            ' When bAddRib is False, the column is assigned to itself, so the existing principal
            ' flag is kept.
            sSql &= " SET HoteRib_Rib_Principal = " & IIf(bAddRib, "True", "HoteRib_Rib_Principal")

            If bPrelev Then
                ' The Boolean is concatenated as its string form, True or False, into the SQL.
                sSql &= ", HoteRib_AutorisePrelev = " & autorisePrelev

            End If

            If bVentilLieuCompens Then
                sSql &= ", LieuCompens_Id = " & LieuCompensId
            End If

            If bVentilEtabPayeur Then
                sSql &= ", EtabPayeur_Id = " & EtabPayeurId
            End If
            If bVentilReglement Then
                sSql &= ", HoteRib_Titulaire = " & VELRELIA.Conversion.Convert.ToTxtBDD(Titulaire)
            End If
            If bVentilEncaissement Then
                sSql &= ", HoteRib_Code_Paiement = " & VELRELIA.Conversion.Convert.ToTxtBDD(CodePaiement)
            End If
            ' IBAN and BIC are updated whenever they are non-empty, including values derived from
            ' the RIB, independently of the bVentil flags.
            If sIban.Trim().Length > 0 Then
                sSql &= ", HoteRib_Iban = " & VELRELIA.Conversion.Convert.ToTxtBDD(sIban)
            End If
            If sBic.Trim().Length > 0 Then
                sSql &= ", HoteRib_Bic = " & VELRELIA.Conversion.Convert.ToTxtBDD(sBic)
            End If
            sSql &= " WHERE HoteRib_Id = " & dsTmp.Tables("RIB").Rows(0)(0)

            If Not VELRELIA.Global.Variables.BDD.ExecuteUpdate(sSql, False) Then
                Return False
            End If
        Else


            ' A new row gets its id from NextId('TSC_HoteRib') and uses every value, defaults
            ' included. HoteRib_Cmc7 is always False, and the principal flag follows bAddRib.
            sSql = " INSERT INTO TSC_HoteRib "
            sSql &= " (HoteRib_Id, Hote_Id, LieuCompens_Id, EtabPayeur_Id, HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, HoteRib_Titulaire, HoteRib_Code_Paiement, HoteRib_Rib_Principal, HoteRib_Cmc7, HoteRib_AutorisePrelev "
            sSql &= " ) VALUES ("
            sSql &= " NextId('TSC_HoteRib'), "
            sSql &= Hote_Id & ", "
            sSql &= LieuCompensId & ", "
            sSql &= EtabPayeurId & ", "
            sSql &= VELRELIA.Conversion.Convert.ToTxtBDD(sRib) & ", "
            sSql &= VELRELIA.Conversion.Convert.ToTxtBDD(sIban) & ", "
            sSql &= VELRELIA.Conversion.Convert.ToTxtBDD(sBic) & ", "
            sSql &= VELRELIA.Conversion.Convert.ToTxtBDD(Titulaire) & ", "
            sSql &= VELRELIA.Conversion.Convert.ToTxtBDD(CodePaiement) & ", "
            sSql &= IIf(bAddRib, "True", "False") & ", "
            sSql &= "False" & ", "
            sSql &= autorisePrelev & ") "
            If Not VELRELIA.Global.Variables.BDD.ExecuteInsert(sSql, False) Then
                Return False
            End If

        End If
        Return True
    End Function

    ''' <summary>
    ''' Records an imported opening balance for one of three applications as a pair of journal lines
    ''' sharing one piece number. A blank or zero amount is skipped, and so is an account that
    ''' already has journal lines for the host. A non-numeric amount, an unknown column, a missing
    ''' account or a failed insert returns False.
    ''' </summary>
    Private Function InsertOrUpdate_Solde(ByVal Hote_Id As Integer, ByVal dr As DataRow, ByVal sColonne As String) As Boolean

        Dim vAppli As VELRELIA.Global.Appli = Nothing

        ' The column name is compared case-insensitively. An unknown column warns the user and
        ' returns False before the row is read.
        Select Case sColonne.ToLower
            Case "Solde_Self".ToLower

                vAppli = VELRELIA.Global.Appli.TSRESTO_COMPTE
            Case "Solde_Cafet".ToLower

                vAppli = VELRELIA.Global.Appli.TSRESTO_CARTE

            Case "Solde_Photocopie".ToLower

                vAppli = VELRELIA.Global.Appli.TSRESTO_LECTEUR
            Case Else
                MessageBox.Show("Aucun compte ne peut être placé derrière la colonne " & sColonne, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
        End Select
        Dim sSql As String = ""
        Dim dsEchec As New DataSet()

        If Information.IsDBNull(dr(sColonne)) OrElse dr(sColonne).ToString().Trim().Length = 0 Then
            Return True
        End If

        ' Failures are logged with the pupil's surname and first name so the row can be found in
        ' the import file.
        If Not IsNumeric(dr(sColonne)) Then
            LogErreur("InsertOrUpdate_Solde1 - (" & dr("Hote_EleNom") & " " & dr("Hote_ElePre") & ") : '" & dr(sColonne) & "' n'est pas un solde valide", False, True)
            Return False
        End If

        Dim valeur As Integer = VELRELIA.Conversion.Convert.AmountToInteger(dr(sColonne))


        ' The sign of the integer amount chooses the branch below, and zero would produce empty
        ' entries, so it is skipped.
        If valeur = 0 Then
            Return True
        End If

        ' The account used is the default PERSONNEL account of the row's Etab_Id, for the account
        ' type that GetCompteAffect gives for this application and Hote_EleCom.
        Dim Compte_Id As Integer = VELRELIA.Global.Data.GetDefaultCompte(CInt(dr("Etab_Id")), VELRELIA.Global.Data.GetCompteAffect(vAppli, dr("Hote_EleCom")), TypeCompte.PERSONNEL)


        If Compte_Id <= 0 Then
            LogErreur("InsertOrUpdate_Solde2 - (" & dr("Hote_EleNom") & " " & dr("Hote_ElePre") & ") : Aucun compte " & rmAppli.GetString(CStr(vAppli)) & " associé", False, True)
            Return False
        End If

        sSql = "  SELECT Journal_Id "
        sSql &= " FROM TSC_Journal "
        sSql &= " WHERE Hote_Id = " & Hote_Id
        sSql &= "   AND Compte_Id = " & Compte_Id

        If Not VELRELIA.Global.Variables.BDD.ExecuteSelect(sSql, "LignesJournal", dsEchec, False) Then
            Return False
        End If

        ' If the account already has journal lines for this host, the balance is not applied, so
        ' importing the same row again cannot double it. It returns True so the import carries on,
        ' and only a log entry records it.
        If dsEchec.Tables("LignesJournal").Rows.Count > 0 Then
            LogErreur("InsertOrUpdate_Solde3 - (" & dr("Hote_EleNom") & " " & dr("Hote_ElePre") & ") : Solde " & rmAppli.GetString(CStr(vAppli)) & " de " & dr(sColonne) & " " & Environnement.GetCurrencySymbol() & " non récupéré (compte déjà utilisé)", False, True)
            Return True
        End If


        Dim dsInsert As New DataSet()
        Dim Journal_Piece As Integer = 0
        Dim Journal_Date As DateTime = Now()
        Dim Journal_Libelle As String = rmMessage.GetObject("frmMain.recupsolde") & " " & rmAppli.GetString(CStr(vAppli))

        Dim mode As Integer = -1

        ' mode stays -1 when the file has no Hote_Mode column.
        If oImport._dtImportFinal.Columns.Contains("Hote_Mode") Then
            mode = dr("Hote_Mode")
        End If

        ' One piece number is drawn here and shared by the debit and credit lines written below,
        ' which ties them together.
        If Not VELRELIA.Global.Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsInsert, False) Then
            MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If


        Journal_Piece = dsInsert.Tables(0).Rows(0)(0)

        ' The payment method is the counterpart of Compte_Id. A positive balance is debited on the
        ' payment method and credited to the account, and a negative balance goes the other way.
        Dim moyPaiement As Integer = oImport.MoyPaiementRecupSolde


        If valeur > 0 Then

            ' Positive case: the debit line is written first because its Journal_Id is needed by
            ' InsertJournalEncaiss, which only this branch calls.
            Dim Journal_Id As Integer = VELRELIA.Global.Journal.InsertDebitJournal(Hote_Id, _
                                                                       Journal_Piece, _
                                                                        valeur, _
                                                                        mode, _
                                                                        VELRELIA.Global.Acte.SOLDE_INITIAL_CREDIT, _
                                                                        Journal_Libelle, _
                                                                        Journal_Date, _
                                                                        moyPaiement, _
                                                                        31683, _
                                                                        0)
            If (Journal_Id < 1) Then
                Return False
            End If

            If Not VELRELIA.Global.Journal.InsertJournalEncaiss(Journal_Id, "", "", "", "", -1, -1, False, "", 0) Then
                MessageBox.Show(VELRELIA.Global.Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' The credit to the application account completes the positive balance. Both lines use
            ' the act SOLDE_INITIAL_CREDIT.
            If VELRELIA.Global.Journal.InsertCreditJournal(Hote_Id, _
                                                Journal_Piece, _
                                                valeur, _
                                                mode, _
                                                VELRELIA.Global.Acte.SOLDE_INITIAL_CREDIT, _
                                                Journal_Libelle, _
                                                Journal_Date, _
                                                Compte_Id, _
                                                31683, _
                                                0) < 1 Then
                Return False
            End If
        Else
            ' Negative case: the amount is negated so both lines carry a positive figure. A value
            ' of -500 writes a debit of 500 on Compte_Id and a credit of 500 on the payment
            ' method, both with SOLDE_INITIAL_DEBIT.
            If VELRELIA.Global.Journal.InsertDebitJournal(Hote_Id, _
                                                Journal_Piece, _
                                                -valeur, _
                                                mode, _
                                                VELRELIA.Global.Acte.SOLDE_INITIAL_DEBIT, _
                                                Journal_Libelle, _
                                                Journal_Date, _
                                                Compte_Id, _
                                                31683, _
                                                0) < 1 Then
                Return False
            End If

            ' A failure here returns False after the debit line has already been written, since no
            ' rollback is done in this routine.
            If VELRELIA.Global.Journal.InsertCreditJournal(Hote_Id, _
                                                Journal_Piece, _
                                                -valeur, _
                                                mode, _
                                                VELRELIA.Global.Acte.SOLDE_INITIAL_DEBIT, _
                                                Journal_Libelle, _
                                                Journal_Date, _
                                                moyPaiement, _
                                                31683, _
                                                0) < 1 Then
                Return False
            End If

        End If

        Return True
    End Function


#End Region
End Module
