''' <summary>
''' Class with an empty body: it declares no fields, properties or methods.
''' </summary>
Public Class frmPlatMapperCoords

End Class
