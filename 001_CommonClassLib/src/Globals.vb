''' <summary>
''' What a program sets once at start-up and every part reads: the settings file, its contents and
''' the database accessor built from them.
''' </summary>
Public NotInheritable Class Globals

    ''' <summary>設定ファイル名(実行ファイルと同じフォルダ)</summary>
    Public Const InitFileName As String = "Setting.ini"

    ''' <summary>設定ファイルの内容</summary>
    Public Shared InitParam As Initialize.InitializingInfo

    ''' <summary>
    ''' 共通のアクセサ。Accessor.Db.PostgreSQL が共有の接続。
    ''' </summary>
    Public NotInheritable Class Accessor

        Public Shared Instance As CommonClassLib.Accessor.Accessor

        ''' <summary>設定からアクセサを作る</summary>
        Public Shared Sub Initialize(ByVal aInitParam As Initialize.InitializingInfo)
            Instance = New CommonClassLib.Accessor.Accessor(aInitParam)
        End Sub

        Public NotInheritable Class Db
            Public Shared ReadOnly Property PostgreSQL As CommonClassLib.Accessor.Db.PostgreSQLDbAccessor
                Get
                    Return Instance.Db.PostgreSQL
                End Get
            End Property
        End Class

    End Class

End Class
