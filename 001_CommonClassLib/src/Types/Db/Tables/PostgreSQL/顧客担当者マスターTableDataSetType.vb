Imports System.Data

Namespace Types.Db.Tables.PostgreSQL
''' <summary>
''' Typed record for one 顧客担当者マスター row, keyed by 担当者ID; 顧客ID is Nullable, so a contact can be held
''' without one.
''' </summary>
Public Class 顧客担当者マスターTableDataSetType
    Inherits DataSet

    ''' <summary>
    ''' 担当者ID is a plain Int32, so it can never hold Nothing; a record made with the parameterless
    ''' constructor has 0 here until SetValue or the full constructor assigns it.
    ''' </summary>
    Public 担当者ID As System.Int32
    Public 顧客ID As System.Nullable(Of System.Int32)
    ''' <summary>
    ''' The String fields from here down default to Nothing, not to an empty string, until something
    ''' assigns them.
    ''' </summary>
    Public 部署名 As System.String
    Public 役職 As System.String
    Public 氏名 As System.String
    Public シメイ As System.String
    Public 電話番号 As System.String
    Public 内線番号 As System.String
    Public FAX番号 As System.String
    Public 電子メールアドレス As System.String
    Public 備考 As System.String

    ''' <summary>
    ''' This constructor assigns nothing, so every field keeps its type's default until SetValue or
    ''' the field-by-field constructor fills it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arguments are positional in field declaration order; adding a field means updating this
    ''' list, SetValue and ToFieldsValueList together.
    ''' </summary>
    Public Sub New( _
        ByVal 担当者ID As System.Int32, _
        ByVal 顧客ID As System.Nullable(Of System.Int32), _
        ByVal 部署名 As System.String, _
        ByVal 役職 As System.String, _
        ByVal 氏名 As System.String, _
        ByVal シメイ As System.String, _
        ByVal 電話番号 As System.String, _
        ByVal 内線番号 As System.String, _
        ByVal FAX番号 As System.String, _
        ByVal 電子メールアドレス As System.String, _
        ByVal 備考 As System.String
    )
        ' Me.New() runs the parameterless constructor first; since that assigns nothing, the
        ' eleven assignments below decide every field's value.
        Me.New()
        Me.担当者ID = 担当者ID
        Me.顧客ID = 顧客ID
        Me.部署名 = 部署名
        Me.役職 = 役職
        Me.氏名 = 氏名
        Me.シメイ = シメイ
        Me.電話番号 = 電話番号
        Me.内線番号 = 内線番号
        Me.FAX番号 = FAX番号
        Me.電子メールアドレス = 電子メールアドレス
        Me.備考 = 備考
    End Sub

    ''' <summary>
    ''' Overwrites all eleven fields from the row.
    ''' </summary>
    Public Overrides Sub SetValue(valueSet As DataRow)
        ' Each field is paired by hand with its same-named 顧客担当者マスターTableFieldsType member;
        ' because most fields are Strings, swapping two members here would still compile and
        ' quietly move data between columns.
        Me.担当者ID = GetValue(valueSet, 顧客担当者マスターTableFieldsType.担当者ID)
        Me.顧客ID = GetValue(valueSet, 顧客担当者マスターTableFieldsType.顧客ID)
        Me.部署名 = GetValue(valueSet, 顧客担当者マスターTableFieldsType.部署名)
        Me.役職 = GetValue(valueSet, 顧客担当者マスターTableFieldsType.役職)
        Me.氏名 = GetValue(valueSet, 顧客担当者マスターTableFieldsType.氏名)
        Me.シメイ = GetValue(valueSet, 顧客担当者マスターTableFieldsType.シメイ)
        Me.電話番号 = GetValue(valueSet, 顧客担当者マスターTableFieldsType.電話番号)
        Me.内線番号 = GetValue(valueSet, 顧客担当者マスターTableFieldsType.内線番号)
        Me.FAX番号 = GetValue(valueSet, 顧客担当者マスターTableFieldsType.FAX番号)
        Me.電子メールアドレス = GetValue(valueSet, 顧客担当者マスターTableFieldsType.電子メールアドレス)
        Me.備考 = GetValue(valueSet, 顧客担当者マスターTableFieldsType.備考)
    End Sub

    ''' <summary>
    ''' Emits eleven pairs, one per field, in declaration order.
    ''' </summary>
    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        ' A new list is built on every call, so each caller gets its own list, and adding to or
        ' removing from it leaves this record's fields unchanged.
        Dim ret_fields_values As New System.Collections.Generic.List(Of FieldValueType)

        With ret_fields_values
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.担当者ID, Me.担当者ID))
            ' Me.顧客ID is passed on as the Nullable value itself, so a contact with no customer
            ' still yields a pair for this field rather than dropping it.
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.顧客ID, Me.顧客ID))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.部署名, Me.部署名))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.役職, Me.役職))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.氏名, Me.氏名))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.シメイ, Me.シメイ))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.電話番号, Me.電話番号))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.内線番号, Me.内線番号))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.FAX番号, Me.FAX番号))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.電子メールアドレス, Me.電子メールアドレス))
            .Add(New FieldValueType(顧客担当者マスターTableFieldsType.備考, Me.備考))
        End With

        Return ret_fields_values
    End Function
End Class
End Namespace
