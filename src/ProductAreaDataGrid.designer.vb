Option Strict Off
Option Explicit On

Partial Public Class ProductAreaDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

End Class
