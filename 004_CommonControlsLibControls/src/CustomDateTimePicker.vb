Imports System.ComponentModel

<Global.System.Drawing.ToolboxBitmap(GetType(CustomDateTimePicker), _
                            "CustomDateTimePicker.bmp")> _
Public Class CustomDateTimePicker
    Inherits DateTimePicker

#Region "定数定義"
    ''' <summary>
    ''' 日付の表示書式の種別定数クラス
    ''' </summary>
    Public Enum OriginalFormatForDateValues
        ''' <summary>yyyy年MM月dd日</summary>
        [Default] = 0

        ''' <summary>yyyy/MM/dd</summary>
        YYYYMMDD = 1
    End Enum
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Nothing means no date; the box then shows blank while the base keeps its last date.
    ''' </summary>
    Protected _Value As Date?                       ' 値

    Protected _NullValueSupport As Boolean = False  ' Delete・BackSpaceキーで値なしにできるか否か

    Protected _CheckOfNotInput As Boolean = False   ' 未入力チェックの対象とするか否か

    ''' <summary>
    ''' Free text with no meaning inside this class.
    ''' </summary>
    Protected _Role As String = Nothing             ' 使用用途である役割

    Protected _OriginalFormatForDate As OriginalFormatForDateValues = OriginalFormatForDateValues.Default   ' 表示書式

    ''' <summary>
    ''' インスタンスを生成します。値は基底の現在日時で始まる。
    ''' </summary>
    Public Sub New()
        _Value = MyBase.Value
        SetDisplayFormat()
    End Sub
#End Region

#Region "プロパティー定義"
    ''' <summary>
    ''' 値。Nothingは日付なし(空白表示)
    ''' </summary>
    Public Shadows Property Value() As Date?
        Get
            Return _Value
        End Get
        Set(ByVal aValue As Date?)
            SetValue(aValue)
        End Set
    End Property

    <Category("オリジナル - 動作")> _
    <Description("Delete・BackSpaceキーで値なし(空白)にできるかどうかです。")> _
    Public Overridable Property NullValueSupport() As Boolean
        Get
            Return _NullValueSupport
        End Get
        Set(ByVal value As Boolean)
            _NullValueSupport = value
        End Set
    End Property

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

    <Category("オリジナル - 表示")> _
    <Description("日付の表示書式です。")> _
    Public Overridable Property OriginalFormatForDate() As OriginalFormatForDateValues
        Get
            Return _OriginalFormatForDate
        End Get
        Set(ByVal value As OriginalFormatForDateValues)
            _OriginalFormatForDate = value

            If _Value IsNot Nothing Then
                SetDisplayFormat()
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' 値設定処理
    ''' </summary>
    ''' <param name="aValue">日付。Nothingは値なし</param>
    Public Sub SetValue(ByVal aValue As Date?)
        ' A change that the base does not see (to or from Nothing with the same base date)
        ' raises ValueChanged here, so handlers learn of every change.
        Dim changed As Boolean = Not Nullable.Equals(_Value, aValue)

        _Value = aValue

        If aValue Is Nothing Then
            ' 空白を表示
            MyBase.CustomFormat = " "
            MyBase.Format = DateTimePickerFormat.Custom

        Else
            SetDisplayFormat()

            If MyBase.Value <> aValue.Value Then
                ' 基底のValueChangedで通知される
                MyBase.Value = aValue.Value
                changed = False
            End If
        End If

        If changed Then
            MyBase.OnValueChanged(EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' 値なし判定処理
    ''' </summary>
    Public Function IsNothingValue() As Boolean
        Return _Value Is Nothing
    End Function

    '----------------------------------------------------------------------
    ' 表示書式設定処理
    '----------------------------------------------------------------------
    Protected Overridable Sub SetDisplayFormat()
        Select Case _OriginalFormatForDate
            Case OriginalFormatForDateValues.YYYYMMDD
                MyBase.CustomFormat = "yyyy/MM/dd"

            Case Else
                MyBase.CustomFormat = "yyyy年MM月dd日"

        End Select
        MyBase.Format = DateTimePickerFormat.Custom
    End Sub

    ''' <summary>
    ''' A date picked by the user (or set through the base) becomes the value and is shown.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal e As System.EventArgs)
        _Value = MyBase.Value
        SetDisplayFormat()

        MyBase.OnValueChanged(e)
    End Sub

    ''' <summary>
    ''' While blank, closing the calendar on the date the base already holds raises no
    ''' ValueChanged, so that date is taken here.
    ''' </summary>
    Protected Overrides Sub OnCloseUp(ByVal eventargs As System.EventArgs)
        If _Value Is Nothing Then
            SetValue(MyBase.Value)
        End If

        MyBase.OnCloseUp(eventargs)
    End Sub

    ''' <summary>
    ''' With NullValueSupport, Delete or BackSpace clears the value.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If _NullValueSupport AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
            SetValue(Nothing)
            e.Handled = True
        End If

        MyBase.OnKeyDown(e)
    End Sub
End Class
