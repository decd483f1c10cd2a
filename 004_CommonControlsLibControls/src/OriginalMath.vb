''' <summary>
''' Rounds or truncates a Decimal to a given number of decimals. It scales by 10^aFloatOffset, adds
''' or subtracts 0.5 for Round, truncates toward zero with Fix, scales back and returns a Double.
''' </summary>
Public Class OriginalMath

    ''' <summary>
    ''' 【機能概要】
    ''' 	値の端数処理
    ''' </summary>
    ''' <param name="aValue">対象データ(Decimal)</param>
    ''' <param name="aFloatOffset">小数点以下有効桁数</param>
    ''' <param name="aFractionProcessingKind">少数処理種別定数</param>
    ''' <remarks></remarks>
    Public Shared Function FractionProcessing( _
                        ByVal aValue As Decimal, _
                        ByVal aFloatOffset As Short, _
                        ByVal aFractionProcessingKind As IFractionProcessingKind.FractionProcessingKind _
                        ) As Double

        Try
            If aFloatOffset < 0 Then
                Throw New ArgumentException("引数 aFloatOffset にマイナス値は指定できません。")
            End If

            ' A negative offset has already been rejected above. For example, 2.345 with offset 2
            ' scales to 234.5.
            Dim targetValueDec As Decimal = aValue * CDec(10 ^ aFloatOffset)

            ' 対象数値を四捨五入
            If aFractionProcessingKind = IFractionProcessingKind.FractionProcessingKind.Round Then
                ' Subtracting 0.5 for negatives rounds halves away from zero: -234.5 becomes
                ' -235.0, Fix keeps -235, and the result is -2.35.
                If targetValueDec < 0 Then
                    targetValueDec = targetValueDec - CDec(0.5)
                Else
                    targetValueDec = targetValueDec + CDec(0.5)
                End If
            End If

            ' 小数点以下を切り捨て
            targetValueDec = Fix(targetValueDec)

            ' 値を調整
            If aFloatOffset > 0 Then
                targetValueDec = targetValueDec / CDec(10 ^ aFloatOffset)
            End If

            Return CDbl(targetValueDec)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
