' Reads the カレンダー table. SelectAll orders rows by 日付 ascending, and a window query returns rows
' within a given number of months either side of a date. Results are read through getData from one
' controller shared by every instance.
Imports CommonClassLib.Types.Db

Namespace Accessor.Db.Tables.PostgreSQL

    '--------------------------------------------------------------------------------------------------------------------
    Public Class カレンダーTableAccessor
        Inherits PostgreSQLDbTableAccessor(Of Types.Db.Tables.PostgreSQL.カレンダーTableDataSetType)

#Region "　Private Members"
        '　テーブル名
        Private Const TARGET_TABLE_NAME As String = "カレンダー"
        '　データセットコントローラー
        Private Shared DATASET_CONTROLER As IDataSetControler(Of Types.Db.Tables.PostgreSQL.カレンダーTableDataSetType) = New カレンダーDataSetControler
#End Region
        ''' <summary>コンストラクタ</summary>
        Public Sub New(accessor As PostgreSQLDbAccessor)
            ' Every instance passes the same Shared controller, so a Select on one instance
            ' replaces what getData returns on all of them.
            MyBase.New(accessor, DATASET_CONTROLER, TARGET_TABLE_NAME)
        End Sub
        '--------------------------------------------------------------------------------------------------------------------
        '　SELECT
        ''' <summary>データセットの取得</summary>
        ''' <returns>データセットを返す</returns>
        Public Function getData() As List(Of Types.Db.Tables.PostgreSQL.カレンダーTableDataSetType)
            Return _getData()
        End Function

        ''' <summary>データセットの取得</summary>
        ''' <param name="index">行インデックス</param>
        ''' <returns>データセットを返す</returns>
        Public Function getData(index As Integer) As Types.Db.Tables.PostgreSQL.カレンダーTableDataSetType
            Return _getData(index)
        End Function

        ''' <summary>全件取得の設定</summary>
        Protected Overrides Function SetOrderForSelectAll() As List(Of OrderParamType)
            Dim _list As New List(Of OrderParamType)
            ' The only SelectAll sort term, 日付 ascending.
            _list.Add(New OrderParamType(Types.Db.Tables.PostgreSQL.カレンダーTableFieldsType.日付, OrderParamType.OrderPatterns._ASC))
            Return _list
        End Function

        ''' <summary>データの取得</summary>
        ''' <param name="日付">日付</param>
        ''' <returns>成否</returns>
        Public Function SelectByBeforAfterDays(ByVal 日付 As Date, Optional ByVal month As Integer = 1) As Boolean
            ' The dates enter the text as quoted literals through Visual Basic's default
            ' Date-to-String conversion, not as bound parameters. The trailing ORDER BY is part of
            ' the where text, which works because Select(whereString) adds none of its own. With
            ' month = 2, the window runs from two months before 日付 to two months after, both ends
            ' inclusive. A negative month puts the lower bound after the upper one, so no row
            ' matches.
            Dim whereString As String =
                "日付 >= '" & 日付.AddMonths(-month) & "' AND " &
                "日付 <= '" & 日付.AddMonths(month) & "' ORDER BY 日付 ASC"

            '　処理の導線
            Return [Select](whereString)
        End Function

    End Class

    ''' <summary>
    ''' データセットコントローラークラス
    ''' </summary>
    Friend Class カレンダーDataSetControler
        Inherits DataSetControler(Of Types.Db.Tables.PostgreSQL.カレンダーTableDataSetType)

        ''' <summary>
        ''' Protected Friend, so only this assembly creates it. The Shared field does so once.
        ''' </summary>
        Protected Friend Sub New()
        End Sub
    End Class

End Namespace
