' Computes and records financial aid for a host identified by Hote_Id, reading aid rows, the
' transaction journal and meal-passage counts from the database. GetTotalAideAutorise is the
' central calculation: its shorter overloads fill in defaults and chain down to the five-parameter
' version. That version calls GetTotalAideConsomme for capped aids and Resto.GetNbPassages for
' thresholds, and IsEleveAide reduces its result to a yes/no. The two Inserer functions find a
' matching row or create one with an id from GetNextIdTable, and signal failure with UN_MOINS.
' Database failures usually show a message box and return a neutral value (empty string, 0 or
' False).
Imports VELRELIA.Conversion

''' <summary>
''' Shared-only helper class; it holds no state, so its methods can be called in any order.
''' </summary>
Public Class Aide
#Region "Usage"
    ''' <summary>
    ''' Détermine les types d'aides pour un hote donné
    ''' </summary>
    Public Shared Function GetListeUsageAvecAide(ByVal _Hote_Id As Integer) As String
        ' Builds a comma-separated list of the distinct usages of every aid linked to the host;
        ' for usages 1 and 3 the result is "1,3", and a host with no aid gets an empty string.
        Dim _Sql As String
        Dim _UsageListe As String = String.Empty

        _Sql = "SELECT Aide_Usage "
        _Sql += "FROM AID_HoteAide "
        _Sql += "INNER JOIN AID_Aide ON AID_HoteAide.Aide_Id = AID_Aide.Aide_Id "
        _Sql += "WHERE Hote_Id = " & _Hote_Id & " "
        _Sql += "GROUP BY Aide_Usage "

        Dim dstListe As New DataSet
        If Not BDD.ExecuteSelect(_Sql, "Liste", dstListe) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End If

        For Each _Row As DataRow In dstListe.Tables(0).Rows
            ' A separator is added only once the list already holds a value, so there is no
            ' leading or trailing comma.
            If _UsageListe <> "" Then _UsageListe += ","
            _UsageListe &= _Row("Aide_Usage")
        Next

        Return _UsageListe
    End Function
#End Region

