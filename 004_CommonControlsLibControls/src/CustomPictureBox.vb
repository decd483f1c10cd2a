' A picture box whose Clear, reached through the ICleard contract, drops the Image when
' ClearImageWithCleared is set (the default) and then always calls the Cleared hook for
' subclasses.
Imports System.ComponentModel

<Global.System.Drawing.ToolboxBitmap(GetType(CustomPictureBox), _
                            "CustomPictureBox.bmp")> _
Public Class CustomPictureBox
    Inherits PictureBox
    Implements ICleard

    Protected _ClearImageWithCleared As Boolean = True

    <Description("クリアメソッド実行時にImageを消去するかどうかです。"), _
    Category("オリジナル - 動作")> _
    Public Overridable Property ClearImageWithCleared() As Boolean
        Get
            Return _ClearImageWithCleared
        End Get
        Set(ByVal value As Boolean)
            _ClearImageWithCleared = value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

    End Sub

    Public Overloads Sub Clear() Implements ICleard.Clear
        ' With the flag off, Clear keeps the image and only runs Cleared.
        If _ClearImageWithCleared Then
            Me.Image = Nothing

        End If
        Cleared()
    End Sub

    Protected Overridable Sub Cleared()
    End Sub
End Class
