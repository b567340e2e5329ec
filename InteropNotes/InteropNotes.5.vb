Option Explicit On
Option Strict On

Partial Public Class InteropNotes
    Inherits UserControl

End Class
