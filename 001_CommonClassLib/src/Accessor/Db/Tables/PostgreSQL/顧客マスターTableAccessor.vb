' Gives typed access to the 顧客マスター table through the PostgreSQLDbTableAccessor base, with one
' DataSetControler shared by all instances. Reads come in three shapes. One is by the integer 顧客ID
' key. Another is by 取引区分 alone. The third is by 取引区分 with an explicit ascending sort on カイシャメイ,
' passed through the two-argument Select. Update and delete go by 顧客ID only. When reading all rows
' the base uses the order from SetOrderForSelectAll, which is 会社名 ascending. SelectBy取引区分 supplies
' no order of its own.
Imports CommonClassLib.Types.Db

#Region "「顧客マスター」テーブルアクセッサ"
Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 「顧客マスター」テーブルアクセッサクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 顧客マスターTableAccessor

        Inherits PostgreSQLDbTableAccessor(Of Types.Db.Tables.PostgreSQL.顧客マスターTableDataSetType)

        ''' <summary>テーブル名</summary>
        Private Const TARGET_TABLE_NAME As String = "顧客マスター"
        ''' <summary>
        ''' Public alias of the private table name for use by other code; as a Const, it is compiled
        ''' into its callers.
        ''' </summary>
        Public Const TABLE_NAME As String = TARGET_TABLE_NAME

        ''' <summary>テーブル操作クラス</summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of Types.Db.Tables.PostgreSQL.顧客マスターTableDataSetType) = New 顧客マスターDataSetControler


        ''' <summary>
        ''' 「顧客マスター」テーブルアクセッサクラス
        ''' </summary>
        ''' <param name="accessor">PostgreSQLDbAccessor</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' Every instance hands the base the same Shared controller object together with the
            ' table name.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 全データを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData() As List(Of Types.Db.Tables.PostgreSQL.顧客マスターTableDataSetType)
            Return _getData()
        End Function

        ''' <summary>
        ''' 指定インデックスのデータを取得する
        ''' </summary>
        ''' <param name="index">インデックス</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData(ByVal index As Integer) As Types.Db.Tables.PostgreSQL.顧客マスターTableDataSetType
            ' The index is not checked here; the base _getData alone determines what an invalid
            ' index does.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 全データを取得するSQL文のOrder by 句を設定する(オーバーライド)
        ''' </summary>
        ''' <returns>ソート条件配列</returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            ' Read-all sorts on 会社名 rather than on the key 顧客ID. SelectBy取引区分フリガナ昇順 sorts on
            ' カイシャメイ instead, so the two can list the same customers in different orders.
            Dim sortConditions As List(Of OrderParamType) = New List(Of OrderParamType)
            Dim sortParam As OrderParamType

            'SQL文の条件を追加
            sortParam = New OrderParamType(Types.Db.Tables.PostgreSQL.顧客マスターTableFieldsType.会社名, Types.Db.OrderParamType.OrderPatterns._ASC)
            sortConditions.Add(sortParam)

            Return sortConditions
        End Function

        ''' <summary>
        ''' 取引区分と一致するデータを取得する
        '''　取得データは内部DataSetに設定される
        ''' </summary>
        ''' <param name="取引区分">取引区分</param>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectBy取引区分(ByVal 取引区分 As String) As Boolean
            'キー: 取引区分 
            Dim keyConditions As New List(Of KeyParamType)
            ' 取引区分 is not the key, so this equality match can select many customers. No sort list
            ' is passed, so row order is whatever the base's one-argument Select produces.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客マスターTableFieldsType.取引区分, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               取引区分))

            '選択
            Return [Select](keyConditions)
        End Function

        ''' <summary>
        ''' 取引区分と一致するデータをカイシャメイ昇順で取得する
        '''　取得データは内部DataSetに設定される
        ''' </summary>
        ''' <param name="取引区分">取引区分</param>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectBy取引区分フリガナ昇順(ByVal 取引区分 As String) As Boolean
            'キー: 取引区分 
            Dim keyConditions As New List(Of KeyParamType)
            ' Same filter as SelectBy取引区分; the only difference from that method is the sort list
            ' built below.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客マスターTableFieldsType.取引区分, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               取引区分))

            '昇順
            Dim sortConditions As List(Of OrderParamType) = New List(Of OrderParamType)
            Dim sortParam As OrderParamType
            ' Ascending on カイシャメイ. The list is local and goes to Select with the filter, so it
            ' affects this call only and leaves SetOrderForSelectAll unchanged.
            sortParam = New OrderParamType(Types.Db.Tables.PostgreSQL.顧客マスターTableFieldsType.カイシャメイ, Types.Db.OrderParamType.OrderPatterns._ASC)
            sortConditions.Add(sortParam)

            '選択
            Return [Select](keyConditions, sortConditions)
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
            ' Int32 key matched with =; UpdateByKey and DeleteByKey build the same condition, so
            ' all three reach the same customer.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客マスターTableFieldsType.顧客ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               顧客ID))

            '選択
            Return [Select](keyConditions)
        End Function

        ''' <summary>
        ''' 顧客IDをキーとしてデータを更新する
        ''' </summary>
        ''' <param name="顧客ID">顧客ID</param>
        ''' <param name="updateDatas">更新データ配列</param>
        ''' <returns>更新件数, -1:失敗, 0:更新対象なし</returns>
        ''' <remarks></remarks>
        Public Function UpdateByKey(ByVal 顧客ID As System.Int32, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'キー: 顧客ID 
            Dim keyConditions As New List(Of KeyParamType)
            ' updateDatas is forwarded untouched; every row with this 顧客ID is targeted, and the
            ' base Update produces the count.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客マスターTableFieldsType.顧客ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               顧客ID))

            '更新実施
            Return Update(keyConditions, updateDatas)
        End Function

        ''' <summary>
        ''' 顧客IDをキーとしてデータを削除する
        ''' </summary>
        ''' <param name="顧客ID">顧客ID</param>
        ''' <returns>削除件数, -1:失敗, 0:削除対象なし</returns>
        ''' <remarks></remarks>
        Public Function DeleteByKey(ByVal 顧客ID As System.Int32) As Integer
            'キー: 顧客ID 
            Dim keyConditions As New List(Of KeyParamType)
            ' Deletes by 顧客ID alone; the 取引区分 filters used for reading play no part here.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客マスターTableFieldsType.顧客ID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               顧客ID))

            '削除実施
            Return Delete(keyConditions)
        End Function

    End Class

    ''' <summary>
    ''' 顧客マスターテーブル操作を行うデータセットコントロールクラス
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class 顧客マスターDataSetControler
        Inherits DataSetControler(Of Types.Db.Tables.PostgreSQL.顧客マスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor usable only within the assembly or by subclasses; the accessor's
        ''' Shared field holds the single instance.
        ''' </summary>
        Protected Friend Sub New()
        End Sub
    End Class

End Namespace
#End Region
