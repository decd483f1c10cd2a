Imports System.ComponentModel

''' <summary>
''' A Label whose fore colour follows Emphasis, and whose text ICleard.Clear can empty.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CustomLabel), _
                            "CustomLabel.bmp")> _
Public Class CustomLabel
    Inherits Label
    Implements ICleard

#Region "変数定義"
    ''' <summary>
    ''' Defaults to True, so Clear empties the text unless this is turned off.
    ''' </summary>
    Protected _ClearTextWithCleared As Boolean = True

    Protected _Emphasis As Boolean = False                  ' 強調表示するか否か

    ''' <summary>
    ''' Both colours start as the base ForeColor, so until one is set, Emphasis leaves the
    ''' colour unchanged.
    ''' </summary>
    Protected _EmphasisForeColor As Color = MyBase.ForeColor    ' 強調表示時の文字色

    Protected _NormalForeColor As Color = MyBase.ForeColor      ' 通常表示時の文字色
#End Region

#Region "プロパティー定義"
    <Description("クリアメソッド実行時にTextを消去するかどうかです。"), _
    Category("オリジナル - 動作")> _
    Public Overridable Property ClearTextWithCleared() As Boolean
        Get
            Return _ClearTextWithCleared
        End Get
        Set(ByVal value As Boolean)
            ' Only Clear reads this flag, so changing it leaves the current text as it is.
            _ClearTextWithCleared = value
        End Set
    End Property

    <Category("オリジナル - 表示")> _
    <Description("強調表示するかどうかです。TrueでEmphasisForeColor、FalseでNormalForeColorの文字色になります。")> _
    Public Overridable Property Emphasis() As Boolean
        Get
            Return _Emphasis
        End Get
        Set(ByVal value As Boolean)
            _Emphasis = value
            ' Each of the three display setters reapplies the colour at once, so they can be set
            ' in any order; for example, setting EmphasisForeColor to Red while Emphasis is False
            ' leaves ForeColor at NormalForeColor.
            SetEmphasisForeColor()
        End Set
    End Property

    <Category("オリジナル - 表示")> _
    <Description("強調表示時の文字色です。")> _
    Public Overridable Property EmphasisForeColor() As Color
        Get
            Return _EmphasisForeColor
        End Get
        Set(ByVal value As Color)
            _EmphasisForeColor = value
            SetEmphasisForeColor()
        End Set
    End Property

    <Category("オリジナル - 表示")> _
    <Description("通常表示時の文字色です。")> _
    Public Overridable Property NormalForeColor() As Color
        Get
            Return _NormalForeColor
        End Get
        Set(ByVal value As Color)
            _NormalForeColor = value
            SetEmphasisForeColor()
        End Set
    End Property
#End Region

    '----------------------------------------------------------------------
    ' 強調表示に応じた文字色の設定処理
    '----------------------------------------------------------------------
    Protected Overridable Sub SetEmphasisForeColor()
        ' ForeColor is written directly, so a ForeColor set by other code is overwritten the next
        ' time Emphasis, EmphasisForeColor or NormalForeColor changes.
        If _Emphasis Then
            Me.ForeColor = _EmphasisForeColor
        Else
            Me.ForeColor = _NormalForeColor
        End If
    End Sub

    ''' <summary>
    ''' The text is emptied only while ClearTextWithCleared is True.
    ''' </summary>
    Public Sub Clear() Implements ICleard.Clear
        If _ClearTextWithCleared Then
            ' Only Text is reset; Emphasis and both colours keep their values.
            Me.Text = String.Empty
        End If
    End Sub
End Class
