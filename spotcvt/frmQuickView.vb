''' <summary>
''' Declares a class whose shown body adds no members or behavior.
''' </summary>
Public Class frmQuickView

End Class
