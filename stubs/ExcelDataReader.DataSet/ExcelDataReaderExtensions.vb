' Stand-in for the ExcelDataReader.DataSet package (not served by the registry here): it turns the
' sheets read by the real ExcelDataReader into the tables of a DataSet, the first row giving the
' column names when UseHeaderRow is set.
Imports System.Runtime.CompilerServices

Namespace ExcelDataReader

    Public Class ExcelDataTableConfiguration
        Public Property UseHeaderRow As Boolean
    End Class

    Public Class ExcelDataSetConfiguration
        Public Property ConfigureDataTable As Func(Of IExcelDataReader, ExcelDataTableConfiguration)
    End Class

    Public Module ExcelDataReaderExtensions

        <Extension()> _
        Public Function AsDataSet(ByVal reader As IExcelDataReader, ByVal configuration As ExcelDataSetConfiguration) As DataSet
            Dim ds As New DataSet
            reader.Reset()
            Do
                Dim tableConfig As ExcelDataTableConfiguration = Nothing
                If configuration IsNot Nothing AndAlso configuration.ConfigureDataTable IsNot Nothing Then tableConfig = configuration.ConfigureDataTable(reader)
                Dim dt As New DataTable(reader.Name)
                Dim first As Boolean = True
                While reader.Read()
                    If first Then
                        For i As Integer = 0 To reader.FieldCount - 1
                            Dim name As String = "Column" & i
                            If tableConfig IsNot Nothing AndAlso tableConfig.UseHeaderRow AndAlso reader.GetValue(i) IsNot Nothing Then name = reader.GetValue(i).ToString()
                            While dt.Columns.Contains(name)
                                name &= "_" & i
                            End While
                            dt.Columns.Add(name, GetType(Object))
                        Next
                        first = False
                        If tableConfig IsNot Nothing AndAlso tableConfig.UseHeaderRow Then Continue While
                    End If
                    Dim values(dt.Columns.Count - 1) As Object
                    For i As Integer = 0 To Math.Min(reader.FieldCount, dt.Columns.Count) - 1
                        values(i) = If(reader.GetValue(i), DBNull.Value)
                    Next
                    dt.Rows.Add(values)
                End While
                ds.Tables.Add(dt)
            Loop While reader.NextResult()
            Return ds
        End Function

    End Module

End Namespace
