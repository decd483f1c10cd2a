' Holds the shared accessors for the library. The constructor builds the database accessor from
' the initialization info, and the Db and Log properties hand the stored objects to callers.
Namespace Accessor

    Public Class Accessor


#Region "フィールド"

        ''' <summary>
        ''' DBアクセスを管理するクラス
        ''' </summary>
        Protected _Db As Db.DbAccessor

        ''' <summary>
        ''' ログ出力を管理するクラス
        ''' </summary>
        Protected _Log As Log.LogAccessor

#End Region

#Region "プロパティ"

        ''' <summary>
        ''' DBアクセスを管理するオブジェクト
        ''' </summary>
        Public Overridable ReadOnly Property Db As Db.DbAccessor
            Get
                Return _Db
            End Get
        End Property

        ''' <summary>
        ''' ログ出力を管理するオブジェクト
        ''' </summary>
        Public Overridable ReadOnly Property Log As Log.LogAccessor
            Get
                Return _Log
            End Get
        End Property

#End Region

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="aInitParam">データベース接続情報</param>
        Public Sub New(ByVal aInitParam As Initialize.InitializingInfo)

            ' The whole InitializingInfo is passed on, and DbAccessor reads its Postgres settings
            ' to build the PostgreSQL accessor.
            _Db = New Db.DbAccessor(aInitParam)

        End Sub

    End Class

End Namespace
