' Gives typed access to the 集計日マスター table keyed by the integer F_Y field, and leaves all SQL to
' the PostgreSQLDbTableAccessor base with one shared DataSetControler. The keyed select, update
' and delete each wrap the argument in one equality condition on F_Y, and reading all rows is
' ordered by F_Y ascending. SelectByMaxFY skips the condition objects and passes the string
' overload of Select a hand-written WHERE clause: "F/Y" = (SELECT MAX("F/Y") FROM 集計日マスター). The
' column is double-quoted because of the slash. The table name is written out in that subquery, so
' it must be kept in step with TARGET_TABLE_NAME by hand. On an empty table MAX yields NULL and no
' row matches.
Imports CommonClassLib.Types.Db

#Region "「集計日マスター」テーブルアクセッサ"
Namespace Accessor.Db.Tables.PostgreSQL

    ''' <summary>
    ''' 「集計日マスター」テーブルアクセッサクラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Class 集計日マスターTableAccessor

        Inherits PostgreSQLDbTableAccessor(Of Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType)

        ''' <summary>テーブル名</summary>
        Private Const TARGET_TABLE_NAME As String = "集計日マスター"

        ''' <summary>テーブル操作クラス</summary>
        Private Shared DATASET_CONTROLER As IDataSetControler(Of Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType) = New 集計日マスターDataSetControler


        ''' <summary>
        ''' 「集計日マスター」テーブルアクセッサクラス
        ''' </summary>
        ''' <param name="accessor">PostgreSQLDbAccessor</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal accessor As PostgreSQLDbAccessor)
            ' The controller comes from a Shared field, so all instances of this accessor work
            ' through one controller object.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub

        ''' <summary>
        ''' 全データを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData() As List(Of Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType)
            Return _getData()
        End Function

        ''' <summary>
        ''' 指定インデックスのデータを取得する
        ''' </summary>
        ''' <param name="index">インデックス</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function getData(ByVal index As Integer) As Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType
            ' The index is passed through as is; range checks, if any, happen in the base.
            Return _getData(index)
        End Function

        ''' <summary>
        ''' 全データを取得するSQL文のOrder by 句を設定する(オーバーライド)
        ''' </summary>
        ''' <returns>ソート条件配列</returns>
        ''' <remarks></remarks>
        Protected Overrides Function SetOrderForSelectAll() As System.Collections.Generic.List(Of OrderParamType)
            ' Read-all order is F_Y ascending and nothing else, so the rows SelectByMaxFY picks
            ' come last in a full read.
            Dim sortConditions As List(Of OrderParamType) = New List(Of OrderParamType)
            Dim sortParam As OrderParamType

            'SQL文の条件を追加
            sortParam = New OrderParamType(Types.Db.Tables.PostgreSQL.集計日マスターTableFieldsType.F_Y, Types.Db.OrderParamType.OrderPatterns._ASC)
            ' A single entry, so rows are ordered by F_Y alone.
            sortConditions.Add(sortParam)

            Return sortConditions
        End Function

        ''' <summary>
        ''' f/yをキーとしてデータを取得する
        '''　取得データは内部DataSetに設定される
        ''' </summary>
        ''' <param name="F_Y">f/y</param>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectByKey(ByVal F_Y As System.Int32) As Boolean
            'キー: f/y 
            Dim keyConditions As New List(Of KeyParamType)
            ' Int32 key matched with =; UpdateByKey and DeleteByKey build the identical condition,
            ' so all three reach the same rows for one F_Y value.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.集計日マスターTableFieldsType.F_Y, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               F_Y))

            '選択
            Return [Select](keyConditions)
        End Function

        ''' <summary>
        ''' F/yが一番大きいレコードを取得する
        ''' </summary>
        ''' <returns>True：成功, False：失敗</returns>
        ''' <remarks></remarks>
        Public Function SelectByMaxFY() As Boolean
            ' f/y が一番大きいレコードを取得するSQL文
            Dim WhereCode_f_y_Max As String = """F/Y"" = (SELECT MAX(""F/Y"") FROM 集計日マスター)"

            '選択
            Return [Select](WhereCode_f_y_Max)
        End Function

        ''' <summary>
        ''' f/yをキーとしてデータを更新する
        ''' </summary>
        ''' <param name="F_Y">f/y</param>
        ''' <param name="updateDatas">更新データ配列</param>
        ''' <returns>更新件数, -1:失敗, 0:更新対象なし</returns>
        ''' <remarks></remarks>
        Public Function UpdateByKey(ByVal F_Y As System.Int32, ByVal updateDatas As List(Of FieldValueType)) As Integer
            'キー: f/y 
            Dim keyConditions As New List(Of KeyParamType)
            ' updateDatas is forwarded untouched, so any checking of the new values is left to the
            ' caller or the base Update.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.集計日マスターTableFieldsType.F_Y, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               F_Y))

            '更新実施
            Return Update(keyConditions, updateDatas)
        End Function

        ''' <summary>
        ''' f/yをキーとしてデータを削除する
        ''' </summary>
        ''' <param name="F_Y">f/y</param>
        ''' <returns>削除件数, -1:失敗, 0:削除対象なし</returns>
        ''' <remarks></remarks>
        Public Function DeleteByKey(ByVal F_Y As System.Int32) As Integer
            'キー: f/y 
            Dim keyConditions As New List(Of KeyParamType)
            ' Deletes only by an exact F_Y; there is no maximum-based form here, so callers need
            ' the concrete F_Y first, for example from a SelectByMaxFY result.
            keyConditions.Add(New KeyParamType(Types.Db.Tables.PostgreSQL.集計日マスターTableFieldsType.F_Y, _
                                               KeyParamType.ConditionPatterns._EQUAL, _
                                               F_Y))

            '削除実施
            Return Delete(keyConditions)
        End Function

    End Class

    ''' <summary>
    ''' 集計日マスターテーブル操作を行うデータセットコントロールクラス
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class 集計日マスターDataSetControler
        Inherits DataSetControler(Of Types.Db.Tables.PostgreSQL.集計日マスターTableDataSetType)

        ''' <summary>
        ''' Empty constructor visible only inside the assembly and to subclasses; the accessor's
        ''' Shared field creates the one instance.
        ''' </summary>
        Protected Friend Sub New()
        End Sub
    End Class

End Namespace
#End Region
