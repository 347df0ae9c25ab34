' Records key loans as GCL_Pret rows linking a key to a host, and answers stock questions about
' key families. Each method builds a SQL string and runs it through the shared Variables.BDD
' connection. When the database reports an error, the add, update and delete methods show it in a
' message box and return False. The counting and lookup methods show errors the same way, then
' return 0 or -1, so a failure cannot be told apart from a real zero. The on-loan count and the
' due-returns count include only hosts whose Etab_Id is in the Autorisation.GetListEtab list; the
' remaining-stock and first-free-key queries count every loan of the family.
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Conversion
Imports VELRELIA.Database
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
Imports System.Drawing
Imports VELRELIA.Edition
Imports VELRELIA.Config
Imports VELRELIA.Affichage
Imports VELRELIA.IO

Public Class GestClef

#Region "Pret Clef"

#Region "AjoutAttributionClef"
    ''' <summary>
    ''' Creates one loan row for the given key and host; the columns are listed in the same order as
    ''' the values that follow them.
    ''' </summary>
    Public Shared Function AjoutAttributionClef(ByVal Hote_Id As Int32, ByVal Clef_Id As Int32, Optional ByVal PretDebut As String = "", Optional ByVal PretFin As String = "", Optional ByVal PretNote As String = "") As Boolean
        Dim req As String

        ' With no start date given, today's short date is used, so every new loan has a
        ' Pret_Debut.
        If PretDebut.Length = 0 Then
            PretDebut = Date.Now.ToShortDateString
        End If

        req = " INSERT INTO GCL_Pret ("
        req = req & " Clef_Id, Hote_Id, Pret_Debut"
        ' An empty end date or note leaves that column out of both the column list and the value
        ' list, so the two lists stay aligned.
        If PretFin.Length > 0 Then req = req & ", Pret_Fin"
        If PretNote.Length > 0 Then req = req & ", Pret_Note"
        req = req & " ) VALUES ("
        req = req & Clef_Id & "," & Hote_Id & "," & ToDateBDD(PretDebut)
        If PretFin.Length > 0 Then req = req & "," & ToDateBDD(PretFin)
        If PretNote.Length > 0 Then req = req & "," & ToTxtBDD(PretNote)
        req = req & ")"

        If Not Variables.BDD.ExecuteInsert(req) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function
#End Region

#Region "ModifAttributionClef"
    Public Shared Function ModifAttributionClef(ByVal Hote_Id As Int32, ByVal Clef_Id As Int32, ByVal PretDebut As String, ByVal PretFin As String, ByVal PretNote As String) As Boolean
        Dim req As String
        Dim dtPretDebut As String = Nothing
        Dim dtPretFin As String = Nothing

        ' An empty date is passed to ToDateBDD as Nothing instead of an empty string, so that
        ' helper decides what the column receives. PretNote gets no such check and is always
        ' written.
        If PretDebut.Length > 0 Then
            dtPretDebut = PretDebut
        End If

        If PretFin.Length > 0 Then
            dtPretFin = PretFin
        End If

        req = "  UPDATE GCL_Pret"
        req = req & " SET"
        req = req & " Pret_Debut = " & ToDateBDD(dtPretDebut)
        req = req & ",Pret_Fin = " & ToDateBDD(dtPretFin)
        req = req & ",Pret_Note = " & ToTxtBDD(PretNote)
        ' All three columns are overwritten on every loan row that matches this host and key pair,
        ' not only on the columns the caller changed.
        req = req & " WHERE Hote_Id = " & Hote_Id & " AND Clef_Id = " & Clef_Id
        If Not Variables.BDD.ExecuteUpdate(req) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function
#End Region

#Region "SupprAttributionClef"

    Public Shared Function SupprAttributionClef(ByVal Hote_Id As Int32, ByVal Clef_Id As Int32) As Boolean
        Dim req As String

        req = " DELETE FROM GCL_Pret"
        ' Deletes every loan row for this host and key pair; if none exists, the outcome depends
        ' on what ExecuteDelete reports.
        req = req & " WHERE GCL_Pret.hote_id = " & Hote_Id
        req = req & " AND GCL_Pret.clef_id = " & Clef_Id

        If Not Variables.BDD.ExecuteDelete(req) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function
