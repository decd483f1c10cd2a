' Holds one row of the 顧客ランクマスター table. SetValue fills the six fields from a DataRow through
' GetValue and the shared descriptors in 顧客ランクマスターTableFieldsType. ToFieldsValueList returns them
' as descriptor-value pairs in the same order. ランクID is the only field that cannot hold Nothing;
' the other integers are nullable and ランク is a String.
Imports System.Data

Namespace Types.Db.Tables.PostgreSQL
Public Class 顧客ランクマスターTableDataSetType
    Inherits DataSet

    Public ランクID As System.Int32
    Public 顧客ID As System.Nullable(Of System.Int32)
    Public チャージID As System.Nullable(Of System.Int32)
    ''' <summary>
    ''' Nullable here, while the F_Y of 集計日マスターTableDataSetType is a plain Int32.
    ''' </summary>
    Public F_Y As System.Nullable(Of System.Int32)
    Public ランク As System.String
    Public 営業担当者ID As System.Nullable(Of System.Int32)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' 営業担当者ID is taken as a plain Int32 and widened into the nullable field, so an instance built
    ''' here always has a value for it. Use the empty constructor and set the fields to leave it
    ''' Nothing.
    ''' </summary>
    Public Sub New( _
        ByVal ランクID As System.Int32, _
        ByVal 顧客ID As System.Nullable(Of System.Int32), _
        ByVal チャージID As System.Nullable(Of System.Int32), _
        ByVal F_Y As System.Nullable(Of System.Int32), _
        ByVal ランク As System.String, _
        ByVal 営業担当者ID As System.Int32 _
    )
        Me.New()
        Me.ランクID = ランクID
        Me.顧客ID = 顧客ID
        Me.チャージID = チャージID
        Me.F_Y = F_Y
        Me.ランク = ランク
        Me.営業担当者ID = 営業担当者ID
    End Sub

    Public Overrides Sub SetValue(valueSet As DataRow)
        Me.ランクID = GetValue(valueSet, 顧客ランクマスターTableFieldsType.ランクID)
        Me.顧客ID = GetValue(valueSet, 顧客ランクマスターTableFieldsType.顧客ID)
        Me.チャージID = GetValue(valueSet, 顧客ランクマスターTableFieldsType.チャージID)
        Me.F_Y = GetValue(valueSet, 顧客ランクマスターTableFieldsType.F_Y)
        Me.ランク = GetValue(valueSet, 顧客ランクマスターTableFieldsType.ランク)
        Me.営業担当者ID = GetValue(valueSet, 顧客ランクマスターTableFieldsType.営業担当者ID)
    End Sub

    Public Overrides Function ToFieldsValueList() As System.Collections.Generic.List(Of FieldValueType)
        Dim ret_fields_values As New System.Collections.Generic.List(Of FieldValueType)

        With ret_fields_values
            .Add(New FieldValueType(顧客ランクマスターTableFieldsType.ランクID, Me.ランクID))
            .Add(New FieldValueType(顧客ランクマスターTableFieldsType.顧客ID, Me.顧客ID))
            .Add(New FieldValueType(顧客ランクマスターTableFieldsType.チャージID, Me.チャージID))
            .Add(New FieldValueType(顧客ランクマスターTableFieldsType.F_Y, Me.F_Y))
            .Add(New FieldValueType(顧客ランクマスターTableFieldsType.ランク, Me.ランク))
            .Add(New FieldValueType(顧客ランクマスターTableFieldsType.営業担当者ID, Me.営業担当者ID))
        End With

        Return ret_fields_values
    End Function
End Class
End Namespace
