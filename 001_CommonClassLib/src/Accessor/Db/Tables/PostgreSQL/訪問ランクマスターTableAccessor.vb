' Gives typed access to the 訪問ランクマスター table on top of the generic PostgreSQLDbTableAccessor base,
' which does the SQL work. The constructor hands the base a database accessor, the table name and
' one DataSetControler shared by every instance. Each keyed method turns its string argument into
' a single equality condition on 訪問ランクID and passes it to the base's Select, Update or Delete.
' SetOrderForSelectAll supplies the order the base uses when reading all rows, and the getData
' overloads return rows through the base's _getData.
Imports CommonClassLib.Types.Db

#Region "「訪問ランクマスター」テーブルアクセッサ"
Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 「訪問ランクマスター」テーブルアクセッサクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 訪問ランクマスターTableAccessor

        Inherits PostgreSQLDbTableAccessor(Of Types.Db.Tables.PostgreSQL.訪問ランクマスターTableDataSetType)

        ''' <summary>テーブル名</summary>
        Private Const TARGET_TABLE_NAME As String = "訪問ランクマスター"
        ''' <summary>
        ''' Public copy of the private table name, so other code can name this table without
        ''' repeating the literal; as a Const, its value is compiled into the calling code.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME

        ''' <summary>テーブル操作クラス</summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of Types.Db.Tables.PostgreSQL.訪問ランクマスターTableDataSetType) = New 訪問ランクマスターDataSetControler


        ''' <summary>
        ''' 「訪問ランクマスター」テーブルアクセッサクラス
        ''' </summary>
        ''' <param name="accessor">PostgreSQLDbAccessor</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Every instance passes the same Shared controller, so one controller object serves
            ' all accessors of this table rather than one per instance.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 全データを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData() As List(Of Types.Db.Tables.PostgreSQL.訪問ランクマスターTableDataSetType)
            Return _getData()
        End Function

        ''' <summary>
        ''' 指定インデックスのデータを取得する
        ''' </summary>
        ''' <param name="index">インデックス</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData(ByVal index As Integer) As Types.Db.Tables.PostgreSQL.訪問ランクマスターTableDataSetType
            ' The index goes to the base unchanged, so the base decides what an out-of-range index
            ' does.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 全データを取得するSQL文のOrder by 句を設定する(オーバーライド)
        ''' </summary>
        ''' <returns>ソート条件配列</returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            ' Supplies the sort order for the base's read-all query: a single ascending sort on
            ' 訪問ランクID and no other column.
            Dim sortConditions As List(Of OrderParamType) = New List(Of OrderParamType)
            Dim sortParam As OrderParamType

            'SQL文の条件を追加
            sortParam = New OrderParamType(Types.Db.Tables.PostgreSQL.訪問ランクマスターTableFieldsType.訪問ランクID, Types.Db.OrderParamType.OrderPatterns._ASC)
            sortConditions.Add(sortParam)

            Return sortConditions
        End Function

        ''' <summary>
        ''' 訪問ランクIDをキーとしてデータを取得する
        '''　取得データは内部DataSetに設定される
        ''' </summary>
        ''' <param name="訪問ランクID">訪問ランクID</param>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectByKey(ByVal 訪問ランクID As System.String) As Boolean
            'キー: 訪問ランクID 
            Dim keyConditions As New List(Of KeyParamType)
            ' Builds the same single equality condition that UpdateByKey and DeleteByKey build, so
            ' for a given ID all three address the same rows.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.訪問ランクマスターTableFieldsType.訪問ランクID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               訪問ランクID))

            '選択
            Return [Select](keyConditions)
        End Function

        ''' <summary>
        ''' 訪問ランクIDをキーとしてデータを更新する
        ''' </summary>
        ''' <param name="訪問ランクID">訪問ランクID</param>
        ''' <param name="updateDatas">更新データ配列</param>
        ''' <returns>更新件数, -1:失敗, 0:更新対象なし</returns>
        ''' <remarks></remarks>
        Public Function UpdateByKey(ByVal 訪問ランクID As System.String, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'キー: 訪問ランクID 
            Dim keyConditions As New List(Of KeyParamType)
            ' updateDatas is forwarded untouched; the base Update decides which columns change and
            ' how the values are written.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.訪問ランクマスターTableFieldsType.訪問ランクID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               訪問ランクID))

            '更新実施
            Return Update(keyConditions, updateDatas)
        End Function

        ''' <summary>
        ''' 訪問ランクIDをキーとしてデータを削除する
        ''' </summary>
        ''' <param name="訪問ランクID">訪問ランクID</param>
        ''' <returns>削除件数, -1:失敗, 0:削除対象なし</returns>
        ''' <remarks></remarks>
        Public Function DeleteByKey(ByVal 訪問ランクID As System.String) As Integer
            'キー: 訪問ランクID 
            Dim keyConditions As New List(Of KeyParamType)
            ' Targets every row whose 訪問ランクID equals the argument; the count comes straight from
            ' the base Delete.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.訪問ランクマスターTableFieldsType.訪問ランクID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               訪問ランクID))

            '削除実施
            Return Delete(keyConditions)
        End Function

    End Class

    ''' <summary>
    ''' 訪問ランクマスターテーブル操作を行うデータセットコントロールクラス
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class 訪問ランクマスターDataSetControler
        Inherits DataSetControler(Of Types.Db.Tables.PostgreSQL.訪問ランクマスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor limited to this assembly and to subclasses; the accessor's Shared
        ''' field creates the only instance it uses.
        ''' </summary>
        Protected Friend Sub New()
        End Sub
    End Class

End Namespace
#End Region
