Imports CommonClassLib.Accessor.Db.Tables.PostgreSQL

' Table names under the two namespaces the process classes import; each is the accessor's own.
Namespace Defines.Constants
    ''' <summary>
    ''' Each TableName is a Const built from another Const, so it is fixed at compile time and can
    ''' stand wherever a constant expression is required; a table renamed in its accessor changes
    ''' here on the next build.
    ''' </summary>
    Public NotInheritable Class 色マスターTable
        Public Const TableName As String = 色マスターTableAccessor.TABLE_NAME
    End Class
    Public NotInheritable Class 日報データテーブルTable
        Public Const TableName As String = 日報データテーブルTableAccessor.TABLE_NAME
    End Class
    Public NotInheritable Class 材質硬度マスターTable
        Public Const TableName As String = 材質硬度マスターTableAccessor.TABLE_NAME
    End Class
    Public NotInheritable Class 工程概要マスターTable
        Public Const TableName As String = 工程概要マスターTableAccessor.TABLE_NAME
    End Class
    Public NotInheritable Class 訪問ランクマスターTable
        Public Const TableName As String = 訪問ランクマスターTableAccessor.TABLE_NAME
    End Class
    Public NotInheritable Class 工程マスターTable
        Public Const TableName As String = 工程マスターTableAccessor.TABLE_NAME
    End Class
End Namespace

Namespace [Const].Db.Tables
    ''' <summary>
    ''' This evaluates to "メーカーマスター", since the accessor sets TABLE_NAME from its private
    ''' TARGET_TABLE_NAME.
    ''' </summary>
    Public NotInheritable Class メーカーマスターTable
        Public Const TableName As String = メーカーマスターTableAccessor.TABLE_NAME
    End Class
    Public NotInheritable Class 工数詳細マスターTable
        Public Const TableName As String = 工数詳細マスターTableAccessor.TABLE_NAME
    End Class
End Namespace
