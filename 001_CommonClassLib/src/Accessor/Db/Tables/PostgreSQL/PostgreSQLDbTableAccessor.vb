' Fixes the ':' named-marker style for the generic table accessor and only accepts a
' PostgreSQLDbAccessor. That lets the base builders' oid exclusion apply when the accessor is
' exactly that type.
Imports CommonClassLib.Accessor.Db
Imports CommonClassLib.Types.Db

Namespace Accessor.Db.Tables.PostgreSQL

    Public MustInherit Class PostgreSQLDbTableAccessor(Of T As Types.Db.Tables.ITableDataSet)
        Inherits DbTableAccessor(Of T)

#Region "　Private"
        ''' <summary>
        ''' Markers come out as :parameter0, :parameter1, and so on.
        ''' </summary>
        Private Const PLACE_HOLDER As String = ":"
#End Region

        ''' <summary>コンストラクタ</summary>
        ''' <param name="accessor">DBアクセッサー</param>
        ''' <param name="controler">データセットオブジェクトへのコントローラー</param>
        ''' <param name="tableName">テーブル名</param>
        Protected Sub New(accessor As PostgreSQLDbAccessor, controler As IDataSetControler(Of T), tableName As String)
            MyBase.New(accessor, controler, tableName, PLACE_HOLDER)
        End Sub

    End Class

End Namespace
