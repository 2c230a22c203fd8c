''' <summary>
''' Empty class body: it adds no fields, methods or event handlers.
''' </summary>
Public Class FrmLogin

End Class
