' Two shared lookups run against the "Mylorbevo" connection through BDD.ExecuteSelect, each
' building its SQL by concatenating the arguments and logging the query text when the select
' fails. One returns an account label for an Appli and establishment pair. The other reports
' whether an establishment has a non-empty login and password and at least one of four
' authorisation flags set.
Imports VELRELIA.Global

Public Class MylorbevoHelper

    ''' <summary>
    ''' Returns Nothing when the select fails, no row matches or the first column is null, so
    ''' callers must handle Nothing.
    ''' </summary>
    Public Shared Function FindLibelleCompteMylorbevo(ByVal Appli As Appli, ByVal Etab_Id As Integer) As String

        Dim Requete As String
        Dim DataSet As DataSet = Nothing
        Dim Libcompte As String

        Requete = "SELECT Comptesynchro_Lib"
        Requete = Requete + " FROM INT_Comptesynchro"
        Requete = Requete + " WHERE Appli_id = " & Appli
        Requete = Requete + " AND Etab_id = " & Etab_Id

        If Not BDD.ExecuteSelect(Requete, "Mylorbevo", DataSet) Then
            Log.LogSynchroOnLine("[FindLibelleCompteMylorbevo] " & Requete, False, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' Only the first row is read; any further matching rows are ignored.
        If DataSet.Tables(0).Rows.Count = 0 OrElse DataSet.Tables(0).Rows(0).Item(0) Is Nothing OrElse IsDBNull(DataSet.Tables(0).Rows(0).Item(0)) Then
            Return Nothing
        Else
            Libcompte = CStr(DataSet.Tables(0).Rows(0).Item(0))
        End If

        Return Libcompte

    End Function

    Public Shared Function IsMylorbevoActivated(ByVal Etab_Id As Integer) As Boolean

        Dim Requete As String
        Dim DataSet As DataSet = Nothing

        Requete = "SELECT COUNT(Etabespacenum_id)"
        Requete = Requete + " FROM INT_Etabespacenum"
        Requete = Requete + " WHERE Etabespacenum_Login <> '' AND Etabespacenum_Pwd <> ''"
        Requete = Requete + " AND (Etabespacenum_Autorisecafeteria = TRUE OR Etabespacenum_Autorisepaiement = TRUE OR Etabespacenum_Autorisereserv = TRUE OR Etabespacenum_Autoriseqrcode = TRUE)"
        Requete = Requete + " AND Etab_Id = " & Etab_Id

        ' A failed query returns False, the same answer as a non-activated establishment.
        If Not BDD.ExecuteSelect(Requete, "Mylorbevo", DataSet) Then
            Log.LogSynchroOnLine("[IsMylorbevoActivated] " & Requete, False, MessageBoxIcon.Error)
            Return False
        End If

        ' COUNT yields one row even with no matches, so row 0 exists; a count of 2 gives True, 0
        ' gives False.
        Return DataSet.Tables(0).Rows(0).Item(0) > 0

    End Function

End Class
