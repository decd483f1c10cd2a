Namespace Types.Db

    ''' <summary>
    ''' One column of a table: its name as written (always double-quoted by the accessors) and its
    ''' kind, which picks the parameter type the accessor binds.
    ''' </summary>
    Public Class FieldType

        ''' <summary>
        ''' 項目の型
        ''' </summary>
        Public Enum fieldTypes
            _CHARACTER
            _INTEGER
            _BIG_INTEGER
            _DOUBLE
            _DECIMAL
            _DATE
            _TIMESTAMP
            _BOOLEAN
            Varchar
        End Enum

        ''' <summary>項目名(データベース上の列名)</summary>
        Public ReadOnly Property Name As String

        ''' <summary>項目の型</summary>
        Public ReadOnly Property Types As fieldTypes

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="name">列名</param>
        ''' <param name="kind">項目の型</param>
        ''' <param name="notNull">Not Null 制約(スキーマの記述用)</param>
        ''' <param name="isKey">主キー(スキーマの記述用)</param>
        ''' <param name="caption">表示名</param>
        Public Sub New(ByVal name As String, ByVal kind As fieldTypes, ByVal notNull As Boolean, ByVal isKey As Boolean, ByVal caption As String)
            Me.Name = name
            Me.Types = kind
        End Sub

    End Class

    ''' <summary>
    ''' 項目と値の組
    ''' </summary>
    Public Class FieldValueType
        Public field As FieldType
        Public value As Object

        Public Sub New(ByVal field As FieldType, ByVal value As Object)
            Me.field = field
            Me.value = value
        End Sub
    End Class

    ''' <summary>
    ''' WHERE 句の条件(項目、比較の種類、値)
    ''' </summary>
    Public Class KeyParamType

        ''' <summary>
        ''' 比較の種類。_IN の値は文に直接書かれ、_ISNULL/_ISNOTNULL は値を使わない。
        ''' </summary>
        Public Enum ConditionPatterns
            _EQUAL
            _NOT_EQUAL
            _IS
            _ISNULL
            _ISNOTNULL
            _LIKE
            _LESS
            _LESS_AND_EQUAL
            _MORE
            _MORE_AND_EQUAL
            _IN
        End Enum

        Public keyField As FieldType
        Public conditionPattern As ConditionPatterns
        Public value As Object

        Public Sub New(ByVal keyField As FieldType, ByVal p As ConditionPatterns, ByVal value As Object)
            Me.keyField = keyField
            Me.conditionPattern = p
            Me.value = value
        End Sub

    End Class

    ''' <summary>
    ''' ORDER BY 句の項目と並び順
    ''' </summary>
    Public Class OrderParamType

        Public Enum OrderPatterns
            _ASC
            _DESC
        End Enum

        Public orderField As FieldType
        Public orderPattern As OrderPatterns

        Public Sub New(ByVal orderField As FieldType, ByVal p As OrderPatterns)
            Me.orderField = orderField
            Me.orderPattern = p
        End Sub

    End Class

End Namespace
