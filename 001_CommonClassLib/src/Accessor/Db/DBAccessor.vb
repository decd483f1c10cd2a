' Holds the PostgreSQL accessor, built from the Postgres section of the initialization info. The
' constructor is Friend, so code outside the library gets it through Accessor.Db.
Imports Npgsql

Namespace Accessor.Db

    Public Class DbAccessor

#Region "フィールド"

        Protected _PostgreSQL As PostgreSQLDbAccessor

#End Region

#Region "プロパティ"

        Public Overridable ReadOnly Property PostgreSQL() As PostgreSQLDbAccessor
            Get
                Return _PostgreSQL
            End Get
        End Property

#End Region

#Region "関数"

        Friend Sub New(ByVal aInitParam As Initialize.InitializingInfo)

            ' Only the connection object is built here; no connection is opened until Connect.
            _PostgreSQL = New PostgreSQLDbAccessor( _
                  aInitParam.Postgres.IpAddress _
                , aInitParam.Postgres.Port _
                , aInitParam.Postgres.UserName _
                , aInitParam.Postgres.Password _
                , aInitParam.Postgres.DbName)

        End Sub

#End Region

    End Class

End Namespace
