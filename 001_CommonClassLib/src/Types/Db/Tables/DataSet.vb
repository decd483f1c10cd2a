Imports CommonClassLib.Types.Db

Namespace Types.Db.Tables

    ''' <summary>
    ''' Marker of a class that holds a table's column definitions as Shared FieldType members.
    ''' </summary>
    Public Interface ITableFields
    End Interface

    ''' <summary>
    ''' Base of every table record: filled from a DataRow, turned back into field/value pairs.
    ''' </summary>
    Public MustInherit Class DataSet
        Implements ITableDataSet

        Public MustOverride Sub SetValue(ByVal valueSet As DataRow) Implements ITableDataSet.SetValue

        Public MustOverride Function ToFieldsValueList() As List(Of FieldValueType) Implements ITableDataSet.ToFieldsValueList

        ''' <summary>
        ''' The column's value converted to the CLR type of its kind; Nothing for DBNull or a
        ''' column the row doesn't have.
        ''' </summary>
        Protected Function GetValue(ByVal row As DataRow, ByVal field As FieldType) As Object
            If Not row.Table.Columns.Contains(field.Name) Then Return Nothing
            Dim value As Object = row(field.Name)
            If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            Select Case field.Types
                Case FieldType.fieldTypes._INTEGER
                    Return Convert.ToInt32(value)
                Case FieldType.fieldTypes._BIG_INTEGER
                    Return Convert.ToInt64(value)
                Case FieldType.fieldTypes._DOUBLE
                    Return Convert.ToDouble(value)
                Case FieldType.fieldTypes._DECIMAL
                    Return Convert.ToDecimal(value)
                Case FieldType.fieldTypes._DATE, FieldType.fieldTypes._TIMESTAMP
                    Return Convert.ToDateTime(value)
                Case FieldType.fieldTypes._BOOLEAN
                    Return Convert.ToBoolean(value)
                Case Else
                    Return Convert.ToString(value)
            End Select
        End Function

    End Class

End Namespace
