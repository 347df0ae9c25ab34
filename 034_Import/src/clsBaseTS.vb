' Reads the column layout of a query joining the host table with its division, info, bank and
' opposition tables, then answers per-column maximum length and data type by name. The constructor
' loads the layout once into _dt, and both properties look columns up there. If loading fails, _dt
' is left Nothing.
Imports VELRELIA.[Global].Variables

Public Class clsBaseTS
    Dim _dt As DataTable = Nothing

    Public Sub New()
        Call ChargeDataSet()
    End Sub


    ''' <summary>
    ''' Default property, so an instance can be indexed directly with a column name; an unknown name
    ''' gives 0.
    ''' </summary>
    Default Public ReadOnly Property MaxLength(ByVal colName As String) As Integer
        Get
            If _dt.Columns.Contains(colName) Then
                Return _dt.Columns(colName).MaxLength
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property DataType(ByVal colName As String) As Type
        Get
            If _dt.Columns.Contains(colName) Then
                Return _dt.Columns(colName).DataType
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub ChargeDataSet()

        Dim dsTable As New DataSet
        Dim SQL As String = ""

        SQL = " SELECT	TSF_Hote.*, "
        SQL += "		TSF_Division.*,"
        SQL += "		TSF_HoteInfos.*,"
        SQL += "		TSC_HoteRib.*,"
        SQL += "       TSF_Opposition.*,"
        ' These three constant float8 columns add balance columns to the layout even though no
        ' joined table supplies them.
        SQL += "   0::float8 as Solde_Self,"
        SQL += "   0::float8 as Solde_Cafet,"
        SQL += "   0::float8 as Solde_Photocopie"
        SQL += " FROM	TSF_Hote"
        SQL += " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        SQL += " LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        SQL += " LEFT JOIN TSC_HoteRib ON TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id"
        SQL += " LEFT JOIN TSF_Opposition ON TSF_Hote.Hote_Id = TSF_Opposition.Hote_Id"
        SQL += " WHERE TSF_Hote.Hote_Id = -1"
        If (BDD.SelectSchema(SQL, dsTable) = False) Then
            _dt = Nothing
            Exit Sub
        End If
        ' The first table holds every column of the joined query.
        _dt = dsTable.Tables(0)
    End Sub

End Class
