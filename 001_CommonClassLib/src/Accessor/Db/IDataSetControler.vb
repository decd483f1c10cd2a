' Contract for loading a DataRowCollection into items of T and reading them back whole or by
' index.
Option Explicit On
Option Infer Off
Imports System.Data

Namespace Accessor.Db
Public Interface IDataSetControler(Of T)
    Sub clear()
    Sub setData(ByVal datas As DataRowCollection)
    Function getData() As List(Of T)
    Function getData(ByVal index As Integer) As T
End Interface
End Namespace
