Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Places a control on a shown form, as its host program does, and reaches the protected members
''' that only the windowing system calls.
''' </summary>
Friend Module Host
    Public Function Place(Of T As Control)(ByVal control As T) As T
        Dim form As New Form With {.Size = New Size(800, 600)}
        form.Controls.Add(control)
        form.Show()
        Application.DoEvents()
        Return control
    End Function

    Public Sub Close(ByVal control As Control)
        control.FindForm().Dispose()
    End Sub

    Public Sub Invoke(ByVal target As Object, ByVal method As String, ByVal ParamArray args() As Object)
        Dim t As Type = target.GetType()
        Dim m As MethodInfo = Nothing
        While m Is Nothing
            m = t.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            t = t.BaseType
        End While
        m.Invoke(target, args)
    End Sub

    ''' <summary>
    ''' Moves the mouse onto the item, x pixels from its left edge, then presses and releases the
    ''' left button there, as the windowing system reports a click to the item's tool strip.
    ''' </summary>
    Public Sub Click(ByVal item As ToolStripItem, Optional ByVal x As Integer = 3)
        Dim strip As ToolStrip = item.Owner
        Dim p As New Point(item.Bounds.X + x, item.Bounds.Y + item.Bounds.Height \ 2)
        Invoke(strip, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
        Invoke(strip, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
        Invoke(strip, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
        Application.DoEvents()
    End Sub
End Module

''' <summary>
''' Real keys on the X server, through xdotool: the pointer goes over the control first, so that
''' its window gets the key events.
''' </summary>
Friend Module Keyboard
    Public Sub Send(ByVal control As Control, ByVal xdotoolArgs As String)
        Dim p As Point = control.PointToScreen(New Point(2, 2))
        Using x As Process = Process.Start("xdotool", "mousemove " & p.X & " " & p.Y & " " & xdotoolArgs)
            x.WaitForExit()
        End Using
        Threading.Thread.Sleep(200)
        Application.DoEvents()
    End Sub
End Module
