Imports Xunit
Imports Strip = InteropSubtitleToolStrip.InteropSubtitleToolStrip

Public Class ToolStripTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new strip, which Dispose closes.
    ''' </summary>
    Private ReadOnly strip As Strip = Host.Place(New Strip())
    Private ReadOnly raised As New List(Of String)

    Public Sub New()
        ' Plain buttons share one event that carries the button's name. Each split button has a
        ' button event plus a drop-down event that carries the chosen item's name.
        AddHandler strip.ButtonClicked, Sub(name) raised.Add("Button " & name)
        AddHandler strip.RowButtonClicked, Sub() raised.Add("Row")
        AddHandler strip.RowDropDownClicked, Sub(name) raised.Add("RowDropDown " & name)
        AddHandler strip.OutlineButtonClicked, Sub() raised.Add("Outline")
        AddHandler strip.OutlineDropDownClicked, Sub(name) raised.Add("OutlineDropDown " & name)
        AddHandler strip.ColorButtonClicked, Sub() raised.Add("Color")
        AddHandler strip.ColorDropDownClicked, Sub(name) raised.Add("ColorDropDown " & name)
        AddHandler strip.CommentButtonClicked, Sub() raised.Add("Comment")
        AddHandler strip.CommentDropDownClicked, Sub(name) raised.Add("CommentDropDown " & name)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Host.Close(strip)
    End Sub

    <Fact>
    Public Sub EveryPlainButtonRaisesButtonClickedWithItsName()
        Dim expected As New List(Of String)
        ' Only ToolStripButton items are clicked. There are 17 of them, and each raises
        ' ButtonClicked with its own name in item order.
        For Each item As ToolStripItem In strip.ToolStripMain.Items
            If TypeOf item Is ToolStripButton Then
                expected.Add("Button " & item.Name)
                Host.Click(item)
            End If
        Next
        Assert.Equal(17, expected.Count)
        Assert.Equal(expected, raised)
    End Sub

    ' Opens the split button's menu by a press right of its button part, as the user does.
    Private Sub OpenMenu(ByVal button As ToolStripSplitButton)
        ' A press at Width - 1 still counts as the button part.
        Host.Click(button, button.ButtonBounds.Width + 2)
    End Sub

    <Fact>
    Public Sub SplitButtonsRaiseTheirButtonAndDropDownEvents()
        ' Plain clicks on the split buttons raise only their button events.
        For Each button In {strip.Row, strip.Outline, strip.Color, strip.Comments}
            Host.Click(button)
        Next
        OpenMenu(strip.Row)
        Host.Click(strip.Row3)
        OpenMenu(strip.Outline)
        Host.Click(strip.GS82)
        OpenMenu(strip.Color)
        Host.Click(strip.Magenta)
        OpenMenu(strip.Comments)
        ' DisplayComments raises no event, while the other two comment items raise the drop-down
        ' event with their names.
        Host.Click(strip.DisplayComments)
        Host.Click(strip.DisplayCommentsAtBottom)
        OpenMenu(strip.Comments)
        Host.Click(strip.SwapCommentsAndSubtitles)
        Assert.Equal({"Row", "Outline", "Color", "Comment", "RowDropDown Row3", "OutlineDropDown GS82",
                      "ColorDropDown Magenta", "CommentDropDown DisplayCommentsAtBottom",
                      "CommentDropDown SwapCommentsAndSubtitles"}, raised)
    End Sub

    <Fact>
    Public Sub RowMenuItemsSetTheRowText()
        OpenMenu(strip.Row)
        Host.Click(strip.Row1)
        ' Row items give a two-digit row text: Row1 gives "R01" and Row10 gives "R10".
        Assert.Equal("R01", strip.RowText)
        OpenMenu(strip.Row)
        Host.Click(strip.Row10)
        Assert.Equal("R10", strip.RowText)
    End Sub

    <Fact>
    Public Sub APressRightOfTheButtonPartOpensTheMenuBelowIt()
        For Each pair In {Tuple.Create(strip.Row, strip.cmRow),
                          Tuple.Create(strip.Outline, strip.cmOutline),
                          Tuple.Create(strip.Color, strip.cmColor),
                          Tuple.Create(strip.Comments, strip.cmComments)}
            Dim button = pair.Item1, menu = pair.Item2
            Host.Click(button, button.ButtonBounds.Width - 1)
            Assert.False(menu.Visible)
            OpenMenu(button)
            Assert.True(menu.Visible)
            Dim corner As Point = strip.ToolStripMain.PointToScreen(button.Bounds.Location)
            Assert.Equal(corner.X, menu.Left)
            ' The menu opens at the button's screen corner, one pixel above the bottom of the
            ' button part. For example, a button at screen (100, 20) with a height of 22 puts the
            ' menu at (100, 41).
            Assert.Equal(corner.Y + button.ButtonBounds.Height - 1, menu.Top)
            menu.Close()
        Next
        Assert.Equal({"Row", "Outline", "Color", "Comment"}, raised)
    End Sub

    <Fact>
    Public Sub CommentMenuItemsAreAddedAndRemovedByName()
        strip.AddMenuItem("Note A")
        strip.AddMenuItem("Note B")
        strip.RemoveMenuItem("Note A")
        strip.RemoveMenuItem("Unknown")
        ' Items are kept by name, and removing an unknown name changes nothing. The Comments
        ' drop-down holds only the added items.
        Assert.Equal({"Note B"}, strip.Comments.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Name))
    End Sub

    <Fact>
    Public Sub ButtonStatesAreReadAndSetByName()
        ' Lookup by name reaches the Outline split button for Enabled, unlike Checked.
        strip.ButtonEnabled("Outline") = False
        Assert.False(strip.Outline.Enabled)
        Assert.True(strip.ButtonEnabled("Cut"))
        strip.ButtonChecked("Italicise") = True
        Assert.True(strip.ButtonChecked("Italicise"))
        ' Only plain buttons are matched: a split button or an unknown name reads False.
        strip.ButtonChecked("Row") = True
        Assert.False(strip.ButtonChecked("Row"))
        Assert.False(strip.ButtonChecked("Nothing here"))
        Assert.Throws(Of NullReferenceException)(Sub() strip.ButtonEnabled("Nothing here") = True)
    End Sub

    <Fact>
    Public Sub AlignmentButtonsActAsOneRadioGroup()
        Dim group = {strip.AlignLeft, strip.AlignCentre, strip.AlignRight, strip.AlignCentreLeft}
        For Each chosen In group
            ' For the chosen button at index i, the button at 3 - i is checked first. For
            ' AlignLeft that is AlignCentreLeft, so the assertion shows that checking the chosen
            ' button by name unchecks the other.
            group(3 - Array.IndexOf(group, chosen)).Checked = True
            strip.ButtonChecked(chosen.Name) = True
            Assert.Equal({chosen.Name}, group.Where(Function(b) b.Checked).Select(Function(b) b.Name))
        Next
        ' Unchecking the only checked member leaves none checked, so the group may be empty.
        strip.AlignCentreLeft.Checked = False
        Assert.Empty(group.Where(Function(b) b.Checked))
    End Sub

    <Fact>
    Public Sub ZeroIsBlackWhenCheckedAndGrayOtherwise()
        strip.ZeroButtonChecked = True
        Assert.Equal(System.Drawing.Color.Black, strip.Zero.ForeColor)
        strip.ZeroButtonChecked = False
        Assert.Equal(System.Drawing.Color.Gray, strip.Zero.ForeColor)
        Assert.False(strip.ZeroButtonChecked)
    End Sub

    <Fact>
    Public Sub SwitchImagesLoadsTheOtherSetForTheSixEditButtons()
        ' Switching to False and then to True each replaces all six images with new instances. Cut
        ' is outside this set and still has an image.
        Dim buttons = {strip.InsertBefore, strip.InsertAfter, strip.Delete, strip.MergeLast, strip.Merge, strip.Split}
        Dim before = buttons.Select(Function(b) b.Image).ToArray()
        strip.SwitchImages(False)
        For i = 0 To buttons.Length - 1
            Assert.NotNull(buttons(i).Image)
            Assert.NotSame(before(i), buttons(i).Image)
        Next
        Dim old = buttons.Select(Function(b) b.Image).ToArray()
        strip.SwitchImages(True)
        Assert.All(buttons, Sub(b) Assert.NotSame(old(Array.IndexOf(buttons, b)), b.Image))
        Assert.NotNull(strip.Cut.Image)
    End Sub

    <Fact>
    Public Sub ColoursCrossAsOleColours()
        strip.BackgroundColor = &HFF
        Assert.Equal(System.Drawing.Color.Red.ToArgb(), strip.BackColor.ToArgb())
        strip.ForeColor = System.Drawing.Color.FromArgb(1, 2, 3)
        ' ForegroundColor returns ForeColor as OLE: RGB(1, 2, 3) gives &H030201, with red in the
        ' low byte.
        Assert.Equal(&H30201, strip.ForegroundColor)
    End Sub
End Class
