Namespace Types.Db.Tables.PostgreSQL

    ''' <summary>
    ''' カレンダーテーブルのデータセット情報を格納するクラス(1日1行、休日フラグ付き)
    ''' </summary>
    Public Class カレンダーTableDataSetType
        Inherits DataSet

        ''' <summary>
        ''' Plain Date and Boolean, not Nullable: when GetValue returns Nothing for a null or absent
        ''' column, the assignment yields the type's default, so 日付 becomes the minimum Date and 休日
        ''' False.
        ''' </summary>
        Public 日付 As Date
        Public 休日 As Boolean

        ''' <summary>
        ''' GetValue already converts by kind, a _DATE column to DateTime and a _BOOLEAN column to
        ''' Boolean, so each result fits its member.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal valueSet As DataRow)
            日付 = GetValue(valueSet, カレンダーTableFieldsType.日付)
            休日 = GetValue(valueSet, カレンダーTableFieldsType.休日)
        End Sub

        ''' <summary>
        ''' Both pairs are always sent, so a defaulted 日付 or 休日 goes out as that default rather than
        ''' Nothing.
        ''' </summary>
        Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
            Return New List(Of FieldValueType) From {
                New FieldValueType(カレンダーTableFieldsType.日付, 日付),
                New FieldValueType(カレンダーTableFieldsType.休日, 休日)}
        End Function

    End Class

    ''' <summary>
    ''' カレンダーテーブルのフィールド情報を格納するクラス
    ''' </summary>
    Public Class カレンダーTableFieldsType
        Implements ITableFields

        ''' <summary>
        ''' FieldType keeps only the name and kind; the two flags and the caption passed here are
        ''' not stored.
        ''' </summary>
        Public Shared ReadOnly 日付 As New FieldType("日付", FieldType.fieldTypes._DATE, True, True, "日付")
        Public Shared ReadOnly 休日 As New FieldType("休日", FieldType.fieldTypes._BOOLEAN, True, False, "休日")
    End Class

    ''' <summary>
    ''' システム情報マスターテーブルのデータセット情報を格納するクラス
    ''' </summary>
    Public Class システム情報マスターTableDataSetType
        Inherits DataSet

        Public 日付変更時刻 As String

        ''' <summary>
        ''' A _CHARACTER column, so GetValue returns it through Convert.ToString, or Nothing when
        ''' null.
        ''' </summary>
        Public Overrides Sub SetValue(ByVal valueSet As DataRow)
            日付変更時刻 = GetValue(valueSet, システム情報マスターTableFieldsType.日付変更時刻)
        End Sub

        Public Overrides Function ToFieldsValueList() As List(Of FieldValueType)
            Return New List(Of FieldValueType) From {New FieldValueType(システム情報マスターTableFieldsType.日付変更時刻, 日付変更時刻)}
        End Function

    End Class

    ''' <summary>
    ''' システム情報マスターテーブルのフィールド情報を格納するクラス
    ''' </summary>
    Public Class システム情報マスターTableFieldsType
        Implements ITableFields

        Public Shared ReadOnly 日付変更時刻 As New FieldType("日付変更時刻", FieldType.fieldTypes._CHARACTER, True, True, "日付変更時刻")
    End Class

End Namespace