#End Region

#Region "Calcul des quantités"

#Region "GetQteClefEnPret"

    ''' <summary>
    ''' Renvoi le nombre de clé en prêt pour une famille de clé
    ''' </summary>
    ''' <param name="FamilleClef_Id">Identifiant de la famille de clé concernée</param>
    ''' <returns>Nombre de clé(s) en prêt</returns>
    Public Shared Function GetQteClefEnPret(ByVal FamilleClef_Id As Int32) As Integer
        Dim dsResult As New DataSet
        Dim nbClef As Integer = 0
        Dim req As String = String.Empty


        ' Counts joined loan rows, not distinct keys, so a key with two GCL_Pret rows counts
        ' twice. GROUP BY gives one row for the family, or none when nothing matches.
        req = "  SELECT Count(GCL_Clef.Clef_Id) As QteEnPret, GCL_Clef.FamilleClef_Id"
        req = req & " FROM GCL_Clef"
        req = req & "  INNER JOIN GCL_Pret ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        req = req & "  INNER JOIN TSF_Hote ON GCL_Pret.Hote_Id = TSF_Hote.Hote_Id "
        req = req & "  INNER JOIN GCL_FamilleClef ON GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        req = req & " WHERE GCL_Clef.familleclef_id = " & FamilleClef_Id
        ' Loans to hosts outside the authorised establishments are left out of the count.
        req = req & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        req = req & " GROUP BY GCL_Clef.FamilleClef_Id"

        If Not Variables.BDD.ExecuteSelect(req, "GetQteClefEnPret", dsResult) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If


        Try
            ' No row means no loan was found, which is reported as 0 rather than as an error.
            If dsResult.Tables(0).Rows.Count > 0 Then
                nbClef = Int32.Parse(CStr(dsResult.Tables(0).Rows(0)("QteEnPret")))
            Else
                nbClef = 0
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
            nbClef = 0
        End Try
        Return nbClef
    End Function
#End Region

#Region "GetQteClefRestante"

    ''' <summary>
    ''' Renvoi le nombre de clé restante en stock pour une famille de clé
    ''' </summary>
    ''' <param name="FamilleClef_Id">Identifiant de la famille de clé concernée</param>
    ''' <returns>
    ''' Nombre de clé restante en stock
    ''' </returns>
    Public Shared Function GetQteClefRestante(ByVal FamilleClef_Id As Int32) As Integer
        Dim dsResult As New DataSet
        Dim nbClef As Integer = 0
        Dim req As String = String.Empty

        ' Subtracts the family's loan count from its declared quantity. For example,
        ' FamilleClef_Quantite 10 with 3 matching GCL_Pret rows gives 7. The ::bigint cast and
        ' USING clause are PostgreSQL syntax. This subquery has no establishment filter, so it can
        ' count more loans than GetQteClefEnPret does.
        req = "  SELECT FamilleClef_Quantite::bigint - (SELECT COUNT(GCL_Pret.Clef_Id) FROM GCL_Pret INNER JOIN GCL_Clef USING (Clef_Id) WHERE GCL_Clef.FamilleClef_Id = GCL_FamilleClef.FamilleClef_Id ) As QteRestante"
        req = req & " FROM GCL_FamilleClef "
        req = req & " WHERE GCL_FamilleClef.FamilleClef_Id = " & FamilleClef_Id

        If Not Variables.BDD.ExecuteSelect(req, "GetQteClefRestante", dsResult) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        Try
            If dsResult.Tables(0).Rows.Count > 0 Then
                ' The result can be negative if loans outnumber the declared quantity; Int32.Parse
                ' accepts the sign.
                nbClef = Int32.Parse(CStr(dsResult.Tables(0).Rows(0)("QteRestante")))
            Else
                nbClef = 0
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
            nbClef = 0
        End Try
        Return nbClef
    End Function
#End Region

#End Region

