' Contract for a table row type: fill itself from a DataRow and export its values as field-value
' pairs.
Namespace Types.Db.Tables
Public Interface ITableDataSet
    Sub SetValue(ByVal valueSet As System.Data.DataRow)
    Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
End Interface
End Namespace
