' Gives typed access to the 顧客ランクマスター table keyed by the integer ランクID. It delegates everything to
' the PostgreSQLDbTableAccessor base, to which the constructor passes a shared DataSetControler
' and the table name. Select, update and delete by key all build the same one-element list holding
' an equality condition on ランクID, so they act on identical rows for a given ID. Read-all order
' comes from SetOrderForSelectAll, and the rows come back through the getData overloads.
Imports CommonClassLib.Types.Db

#Region "「顧客ランクマスター」テーブルアクセッサ"
Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 「顧客ランクマスター」テーブルアクセッサクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 顧客ランクマスターTableAccessor

        Inherits PostgreSQLDbTableAccessor(Of Types.Db.Tables.PostgreSQL.顧客ランクマスターTableDataSetType)

        ''' <summary>テーブル名</summary>
        Private Const TARGET_TABLE_NAME As String = "顧客ランクマスター"

        ''' <summary>テーブル操作クラス</summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of Types.Db.Tables.PostgreSQL.顧客ランクマスターTableDataSetType) = New 顧客ランクマスターDataSetControler


        ''' <summary>
        ''' 「顧客ランクマスター」テーブルアクセッサクラス
        ''' </summary>
        ''' <param name="accessor">PostgreSQLDbAccessor</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' All instances pass one Shared controller to the base, so no per-instance controller
            ' exists.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 全データを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData() As List(Of Types.Db.Tables.PostgreSQL.顧客ランクマスターTableDataSetType)
            Return _getData()
        End Function

        ''' <summary>
        ''' 指定インデックスのデータを取得する
        ''' </summary>
        ''' <param name="index">インデックス</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData(ByVal index As Integer) As Types.Db.Tables.PostgreSQL.顧客ランクマスターTableDataSetType
            ' The index goes straight to the base; this class adds no bounds check.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 全データを取得するSQL文のOrder by 句を設定する(オーバーライド)
        ''' </summary>
        ''' <returns>ソート条件配列</returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            ' Read-all is ordered by ランクID ascending only, which follows the key used by every
            ' keyed method here.
            Dim sortConditions As List(Of OrderParamType) = New List(Of OrderParamType)
            Dim sortParam As OrderParamType

            'SQL文の条件を追加
            sortParam = New OrderParamType(Types.Db.Tables.PostgreSQL.顧客ランクマスターTableFieldsType.ランクID, Types.Db.OrderParamType.OrderPatterns._ASC)
            sortConditions.Add(sortParam)

            Return sortConditions
        End Function

        ''' <summary>
        ''' ランクIDをキーとしてデータを取得する
        '''　取得データは内部DataSetに設定される
        ''' </summary>
        ''' <param name="ランクID">ランクID</param>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectByKey(ByVal ランクID As System.Int32) As Boolean
            'キー: ランクID 
            Dim keyConditions As New List(Of KeyParamType)
            ' Only an exact ランクID matches; the condition list has one entry, so no other column
            ' narrows the selection.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客ランクマスターTableFieldsType.ランクID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               ランクID))

            '選択
            Return [Select](keyConditions)
        End Function

        ''' <summary>
        ''' ランクIDをキーとしてデータを更新する
        ''' </summary>
        ''' <param name="ランクID">ランクID</param>
        ''' <param name="updateDatas">更新データ配列</param>
        ''' <returns>更新件数, -1:失敗, 0:更新対象なし</returns>
        ''' <remarks></remarks>
        Public Function UpdateByKey(ByVal ランクID As System.Int32, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'キー: ランクID 
            Dim keyConditions As New List(Of KeyParamType)
            ' updateDatas passes through unchanged; which rows change is fixed solely by the ランクID
            ' condition.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客ランクマスターTableFieldsType.ランクID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               ランクID))

            '更新実施
            Return Update(keyConditions, updateDatas)
        End Function

        ''' <summary>
        ''' ランクIDをキーとしてデータを削除する
        ''' </summary>
        ''' <param name="ランクID">ランクID</param>
        ''' <returns>削除件数, -1:失敗, 0:削除対象なし</returns>
        ''' <remarks></remarks>
        Public Function DeleteByKey(ByVal ランクID As System.Int32) As Integer
            'キー: ランクID 
            Dim keyConditions As New List(Of KeyParamType)
            ' Removes rows whose ランクID equals the argument; the base Delete supplies the returned
            ' count.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.顧客ランクマスターTableFieldsType.ランクID, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               ランクID))

            '削除実施
            Return Delete(keyConditions)
        End Function

    End Class

    ''' <summary>
    ''' 顧客ランクマスターテーブル操作を行うデータセットコントロールクラス
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class 顧客ランクマスターDataSetControler
        Inherits DataSetControler(Of Types.Db.Tables.PostgreSQL.顧客ランクマスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor restricted to the assembly and subclasses; the accessor creates its
        ''' one instance in a Shared field.
        ''' </summary>
        Protected Friend Sub New()
        End Sub
    End Class

End Namespace
#End Region
