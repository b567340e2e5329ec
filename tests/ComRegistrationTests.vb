Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Runs each control's own COM registration and unregistration functions against the real
''' HKEY_CLASSES_ROOT, so the test process needs write access there.
''' </summary>
Public Class ComRegistrationTests
    ' Calls the control's attributed method as the registration tool does.
    Private Shared Sub CallAttributed(ByVal control As Type, ByVal attribute As Type)
        ' Single fails the test unless exactly one shared method, public or not, carries the
        ' attribute.
        Dim method = control.GetMethods(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).Single(Function(m) m.IsDefined(attribute, False))
        ' The method is shared, so the target is Nothing; its one argument is the control's Type.
        method.Invoke(Nothing, {control})
    End Sub

    Public Shared ReadOnly Controls As New TheoryData(Of Type) From {
        GetType(InteropSubtitleToolStrip.InteropSubtitleToolStrip),
        GetType(InteropTimelineSubtitle.InteropTimelineSubtitle),
        GetType(InteropNotes.InteropNotes),
        GetType(InteropVideoProcessor.BackgroundWorkerVideo)
    }

    <Theory, MemberData(NameOf(Controls))>
    Public Sub RegisterWritesTheControlEntriesAndUnregisterRemovesThem(ByVal control As Type)
        Dim key = "CLSID\" & control.GUID.ToString("B")
        CallAttributed(control, GetType(ComRegisterFunctionAttribute))
        Using entry = Registry.ClassesRoot.OpenSubKey(key)
            Assert.NotNull(entry.OpenSubKey("Control"))
            Assert.Equal("131457", entry.OpenSubKey("MiscStatus").GetValue(""))
            Assert.Equal(control.Assembly.GetName().Version.ToString(2), entry.OpenSubKey("Version").GetValue(""))
            ' The TypeLib default value must be a braced, lowercase, hyphenated GUID: 36
            ' characters inside the braces.
            Assert.Matches("^\{[0-9a-f-]{36}\}$", CStr(entry.OpenSubKey("TypeLib").GetValue("")))
        End Using
        CallAttributed(control, GetType(ComUnregisterFunctionAttribute))
        ' Unregistering must remove the whole CLSID key, not just its subkeys.
        Assert.Null(Registry.ClassesRoot.OpenSubKey(key))
    End Sub
End Class
