Imports Xunit
Imports Block = InteropTimelineSubtitle.InteropTimelineSubtitle

Public Class TimelineSubtitleTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test and calls Dispose after it, so every
    ''' test starts with its own freshly placed block and an empty event log.
    ''' </summary>
    Private ReadOnly block As Block = Host.Place(New Block())
    ''' <summary>
    ''' Every handler below appends one line of text in the order the events fire, and several tests
    ''' compare the whole list, so an extra or missing event fails them.
    ''' </summary>
    Private ReadOnly raised As New List(Of String)

    Public Sub New()
        ' Only shift and x go into the text and y is dropped, so expected entries read "down shift
        ' x".
        AddHandler block.labelMouseDown, Sub(shift, x, y) raised.Add("down " & shift & " " & x)
        AddHandler block.labelMouseMove, Sub(shift, x, y) raised.Add("move " & shift & " " & x)
        AddHandler block.labelMouseUp, Sub(shift, x, y) raised.Add("up " & shift & " " & x)
        AddHandler block.labelRightClick, Sub(shift, x) raised.Add("right " & shift & " " & x)
        ' Border entries record the left-edge flag and x; ctrl and y are not kept.
        AddHandler block.BorderMouseDown, Sub(ctrl, leftEdge, x, y) raised.Add("border down " & leftEdge & " " & x)
        AddHandler block.BorderMouseMove, Sub(ctrl, leftEdge, x, y) raised.Add("border move " & leftEdge & " " & x)
        AddHandler block.BorderMouseUp, Sub() raised.Add("border up")
        AddHandler block.SelectedChanged, Sub(isSelected) raised.Add("selected " & isSelected)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close(block)
    End Sub

    ''' <summary>
    ''' Every simulated press sits at y 5 with one click and no wheel movement, so only x and the
    ''' button differ between calls.
    ''' </summary>
    Private Shared Function Mouse(ByVal x As Integer, Optional ByVal button As MouseButtons = MouseButtons.Left) As MouseEventArgs
        Return New MouseEventArgs(button, 1, x, 5, 0)
    End Function

    <Fact>
    Public Sub TheLayoutNestsTheLabelInsideTheBorder()
        ' With a border of 3 on a 200 by 50 block, the inner panel is inset 3 on each side: 200 -
        ' 2*3 = 194 wide and 50 - 2*3 = 44 high. DoEvents lets the layout run before the bounds
        ' are read.
        block.BorderSize = 3
        block.Size = New Size(200, 50)
        Application.DoEvents()
        Assert.Equal(block.ClientSize, block.panelBorder.Size)
        Assert.Equal(New Rectangle(3, 3, 194, 44), block.panelFakeBorder.Bounds)
        Assert.Equal(block.panelFakeBorder.ClientRectangle, block.labelMainPanel.Bounds)
        Assert.Equal(3, block.BorderSize)
    End Sub

    <Fact>
    Public Sub TextFontAndColoursReachTheLabelAndPanels()
        block.Text = "Hello"
        ' Colours are OLE integers with red in the low byte, so &HFF reads back as red, &HFF0000
        ' as blue and &HFF00 as lime. The background colour goes to both the label and the inner
        ' panel, while the border colour goes to the outer panel.
        block.TextColor = &HFF
        block.BackgroundColor = &HFF0000
        block.BorderColor = &HFF00
        Assert.Equal("Hello", block.labelMainPanel.Text)
        Assert.Equal(System.Drawing.Color.Red.ToArgb(), block.labelMainPanel.ForeColor.ToArgb())
        Assert.Equal(System.Drawing.Color.Blue.ToArgb(), block.labelMainPanel.BackColor.ToArgb())
        Assert.Equal(System.Drawing.Color.Blue.ToArgb(), block.panelFakeBorder.BackColor.ToArgb())
        Assert.Equal(System.Drawing.Color.Lime.ToArgb(), block.panelBorder.BackColor.ToArgb())
        Assert.Equal(&HFF0000, block.BackgroundColor)

        ' The italic style is set on the label directly, and changing FontSize afterwards keeps
        ' that style.
        block.labelMainPanel.Font = New Font(block.labelMainPanel.Font, FontStyle.Italic)
        block.FontSize = 14
        Assert.Equal(14, block.FontSize)
        Assert.True(block.labelMainPanel.Font.Italic)
        Dim name = block.FontName
        ' An empty font name is ignored and the previous name stays.
        block.FontName = ""
        Assert.Equal(name, block.FontName)
        Assert.ThrowsAny(Of ArgumentException)(Sub() block.FontSize = 0)
    End Sub

    <Fact>
    Public Sub SelectedAndHasErrorSetTheColourStates()
        Dim states As New List(Of Integer())
        ' The four runs fill states in the order (no error, unselected), (no error, selected),
        ' (error, unselected), (error, selected), which is what indexes 0 to 3 below refer to.
        For Each hasError In {False, True}
            For Each selected In {False, True}
                block.HasError = hasError
                block.Selected = selected
                states.Add({block.TextColor, block.BorderColor, block.BackgroundColor})
                ' Moving the flags away and back must give the same three colours, so the colours
                ' depend only on the current flags and not on the order they were set in.
                block.Selected = Not selected
                block.HasError = hasError
                block.Selected = selected
                Assert.Equal(states.Last(), {block.TextColor, block.BorderColor, block.BackgroundColor})
                block.Selected = Not selected
                block.HasError = Not hasError
                block.HasError = hasError
                ' At this point Selected holds the opposite of the loop value, so a loop value of
                ' True expects the unselected text colour. Toggling HasError just before must
                ' leave the text colour unchanged.
                Assert.Equal({13619151, 15724527}(If(selected, 0, 1)), block.TextColor)
            Next
        Next
        ' The text and border colours follow Selected alone. With an error, the background is the
        ' same whether the block is selected or not.
        Assert.Equal({13619151, 11316396, 2761759}, states(0))
        Assert.Equal({15724527, 15527148, 592137}, states(1))
        Assert.Equal({13619151, 11316396, 2302877}, states(2))
        Assert.Equal({15724527, 15527148, 2302877}, states(3))
        ' Each run assigns Selected four times, and 4 * 4 = 16, so SelectedChanged fires on every
        ' assignment, even one that repeats the current value. HasError raises none.
        Assert.Equal(16, raised.Count)
        Assert.Equal("selected False", raised(0))
    End Sub

    <Fact>
    Public Sub LabelMovesPassTheDragThresholdOnlyWhilePressed()
        Dim label = block.labelMainPanel
        ' A move before any press raises nothing.
        Host.Invoke(label, "OnMouseMove", Mouse(30))
        Host.Invoke(label, "OnMouseDown", Mouse(10))
        ' Moves of 3 either side of the press at 10 stay under the drag threshold, raise no move
        ' and leave the cursor as it is.
        Host.Invoke(label, "OnMouseMove", Mouse(13))
        Host.Invoke(label, "OnMouseMove", Mouse(7))
        Assert.Equal(Cursors.Default, label.Cursor)
        ' A move to 20 passes the threshold, raises a move and shows the move cursor. The x values
        ' reported for the moves are the ones listed in the assertion below.
        Host.Invoke(label, "OnMouseMove", Mouse(20))
        Assert.Equal(Cursors.SizeAll, label.Cursor)
        Host.Invoke(label, "OnMouseMove", Mouse(0))
        ' Releasing restores the default cursor. A later move with no press raises nothing.
        Host.Invoke(label, "OnMouseUp", Mouse(0))
        Assert.Equal(Cursors.Default, label.Cursor)
        Host.Invoke(label, "OnMouseMove", Mouse(40))
        ' A right press raises the right-click event with its x instead of a down event, and the
        ' move after it raises nothing.
        Host.Invoke(label, "OnMouseDown", Mouse(25, MouseButtons.Right))
        Host.Invoke(label, "OnMouseMove", Mouse(40))
        Assert.Equal({"down 0 10", "move 0 17", "move 0 3", "up 0 0", "right 0 25"}, raised)
    End Sub

    <Fact>
    Public Sub LabelEventsCarryTheShiftCodeOfTheModifierHeld()
        Dim label = block.labelMainPanel
        ' The expected list gives the codes: shift 1, ctrl 2, alt 3, and ctrl+shift 0. Under alt
        ' the release reports 0.
        For Each key In {"shift", "ctrl", "alt", "ctrl+shift"}
            Keyboard.Send(label, "keydown " & key)
            Host.Invoke(label, "OnMouseDown", Mouse(1))
            Host.Invoke(label, "OnMouseUp", Mouse(1))
            Host.Invoke(label, "OnMouseDown", Mouse(2, MouseButtons.Right))
            Keyboard.Send(label, "keyup " & key)
        Next
        ' Border events are filtered out so that only the label's events are compared.
        Assert.Equal({"down 1 1", "up 1 1", "right 1 2", "down 2 1", "up 2 1", "right 2 2",
                      "down 3 1", "up 0 1", "right 3 2", "down 0 1", "up 0 1", "right 0 2"},
                     raised.Where(Function(e) Not e.StartsWith("border")))
    End Sub

    <Fact>
    Public Sub ABorderPressNearTheLeftEdgeIsFlaggedUntilTheNextPress()
        ' A press at x 3 is flagged as near the left edge, and a press at 4 is not. The flag stays
        ' on later moves until the next press sets it again.
        Host.Invoke(block.panelBorder, "OnMouseDown", Mouse(3))
        Host.Invoke(block.panelBorder, "OnMouseMove", Mouse(60))
        ' The resize cursor appears only while the block is selected, and a move over the inner
        ' panel sets it on the outer panel.
        Assert.Equal(Cursors.Default, block.panelBorder.Cursor)
        block.Selected = True
        Host.Invoke(block.panelFakeBorder, "OnMouseMove", Mouse(80))
        Assert.Equal(Cursors.SizeWE, block.panelBorder.Cursor)
        Host.Invoke(block.panelBorder, "OnMouseUp", Mouse(80))
        ' The inner panel's presses and moves raise the same border events as the outer panel's.
        Host.Invoke(block.panelFakeBorder, "OnMouseDown", Mouse(4))
        Host.Invoke(block.panelFakeBorder, "OnMouseMove", Mouse(2))
        Assert.Equal({"border down True 3", "border move True 60", "selected True", "border move True 80",
                      "border up", "border down False 4", "border move False 2"}, raised)
    End Sub

    <Fact>
    Public Sub LosingFocusRaisesLeaveAndValidationOncePerChild()
        ' Focus is first put on another control on the same form before the loss of focus is
        ' simulated.
        Dim elsewhere As New TextBox()
        block.FindForm().Controls.Add(elsewhere)
        elsewhere.Focus()
        Application.DoEvents()
        Dim focus As New List(Of String)
        AddHandler block.Leave, Sub() focus.Add("Leave")
        AddHandler block.Validating, Sub() focus.Add("Validating")
        AddHandler block.Validated, Sub() focus.Add("Validated")
        Host.Invoke(block, "OnLostFocus", EventArgs.Empty)
        Host.Invoke(block.labelMainPanel, "OnLostFocus", EventArgs.Empty)
        Dim later As New TextBox()
        ' A TextBox added to the inner panel after construction also produces the triple, as do
        ' the block and its label, giving three sets in all.
        block.panelFakeBorder.Controls.Add(later)
        Host.Invoke(later, "OnLostFocus", EventArgs.Empty)
        Assert.Equal({"Leave", "Validating", "Validated", "Leave", "Validating", "Validated", "Leave", "Validating", "Validated"}, focus)
    End Sub
End Class
