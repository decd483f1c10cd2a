' Gives typed access to the 顧客担当者マスター table, whose rows are addressed by the pair 顧客ID and 担当者ID.
' The work is done by the PostgreSQLDbTableAccessor base, which gets one shared DataSetControler.
' SelectByKey is overloaded. With 顧客ID alone it matches every contact row of that customer. With
' both IDs it builds two equality conditions for one pair. UpdateByKey and DeleteByKey always take
' both IDs, but in the order (担当者ID, 顧客ID), the reverse of SelectByKey's. Reading all rows is
' sorted by 氏名 ascending.
Imports CommonClassLib.Types.Db

#Region "「顧客担当者マスター」テーブルアクセッサ"
Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 「顧客担当者マスター」テーブルアクセッサクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 顧客担当者マスターTableAccessor

        Inherits PostgreSQLDbTableAccessor(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType)

        ''' <summary>テーブル名</summary>
        Private Const TARGET_TABLE_NAME As String = "顧客担当者マスター"

        ''' <summary>テーブル操作クラス</summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType) = New 顧客担当者マスターDataSetControler


        ''' <summary>
        ''' 「顧客担当者マスター」テーブルアクセッサクラス
        ''' </summary>
        ''' <param name="accessor">PostgreSQLDbAccessor</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' The shared controller and table name go to the base; every instance of this accessor
            ' uses the same controller object.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 全データを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData() As List(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType)
            Return _getData()
        End Function

        ''' <summary>
        ''' 指定インデックスのデータを取得する
        ''' </summary>
        ''' <param name="index">インデックス</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData(ByVal index As Integer) As Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType
            ' Index forwarded unchanged; its valid range is whatever the base's stored rows allow.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 全データを取得するSQL文のOrder by 句を設定する(オーバーライド)
        ''' </summary>
        ''' <returns>ソート条件配列</returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            ' Read-all sorts by 氏名 only, so contacts of different customers are interleaved by
            ' name rather than grouped by 顧客ID.
            Dim sortConditions As List(Of OrderParamType) = New List(Of OrderParamType)
            Dim sortParam As OrderParamType

            'SQL文の条件を追加
            sortParam = New OrderParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.氏名, Types.Db.OrderParamType.OrderPatterns._ASC)
            sortConditions.Add(sortParam)

            Return sortConditions
        End Function

        ''' <summary>
        ''' 顧客IDをキーとしてデータを取得する
        '''　取得データは内部DataSetに設定される
        ''' </summary>
        ''' <param name="顧客ID">顧客ID</param>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectByKey(ByVal 顧客ID As System.Int32) As Boolean
            'キー: 顧客ID 
            Dim keyConditions As New List(Of KeyParamType)
            ' Matches on 顧客ID alone, so it returns all 担当者 rows of that customer. Passing one
            ' argument instead of two picks this overload and widens the result from one pair to
            ' the whole customer.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.顧客ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               顧客ID))

            '選択
            Return [Select](keyConditions)
        End Function

        ''' <summary>
        ''' 顧客ID, 担当者IDをキーとしてデータを取得する
        '''　取得データは内部DataSetに設定される
        ''' </summary>
        ''' <param name="顧客ID">顧客ID</param>
        ''' <param name="担当者ID">担当者ID</param>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectByKey(ByVal 顧客ID As System.Int32, ByVal 担当者ID As System.Int32) As Boolean
            'キー: 顧客ID
            'キー: 担当者ID
            Dim keyConditions As New List(Of KeyParamType)
            ' 顧客ID condition first, then 担当者ID; both must be given to single out one contact of
            ' one customer.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.顧客ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               顧客ID))
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.担当者ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               担当者ID))

            '選択
            Return [Select](keyConditions)
        End Function

        ''' <summary>
        ''' 顧客ID, 担当者IDをキーとしてデータを更新する
        ''' </summary>
        ''' <param name="担当者ID">担当者ID</param>
        ''' <param name="顧客ID">顧客ID</param>
        ''' <param name="updateDatas">更新データ配列</param>
        ''' <returns>更新件数, -1:失敗, 0:更新対象なし</returns>
        ''' <remarks></remarks>
        Public Function UpdateByKey(ByVal 担当者ID As System.Int32, ByVal 顧客ID As System.Int32, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'キー: 顧客ID
            'キー: 担当者ID
            Dim keyConditions As New List(Of KeyParamType)
            ' Parameters here come as (担当者ID, 顧客ID), the reverse of SelectByKey. Both are Int32,
            ' so swapped arguments compile and target a different pair. Example: the row read by
            ' SelectByKey(5, 12) is updated by UpdateByKey(12, 5).
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.担当者ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               担当者ID))
            ' Same two equality conditions as the two-key SelectByKey, listed here with 担当者ID
            ' first.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.顧客ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               顧客ID))

            '更新実施
            Return Update(keyConditions, updateDatas)
        End Function

        ''' <summary>
        ''' 顧客ID, 担当者IDをキーとしてデータを削除する
        ''' </summary>
        ''' <param name="担当者ID">担当者ID</param>
        ''' <param name="顧客ID">顧客ID</param>
        ''' <returns>削除件数, -1:失敗, 0:削除対象なし</returns>
        ''' <remarks></remarks>
        Public Function DeleteByKey(ByVal 担当者ID As System.Int32, ByVal 顧客ID As System.Int32) As Integer
            'キー: 顧客ID
            'キー: 担当者ID
            Dim keyConditions As New List(Of KeyParamType)
            ' The argument order is again (担当者ID, 顧客ID): DeleteByKey(12, 5) removes the row that
            ' SelectByKey(5, 12) reads.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.担当者ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               担当者ID))
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客担当者マスターTableFieldsType.顧客ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               顧客ID))

            '削除実施
            Return Delete(keyConditions)
        End Function

    End Class

    ''' <summary>
    ''' 顧客担当者マスターテーブル操作を行うデータセットコントロールクラス
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class 顧客担当者マスターDataSetControler
        Inherits DataSetControler(Of Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor confined to the assembly and subclasses; the accessor's Shared field
        ''' holds the only instance.
        ''' </summary>
        Protected Friend Sub New()
        End Sub
    End Class

End Namespace
#End Region
