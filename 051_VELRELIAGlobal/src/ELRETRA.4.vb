' Shared data-access functions of ELRETRA that read and write claims, sub-claims, forfaits and
' period scales through BDD, using SQL strings built by concatenation. Household info moves as
' Bareme.InfosFoyer, with -1 or an empty string meaning "unset". GetInfosFoyerCreance reads it,
' and ModifierInfosFoyerCreanceEtCorrigerAidesVariables logs the change, writes it and then
' corrects variable aids. PropagerInfosFoyerVersCreance wraps that call in a closed-period check
' and a lock and unlock pair. Sub-claims are created, modified, cancelled (deleted if not yet
' validated, or offset by a negative row) and deleted together with their ELRETRA_RO rows. On
' failure some functions throw, some defer to GererRetourErreur, and others show a message box and
' return -1 or False.
Option Strict Off
Option Explicit On

Imports VELRELIA.Message
Imports VELRELIA.Data
Imports VELRELIA.Evenement
Imports VELRELIA.Conversion.Convert

Partial Public Class ELRETRA

    ''' <summary>
    ''' Overwrites the six child ceilings (one to five children, plus the amount per extra child) of
    ''' a single scale row, chosen by period and scale. The function returns False only when the
    ''' update fails and GererRetourErreur also returns False. In every other case, including a
    ''' failed update that GererRetourErreur answers with True, it returns True.
    ''' </summary>
    Public Shared Function ModifierBaremePeriode(ByVal Bareme_Id As Integer, ByVal Periode_Id As Integer, ByVal Plafond1Enfant As Integer, ByVal Plafond2Enfants As Integer, ByVal Plafond3Enfants As Integer, ByVal Plafond4Enfants As Integer, ByVal Plafond5Enfants As Integer, ByVal PlafondEnfantSupplementaire As Integer, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean
        Dim sSql As String

        sSql = " UPDATE ELRETRA_BaremePeriode SET "
        sSql = sSql & "   Bareme_Plafond_1_Enfant = " & Plafond1Enfant
        sSql = sSql & " , Bareme_Plafond_2_Enfants = " & Plafond2Enfants
        sSql = sSql & " , Bareme_Plafond_3_Enfants = " & Plafond3Enfants
        sSql = sSql & " , Bareme_Plafond_4_Enfants = " & Plafond4Enfants
        sSql = sSql & " , Bareme_Plafond_5_Enfants = " & Plafond5Enfants

        sSql = sSql & " , Bareme_Plafond_Enfant_Supplementaire = " & PlafondEnfantSupplementaire

        sSql = sSql & " WHERE Periode_Id = " & Periode_Id
        sSql = sSql & "   AND Bareme_Id = " & Bareme_Id

        If Not BDD.ExecuteUpdate(sSql, False) AndAlso Not GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Reads the household fields of one claim into an InfosFoyer. It throws with BDD's message if
    ''' the select fails. When the claim is missing or a column is NULL, the matching field keeps
    ''' its sentinel (-1, False or empty string). ModifierInfosFoyerCreanceEtCorrigerAidesVariables
    ''' turns those same -1 sentinels back into NULL.
    ''' </summary>
    Public Shared Function GetInfosFoyerCreance(ByVal iCreanceId As Integer) As Bareme.InfosFoyer

        Dim ds As New DataSet
        Dim infos As New Bareme.InfosFoyer
        Dim sSql As String

        sSql = "  SELECT Creance_Revenu_Fiscal, Creance_Nb_Enfants_Charge, Creance_Infos_Foyer_Forcees, Creance_TypeJustQf, Creance_Nom_Utilisateur, Creance_Prenom_Utilisateur, Creance_Statut, Bareme_Id "
        sSql &= " FROM ELRETRA_Creance "
        sSql &= " WHERE Creance_Id = " & iCreanceId

        If Not BDD.ExecuteSelect(sSql, "InfosFoyerCreance", ds) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' The sentinels are set before the row check, so a missing claim still returns a fully
        ' initialised structure instead of throwing.
        infos.iRevenuFiscal = -1
        infos.iNbEnfantsCharge = -1
        infos.bInfosFoyerForcees = False
        infos.sTypeJustQf = ""
        infos.sNomUtilisateur = ""
        infos.sPrenomUtilisateur = ""
        infos.sStatut = ""
        infos.iBaremeId = -1

        If ds.Tables("InfosFoyerCreance").Rows.Count > 0 Then

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Revenu_Fiscal")) Then
                ' Option Strict is Off, so the column value is converted implicitly to the field's
                ' type.
                infos.iRevenuFiscal = ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Revenu_Fiscal")
            End If

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Nb_Enfants_Charge")) Then
                infos.iNbEnfantsCharge = ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Nb_Enfants_Charge")
            End If

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Infos_Foyer_Forcees")) Then
                infos.bInfosFoyerForcees = ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Infos_Foyer_Forcees")
            End If

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_TypeJustQf")) Then
                infos.sTypeJustQf = ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_TypeJustQf")
            End If

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Nom_Utilisateur")) Then
                infos.sNomUtilisateur = ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Nom_Utilisateur")
            End If

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Prenom_Utilisateur")) Then
                infos.sPrenomUtilisateur = ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Prenom_Utilisateur")
            End If

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Statut")) Then
                infos.sStatut = ds.Tables("InfosFoyerCreance").Rows(0).Item("Creance_Statut")
            End If

            If Not IsDBNull(ds.Tables("InfosFoyerCreance").Rows(0).Item("Bareme_Id")) Then
                infos.iBaremeId = ds.Tables("InfosFoyerCreance").Rows(0).Item("Bareme_Id")
            End If
        End If

        Return infos

    End Function

    ' --- Modifie les infos foyer de la créance et corrige les aides variables
    Public Shared Function ModifierInfosFoyerCreanceEtCorrigerAidesVariables(ByVal CreanceDest As Integer, ByVal newInfosFoyer As Bareme.InfosFoyer, ByVal bELRETRAMultiple As Boolean) As Boolean

        ' Takes the claim's Hote_Id and Periode_Id from this row for the event entry; the row must
        ' exist.
        Dim rowCreance As DataRow = GetCreanceDataRow(CreanceDest)
        Dim sSql As String
        Dim sMessageEvenFiche As String

        ' The event text compares the household info currently stored for the claim with the new
        ' values. It must be built before the update below, or both sides would already be equal.
        sMessageEvenFiche = Bareme.GetMessageModifInfosFoyer(GetInfosFoyerCreance(CreanceDest), newInfosFoyer, bELRETRAMultiple)

        ' With Option Strict Off, a non-zero Length counts as True, so an event is written only
        ' when there is some message text. A failed event write throws before anything is updated.
        If sMessageEvenFiche.Length AndAlso Not Evenement.SetEvenFicheELRETRA(rowCreance.Item("Hote_Id"), sMessageEvenFiche, rowCreance.Item("Periode_Id")) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        sSql = "  UPDATE ELRETRA_Creance "
        sSql &= " SET "
        ' A -1 revenue is stored as NULL, matching the sentinel used by GetInfosFoyerCreance.
        sSql &= "   Creance_Revenu_Fiscal = " & IIf(newInfosFoyer.iRevenuFiscal = -1, "Null", newInfosFoyer.iRevenuFiscal)
        sSql &= " , Creance_Nb_Enfants_Charge = " & IIf(newInfosFoyer.iRevenuFiscal = -1, "Null", newInfosFoyer.iNbEnfantsCharge)
        ' The Boolean is concatenated as the text True or False.
        sSql &= " , Creance_Infos_Foyer_Forcees = " & newInfosFoyer.bInfosFoyerForcees
        ' An empty or Nothing justification type, and likewise an empty status below, becomes
        ' NULL. Surname and first name are always passed through ToTxtBDD.
        sSql &= " , Creance_TypeJustQf = " & IIf((newInfosFoyer.sTypeJustQf Is Nothing OrElse newInfosFoyer.sTypeJustQf.Length = 0), "Null", ToTxtBDD(newInfosFoyer.sTypeJustQf))
        sSql &= " , Creance_Nom_Utilisateur = " & ToTxtBDD(newInfosFoyer.sNomUtilisateur)
        sSql &= " , Creance_Prenom_Utilisateur = " & ToTxtBDD(newInfosFoyer.sPrenomUtilisateur)
        sSql &= " , Creance_Statut = " & IIf((newInfosFoyer.sStatut Is Nothing OrElse newInfosFoyer.sStatut.Length = 0), "Null", ToTxtBDD(newInfosFoyer.sStatut))
        ' A scale id of -1 clears the link with NULL.
        sSql &= " , Bareme_Id = " & IIf(newInfosFoyer.iBaremeId = -1, "Null", newInfosFoyer.iBaremeId)
        sSql &= " WHERE Creance_Id = " & CreanceDest

        If Not BDD.ExecuteUpdate(sSql, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' Variable aids are corrected only after the household update has succeeded. Every failure
        ' above throws, so the True below means success.
        CorrigerAidesVariablesCreance(CreanceDest)
        Return True

    End Function

    ''' <summary>
    ''' Applies household info to one claim in order: read the claim, refuse a closed period, lock
    ''' the claim, update it and correct its aids, then unlock.
    ''' </summary>
    Public Shared Sub PropagerInfosFoyerVersCreance(ByVal newInfosFoyer As Bareme.InfosFoyer, ByVal CreanceDest As Integer)

        Dim iRet As Integer
        Dim sSql As String
        Dim ds As New DataSet
        Dim rowCreanceDest As DataRow

        sSql = "  SELECT Creance_Lib, Hote_Id, Etab_Id, Periode_Id "
        sSql &= " FROM ELRETRA_Creance "
        sSql &= " WHERE Creance_Id = " & CreanceDest
        If Not BDD.ExecuteSelect(sSql, "CreanceDest", ds, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If
        ' Expects the claim to exist; an empty result makes Rows(0) raise an exception.
        rowCreanceDest = ds.Tables("CreanceDest").Rows(0)

        ' The closed-period check comes before locking, so a refused claim is never locked.
        If IsPeriodeCloturee(rowCreanceDest.Item("Etab_Id"), rowCreanceDest.Item("Periode_Id")) Then
            Throw New Exception("La créance '" & rowCreanceDest.Item("Creance_Lib") & "' fait partie d'une période cloturée. Impossible de la modifier.")
        End If

        ' GererBlocage1Creance returns -1 on failure; any other value is the handle later passed
        ' to DebloquerCreance.
        iRet = GererBlocage1Creance(CreanceDest, "Propagation des informations du foyer.", False)
        If iRet = -1 Then
            ' These exceptions carry no message; any reporting is left to GererBlocage1Creance and
            ' DebloquerCreance, called with False.
            Throw New Exception
        End If

        ModifierInfosFoyerCreanceEtCorrigerAidesVariables(CreanceDest, newInfosFoyer, False)

        If Not DebloquerCreance(iRet, False) Then
            Throw New Exception
        End If

    End Sub

    ''' <summary>
    ''' Prorates each forfait by the days booked on the claim's sub-claims: amount times summed days
    ''' divided by the forfait's day count, cast to int, then summed over the groups. Example: a 300
    ''' forfait over 10 days, with sub-claims of 4 and 3 days, gives 300*7/10 = 210. A cancelling
    ''' sub-claim of -3 days lowers the sum to 4 and the total to 120. The function returns 0 when
    ''' there are no sub-claims and -1 after a message box on select failure.
    ''' </summary>
    Public Shared Function GetTotalForfait(ByVal Creance_Id As Integer) As Integer

        Dim dsR As DataSet = New DataSet
        Dim rw As DataRow
        Dim sSql As String
        Dim TotalForfait As Integer = 0

        sSql = " SELECT ( Forfait_Mnt_Forfait * SUM(SousCreance_Nb_Jour) / Forfait_Nb_Jour)::int As TotalForfait"
        sSql &= " FROM ELRETRA_SousCreance "
        sSql &= "   INNER JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Forfait_Id = ELRETRA_SousCreance.Forfait_Id "
        sSql &= " WHERE ELRETRA_SousCreance.Creance_Id = " & Creance_Id
        ' Rows are grouped by amount and day count rather than by forfait id, so forfaits with
        ' identical values are summed into one group.
        sSql &= " GROUP BY Forfait_Mnt_Forfait, Forfait_Nb_Jour "

        If Not BDD.ExecuteSelect(sSql, "TotalForfait", dsR) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        For Each rw In dsR.Tables(0).Rows
            If Not IsDBNull(rw.Item("TotalForfait")) Then
                TotalForfait += rw.Item("TotalForfait")
            End If
        Next

        Return TotalForfait

    End Function

    ''' <summary>
    ''' Reports whether the forfait's Forfait_Constat has been filled in; InsererForfait always
    ''' leaves it NULL. A select error returns the result of GererRetourErreur given False. The
    ''' forfait must exist, or Rows(0) raises an exception.
    ''' </summary>
    Public Shared Function IsForfaitConstate(ByVal Forfait_Id As Integer) As Boolean

        Dim ds As New DataSet
        Dim sSql As String

        sSql = "  SELECT (Forfait_Constat IS NOT Null) AS IsForfaitConstate"
        sSql &= " FROM ELRETRA_Forfait "
        sSql &= " WHERE Forfait_Id = " & Forfait_Id

        If Not BDD.ExecuteSelect(sSql, "IsForfaitConstate", ds) Then
            Return GererRetourErreur(BDD.ErrorMessage, False, True)
        End If

        Return ds.Tables("IsForfaitConstate").Rows(0).Item("IsForfaitConstate")

    End Function

    ''' <summary>
    ''' Inserts a new forfait and returns its id, or -1 when no id can be obtained or the insert
    ''' fails (in that case through GererRetourErreur with -1).
    ''' </summary>
    Public Shared Function InsererForfait(ByVal Periode_Id As Integer, ByVal Categorie_Id As String, ByVal Etab_Id As Integer, ByVal Regime_Id As Integer, ByVal MntPeriode As Integer, ByVal Nb_Jours As Integer, ByVal Mnt1jRO As Integer, ByVal bForfaitAvecBareme As Boolean, ByVal Bareme_Id As Integer, ByVal Mnt1jReversementSolidaire As Integer, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer

        Dim Forfait_Id As Integer
        Dim sSql As String

        ' The id comes from GetNextIdTable before the insert; -1 stops the function with nothing
        ' written.
        Forfait_Id = GetNextIdTable("ELRETRA_Forfait", bThrowExceptionAuLieuDeMessageBox)
        If Forfait_Id = -1 Then
            Return -1
        End If

        ' --- Forfait forfait RO user constaté = Null

        sSql = "INSERT INTO ELRETRA_Forfait " & _
                "(Forfait_Id, Periode_Id, Categorie_Id, Etab_Id, Regime_Id, Forfait_Mnt_Forfait, Forfait_Nb_Jour, Forfait_Constat, Forfait_Mnt_1jRO, Forfait_Avec_Bareme, Bareme_Id, Forfait_Mnt_1j_Reversement_Solidaire) "
        sSql = sSql & "VALUES ("
        sSql = sSql & Forfait_Id & ", "
        sSql = sSql & Periode_Id & ", "
        sSql = sSql & ToTxtBDD(Categorie_Id) & ", "
        sSql = sSql & Etab_Id & ", "
        sSql = sSql & Regime_Id & ", "
        sSql = sSql & MntPeriode & ", "
        sSql = sSql & Nb_Jours & ", "
        sSql = sSql & "Null, "
        sSql = sSql & Mnt1jRO & ", "
        ' The Boolean becomes the text True or False in the statement.
        sSql = sSql & bForfaitAvecBareme & ", "
        ' Any scale id below 1, such as 0 or -1, is stored as NULL, so the forfait has no scale.
        sSql = sSql & IIf(Bareme_Id < 1, "Null", Bareme_Id) & ", "
        sSql = sSql & Mnt1jReversementSolidaire & ") "

        If Not BDD.ExecuteInsert(sSql, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, -1, bThrowExceptionAuLieuDeMessageBox)
        Else
            Return Forfait_Id
        End If

    End Function

    'fct qui gere la création de sous creance
    Public Shared Function CreationSousCreance(ByVal Creance_Id As Integer, ByVal Forfait_Id As Integer, ByVal Hote_Mode As Integer, ByVal Categorie_Id As String, ByVal Division_Divcod As String, ByVal Regime_Lib As String, ByVal Nb_Jour As Integer, ByVal SousCreance_Num As Integer) As Integer


        Dim dsR As DataSet
        Dim sSql As String
        Dim SSCId As Integer = -1

        ' -1 is the failure value returned by InsererForfait, so it is rejected here before any id
        ' is used.
        If Forfait_Id = -1 Then
            msgBox.Show("Erreur dans CreationSousCreance", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' The new id comes from the database function NextId. If that select fails, SSCId is still
        ' -1 when it is returned.
        sSql = "SELECT NextId('ELRETRA_SousCreance') "
        dsR = New DataSet
        If Not BDD.ExecuteSelect(sSql, "SousCreanceId", dsR, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return SSCId
        End If

        SSCId = dsR.Tables(0).Rows(0)(0)

        sSql = "INSERT INTO ELRETRA_SousCreance (SousCreance_Id, Creance_Id, Forfait_Id, Hote_Mode, Categorie_Id, Division_Divcod, Regime_Lib, SousCreance_Nb_Jour, SousCreance_Num)"
        sSql = sSql & "VALUES ("
        sSql = sSql & SSCId & ", "
        sSql = sSql & Creance_Id & ", "
        sSql = sSql & Forfait_Id & ", "
        sSql = sSql & Hote_Mode & ", "
        sSql = sSql & ToTxtBDD(Categorie_Id) & ", "
        sSql = sSql & ToTxtBDD(Division_Divcod) & ", "
        sSql = sSql & ToTxtBDD(Regime_Lib) & ", "
        ' Nb_Jour may be negative; AnnulationSousCreance passes the opposite day count to create a
        ' cancelling row.
        sSql = sSql & Nb_Jour & ", "
        sSql = sSql & SousCreance_Num & ")"

        If Not BDD.ExecuteInsert(sSql, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Return SSCId

    End Function

    'fct qui gere la modif d'une sous creance ou de son nb de jour
    Public Shared Function ModificationSousCreance(ByVal SousCreance_Id As Integer, ByVal Forfait_Id As Integer, ByVal Hote_Mode As Mode, ByVal Categorie_Id As String, ByVal Division_Divcod As String, ByVal Regime_Lib As String, ByVal Nb_Jour As Integer) As Boolean

        Dim sSql As String
        Dim bRet As Boolean = False

        ' The wait cursor is reset to Default on both the early return and the normal exit.
        Cursor.Current = Cursors.WaitCursor

        If Forfait_Id = -1 Then
            msgBox.Show("Erreur dans ModificationSousCreance car le Forfait_Id vaut -1 ", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Cursors.Default
            Return False
        End If

        sSql = "UPDATE ELRETRA_SousCreance "
        sSql = sSql & "SET "
        sSql = sSql & "Forfait_Id = " & Forfait_Id & ", "
        ' The Mode enum is written as its integer value.
        sSql = sSql & "Hote_Mode = " & CInt(Hote_Mode) & ", "
        sSql = sSql & "Categorie_Id = " & ToTxtBDD(Categorie_Id) & ", "
        sSql = sSql & "Division_Divcod = " & ToTxtBDD(Division_Divcod) & ", "
        sSql = sSql & "Regime_Lib = " & ToTxtBDD(Regime_Lib) & ", "
        sSql = sSql & "SousCreance_Nb_Jour = " & Nb_Jour & " "
        sSql = sSql & "WHERE SousCreance_Id = " & SousCreance_Id

        If Not BDD.ExecuteUpdate(sSql, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            bRet = True
        End If

        Cursor.Current = Cursors.Default
        Return bRet

    End Function

    ''' <summary>
    ''' Cancels one sub-claim and returns True when nothing was found to cancel. A sub-claim whose
    ''' Constat is NULL (not yet validated) is deleted outright. For a validated one, any pending
    ''' positive correction with the same number and claim is deleted, and a negative copy is
    ''' created if none is pending. Example: validated 5 days with a pending +2: the +2 row is
    ''' deleted and a -5 row is added, so the booked days net to 0.
    ''' </summary>
    Public Shared Function AnnulationSousCreance(ByVal SSC_Id As Integer) As Boolean

        Dim ds As New DataSet
        Dim rwSSC As DataRow
        Dim sSql As String
        Dim lNewSSCId As Integer

        'recup d'infos sur sscreance
        sSql = "  SELECT * "
        sSql &= " FROM ELRETRA_SousCreance "
        sSql &= " WHERE SousCreance_Id = " & SSC_Id

        If Not BDD.ExecuteSelect(sSql, "SSC", ds, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Rows.Count is used as a Boolean, so an unknown id falls through to True.
        If ds.Tables("SSC").Rows.Count Then

            rwSSC = ds.Tables("SSC").Rows(0)

            ' Only sub-claims with a positive day count can be cancelled; zero or negative rows
            ' are refused with a message.
            If rwSSC("souscreance_nb_jour") <= 0 Then
                msgBox.Show("Erreur dans AnnulationSousCreance pour le ssc_id " & SSC_Id, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If IsDBNull(rwSSC("SousCreance_Constat")) Then
                'sscreance en cours de validation

                'on peut supprimer l'enregistrement
                If Not SuppressionSousCreance(SSC_Id) Then
                    Return False
                End If

            Else
                'sscreance déjà validée

                'on recup la sscreance positive si elle existe
                sSql = "  SELECT * "
                sSql &= " FROM ELRETRA_SousCreance"
                sSql &= " WHERE SousCreance_Num = " & rwSSC("SousCreance_Num")
                sSql &= " AND Creance_Id = " & rwSSC("Creance_Id")
                sSql &= " AND SousCreance_Constat Is Null"
                sSql &= " AND SousCreance_Nb_Jour > 0"

                ' The same DataSet is reused; each query fills its own named table, so earlier
                ' results stay readable.
                If Not BDD.ExecuteSelect(sSql, "SSC_positif", ds, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                'si elle existe, on la supprime
                If ds.Tables("SSC_positif").Rows.Count Then
                    If Not SuppressionSousCreance(ds.Tables("SSC_positif").Rows(0).Item("SousCreance_Id")) Then
                        Return False
                    End If
                End If

                'on recup la sscreance negative si elle existe
                sSql = "  SELECT * "
                sSql &= " FROM ELRETRA_SousCreance"
                sSql &= " WHERE SousCreance_Num = " & rwSSC("SousCreance_Num")
                sSql &= " AND Creance_Id = " & rwSSC("Creance_Id")
                sSql &= " AND SousCreance_Constat Is Null"
                sSql &= " AND SousCreance_Nb_Jour < 0"

                If Not BDD.ExecuteSelect(sSql, "SSC_negatif", ds, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' An existing pending negative row means cancellation is already under way, so no
                ' second offset is created.
                If ds.Tables("SSC_negatif").Rows.Count = 0 Then
                    'si sscreance negative n'existe pas, on la crée avec les mm infos techniques et un nb_jour égaux + opposés
                    lNewSSCId = CreationSousCreance(rwSSC("Creance_Id"), rwSSC("Forfait_Id"), rwSSC("Hote_Mode"), rwSSC("Categorie_Id"), rwSSC("Division_Divcod"), rwSSC("Regime_Lib"), -rwSSC("SousCreance_Nb_Jour"), rwSSC("SousCreance_Num"))

                    If lNewSSCId = -1 Then
                        Return False
                    End If

                End If

            End If

        End If

        Return True

    End Function

    'fonction qui supprime une sous créance en mode validation (créance en cours de validation) 
    Public Shared Function SuppressionSousCreance(ByVal SSC_Id As Integer) As Boolean

        Dim sSql As String

        ' The ELRETRA_RO rows of the sub-claim are deleted before the sub-claim itself, because they
        ' are linked to it by SousCreance_Id.
        sSql = "  DELETE FROM ELRETRA_RO"
        sSql &= " WHERE SousCreance_Id = " & SSC_Id

        If Not BDD.ExecuteDelete(sSql, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        sSql = "  DELETE FROM ELRETRA_SousCreance"
        sSql &= " WHERE SousCreance_Id = " & SSC_Id

        If Not BDD.ExecuteDelete(sSql, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Counts the claim's sub-claims whose forfait is based on a scale. The result is 0 when the
    ''' Config_bUseForfaitBareme setting is off and -1 when SelectListeSousCreance returns Nothing.
    ''' </summary>
    Public Shared Function GetNbSousCreanceAvecForfaitBaseSurBareme(ByVal Creance_Id As Integer) As Integer

        Dim ds As DataSet
        Dim r As DataRow
        Dim NbSousCreanceAvecForfaitBaseSurBareme As Integer = 0

        If Not Config_bUseForfaitBareme Then
            Return 0
        End If

        ds = SelectListeSousCreance(Creance_Id, True)

        If ds Is Nothing Then
            Return -1
        End If

        For Each r In ds.Tables(0).Rows
            ' Forfait_Avec_Bareme is converted with CBool, so each listed row must carry that
            ' column.
            If CBool(r.Item("Forfait_Avec_Bareme")) Then
                NbSousCreanceAvecForfaitBaseSurBareme += 1
            End If
        Next

        Return NbSousCreanceAvecForfaitBaseSurBareme

    End Function

End Class
