''' <summary>
''' A masked text box that selects all of its text on focus and on click, ignores paste messages,
''' and calls a Cleared hook after Clear so subclasses can reset their own state.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CustomMaskedTextBox), _
                            "CustomMaskedTextBox.bmp")> _
Public Class CustomMaskedTextBox
    Inherits MaskedTextBox
    Implements ICleard

#Region "定数定義"
    '--- 連続スペース文字制限を避けるための対応 '--- Start ---
    Private Const WM_PASTE As Int32 = &H302
    '--- 連続スペース文字制限を避けるための対応 '--- End ---
#End Region


    '----------------------------------------------------------------------
    ' イベント処理
    '----------------------------------------------------------------------
    ' フォーカス取得時の処理
    '----------------------------------------------------------------------
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)

        ' 選択をすべて行う
        MyBase.SelectAll()
    End Sub

    '----------------------------------------------------------------------
    ' コントロールクリック時の処理
    '----------------------------------------------------------------------
    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        MyBase.OnClick(e)

        ' 選択をすべて行う
        MyBase.SelectAll()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_PASTE is dropped before the base control sees it, so a paste sent as this message
        ' leaves the text unchanged.
        If m.Msg = WM_PASTE Then
            Return

        End If

        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' Overloads hides the base Clear instead of overriding it, so a call made through a base-class
    ''' reference skips Cleared.
    ''' </summary>
    Public Overloads Sub Clear() Implements ICleard.Clear
        MyBase.Clear()
        Cleared()
    End Sub

    Protected Overridable Sub Cleared()
    End Sub
End Class
