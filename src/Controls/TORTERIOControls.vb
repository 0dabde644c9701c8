Public Class TORTERIO_TreeView
    Inherits TreeView
End Class

Public Class TORTERIO_ListView
    Inherits ListView

    Public Sub New()
        DoubleBuffered = True
    End Sub
End Class

Public Class TORTERIO_DataGridView
    Inherits DataGridView

    Public Sub New()
        DoubleBuffered = True
    End Sub
End Class

Public Class TORTERIO_PropertyGrid
    Inherits PropertyGrid
End Class
