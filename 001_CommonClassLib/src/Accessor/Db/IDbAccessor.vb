' Contract for database accessors: connect and disconnect, run SQL as a row-returning query or an
' integer-returning command, with or without FieldValueType parameters, and get a transaction
' control.
Imports CommonClassLib.Types.Db

Namespace Accessor.Db
''' <summary>データベースにアクセスする全てのコントロールの　ひな型です</summary>
Public Interface IDbAccessor
    Sub Connect()
    Sub Disconnect()
    Function SelectBySql(ByVal sql As String) As System.Data.DataRowCollection
    Function SelectBySql(ByVal sql As String, ByVal parameters As System.Collections.Generic.List(Of FieldValueType)) As System.Data.DataRowCollection
    Function ExcuteSql(ByVal sql As String) As Integer
    Function ExcuteSql(ByVal sql As String, ByVal parameters As System.Collections.Generic.List(Of FieldValueType)) As Integer
    Function Transaction() As IDbTransactionControl
    ''' <summary>
    ''' The brackets allow a member named GetType, a name Object already uses.
    ''' </summary>
    Function [GetType]() As System.Type
End Interface

End Namespace
