' Replaces AsDataSet from the ExcelDataReader.DataSet add-on, which is not served. It reads every
' sheet of the workbook into its own DataTable named after the sheet. All rows go in, the first
' row included (callers treat row 0 as the header row when there is one), in columns of type
' Object named Column1, Column2 and so on.
Imports System.Runtime.CompilerServices
Imports ExcelDataReader

Public Module ExcelDataSet
    <Extension()>
    Public Function AsDataSet(ByVal xl As IExcelDataReader) As DataSet
        Dim ds As New DataSet
        xl.Reset()
        Do
            Dim dt As New DataTable(xl.Name)
            Do While xl.Read
                Do While dt.Columns.Count < xl.FieldCount
                    dt.Columns.Add(Nothing, GetType(Object))
                Loop
                Dim dr As DataRow = dt.NewRow
                For nvCol As Integer = 0 To xl.FieldCount - 1
                    dr(nvCol) = If(xl.GetValue(nvCol), DBNull.Value)
                Next
                dt.Rows.Add(dr)
            Loop
            ds.Tables.Add(dt)
        Loop While xl.NextResult
        Return ds
    End Function
End Module