#Region "Aide montant max"
    ''' <summary>
    ''' Retourne le montant d'aide restant à consommer sur l'ensemble des aides avec plafond
    ''' </summary>
    Public Shared Function GetMontantRestantAConsommerSurAidesAvecMontantMax(ByVal Hote_Id As Integer) As Integer
        ' Sums, over the host's capped aids that are active today, the part of each cap not yet
        ' consumed.
        Dim intTotalAideConsomme As Integer = 0
        Dim intPlafond As Integer = 0
        Dim intMontantRestantAConsommer As Integer = 0

        Dim sSql As String
        Dim dstListe As New DataSet

        sSql = " SELECT Aide_Id, HoteAide_Montant_Max, HoteAide_Date_Debut, HoteAide_Date_Fin "
        sSql += " FROM AID_HoteAide"
        sSql += " WHERE Hote_Id = " & Hote_Id
        sSql += "   AND HoteAide_Date_Debut <= " & Convert.ToDateBDD(Date.Now.ToShortDateString)
        sSql += "   AND HoteAide_Date_Fin >= " & Convert.ToDateBDD(Date.Now.ToShortDateString)
        sSql += "   AND HoteAide_Montant_Max Is Not Null"
        If Not BDD.ExecuteSelect(sSql, "Aide", dstListe) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        ' Example: caps of 100 and 50 with 30 and 70 already consumed give 70 + 0 = 70. An
        ' over-consumed aid adds nothing rather than reducing the total.
        For Each _Row As DataRow In dstListe.Tables(0).Rows
            intTotalAideConsomme = GetTotalAideConsomme(CInt(_Row("Aide_Id")), Hote_Id, CDate(_Row("HoteAide_Date_Debut")), CDate(_Row("HoteAide_Date_Fin")))
            intPlafond = CInt(_Row("HoteAide_Montant_Max"))
            If intTotalAideConsomme < intPlafond Then
                intMontantRestantAConsommer += intPlafond - intTotalAideConsomme
            End If
        Next

        Return intMontantRestantAConsommer

    End Function
#End Region

#Region "Total aides autorisees"
    ''' <summary>
    ''' Détermine le total des aides possible en fonction de l'éventuel plafond de consommation
    ''' </summary>
    Public Shared Function GetTotalAideAutorise(ByVal _Hote_Id As Integer, ByVal _Usage As Usage) As Integer
        ' Defaults to the current moment, with no refusal for passages already made that day and
        ' with message boxes enabled.
        Return GetTotalAideAutorise(_Hote_Id, _Usage, Date.Now, False)
    End Function

    ''' <summary>
    ''' Détermine le total des aides possibles en fonction de l'éventuel plafond de consommation et uniquement pour une date donnée
    ''' </summary>
    Public Shared Function GetTotalAideAutorise(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Jour As Date) As Integer
        Return GetTotalAideAutorise(_Hote_Id, _Usage, _Jour, False)
    End Function

    ''' <summary>
    ''' Détermine le total des aides possibles en fonction de l'éventuel plafond de consommation et uniquement pour une date donnée
    ''' </summary>
    Public Shared Function GetTotalAideAutorise(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Jour As Date, ByVal _bRefusDejaAide As Boolean) As Integer
        Return GetTotalAideAutorise(_Hote_Id, _Usage, _Jour, _bRefusDejaAide, True)
    End Function

    ''' <summary>
    ''' Détermine le total des aides possibles en fonction de l'éventuel plafond de consommation et uniquement pour une date donnée
    ''' <para>Rend l'aide possible si le jour est compris entre les dates de début et de fin de l'aide</para>
    ''' </summary>
    Public Shared Function GetTotalAideAutorise(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Jour As Date, ByVal _bRefusDejaAide As Boolean, _bAfficheMessageBox As Boolean) As Integer
        ' Adds up the per-meal amount (Aide_Mnt_Aide) of every aid row valid on the given day that
        ' passes its threshold and cap checks. Returns 0 when the aid application is inactive,
        ' when the query fails or when nothing qualifies.
        Dim _Sql As String
        Dim _Row As DataRow
        Dim _TotalAide As Integer
        Dim _dstListe As New DataSet
        ' Removing the time part makes a call at any hour compare as that day's midnight, in both
        ' the SQL bounds and the loop checks.
        Dim _Jour1 As Date = _Jour.Date
        Dim _bRestant As Boolean = True
        Dim _bDejaAide As Boolean
        Dim _nbPassageJournee As Integer
        Dim _bSeuil As Boolean

        ' Si l'appli de gestion des aides n'est pas activée, on retourne Aucune aide
        If Not ListAppli(Appli.Aides).IsActivate Then Return 0

        _Sql = "  SELECT * "
        _Sql += " FROM HoteAide "
        _Sql += " WHERE Hote_Id = " & _Hote_Id
        _Sql += "   AND HoteAide_Date_Debut <= " & Convert.ToDateBDD(_Jour1)
        _Sql += "   AND HoteAide_Date_Fin >= " & Convert.ToDateBDD(_Jour1)
        ' Usage.Tous skips the usage filter, so aids of every usage are counted.
        If _Usage <> Usage.Tous Then _Sql += "  AND Aide_Usage = " & _Usage

        If Not BDD.ExecuteSelect(_Sql, "Liste", _dstListe) Then
            If _bAfficheMessageBox Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return 0
        End If

        ' With the refusal flag set, any self-service passage in the day window [_Jour1, _Jour1 +
        ' 1 day) cancels all aid. The passage lookup runs only when at least one aid row exists.
        If _bRefusDejaAide AndAlso _dstListe.Tables(0).Rows.Count > 0 Then
            _bDejaAide = Resto.GetNbPassages(_Hote_Id, Acte.Self, _Usage, _Jour1, _Jour1.AddDays(1), False) > 0
            If _bDejaAide Then Return 0
        End If

        For Each _Row In _dstListe.Tables(0).Rows
            ' Reset for each row so that one row failing its threshold does not exclude the rows
            ' after it.
            _bRestant = True

            'Contrôle des SEUILS
            If Not IsDBNull(_Row("HoteAide_Nb_Repas_Seuil")) Then
                ' The passage count covers the aid's whole validity period, not only the requested
                ' day. Example: a threshold of 5 with 4 passages gives 4 < 5, so the row is
                ' skipped.
                _nbPassageJournee = Resto.GetNbPassages(_Hote_Id, Acte.Self, _Usage, _Row("HoteAide_Date_Debut"), _Row("HoteAide_Date_Fin"), False)
                _bSeuil = _nbPassageJournee < _Row("HoteAide_Nb_Repas_Seuil")
                If _bSeuil Then _bRestant = False
            End If

            If _bRestant Then
                If IsDBNull(_Row("hoteaide_montant_max")) Then
                    ' Uncapped aid: the amount is added whenever the day lies inside the aid's
                    ' period.
                    If _Jour1 >= _Row("hoteaide_date_debut") AndAlso _Jour1 <= _Row("hoteaide_date_fin") Then
                        _TotalAide += _Row("Aide_Mnt_Aide")
                    End If
                Else ' HoteAide_Montant_Max
                    ' Si le montant max n'est pas dépassé sur la période
                    If _Jour1 >= _Row("hoteaide_date_debut") AndAlso _Jour1 <= _Row("hoteaide_date_fin") AndAlso GetTotalAideConsomme(_Row("Aide_Id"), _Hote_Id, _Row("hoteaide_date_debut"), _Row("hoteaide_date_fin"), _bAfficheMessageBox) + _Row("Aide_Mnt_Aide") <= _Row("hoteaide_montant_max") Then
                        ' Capped aid: the amount is added only if the consumption so far plus this
                        ' meal stays within the cap. With a cap of 10 and an amount of 3,
                        ' consumption of 7 gives 10 and qualifies, while 8 gives 11 and does not.
                        _TotalAide += _Row("Aide_Mnt_Aide")
                    End If
                End If
            End If
        Next

        Return _TotalAide
    End Function
