' A text box that selects all of its text on focus and click, switches background colors with
' Enabled, and normalizes its text when it loses focus. OnLostFocus first runs SetText to trim by
' TrimSupport. Then, for the Byte length kind, it removes characters from the end until the
' Shift_JIS byte count fits MaxLength. Role and CheckOfNotInput are only stored for other code to
' read. Clear goes through the ICleard contract and ends in the overridable Cleared hook, which
' CustomTextBoxForNumberOnly overrides.
Imports System.ComponentModel

<Global.System.Drawing.ToolboxBitmap(GetType(CustomTextBox), _
                            "CustomTextBox.bmp")> _
Public Class CustomTextBox
    Inherits TextBox
    Implements ICleard

#Region "定数定義"
    ''' <summary>
    ''' 最大長さの基準種別定数クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum MaxLengthKinds
        ''' <summary>文字のバイト数を基準</summary>
        [Byte] = 0

        ''' <summary>文字数を基準</summary>
        Length = 1

        ''' <summary>半角を1とする基準。Byteと同じ扱い</summary>
        HALF = 0

        ''' <summary>バイト数を指定。Byteと同じ扱い</summary>
        バイト数指定 = 0

    End Enum

    ''' <summary>
    ''' 先頭や末尾のスペースを除去機能、またはを抑制機能の種別定数クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum TrimSupportKinds
        ''' <summary>先頭スペースを除去</summary>
        TrimStart = 0

        ''' <summary>末尾スペースを除去</summary>
        TrimEnd = 1

        ''' <summary>先頭と末尾のスペースを除去</summary>
        TRIM = 2

        ''' <summary>スペース除去を行わない</summary>
        None = 3

        ''' <summary>前後の空白を除去。TRIMと同じ扱い</summary>
        前後の空白の除去 = 2

    End Enum
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Both colors start as the control's BackColor at construction, so toggling Enabled shows no
    ''' change until one of them is set.
    ''' </summary>
    Protected _EnabledBackColor As Color = MyBase.BackColor     ' コンポーネント活性時の背景色

    Protected _DisabledBackColor As Color = MyBase.BackColor    ' コンポーネント非活性時の背景色

    Protected _Role As String = Nothing                         ' 使用用途である役割 コントロールに役割をもたせて、判断基準にする場合等に使用を想定

    Protected _CheckOfNotInput As Boolean = False               ' 未入力チェックの対象とするか否か

    ''' <summary>
    ''' Defaults to Length, under which OnLostFocus does no extra cutting and only the base TextBox
    ''' character limit applies.
    ''' </summary>
    Protected _MaxLengthKind As MaxLengthKinds = MaxLengthKinds.Length       ' MaxLengthプロパティの判定基準

    ''' <summary>
    ''' None by default, so SetText keeps leading and trailing white space unless this is changed.
    ''' </summary>
    Protected _TrimSupport As TrimSupportKinds = TrimSupportKinds.None      ' 先頭や末尾の空白削除機能種別

    Protected _SelectAllOnFocus As Boolean = True               ' フォーカス取得時のハイライト有無

#End Region

#Region "プロパティー定義"

    ''' <summary>
    ''' フォーカス取得時のハイライト有無
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("オリジナル - 動作")> _
    <Description("フォーカス取得時のハイライト有無。")> _
     Public Overridable Property SelectAllOnFocus() As Boolean
        Get
            Return _SelectAllOnFocus
        End Get
        Set(ByVal value As Boolean)
            _SelectAllOnFocus = value
        End Set
    End Property

    ''' <summary>
    ''' コンポーネント活性時の背景色
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("オリジナル - 表示")> _
    <Description("コンポーネント活性時の背景色です。")> _
    Public Overridable Property EnabledBackColor() As Color
        Get
            Return _EnabledBackColor
        End Get
        Set(ByVal value As Color)
            ' Storing a color does not repaint; BackColor only picks it up on the next
            ' EnabledChanged.
            _EnabledBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' コンポーネント非活性時の背景色
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("オリジナル - 表示")> _
    <Description("コンポーネント非活性時の背景色です。")> _
    Public Overridable Property DisabledBackColor() As Color
        Get
            Return _DisabledBackColor
        End Get
        Set(ByVal value As Color)
            _DisabledBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' コンポーネントに割り当てる役割
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("オリジナル - 他")> _
    <Description("コンポーネントに持たせる役割を表す文字列です。")> _
    Public Overridable Property Role() As String
        Get
            Return _Role
        End Get
        Set(ByVal value As String)
            _Role = value
        End Set
    End Property

    ''' <summary>
    ''' 未入力チェックの対象とするかどうか
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("オリジナル - 入力チェック")> _
    <Description("未入力チェックの対象とするかどうかです。")> _
    Public Overridable Property CheckOfNotInput() As Boolean
        Get
            Return _CheckOfNotInput
        End Get
        Set(ByVal value As Boolean)
            _CheckOfNotInput = value
        End Set
    End Property

    ''' <summary>
    ''' MaxLength判定基準
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("オリジナル - 動作")> _
    <Description("MaxLengthプロパティの判定基準です。")> _
    Public Overridable Property MaxLengthKind() As MaxLengthKinds
        Get
            Return _MaxLengthKind
        End Get
        Set(ByVal value As MaxLengthKinds)
            _MaxLengthKind = value
        End Set
    End Property

    ''' <summary>
    ''' 文字列の先頭、末尾または先頭と末尾のスペースを削除する機能の種別
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("オリジナル - 動作")> _
    <Description("値の先頭、または末尾、または先頭と末尾の空白削除機能の設定です。")> _
    Public Overridable Property TrimSupport() As TrimSupportKinds
        Get
            Return _TrimSupport
        End Get
        Set(ByVal value As TrimSupportKinds)
            _TrimSupport = value
        End Set
    End Property
