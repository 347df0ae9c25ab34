<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VELRELIA.Tests")>

''' <summary>
''' Dernier passage cafétéria du convive pour le repas en cours (depuis la date du repas) :
''' l'écran convive propose de le reprendre (TS_PassageHote.DernierPassage).
''' </summary>
Public Class LastPassage

    Public Passage As Boolean
    Public DateHeure As Date
    Public NumSerie As String = ""
    Public TotalConsommee As Integer

    Public Sub New(ByVal Hote_Id As Integer, ByVal _Usage As VELRELIA.Global.Usage)
        Dim ds As New DataSet
        Dim sSql As String = "SELECT Journal_Date_Heure_Action, Journal_Num_Serie, COALESCE(Journal_Mnt_Debit, 0) AS Mnt" _
            & " FROM TSC_Journal INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id" _
            & " WHERE TSC_Journal.Hote_Id = @p0 AND Journal_Acte = @p1 AND Journal_Usage = @p2 AND Journal_Date_Heure_Action >= @p3" _
            & " ORDER BY Journal_Date_Heure_Action DESC LIMIT 1"
        If Not VELRELIA.Global.Variables.BDD.ExecuteSelectParam(sSql, "DernierPassage", ds, Hote_Id, CInt(VELRELIA.Global.Acte.Cafeteria), CInt(_Usage), modMain.TagRepas.Date.Date) Then
            Throw New Exception(VELRELIA.Global.Variables.BDD.ErrorMessage)
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            Dim r As DataRow = ds.Tables(0).Rows(0)
            Passage = True
            DateHeure = CDate(r("Journal_Date_Heure_Action"))
            NumSerie = CStr(r("Journal_Num_Serie"))
            TotalConsommee = CInt(r("Mnt"))
        End If
    End Sub

End Class

Public Class RepriseDernierPassageEventArgs
    Inherits EventArgs

    Public ReadOnly DernierPassage As LastPassage

    Public Sub New(ByVal _DernierPassage As LastPassage)
        DernierPassage = _DernierPassage
    End Sub

End Class
