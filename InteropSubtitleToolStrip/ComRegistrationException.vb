' Serializable Exception subclass whose two constructors pass either nothing, or a message with
' its inner exception, straight to the base Exception.
Imports System
Imports System.Security
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
<Serializable()> _
Public Class ComRegistrationException
    Inherits Exception

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class    ' ComRegistrationException
