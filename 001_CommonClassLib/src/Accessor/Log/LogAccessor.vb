' Writes timestamped text lines to a rotating set of numbered log files, 1.log, 2.log and on up to
' a maximum count, inside one folder. The constructor stores the folder, the per-file byte limit
' and the file count. It then picks the file to continue from: the .log file with the latest
' last-access time. Write(String) appends to the current file until the next message would exceed
' the limit, then moves to the next number, wrapping to 1 and overwriting. Write(Exception) builds
' one text from the exception and sends it through Write(String). Both swallow every error, so a
' failed write loses the message.
Imports System.IO
Imports System.Text

Namespace Accessor.Log
    Public Class LogAccessor

#Region " Enum定義(必要に応じて追加) "
        '#################################################################################
        '
        ' ログ種別 Enum定義(必要に応じて追加)  
        '
        '#################################################################################

        ''' <summary>
        ''' ログ種別
        ''' </summary>
        ''' <remarks></remarks>
        Protected Friend Enum LogType
            ForDataGet      'データ取得処理用
            ForDataInput    'データ入力処理用
            ForDataDelete   'データ削除処理用
        End Enum
#End Region

#Region " Member定義 "
        ''' <summary>ログ出力パス</summary>
        Protected myFilePath As String = Nothing
        ''' <summary>ログファイルの最大サイズ</summary>
        ''' <remarks>単位:バイト</remarks>
        Protected myMaxFileSize As Integer = 0
        ''' <summary>最大ファイル数</summary>
        Protected myMaxFileNo As Integer = 0
        ''' <summary>現在使用中のファイル番号</summary>
        Protected myLastFileNo As Integer = 0
#End Region

#Region " Constructor "
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="aPath">ログファイルが出力されるフォルダ</param>
        ''' <param name="aSize">ログファイルの最大サイズ(単位:バイト)</param>
        ''' <param name="aFileNo">最大生成ファイル数</param>
        ''' <remarks></remarks>
        Protected Friend Sub New(ByVal aPath As String, ByVal aSize As Integer, ByVal aFileNo As Integer)
            Dim myFileList As String() = Nothing
            Dim myFileInfo As String = Nothing
            Dim myDate As DateTime

            ' aPath is joined directly to the file number: "C:\logs\" gives "C:\logs\3.log". It
            ' must end with a path separator, or the files land beside the folder while the
            ' constructor scans inside it.
            myFilePath = aPath

            myMaxFileSize = aSize
            myMaxFileNo = aFileNo

            '最初のログ書き込み時に使用するファイルの番号を決定する
            myFileList = System.IO.Directory.GetFiles(myFilePath, "*.log")
            ' Nothing gives DateTime's minimum, so the first file found always wins. Later files
            ' replace it only if strictly newer. With no .log files, myLastFileNo stays 0.
            myDate = Nothing
            For Each myFileInfo In myFileList
                If myDate < System.IO.Directory.GetLastAccessTime(myFileInfo) Then
                    myDate = System.IO.Directory.GetLastAccessTime(myFileInfo)
                    ' The .log names in the folder must be plain integers; a name such as app.log
                    ' makes CInt throw, and the constructor does not catch it.
                    myLastFileNo = CInt(System.IO.Path.GetFileNameWithoutExtension(myFileInfo))
                End If
            Next

        End Sub
#End Region

