Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
''' <summary>
''' What a COM (ActiveX) host does not do for a hosted UserControl: colours as OLE colour integers,
''' and Leave and validation when focus leaves the control.
''' </summary>
Public Module ActiveXControlHelpers
    ' Controls whose ControlAdded already wires new children, so each is wired once.
    Private ReadOnly watched As New ConditionalWeakTable(Of Control, ControlEventHandler)

    Public Function GetOleColorFromColor(ByVal color As Color) As Integer
        Return ColorTranslator.ToOle(color)
    End Function

    Public Function GetColorFromOleColor(ByVal oleColor As Integer) As Color
        Return ColorTranslator.FromOle(oleColor)
    End Function

    ''' <summary>
    ''' Once focus has left the whole control, raises its Leave, then Validating and, unless that
    ''' is cancelled, Validated, as a form would for a control it holds.
    ''' </summary>
    Public Sub HandleFocus(ByVal control As Control)
        If control.ContainsFocus Then Return
        Raise(control, "OnLeave", EventArgs.Empty)
        If control.CausesValidation Then
            Dim args As New CancelEventArgs()
            Raise(control, "OnValidating", args)
            If Not args.Cancel Then Raise(control, "OnValidated", EventArgs.Empty)
        End If
    End Sub

    Private Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {e})
    End Sub

    ''' <summary>
    ''' Calls handler when the control, any child it holds, or any child added to it later loses
    ''' focus.
    ''' </summary>
    Public Sub WireUpHandlers(ByVal control As Control, ByVal handler As EventHandler)
        If control Is Nothing Then Return
        RemoveHandler control.LostFocus, handler
        AddHandler control.LostFocus, handler
        For Each child As Control In control.Controls
            WireUpHandlers(child, handler)
        Next
        Dim added As ControlEventHandler = Nothing
        If Not watched.TryGetValue(control, added) Then
            added = Sub(sender As Object, e As ControlEventArgs) WireUpHandlers(e.Control, handler)
            watched.Add(control, added)
            AddHandler control.ControlAdded, added
        End If
    End Sub
End Module
