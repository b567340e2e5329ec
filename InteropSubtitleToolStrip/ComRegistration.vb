Imports Microsoft.Win32
Imports System.Runtime.InteropServices
''' <summary>
''' Writes and removes the registry entries that mark a UserControl as an ActiveX control, so that
''' COM containers such as Visual Basic 6 list and host it. The registration tool reaches these
''' through each control's ComRegisterFunction and ComUnregisterFunction methods.
''' </summary>
Public NotInheritable Class ComRegistration
    ' RECOMPOSEONRESIZE (&H1), INSIDEOUT (&H80), ACTIVATEWHENVISIBLE (&H100) and
    ' SETCLIENTSITEFIRST (&H20000), the OLEMISC flags of a control that draws itself.
    Private Const MiscStatus As Integer = &H20181

    Private Sub New()
    End Sub

    Private Shared Function ClassKey(ByVal t As Type) As String
        Return "CLSID\" & t.GUID.ToString("B")
    End Function

    Public Shared Sub RegisterControl(ByVal t As Type)
        Try
            Using key As RegistryKey = Registry.ClassesRoot.CreateSubKey(ClassKey(t))
                key.CreateSubKey("Control").Close()
                Using subKey As RegistryKey = key.CreateSubKey("MiscStatus")
                    subKey.SetValue("", CStr(MiscStatus))
                End Using
                Using subKey As RegistryKey = key.CreateSubKey("TypeLib")
                    ' The type library exported from an assembly takes the assembly's Guid.
                    Dim typeLib As GuidAttribute = CType(Attribute.GetCustomAttribute(t.Assembly, GetType(GuidAttribute)), GuidAttribute)
                    subKey.SetValue("", New Guid(typeLib.Value).ToString("B"))
                End Using
                Using subKey As RegistryKey = key.CreateSubKey("Version")
                    Dim v As Version = t.Assembly.GetName().Version
                    subKey.SetValue("", v.Major & "." & v.Minor)
                End Using
            End Using
        Catch ex As Exception
            Throw New ComRegistrationException("Registering " & t.FullName & " as an ActiveX control failed.", ex)
        End Try
    End Sub

    Public Shared Sub UnregisterControl(ByVal t As Type)
        Try
            Registry.ClassesRoot.DeleteSubKeyTree(ClassKey(t), False)
        Catch ex As Exception
            Throw New ComRegistrationException("Unregistering " & t.FullName & " failed.", ex)
        End Try
    End Sub
End Class
