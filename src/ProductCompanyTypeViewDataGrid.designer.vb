Option Strict Off
Option Explicit On

Partial Public Class ProductCompanyTypeViewDataGrid
    Inherits Deklarit.Components.DeklaritDataGrid

End Class
