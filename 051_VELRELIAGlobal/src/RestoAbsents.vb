Partial Public Class Resto

    ''' <summary>
    ''' Absents au repas : pour chaque jour de la période hors vacances et chaque usage de la liste
    ''' (« 1,2 »), les hôtes qui avaient ce repas prévu (IsRepasPrevuSQL) et n'ont aucun passage
    ''' enregistré ce jour-là pour cet usage. Une ligne par hôte et par repas manqué, avec
    ''' l'adresse du responsable pour l'avis.
    ''' </summary>
    ''' <param name="_Usages">Usage ou liste d'usages séparés par des virgules</param>
    ''' <param name="_WhereHote">Filtre des hôtes (« AND ... ») ; vide : hôtes non supprimés des établissements autorisés</param>
    ''' <param name="_ExclureOppositions">Les hôtes en opposition ce jour-là ne sont pas comptés absents</param>
    ''' <param name="_ExclurePlateauStdCafeteria">Les droits de sélection cafétéria ne rendent pas le repas prévu</param>
    ''' <param name="_ExclureForfaitModuleJourArgent">Les jours hors forfait des forfaits modulés ne comptent pas</param>
    ''' <param name="_Etab_Id">Établissement ; 0 : tous</param>
    ''' <param name="_PlateauStdSeul">Seul un passage avec plateau standard vaut présence</param>
    Public Shared Function GetAbsentsRepas(ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Appli_Id As Appli, ByVal _Usages As String, _
                                           ByVal _WhereHote As String, ByVal _Tri As Tri, ByVal _Ordre As String, ByVal _ExclureOppositions As Boolean, _
                                           ByVal _ExclurePlateauStdCafeteria As Boolean, ByVal _ExclureForfaitModuleJourArgent As Boolean, _
                                           ByVal _Etab_Id As Integer, ByVal _PlateauStdSeul As Boolean) As DataSet
        Dim dsAbsents As New DataSet
        Dim sOrdre As String = IIf(CStr(_Ordre).ToUpper.StartsWith("DESC"), " DESC", " ASC")
        Dim sVacances As String = If(_Etab_Id > 0, Data.GetJoursVacances(_DateDebut.Date, _DateFin.Date, _Etab_Id), Data.GetJoursVacances(_DateDebut.Date, _DateFin.Date))
        Dim lstVacances As New List(Of Date)
        For Each sJour As String In sVacances.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
            lstVacances.Add(CDate(sJour.Trim("'"c)).Date)
        Next
        Dim sSql As String = ""

        Dim Jour As Date = _DateDebut.Date
        While Jour <= _DateFin.Date
            If Not lstVacances.Contains(Jour) Then
                For Each sUsage As String In CStr(_Usages).Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim eUsage As Usage = CType(CInt(sUsage), Usage)
                    If sSql.Length > 0 Then sSql &= " UNION ALL "
                    sSql &= "SELECT " & Conversion.Convert.ToDateBDD(Jour.ToString) & "::date AS Jour, " & CInt(eUsage) & " AS Usage, "
                    sSql &= " TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Division.Division_Divcod, TSF_Hote.Hote_Carte, "
                    sSql &= " TSF_Hote.Hote_EleCom, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Etab_Id, "
                    sSql &= " TSF_HoteInfos.HoteInfos_EreNom, TSF_HoteInfos.HoteInfos_ErePre, TSF_HoteInfos.HoteInfos_EreAdr1, "
                    sSql &= " TSF_HoteInfos.HoteInfos_EreAdr2, TSF_HoteInfos.HoteInfos_EreCld, TSF_HoteInfos.HoteInfos_ErelCom "
                    sSql &= " FROM TSF_Hote "
                    sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                    sSql &= "   LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
                    sSql &= "   LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                    sSql &= " WHERE TSF_Hote.Hote_Id IN (SELECT Prevu.Hote_Id FROM ("
                    sSql &= IsRepasPrevuSQL(Jour, eUsage, _ExclureOppositions, _ExclureOppositions, _ExclureOppositions, _Appli_Id, _ExclureForfaitModuleJourArgent, Not _ExclurePlateauStdCafeteria)
                    sSql &= "   ) AS Prevu WHERE Prevu.DroitResto_Borne <> 0) "
                    sSql &= "   AND NOT EXISTS (SELECT 1 FROM TSC_Journal INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                    sSql &= "     WHERE TSC_Journal.Hote_Id = TSF_Hote.Hote_Id AND TSC_Journal.Journal_Passage_Ok "
                    sSql &= "       AND TSC_Journal.Journal_Usage = " & CInt(eUsage)
                    If _PlateauStdSeul Then sSql &= " AND TSC_JournalResto.JournalResto_Cft_Plateau "
                    sSql &= "       AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(Jour.ToString)
                    sSql &= "       AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(Jour.AddDays(1).ToString) & ") "
                    If _Etab_Id > 0 Then sSql &= " AND TSF_Hote.Etab_Id = " & _Etab_Id & " "
                    If CStr(_WhereHote).Length > 0 Then
                        sSql &= _WhereHote
                    Else
                        sSql &= " AND TSF_Hote.Hote_Supprime = False AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
                    End If
                Next
            End If
            Jour = Jour.AddDays(1)
        End While

        If sSql.Length = 0 Then
            ' Aucun jour de repas sur la période : liste vide de la même forme
            sSql = "SELECT Null::date AS Jour, Null::int4 AS Usage, Null::numeric AS Hote_Id WHERE False"
        Else
            Select Case _Tri
                Case Tri.Date_, Tri.Chronologique
                    sSql = "SELECT * FROM (" & sSql & ") AS Absents ORDER BY Jour" & sOrdre & ", Hote_EleNom, Hote_ElePre, Usage"
                Case Tri.Division
                    sSql = "SELECT * FROM (" & sSql & ") AS Absents ORDER BY Division_Divcod" & sOrdre & ", Hote_EleNom, Hote_ElePre, Jour, Usage"
                Case Else
                    sSql = "SELECT * FROM (" & sSql & ") AS Absents ORDER BY Hote_EleNom" & sOrdre & ", Hote_ElePre" & sOrdre & ", Jour, Usage"
            End Select
        End If

        If Not Variables.BDD.ExecuteSelect(sSql, "AbsentsRepas", dsAbsents) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return dsAbsents
    End Function

End Class
