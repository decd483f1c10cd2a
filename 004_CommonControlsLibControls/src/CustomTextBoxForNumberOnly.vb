' A numeric-only text box that keeps the parsed number in a nullable Value and shows it as
' formatted text. On Validating and on losing focus, text that IsNumeric rejects becomes Nothing.
' Other text is narrowed to half-width, rounded or dropped to FloatOffset decimals by
' OriginalMath, and passed to SetValue. SetValue formats the number through Formater, cuts integer
' digits beyond IntegerOffset, adds commas if enabled and raises ValueChanged. GotFocus removes
' those commas again for editing.
Imports System.ComponentModel

<Global.System.Drawing.ToolboxBitmap(GetType(CustomTextBox), _
                            "CustomTextBoxForNumberOnly.bmp")> _
Public Class CustomTextBoxForNumberOnly
    Inherits CustomTextBox

#Region "変数定義"
    ''' <summary>
    ''' Nothing means there is no number, and SetValue then leaves the text empty.
    ''' </summary>
    Protected _Value As Double?         ' 値のみ

    Protected _FloatOffset As Short = 0 ' 小数点以下有効桁数

    ''' <summary>
    ''' Zero turns off the integer-digit cut in SetValue; the setters allow 0 to 9.
    ''' </summary>
    Protected _IntegerOffset As Short = 0 ' 整数有効桁数

    ''' <summary>
    ''' When False, SetValue stores negative numbers as their absolute value.
    ''' </summary>
    Protected _MinusValueSupport As Boolean ' マイナス値を有効とするかどうか

    Protected _FractionProcessingKind As IFractionProcessingKind.FractionProcessingKind _
         = IFractionProcessingKind.FractionProcessingKind.Drop   ' 端数処理の処理種別

    Protected _CommaValueSupport As Boolean

    ''' <summary>
    ''' インスタンスを生成します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

#End Region

#Region "プロパティー定義"
    '----------------------------------------------------------------------
    ' 値プロパティー
    '----------------------------------------------------------------------
    <Browsable(False)> _
    Public Overridable Property Value() As Double?
        Get
            Return _Value
        End Get
        Set(ByVal aValue As Double?)
            ' Assigning Value goes through SetValue, so text formatting, sign handling and
            ' ValueChanged all follow.
            SetValue(aValue)

        End Set
    End Property

    <Category("オリジナル - 表示"), _
    Description("小数点以下有効桁数です。")> _
    Public Overridable Property FloatOffset() As Short
        Get
            Return _FloatOffset
        End Get
        Set(ByVal aFloatOffset As Short)
            If aFloatOffset < 0 OrElse aFloatOffset > 9 Then
                Throw New ArgumentOutOfRangeException

            End If
            _FloatOffset = aFloatOffset
        End Set
    End Property

    <Category("オリジナル - 表示"), _
    Description("整数有効桁です。")> _
    Public Overridable Property IntegerOffset() As Short
        Get
            Return _IntegerOffset
        End Get
        Set(ByVal aIntegerOffset As Short)
            If aIntegerOffset < 0 OrElse aIntegerOffset > 9 Then
                Throw New ArgumentOutOfRangeException

            End If
            _IntegerOffset = aIntegerOffset
        End Set
    End Property

    <Category("オリジナル - 表示"), _
    Description("入力された数値に対して、カンマ区切りを行います")> _
    Public Overridable Property CommaValueSupport() As Boolean
        Get
            Return _CommaValueSupport
        End Get
        Set(ByVal value As Boolean)
            _CommaValueSupport = value
        End Set
    End Property
    '----------------------------------------------------------------------
    ' マイナス値有効プロパティー
    '----------------------------------------------------------------------
    <Category("オリジナル - 表示"), _
    Description("マイナス値を有効とするかどうかです。")> _
    Public Overridable Property MinusValueSupport() As Boolean
        Get
            Return _MinusValueSupport
        End Get
        Set(ByVal aMinusValueSupport As Boolean)
            _MinusValueSupport = aMinusValueSupport
        End Set
    End Property

    <Category("オリジナル - 表示"), _
    Description("端数処理の処理種別です。")> _
    Public Overridable Property FractionProcessingKind() As IFractionProcessingKind.FractionProcessingKind
        Get
            Return _FractionProcessingKind
        End Get
        Set(ByVal aFractionProcessingKind As IFractionProcessingKind.FractionProcessingKind)
            _FractionProcessingKind = aFractionProcessingKind
        End Set
    End Property
#End Region

    ''' <summary>
    ''' 描画処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' 描画処理は特にここでは行わない
    End Sub

    ''' <summary>
    ''' フォーカス喪失時の処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)

        ' 未入力を考慮しながら数値のチェック
        If Not IsNumeric(Me.Text) Then
            ' Empty or non-numeric text clears both Value and the text.
            SetValue(Nothing)

        Else
            ' 全ての入力を半角数字に変換
            Dim stringTarget As String = StrConv(Me.Text.Trim(), VbStrConv.Narrow)

            ' 数値に対して端数処理を行い、値に設定する
            Dim targetValueDec As Decimal = CDec(stringTarget)

            ' FractionProcessing returns a Double, so the Decimal is converted back before
            ' SetValue stores it.
            SetValue(OriginalMath.FractionProcessing(targetValueDec, _FloatOffset, _FractionProcessingKind))
        End If

        ' The base handler runs after SetValue, so the trimming and byte-length cut in
        ' CustomTextBox act on the formatted text.
        MyBase.OnLostFocus(e)
    End Sub

    ''' <summary>
    ''' 値設定処理
    ''' </summary>
    ''' <param name="aValue"></param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal aValue As Double?)
        _Value = aValue

        ' 値パターンチェック
        If _Value Is Nothing Then
            ' 値が存在しない場合は、呼び出し元にてフォーマットを行ってもらうためそのままにしておく。
            Me.Text = String.Empty

        Else
            ' マイナス値を使わない設定の場合
            If Not _MinusValueSupport AndAlso _Value.Value < 0.0 Then
                ' A negative number is negated rather than rejected, so -12.5 becomes 12.5 when
                ' negatives are not allowed.
                _Value = _Value * -1
            End If

            ' Formater rounds or drops again to FloatOffset decimals and pads with zeros, so 3.1
            ' with FloatOffset 2 gives "3.10".
            Me.Text = Formater.GetString(_Value, _FloatOffset, _FractionProcessingKind)
            '-----------------------------------------------------------------------------
            ' 整数値(マイナス値付き && マイナス値有効)IntegerOffsetを超える場合はカットしてしまう
            '-----------------------------------------------------------------------------
            If _IntegerOffset > 0 Then
                Dim Integer_Value As Double
                Dim Integer_Limit As Integer = 1


                ' Integer_Value is the value truncated toward zero, so -12345.6 gives -12345.
                Integer_Value = OriginalMath.FractionProcessing(CType(_Value, Decimal), 0, IFractionProcessingKind.FractionProcessingKind.Drop)

                For cnt As Integer = 1 To _IntegerOffset
                    Integer_Limit = Integer_Limit * 10
                Next
                ' Integer_Limit becomes 10^IntegerOffset - 1, which is 999 for IntegerOffset 3.
                Integer_Limit = Integer_Limit - 1

                If _MinusValueSupport AndAlso _Value.Value < 0 Then
                    Integer_Limit = Integer_Limit * -1

                    If Integer_Limit >= Integer_Value Then
                        Dim Integer_string As String = String.Format("{0:##0}", Integer_Value)
                        ' The minus sign at index 0 is kept and the extra leading digits are
                        ' removed. For -12345.6 with FloatOffset 1 and IntegerOffset 3, "-12345"
                        ' has length 6, so 2 characters go and the text shows "-345.6".
                        Me.Text = Me.Text.Remove(1, Integer_string.Length - IntegerOffset - 1)
                    End If
                Else
                    If Integer_Limit <= Integer_Value Then
                        Dim Integer_string As String = String.Format("{0:##0}", Integer_Value)
                        ' For 12345.6 with FloatOffset 1 and IntegerOffset 3, 2 leading characters
                        ' are removed and the text becomes "345.6". Only Text is cut; _Value keeps
                        ' 12345.6.
                        Me.Text = Me.Text.Remove(0, Integer_string.Length - IntegerOffset)
                    End If
                End If
            End If

            If _CommaValueSupport Then
                ' Commas are added last so that the digit cut above works on plain digits.
                Me.Text = Formater.SetComma(Me.Text)
            End If

        End If

        ' Raised on every call, including when Value becomes Nothing or does not change.
        ValueChanged()
    End Sub

    ''' <summary>
    ''' 値設定処理
    ''' </summary>
    ''' <param name="aValue"></param>
    ''' <remarks></remarks>
    Public Sub SetValue(ByVal aValue As Integer?)
        ' 値の設定
        If aValue Is Nothing Then
            ' CType makes the call go to the Double? overload instead of back into this one.
            SetValue(CType(Nothing, Double?))
        Else
            ' The value is widened to Double so both overloads share one formatting path.
            SetValue(CDbl(aValue))
        End If
    End Sub

    ''' <summary>
    ''' フォーカス取得時の処理
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        If _CommaValueSupport Then
            Dim target As String = Me.Text
            Dim limit As Integer = target.Length - 1
            ' Walking backward keeps the indexes of the characters still to be checked valid after
            ' each Remove, so "1,234,567" becomes "1234567".
            For i As Integer = limit To 0 Step -1
                If "," = target.Chars(i) Then
                    target = target.Remove(i, 1)
                    limit = target.Length - 1
                End If
            Next

            Me.Text = target
        End If

        ' Commas are removed before the base select-all, so the highlighted text is the plain
        ' number.
        MyBase.OnGotFocus(e)
    End Sub

    ''' <summary>
    ''' 金額変更時処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub ValueChanged()
        ' 実処理は存在しない
    End Sub

    Protected Overrides Sub Cleared()
        MyBase.Cleared()
        ' The base chain has already emptied the text; this resets Value to Nothing and raises
        ' ValueChanged.
        SetValue(CType(Nothing, Double?))
    End Sub

    ''' <summary>
    ''' 検証時処理（入力時のチェック）
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)

        ' 未入力を考慮しながら数値のチェック
        If Not IsNumeric(Me.Text) Then
            SetValue(Nothing)

        Else
            ' 全ての入力を半角数字に変換
            Dim stringTarget As String = StrConv(Me.Text.Trim(), VbStrConv.Narrow)

            ' 数値に対して端数処理を行い、値に設定する
            Dim targetValueDec As Decimal = CDec(stringTarget)

            SetValue(OriginalMath.FractionProcessing(targetValueDec, _FloatOffset, _FractionProcessingKind))
        End If

        ' Value is normalized before the base call raises Validating, so its handlers see the
        ' updated Value and text.
        MyBase.OnValidating(e)
    End Sub

End Class
