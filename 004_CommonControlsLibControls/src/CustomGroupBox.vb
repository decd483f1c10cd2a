''' <summary>
''' Plain GroupBox subclass; its only addition is the toolbox bitmap.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CustomGroupBox), _
                            "CustomGroupBox.bmp")> _
Public Class CustomGroupBox
    Inherits GroupBox

End Class
