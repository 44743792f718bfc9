Option Strict On
Option Explicit On

''' <summary>
''' Builds the typed tables of a catalogue's DataSet.
''' </summary>
Public Class CreateSchema

    ''' <summary>
    ''' Adds a table named TableName to ds with one column per field name, typed by the entry of
    ''' FieldTypes at the same index, and the named key columns as its primary key.
    ''' </summary>
    Public Shared Function SetSchema(ByVal ds As DataSet, ByVal TableName As String, _
        ByVal FieldNames() As String, ByVal FieldTypes() As Type, _
        ByVal KeyNames() As String) As DataTable
        Dim dt As DataTable = ds.Tables.Add(TableName)
        Dim i As Integer
        For i = 0 To FieldNames.GetUpperBound(0)
            dt.Columns.Add(FieldNames(i), FieldTypes(i))
        Next

        Dim keys(KeyNames.GetUpperBound(0)) As DataColumn
        For i = 0 To KeyNames.GetUpperBound(0)
            keys(i) = dt.Columns(KeyNames(i))
        Next
        dt.PrimaryKey = keys
        Return dt
    End Function

End Class