#End Region

#Region "Total aides consommees"
    ''' <summary>
    ''' Retourne le montant d'aide consommé sur 1 aide donnée sur une période donnée
    ''' </summary>
    Public Shared Function GetTotalAideConsomme(ByVal _Aide_Id As Integer, ByVal _Hote_Id As Integer, ByVal _Date_Debut As Date, ByVal _Date_Fin As Date) As Integer
        ' Enables error message boxes by default.
        Return GetTotalAideConsomme(_Aide_Id, _Hote_Id, _Date_Debut, _Date_Fin, True)
    End Function

    ''' <summary>
    ''' Retourne le montant d'aide consommé sur 1 aide donnée sur une période donnée
    ''' </summary>
    Public Shared Function GetTotalAideConsomme(ByVal _Aide_Id As Integer, ByVal _Hote_Id As Integer, ByVal _Date_Debut As Date, ByVal _Date_Fin As Date, _bAfficheMessageBox As Boolean) As Integer
        ' Sums the debits of successful journal passages for one aid and host, from the start day
        ' to the end day inclusive.
        Dim _Sql As String
        Dim _dstListe As New DataSet

        _Sql = "  SELECT SUM(Journal_Mnt_Debit) AS TotalAide "
        _Sql += " FROM TSC_Journal "
        _Sql += " WHERE Journal_Passage_Ok "
        _Sql += "   AND Aide_Id = " & _Aide_Id & " "
        _Sql += "   AND Hote_Id = " & _Hote_Id & " "
        _Sql += "   AND Journal_Date_Heure_Action >= " & Convert.ToDateBDD(_Date_Debut.ToShortDateString) & " "

        If _Date_Fin <> Nothing Then
            ' The upper bound is strictly below midnight of the following day, so actions at any
            ' time on the end day are counted.
            _Sql += "AND Journal_Date_Heure_Action < " & Convert.ToDateBDD(_Date_Fin.AddDays(1).ToShortDateString) & " "
        Else
            ' A default (Nothing) end date leaves the query without an upper bound. This notice is
            ' shown even when _bAfficheMessageBox is False.
            MessageBox.Show("Dans GetTotalAideConsomme, on a un parametre DateFin passé qui vaut Nothing", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        If Not BDD.ExecuteSelect(_Sql, "TotalAide", _dstListe) Then
            If _bAfficheMessageBox Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return 0
        End If

        ' SUM over no matching rows yields NULL, which is converted to 0 here.
        Return CInt(Convert.SiDbNull(_dstListe.Tables(0).Rows(0)("TotalAide"), Convert.RetourDbNull.Zero))
    End Function
#End Region

#Region "Intégration des nouvelles aides du Portail Enfance dans la base de l'application"
    ''' <summary>
    ''' Intégration des nouvelles aides du Portail Enfance dans la base de l'application
    ''' </summary>
    Public Shared Function InsererAideSiInexistante(ByVal Source_Id As Integer, ByVal Aide_Usage As Integer, ByVal Aide_Mnt_Aide As Integer, ByVal Bareme_Id As Integer, ByVal Etab_Id As Integer, ByVal AnneeSco_Id As Integer, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer
        ' Returns the id of an aid matching all six criteria, creating it if absent. UN_MOINS, or
        ' whatever GererRetourErreur yields, signals failure.
        Dim sSql As String
        Dim dstListe As New DataSet

        sSql = "  SELECT Aide_Id "
        sSql += " FROM AID_Aide "
        sSql += " WHERE Source_Id = " & Source_Id
        sSql += "   AND Aide_Usage = " & Aide_Usage
        sSql += "   AND Aide_Mnt_Aide = " & Aide_Mnt_Aide
        ' A Bareme_Id of -1 stands for "no scale". It must become IS NULL here, because an
        ' equality test against NULL would never match an existing row.
        sSql &= "   AND Bareme_Id " & IIf(Bareme_Id = -1, " IS NULL", " = " & Bareme_Id)
        sSql += "   AND Etab_Id = " & Etab_Id
        sSql += "   AND AnneeSco_Id = " & AnneeSco_Id
        If Not BDD.ExecuteSelect(sSql, "AideExistante", dstListe, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, UN_MOINS, bThrowExceptionAuLieuDeMessageBox)
        End If

        If dstListe.Tables(0).Rows.Count > 0 Then
            ' If several rows match, the first one returned is used.
            Return CInt(dstListe.Tables(0).Rows(0)("Aide_Id"))
        End If

        Dim Aide_Id As Integer = GetNextIdTable("AID_Aide", bThrowExceptionAuLieuDeMessageBox)
        If Aide_Id = UN_MOINS Then Return UN_MOINS

        sSql = " INSERT INTO AID_Aide ("
        sSql += "  Aide_Id, "
        sSql += "  Source_Id, "
        sSql += "  Aide_Usage, "
        sSql += "  Aide_Mnt_Aide, "
        sSql += "  Bareme_Id, "
        sSql += "  Etab_Id, "
        sSql += "  AnneeSco_Id"
        sSql += " ) VALUES ("
        sSql += Aide_Id & ", "
        sSql += Source_Id & ", "
        sSql += Aide_Usage & ","
        sSql += Aide_Mnt_Aide & ","
        ' Stores NULL for -1, mirroring the lookup above so the new row is found on the next call.
        sSql &= IIf(Bareme_Id = -1, "NULL", Bareme_Id) & ","
        sSql += Etab_Id & ","
        sSql += AnneeSco_Id & ")"
        If Not BDD.ExecuteInsert(sSql, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, UN_MOINS, bThrowExceptionAuLieuDeMessageBox)
        End If

        Return Aide_Id
    End Function

    ''' <summary>
    ''' Intégration des nouvelles aides du Portail Enfance dans la base de l'application
    ''' </summary>
    Public Shared Function InsererSourceSiInexistante(ByVal Source_Lib As String, ByVal Compte_Lib As String, ByVal Compte_Cpt_Affect As String, Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Integer
        ' Finds a source by case-insensitive label, or creates it. A new source is attached to an
        ' account that is found or created by label and assignment code.
        Dim sSql As String
        Dim dstListe As New DataSet

        sSql = "  SELECT Source_Id "
        sSql += " FROM AID_Source "
        sSql += " WHERE Source_Lib ILIKE " & Convert.ToTxtBDD(Source_Lib)
        If Not BDD.ExecuteSelect(sSql, "SourceExistante", dstListe, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, UN_MOINS, bThrowExceptionAuLieuDeMessageBox)
        End If

        If dstListe.Tables(0).Rows.Count > 0 Then
            Return CInt(dstListe.Tables(0).Rows(0)("Source_Id"))
        End If

        ' The source id is reserved before the account work, so an error afterwards can leave that
        ' id unused.
        Dim Source_Id As Integer = GetNextIdTable("AID_Source", bThrowExceptionAuLieuDeMessageBox)
        If Source_Id = UN_MOINS Then Return GererRetourErreur("Erreur de préparation de la source à ajouter", UN_MOINS, bThrowExceptionAuLieuDeMessageBox)

        Dim Compte_Id As Integer = UN_MOINS
        sSql = "  SELECT Compte_Id "
        sSql += " FROM TSC_Compte "
        sSql += " WHERE Compte_Lib ILIKE " & Convert.ToTxtBDD(Compte_Lib)
        sSql += "   AND Compte_Cpt_Affect = " & Convert.ToTxtBDD(Compte_Cpt_Affect)
        ' The same DataSet is reused, so the account result is read by its table name. Tables(0)
        ' still holds the earlier source query.
        If Not BDD.ExecuteSelect(sSql, "CompteExistant", dstListe, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, UN_MOINS, bThrowExceptionAuLieuDeMessageBox)
        End If
        If dstListe.Tables("CompteExistant").Rows.Count > 0 Then
            Compte_Id = CInt(dstListe.Tables("CompteExistant").Rows(0)("Compte_Id"))
        Else
            ' No account matched, so one is created through Journal.InsertCompte.
            Compte_Id = Journal.InsertCompte(Compte_Lib, Compte_Cpt_Affect, True)
        End If
        If Compte_Id = UN_MOINS Then Return GererRetourErreur("Erreur d'insertion du compte", UN_MOINS, bThrowExceptionAuLieuDeMessageBox)
        ' Runs for found and newly created accounts alike, tagging the account with the aid
        ' application.
        If Not BDD.ExecuteUpdate("UPDATE TSC_Compte SET Appli_Id = " & Appli.Aides & " WHERE Compte_Id = " & Compte_Id, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, UN_MOINS, bThrowExceptionAuLieuDeMessageBox)
        End If

        sSql = " INSERT INTO AID_Source ("
        sSql += "  Source_Id, "
        sSql += "  Source_Lib, "
        sSql += "  Compte_Id"
        sSql += " ) VALUES ("
        sSql += Source_Id & ", "
        sSql += Convert.ToTxtBDD(Source_Lib) & ","
        sSql += Compte_Id & ")"
        If Not BDD.ExecuteInsert(sSql, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, UN_MOINS, bThrowExceptionAuLieuDeMessageBox)
        End If

        Return Source_Id
    End Function
#End Region

#Region "Elève Aidé"
    ''' <summary>
    ''' Détermine si un enfant donné est ayant droit à l'aide pour une date donnée
    ''' </summary>
    Public Shared Function IsEleveAide(ByVal _Hote_Id As Integer, ByVal _Jour As Date) As Boolean
        ' Aid of any usage on that day counts.
        Return GetTotalAideAutorise(_Hote_Id, Usage.Tous, _Jour) > 0
    End Function

    ''' <summary>
    ''' Détermine si un enfant donné est ayant droit à l'aide pour une date donnée
    ''' </summary>
    Public Shared Function IsEleveAide(ByVal _Hote_Id As Integer, ByVal _Usage As Usage, ByVal _Jour As Date) As Boolean
        ' Same check, limited to one usage.
        Return GetTotalAideAutorise(_Hote_Id, _Usage, _Jour) > 0
    End Function

    ''' <summary>
    ''' True when at least one aid period overlaps [_Debut, _Fin], meaning it starts no later than
    ''' _Fin and ends no earlier than _Debut. Unlike IsEleveAide, it ignores thresholds, caps and
    ''' amounts.
    ''' </summary>
    Public Shared Function IsEleveAidePeriode(ByVal _Hote_Id As Integer, ByVal _Debut As Date, ByVal _Fin As Date) As Boolean

        Dim bResult As Boolean = False
        Dim _Sql As String
        Dim _dstListe As New DataSet

        If ListAppli(Appli.Aides).IsActivate Then

            _Sql = "  SELECT * "
            _Sql += " FROM HoteAide "
            _Sql += " WHERE Hote_Id = " & _Hote_Id
            _Sql += "   AND HoteAide_Date_Debut <= " & Convert.ToDateBDD(_Fin)
            _Sql += "   AND HoteAide_Date_Fin >= " & Convert.ToDateBDD(_Debut)


            If Not BDD.ExecuteSelect(_Sql, "Liste", _dstListe) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            bResult = _dstListe.Tables(0).Rows.Count > 0
        Else
            bResult = False
        End If

        ' The result is returned by assigning it to the function name.
        IsEleveAidePeriode = bResult

    End Function

#End Region

End Class

''' <summary>
''' Collectivite variant built with the Easilys specificity.
''' </summary>
Public Class CollectiviteEasilys
    Inherits Collectivite
    ''' <summary>
    ''' Without an argument, the establishment id passed to the base constructor is UN_MOINS.
    ''' </summary>
    Public Sub New(Optional Etab_Id As Integer = UN_MOINS)
        MyBase.New(Etab_Id, CollectiviteSpecificite.Easilys)
    End Sub
End Class
