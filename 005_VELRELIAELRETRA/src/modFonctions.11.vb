' Records a multiple-entry operation in the history table for a period, then logs a software event
' describing it. The SQL is built by concatenating values formatted by the Convert helpers, and
' the event is written only after the insert succeeds.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data
Imports VELRELIA.Conversion
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Interaction
Imports VELRELIA.Global.TypesDonnees
Imports VELRELIA.Global
Imports VELRELIA.Global.TSGlobal
Imports System.Resources

Partial Module modFonctions
#Region "Saisie multiple historique"
    Public Function InsertSaisieMultipleHisto(ByVal Periode_Id As Integer, ByVal [type] As ELRETRASaisieMultiple, ByVal Libelle As String, ByVal LstCreance As String, ByVal Param As String) As Boolean
        ' The resource keys are the integer values of the type, so the event text uses the type's
        ' localized label.
        Dim rm As New ResourceManager("VELRELIA.Ressources.ELRETRASaisieMultiple", GetType(Ressources.Ressources).Assembly)
        ' Insértion dans SaisieMultipleHisto d'une nouvelles requete
        Dim strSQL As String
        strSQL = "INSERT INTO ELRETRA_SaisieMultipleHisto (SaisieMultipleHisto_Id, Periode_Id, SaisieMultipleHisto_Date, " _
                & "SaisieMultipleHisto_Type, SaisieMultipleHisto_Lib, SaisieMultipleHisto_LstCreance, SaisieMultipleHisto_Param) "
        strSQL = strSQL & "VALUES ("
        ' The new Id is computed by NextId in the database during the insert.
        strSQL = strSQL & "NextId('ELRETRA_SaisieMultipleHisto'), "
        strSQL = strSQL & Periode_Id & ", "
        strSQL = strSQL & Convert.ToDateBDD(CStr(Now)) & ", "
        strSQL = strSQL & CInt([type]) & ", "
        ' Labels are cut to 250 characters, so a 300-character label keeps its first 250. Libelle
        ' must not be Nothing.
        strSQL = strSQL & Convert.ToTxtBDD(Libelle.Substring(0, Math.Min(Libelle.Length, 250))) & ", "
        strSQL = strSQL & Convert.ToTxtBDD(LstCreance) & ", "
        strSQL = strSQL & Convert.ToTxtBDD(Param) & ") "

        If Not Variables.BDD.ExecuteInsert(strSQL, False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' The count is the number of comma-separated entries: "12,15,20" gives 3, and an empty
        ' list still gives 1.
        Dim strDescription As String = "Saisie multiple de type " & rm.GetString(CStr(CInt([type]))) _
                                            & " (" & LstCreance.Split(","c).Length _
                                            & " créances concernées)"
        ' The description is capped at 100 characters before the event is recorded.
        Evenement.SetEvenSoft(Acte.ParamELRETRA, strDescription.Substring(0, Math.Min(100, strDescription.Length)))

        Return True
    End Function
#End Region
End Module
