''' <summary>
''' Plain DataGridView subclass; its only addition is the toolbox bitmap.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(CustomDataGridView), _
                            "CustomDataGridView.bmp")> _
Public Class CustomDataGridView
    Inherits DataGridView

End Class
