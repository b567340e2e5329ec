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
''' its window gets the key events; the control's events are handled while the keys go down.
''' </summary>
Friend Module Keyboard
    Public Sub Send(ByVal control As Control, ByVal xdotoolArgs As String)
        Dim p As Point = control.PointToScreen(New Point(2, 2))
        Using x As Process = Process.Start("xdotool", "mousemove " & p.X & " " & p.Y & " " & xdotoolArgs)
            While Not x.WaitForExit(10)
                Application.DoEvents()
            End While
        End Using
        Threading.Thread.Sleep(200)
        Application.DoEvents()
    End Sub
End Module

''' <summary>
''' Answers the next modal dialog (a message box, a file or font dialog) as its user would, from a
''' timer that runs inside the dialog's own message loop. The list returned gets the dialog's
''' message, or its title where it has none.
''' </summary>
Friend Module Dialogs
    Public Function Answer(Optional ByVal action As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible)
                If dialog Is Nothing Then Return
                timer.Dispose()
                Dim message = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                seen.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog))))
                If action Is Nothing Then action = Sub(f) Press(f, "OK")
                action(dialog)
            End Sub
        timer.Start()
        Return seen
    End Function

    Public Sub Press(ByVal dialog As Form, ByVal button As String)
        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
    End Sub

    ' Picks the file type (1-based, as FilterIndex) and types the file name, then presses the button.
    Public Function ChooseFile(ByVal path As String, ByVal filterIndex As Integer, ByVal button As String) As Action(Of Form)
        Return Sub(dialog)
                   Dim boxes = dialog.Controls.OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).ToList()
                   boxes(0).SelectedIndex = filterIndex - 1
                   boxes(1).Text = path
                   Press(dialog, button)
               End Sub
    End Function
End Module