#Region " Write メソッド群 "

        ''' <summary>
        ''' 文字列出力処理
        ''' </summary>
        ''' <param name="aMessage">出力文字列</param>
        ''' <remarks></remarks>
        Public Overridable Sub Write(ByVal aMessage As String)
            '処理概要
            ' ・デフォルト時刻形式で設定された時刻情報を付加して書き込み処理を実施
            '書き込み先のファイル指定を行う
            ' ・一ログファイルの最大サイズ到達
            '   [例]現ログファイル番号 = 1,　最大サイズ到達時の処理
            '     i-1.ログファイル番号 = 1の場合、ログファイル番号 = 2 のファイルにログを書き込む
            '     i-2.ログファイル番号 = 3の場合、ログファイル番号 = 1 のファイルにログを書き込む
            Try
                ' This local myFilePath shadows the field: Me.myFilePath is the folder, and the
                ' local is the full path of the current file.
                Dim myFilePath As String = String.Format("{0}{1}.log", Me.myFilePath, CStr(Me.myLastFileNo))
                Dim myFileInfo As New FileInfo(myFilePath)
                aMessage = DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss : ") + aMessage + vbNewLine

                ' Also reached on the first write after an empty scan (number 0, so 0.log is
                ' missing). Writing restarts at 1.log, and WriteAllText replaces whatever 1.log
                ' held.
                If Not myFileInfo.Exists Then
                    '指定のファイルが無いなら新規作成
                    File.WriteAllText(Me.myFilePath + "1.log", aMessage)
                    Me.myLastFileNo = 1

                Else
                    'もし今までのデータと新データを合わせたサイズがMAXなら
                    If myMaxFileSize < System.Text.Encoding.UTF8.GetByteCount(aMessage) + myFileInfo.Length Then
                        '念の為、(最大ファイル数 > 現作業ファイル番号)になっていること確認
                        If myMaxFileNo > myLastFileNo Then
                            ' Example with a limit of 1000 bytes and 3 files: 2.log holds 950
                            ' bytes and the message is 60, 1010 > 1000, so writing moves to 3.log.
                            ' The next overflow from 3.log wraps to 1.log.
                            myLastFileNo += 1
                        Else
                            myLastFileNo = 1
                        End If
                        ' WriteAllText replaces the target's contents, so the file being
                        ' re-entered in the cycle loses its old lines instead of being appended
                        ' to.
                        File.WriteAllText(Me.myFilePath + myLastFileNo.ToString + ".log", aMessage)
                    Else
                        File.AppendAllText(Me.myFilePath + myLastFileNo.ToString + ".log", aMessage)
                    End If
                End If

            Catch ex As Exception
                'エラーが発生した場合、無視し、書き込みをキャンセルする
            End Try
        End Sub

        ''' <summary>
        ''' 例外出力処理
        ''' </summary>
        ''' <param name="aException">例外情報</param>
        ''' <remarks></remarks>
        Public Overridable Sub Write(ByVal aException As Exception)
            '処理概要
            ' ・Exception内部情報を代表クラス情報とする
            Try
                Dim [myClass] As String = Nothing
                Dim myException As String = Nothing
                Dim myMessage As String = Nothing
                Dim myAddInfo As StringBuilder = Nothing
                Dim myMethod As String = Nothing

                ' TargetSite is Nothing for an exception that was never thrown. The next line then
                ' raises a NullReferenceException, the Catch swallows it, and nothing is logged.
                With aException
                    'クラス情報の取得
                    [myClass] = .TargetSite.DeclaringType.FullName
                    myMethod = .TargetSite.Name

                    '例外情報を取得
                    myException = .GetType.FullName

                    '例外メッセージを取得
                    myMessage = .Message

                    '追加情報を生成
                    myAddInfo = New StringBuilder

                    With myAddInfo
                        .AppendFormat("Application Error. [{0}.{1}]{2}", [myClass], myMethod, vbNewLine)
                        ' Continuation lines are padded with 41 spaces so they stand apart from
                        ' the timestamped first line.
                        .AppendFormat("{0}Name        : {1}{2}", Space(41), myException, vbNewLine)
                        ' Line breaks are removed from the message so the description stays on one
                        ' log line.
                        .AppendFormat("{0}Description : {1}", Space(41), myMessage.Replace(vbNewLine, String.Empty))
                    End With

                    'ログファイルに出力
                    Write(myAddInfo.ToString)

                End With

            Catch ex As Exception
                'エラーが発生した場合、無視し、書き込みをキャンセルする
            End Try
        End Sub
#End Region

    End Class

End Namespace
