' Holds one row of the 顧客マスター table in sixteen public fields. SetValue copies each column from a
' DataRow through GetValue, keyed by the shared descriptors in 顧客マスターTableFieldsType.
' ToFieldsValueList turns the fields back into descriptor-value pairs in the same order. The
' constructor, SetValue and ToFieldsValueList all list the fields in one order, and a change to
' the table has to be made in all three places.
Imports System.Data

Namespace Types.Db.Tables.PostgreSQL
Public Class 顧客マスターTableDataSetType
    Inherits DataSet

    ''' <summary>
    ''' Not nullable, so it cannot hold Nothing; a new instance starts with 0.
    ''' </summary>
    Public 顧客ID As System.Int32
    Public 会社名 As System.String
    Public カイシャメイ As System.String
    ''' <summary>
    ''' Named with an underscore because the column 支社名／支店名 contains a full-width slash, which a VB
    ''' name cannot contain.
    ''' </summary>
    Public 支社名_支店名 As System.String
    Public 請求先住所 As System.String
    Public 市区町村 As System.String
    Public 都道府県 As System.String
    Public 郵便番号 As System.String
    Public 国名 As System.String
    Public 電話番号 As System.String
    Public 内線番号 As System.String
    Public FAX番号 As System.String
    Public 電子メールアドレス As System.String
    ''' <summary>
    ''' Nullable, unlike 顧客ID, so a missing value stays Nothing here rather than 0.
    ''' </summary>
    Public 取引先コード As System.Nullable(Of System.Int32)
    Public 営業担当者 As System.String
    Public 備考 As System.String

    ''' <summary>
    ''' Leaves 顧客ID at 0 and every other field as Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Takes one argument per field in declaration order. All but two are String, so a positional
    ''' call that swaps neighbouring arguments still compiles; named arguments guard against that.
    ''' </summary>
    Public Sub New( _
        ByVal 顧客ID As System.Int32, _
        ByVal 会社名 As System.String, _
        ByVal カイシャメイ As System.String, _
        ByVal 支社名_支店名 As System.String, _
        ByVal 請求先住所 As System.String, _
        ByVal 市区町村 As System.String, _
        ByVal 都道府県 As System.String, _
        ByVal 郵便番号 As System.String, _
        ByVal 国名 As System.String, _
        ByVal 電話番号 As System.String, _
        ByVal 内線番号 As System.String, _
        ByVal FAX番号 As System.String, _
        ByVal 電子メールアドレス As System.String, _
        ByVal 取引先コード As System.Nullable(Of System.Int32), _
        ByVal 営業担当者 As System.String, _
        ByVal 備考 As System.String
    )
        ' Me.New has to be the first statement; the empty constructor runs before the sixteen
        ' copies below.
        Me.New()
        Me.顧客ID = 顧客ID
        Me.会社名 = 会社名
        Me.カイシャメイ = カイシャメイ
        Me.支社名_支店名 = 支社名_支店名
        Me.請求先住所 = 請求先住所
        Me.市区町村 = 市区町村
        Me.都道府県 = 都道府県
        Me.郵便番号 = 郵便番号
        Me.国名 = 国名
        Me.電話番号 = 電話番号
        Me.内線番号 = 内線番号
        Me.FAX番号 = FAX番号
        Me.電子メールアドレス = 電子メールアドレス
        Me.取引先コード = 取引先コード
        Me.営業担当者 = 営業担当者
        Me.備考 = 備考
    End Sub

    ''' <summary>
    ''' Overwrites all sixteen fields, in declaration order, from the row's columns named by the
    ''' descriptors, so nothing from an earlier load survives.
    ''' </summary>
    Public Overrides Sub SetValue(valueSet As DataRow)
        Me.顧客ID = GetValue(valueSet, 顧客マスターTableFieldsType.顧客ID)
        Me.会社名 = GetValue(valueSet, 顧客マスターTableFieldsType.会社名)
        Me.カイシャメイ = GetValue(valueSet, 顧客マスターTableFieldsType.カイシャメイ)
        Me.支社名_支店名 = GetValue(valueSet, 顧客マスターTableFieldsType.支社名_支店名)
        Me.請求先住所 = GetValue(valueSet, 顧客マスターTableFieldsType.請求先住所)
        Me.市区町村 = GetValue(valueSet, 顧客マスターTableFieldsType.市区町村)
        Me.都道府県 = GetValue(valueSet, 顧客マスターTableFieldsType.都道府県)
        Me.郵便番号 = GetValue(valueSet, 顧客マスターTableFieldsType.郵便番号)
        Me.国名 = GetValue(valueSet, 顧客マスターTableFieldsType.国名)
        Me.電話番号 = GetValue(valueSet, 顧客マスターTableFieldsType.電話番号)
        Me.内線番号 = GetValue(valueSet, 顧客マスターTableFieldsType.内線番号)
        Me.FAX番号 = GetValue(valueSet, 顧客マスターTableFieldsType.FAX番号)
        Me.電子メールアドレス = GetValue(valueSet, 顧客マスターTableFieldsType.電子メールアドレス)
        Me.取引先コード = GetValue(valueSet, 顧客マスターTableFieldsType.取引先コード)
        Me.営業担当者 = GetValue(valueSet, 顧客マスターTableFieldsType.営業担当者)
        Me.備考 = GetValue(valueSet, 顧客マスターTableFieldsType.備考)
    End Sub

    ''' <summary>
    ''' Builds a new list of sixteen pairs in field order on each call, so the caller owns it; each
    ''' pair holds the value as it is at call time.
    ''' </summary>
    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim ret_fields_values As New System.Collections.Generic.List(Of FieldValueType)

        With ret_fields_values
            .Add(New FieldValueType(顧客マスターTableFieldsType.顧客ID, Me.顧客ID))
            .Add(New FieldValueType(顧客マスターTableFieldsType.会社名, Me.会社名))
            .Add(New FieldValueType(顧客マスターTableFieldsType.カイシャメイ, Me.カイシャメイ))
            .Add(New FieldValueType(顧客マスターTableFieldsType.支社名_支店名, Me.支社名_支店名))
            .Add(New FieldValueType(顧客マスターTableFieldsType.請求先住所, Me.請求先住所))
            .Add(New FieldValueType(顧客マスターTableFieldsType.市区町村, Me.市区町村))
            .Add(New FieldValueType(顧客マスターTableFieldsType.都道府県, Me.都道府県))
            .Add(New FieldValueType(顧客マスターTableFieldsType.郵便番号, Me.郵便番号))
            .Add(New FieldValueType(顧客マスターTableFieldsType.国名, Me.国名))
            .Add(New FieldValueType(顧客マスターTableFieldsType.電話番号, Me.電話番号))
            .Add(New FieldValueType(顧客マスターTableFieldsType.内線番号, Me.内線番号))
            .Add(New FieldValueType(顧客マスターTableFieldsType.FAX番号, Me.FAX番号))
            .Add(New FieldValueType(顧客マスターTableFieldsType.電子メールアドレス, Me.電子メールアドレス))
            .Add(New FieldValueType(顧客マスターTableFieldsType.取引先コード, Me.取引先コード))
            .Add(New FieldValueType(顧客マスターTableFieldsType.営業担当者, Me.営業担当者))
            .Add(New FieldValueType(顧客マスターTableFieldsType.備考, Me.備考))
        End With

        Return ret_fields_values
    End Function
End Class
End Namespace
