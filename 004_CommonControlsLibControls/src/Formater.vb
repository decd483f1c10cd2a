' Shared string helpers for the numeric controls. They format a number to a fixed count of
' decimals, read a DataRow column as text with a substitute for DBNull, and insert thousands
' separators into the integer part of a numeric string.
Imports System.Data

Public Class Formater
    Implements IFractionProcessingKind

    ''' <summary>
    ''' 文字列取得メソッド
    ''' </summary>
    ''' <param name="aValue">値</param>
    ''' <param name="aFloatOffset">小数点以下有効桁数</param>
    ''' <param name="aFractionProcessingKind">少数切捨て方向</param>
    ''' <remarks></remarks>
    Public Shared Function GetString(ByVal aValue As Double, _
                        ByVal aFloatOffset As Short, _
                        ByVal aFractionProcessingKind As IFractionProcessingKind.FractionProcessingKind) As String
        Try
            Dim targetValue As Double = OriginalMath.FractionProcessing(CDec(aValue), _
                                                                    aFloatOffset, _
                                                                    aFractionProcessingKind)

            ' For example, 3.14159 with offset 2 and Round is processed to 3.14 and formatted with
            ' "0.00" as "3.14". Offset 0 uses "0" and shows no decimal point.
            If aFloatOffset = 0 Then
                Return targetValue.ToString("0")
            Else
                Return targetValue.ToString("0" & "." & New String("0"c, aFloatOffset))
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 文字列取得メソッド
    ''' </summary>
    ''' <param name="aTargetData">対象データ行</param>
    ''' <param name="aTargetItem">対象項目名称</param>
    ''' <param name="aNullValue">NULL値がある場合に設定する文字列。デフォルトNULL</param>
    ''' <remarks></remarks>
    Public Shared Function GetString(ByVal aTargetData As DataRow _
                                    , ByVal aTargetItem As String _
                                    , Optional ByVal aNullValue As String = Nothing) As String
        Try
            ' A DBNull column returns aNullValue, which defaults to Nothing; any other value goes
            ' through CStr.
            If aTargetData(aTargetItem) Is System.DBNull.Value Then
                Return aNullValue
            Else
                Return CStr(aTargetData(aTargetItem))
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    '''	カンマ区切り処理
    ''' </summary>
    ''' <param name="Text"></param>
    ''' <remarks></remarks>
    Public Shared Function SetComma(ByVal Text As String) As String
        Dim last_index As Integer
        Dim dot_index As Integer
        Dim minus_index As Integer
        Dim digit_count As Integer
        Dim i As Integer

        last_index = Text.Length - 1

        Dim NewString = Text
        dot_index = NewString.IndexOf(".")
        minus_index = NewString.IndexOf("-")
        digit_count = 0

        ' Scans right to left over the part before the decimal point, counting characters since
        ' the last comma, and inserts a comma at i when the count reaches three. An insertion
        ' shifts only characters at or after i, so the leftward scan stays aligned.
        For i = last_index To 0 Step -1
            If i < dot_index Or _
                dot_index = -1 Then

                If "," <> NewString.Chars(i) Then
                    digit_count = digit_count + 1
                Else
                    digit_count = 0
                End If

                ' The i <> 0 test keeps Chars(i - 1) from reading before the start, and the minus
                ' check stops a comma from following the sign, so "-123456.5" becomes
                ' "-123,456.5".
                If digit_count = 3 AndAlso _
                    i <> 0 And i - 1 <> minus_index AndAlso _
                    "," <> NewString.Chars(i - 1) Then
                    NewString = NewString.Insert(i, ",")
                    digit_count = 0
                End If
            End If
        Next i

        Return NewString
    End Function
End Class