#Region "GetFirstClefIdDispo"
    ''' <summary>
    ''' Returns the lowest Clef_Id in the family that has no loan row at all, or -1.
    ''' </summary>
    Public Shared Function GetFirstClefIdDispo(ByVal FamilleClef_Id As Int32) As Integer
        Dim dsResult As New DataSet
        Dim clef_id As Integer = -1
        Dim req As String = String.Empty

        req = " SELECT Clef_Id"
        req = req & " FROM GCL_Clef"
        req = req & " INNER JOIN GCL_FamilleClef ON GCL_FamilleClef.FamilleClef_Id = GCL_Clef.FamilleClef_Id"
        req = req & " WHERE GCL_Clef.familleclef_id = " & FamilleClef_Id
        ' Any key that appears in GCL_Pret is excluded, whatever its dates, so a key only becomes
        ' free again once its loan row is deleted.
        req = req & " AND Clef_Id Not In ("
        req = req & "    SELECT AliasGCL_Cle.Clef_Id"
        req = req & "    FROM GCL_Clef As AliasGCL_Cle"
        req = req & "    INNER JOIN GCL_Pret ON GCL_Pret.Clef_Id = AliasGCL_Cle.Clef_Id"
        req = req & "    INNER JOIN GCL_Familleclef ON GCL_Familleclef.familleclef_id = AliasGCL_Cle.familleclef_id"
        req = req & "    WHERE AliasGCL_Cle.familleclef_id = " & FamilleClef_Id & ")"
        ' The ordering makes row 0 the smallest free id, so repeated calls pick the same key until
        ' it is lent.
        req = req & " ORDER BY clef_Id"

        If Not Variables.BDD.ExecuteSelect(req, "GetFirstClefIdDispo", dsResult) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If


        Try
            If dsResult.Tables(0).Rows.Count > 0 Then
                clef_id = Int32.Parse(CStr(dsResult.Tables(0).Rows(0)("Clef_Id")))
            Else
                ' Unlike the other lookups, an empty result here also shows a message to the user
                ' before -1 is returned.
                MessageBox.Show("Aucun exemplaire de cette clé n'est actuellement disponible.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                clef_id = -1
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
            clef_id = -1
        End Try
        Return clef_id
    End Function
#End Region

#Region "GetQuantiteFamille"
    ''' <summary>
    ''' Reads the declared quantity of the family, without subtracting any loans; an unknown family
    ''' id gives 0.
    ''' </summary>
    Public Shared Function GetQuantiteFamille(ByVal FamilleClef_Id As Int32) As Integer
        Dim dsResult As New DataSet
        Dim quantite As Integer = 0
        Dim req As String = String.Empty

        req = "  SELECT familleclef_quantite"
        req = req & " FROM GCL_FamilleClef"
        req = req & " WHERE familleclef_id = " & FamilleClef_Id

        If Not Variables.BDD.ExecuteSelect(req, "GetQuantiteFamille", dsResult) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        Try
            If dsResult.Tables(0).Rows.Count > 0 Then
                quantite = Int32.Parse(CStr(dsResult.Tables(0).Rows(0)("familleclef_quantite")))
            Else
                quantite = 0
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
            quantite = 0
        End Try
        Return quantite
    End Function
#End Region

#Region "GetNbRestitutionsAttendues"
    Public Shared Function GetNbRestitutionsAttendues() As Integer
        Dim dsResult As New DataSet
        Dim nbRestit As Integer = 0
        Dim req As String = String.Empty

        req = "  SELECT Clef_Id"
        req = req & " FROM GCL_Pret"
        req = req & "   INNER JOIN TSF_Hote ON GCL_Pret.Hote_Id = TSF_Hote.Hote_Id"
        ' A loan counts as due when its end date is set and falls on or before now; loans with no
        ' Pret_Fin are never counted.
        req = req & " WHERE Pret_Fin Is Not Null AND Pret_Fin <= " & ToDateBDD(Date.Now.ToString)
        req = req & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"

        If Not Variables.BDD.ExecuteSelect(req, "GetNbRestitutionsAttendues", dsResult) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        Try
            ' The number of returned rows is the result, one per matching loan, so no aggregate is
            ' needed in the query.
            nbRestit = dsResult.Tables(0).Rows.Count()
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
            nbRestit = 0
        End Try
        Return nbRestit
    End Function
#End Region

#End Region

End Class