#End Region

    '----------------------------------------------------------------------
    ' 描画処理
    '----------------------------------------------------------------------
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        ' 描画処理は特にここでは行わない
    End Sub

    '----------------------------------------------------------------------
    ' フォーカス取得時の処理
    '----------------------------------------------------------------------
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)

        ' フォーカス取得時にすべてを選択する
        If _SelectAllOnFocus Then
            MyBase.SelectAll()
        End If
    End Sub

    '----------------------------------------------------------------------
    ' フォーカス喪失時の処理
    '----------------------------------------------------------------------
    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        ' The base handling runs first, and then the text is trimmed and, for the Byte kind,
        ' shortened. Both steps assign Text, so TextChanged can fire after focus has left.
        MyBase.OnLostFocus(e)

        ' プロパティーに設定された値を設定
        SetText(Me.Text)

        ' MaxLength設定値を元に文字数チェック
        Select Case MaxLengthKind
            ' Byte, HALF and バイト数指定 share the value 0, so all three take this branch.
            Case MaxLengthKinds.Byte
                ' バイト数を基準としてチェック
                Dim shiftJis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

                ' 未入力のチェックを行う
                If Not IsEmptyValue(True) Then
                    ' 入力されていた場合は、MaxLengthを超過した分をカットする
                    Dim String_Count As Integer = shiftJis.GetByteCount(Me.Text)

                    ' Shift_JIS counts half-width characters as one byte and full-width ones as
                    ' two. With MaxLength 5, "あいう" is 6 bytes, so one character is removed, giving
                    ' "あい" at 4 bytes, which is below the limit.
                    If String_Count > Me.MaxLength Then
                        Dim cutText As String = Me.Text
                        ' Removing one whole character at a time from the end means a double-byte
                        ' character is never split.
                        Do While shiftJis.GetByteCount(cutText) > Me.MaxLength
                            cutText = cutText.Substring(0, cutText.Length - 1)
                        Loop
                        Me.Text = cutText

                    End If
                End If

            ' No cut is made here; the base TextBox MaxLength already limits the number of typed
            ' characters.
            Case MaxLengthKinds.Length
                ' 文字数を基準としてチェック

        End Select
    End Sub

    '----------------------------------------------------------------------
    ' 値設定処理
    '----------------------------------------------------------------------
    Public Overridable Sub SetText(ByVal aText As String)
        ' Text is assigned before trimming so each trim branch reads the new value. It is written
        ' again in every branch except None.
        Me.Text = aText

        ' スペース除去機能へのプロパティーによる使用可否を固定し、プロパティー値による実行処理を選択する
        Select Case _TrimSupport
            ' TrimStart, TrimEnd and Trim without arguments remove any Unicode white space,
            ' including the full-width space, not only ASCII spaces.
            Case TrimSupportKinds.TrimStart
                Me.Text = Me.Text.TrimStart()

            Case TrimSupportKinds.TrimEnd
                Me.Text = Me.Text.TrimEnd()

            ' TRIM and 前後の空白の除去 share the value 2, so both reach this branch.
            Case TrimSupportKinds.TRIM
                Me.Text = Me.Text.Trim()

            Case TrimSupportKinds.None
                ' スペース除去は行わない

        End Select

    End Sub

    '----------------------------------------------------------------------
    ' EnabledChaned処理の対応付類
    '----------------------------------------------------------------------
    Protected Overridable Sub CustomTextBox_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.EnabledChanged
        ' The two cases cover both Boolean values, so each change of Enabled sets BackColor to one
        ' of the stored colors.
        Const TrueValue As Boolean = True

        Select Case Me.Enabled
            Case False
                Me.BackColor = _DisabledBackColor

            Case TrueValue
                Me.BackColor = _EnabledBackColor

        End Select
    End Sub

    '----------------------------------------------------------------------
    ' 未入力判定処理
    '----------------------------------------------------------------------
    Public Overridable Function IsEmptyValue(Optional ByVal aTrim As Boolean = True) As Boolean
        Dim targetValue As String = Me.Text

        ' Nothing counts as empty before any trim is tried.
        If targetValue Is Nothing Then Return True

        ' With aTrim True, text of only spaces counts as empty, so "  " gives True; with aTrim
        ' False the same text gives False.
        If aTrim Then
            targetValue = targetValue.Trim()
        End If

        Return targetValue.Equals(String.Empty)

    End Function

    ''' <summary>
    ''' Overloads hides TextBoxBase.Clear instead of overriding it, so Cleared runs only when Clear
    ''' is called through this type or ICleard.
    ''' </summary>
    Public Overloads Sub Clear() Implements ICleard.Clear
        MyBase.Clear()

        Cleared()
    End Sub

    ''' <summary>
    ''' Empty hook that runs after the base text is cleared; subclasses override it to reset state
    ''' they derive from the text.
    ''' </summary>
    Protected Overridable Sub Cleared()
    End Sub

    ''' <summary>
    ''' Select-all is repeated on click because clicking a box that already has focus raises no
    ''' GotFocus.
    ''' </summary>
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)

        If _SelectAllOnFocus Then
            ' フォーカス取得時にすべてを選択する
            MyBase.SelectAll()
        End If
    End Sub
End Class
