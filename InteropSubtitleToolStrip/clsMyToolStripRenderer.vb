' Professional renderer that gives tool strip buttons, drop-down buttons, split buttons and menu
' items flat light-blue hover and pressed backgrounds with a blue outline, and that suppresses the
' strip border and grip. WinForms calls each override while painting an item. The background
' overrides paint with CommonDrawing.DrawSelection or with solid brushes of the two color fields.
' The split-button override repaints its drop-down arrow through the base arrow renderer, because
' its fills cover the arrow the base class drew. Buttons and drop-down buttons in their plain
' state get no background drawn.
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles
Imports InteropSubtitleToolStrip.Renderers
Imports System.Runtime.InteropServices

''' <summary>
''' Inherits ToolStripProfessionalRenderer, so every element not overridden here keeps the
''' professional look.
''' </summary>
Public Class clsMyToolStripRenderer
    Inherits ToolStripProfessionalRenderer
    ''' <summary>
    ''' Fill for pressed buttons, drop-down and split buttons, and for checked buttons under the
    ''' mouse.
    ''' </summary>
    Private CheckedSelectedBackground As Color = Color.FromArgb(153, 204, 255)
    ''' <summary>
    ''' Lighter fill for checked buttons, used unless the button is hovered without being pressed.
    ''' </summary>
    Private CheckedBackground As Color = Color.FromArgb(194, 224, 255)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Empty body: the base border drawing is skipped, so strips using this renderer have no
    ''' border.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        ' v1.0 Draws ToolStripBorder
        ' no border required for our ribbon
    End Sub

    ''' <summary>
    ''' Empty body: the base grip drawing is skipped, so no grip is painted.
    ''' </summary>
    Protected Overrides Sub OnRenderGrip(ByVal e As ToolStripGripRenderEventArgs)
        ' v1.0 Draws ToolStripContainer Grip (The dots at the very bottom of the ToolStripContainer)
        ' no grip required for our ribbon
    End Sub
    ''' <summary>
    ''' The base separator is drawn first. Then a 1-pixel gray line is added at x=3, from y=3 down
    ''' to 3 pixels above the bottom, e.g. 19 pixels tall on a 25-pixel item; the line is vertical
    ''' whatever the strip's orientation.
    ''' </summary>
    Protected Overrides Sub OnRenderSeparator(ByVal e As ToolStripSeparatorRenderEventArgs)
        MyBase.OnRenderSeparator(e)


        ' draw 1 pixel wide line
        Dim rect As New Rectangle(3, 3, 1, e.Item.Height - 6)
        Using p As New SolidBrush(Color.FromArgb(210, 210, 210))
            e.Graphics.FillRectangle(p, rect)
        End Using
    End Sub
    ''' <summary>
    ''' Only ToolStripButton items can pass through here, since the DirectCast throws
    ''' InvalidCastException for any other item type. bounds is one pixel smaller than the item
    ''' because DrawRectangle strokes one pixel beyond the given width and height, which keeps the
    ''' border inside the item.
    ''' </summary>
    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        ' v1.0 Draws the background for Buttons and CheckBoxes
        ' Rectangle for the outside border of the Button
        Dim bounds = New Rectangle(0, 0, e.Item.Width - 1, e.Item.Height - 1)

        ' This is for the CheckBox
        Dim Checked As Boolean = DirectCast(e.Item, ToolStripButton).Checked

        ' Our Button draw state
        Dim normalState As Boolean = False

        ' Checked takes priority. A checked button gets the darker fill only while hovered and not
        ' pressed, and the lighter fill otherwise. An unchecked button gets the darker fill when
        ' pressed and the two-half selection when only hovered.
        If Checked Then
            normalState = True
            ' if we are Selected, then draw the Selection
            If e.Item.Selected AndAlso Not e.Item.Pressed Then
                Using b As New SolidBrush(CheckedSelectedBackground)
                    e.Graphics.FillRectangle(b, bounds)
                End Using
            Else
                Using b As New SolidBrush(CheckedBackground)
                    e.Graphics.FillRectangle(b, bounds)
                End Using
            End If
        ElseIf e.Item.Pressed Then
            ' if we are pressed, show CheckedState & PressedState
            normalState = True
            Using b As New SolidBrush(CheckedSelectedBackground)
                e.Graphics.FillRectangle(b, bounds)
            End Using
        ElseIf e.Item.Selected Then
            ' if we are selected show normal state but draw selection
            normalState = True
            CommonDrawing.DrawSelection(e.Graphics, bounds, False)
        End If

        ' The same blue border closes all three drawn states. An unchecked button that is neither
        ' pressed nor hovered gets no background or border, since the base method is never called.
        If normalState Then
            ' draw borders if we're in any of above states
            Using p As New Pen(Color.FromArgb(51, 153, 255))
                e.Graphics.DrawRectangle(p, bounds)
            End Using
        End If
    End Sub
    Protected Overrides Sub OnRenderItemCheck(e As ToolStripItemImageRenderEventArgs)
        MyBase.OnRenderItemCheck(e)
    End Sub
    Protected Overrides Sub OnRenderImageMargin(e As ToolStripRenderEventArgs)
        MyBase.OnRenderImageMargin(e)
    End Sub
    ''' <summary>
    ''' Same pressed and hover rules as an unchecked button, without the checked case; the base
    ''' background is not drawn, so an idle drop-down button shows the strip background.
    ''' </summary>
    Protected Overrides Sub OnRenderDropDownButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        Dim bounds As New Rectangle(0, 0, e.Item.Width - 1, e.Item.Height - 1)
        Dim normalState As Boolean = False

        If e.Item.Pressed Then
            normalState = True
            Using b As New SolidBrush(CheckedSelectedBackground)
                e.Graphics.FillRectangle(b, bounds)
            End Using
        ElseIf e.Item.Selected Then
            normalState = True
            CommonDrawing.DrawSelection(e.Graphics, bounds, False)
        End If

        If normalState Then
            Using p As New Pen(Color.FromArgb(51, 153, 255))
                e.Graphics.DrawRectangle(p, bounds)
            End Using
        End If
    End Sub
    Protected Overrides Sub OnRenderSplitButtonBackground(ByVal e As ToolStripItemRenderEventArgs)
        ' The base split-button background, including its arrow, is painted first, and everything
        ' below is drawn on top of it.
        MyBase.OnRenderSplitButtonBackground(e)

        Dim normalState As Boolean = False
        Dim draw_outside_border As Boolean = True

        Dim realItem As ToolStripSplitButton = DirectCast(e.Item, ToolStripSplitButton)
        ' dropDownBounds is sized from ButtonBounds, the main button part, while bounds spans the
        ' whole item; both start at 0,0, so they share the top-left corner.
        Dim dropDownBounds As New Rectangle(0, 0, realItem.ButtonBounds.Width - 1, realItem.ButtonBounds.Height - 1)
        Dim bounds As New Rectangle(0, 0, realItem.Bounds.Width - 1, realItem.Bounds.Height - 1)

        ' Pressing the drop-down part darkens the whole item and turns off the inner outline
        ' around the button part. Hovering the drop-down part draws the selection over the whole
        ' item.
        If realItem.DropDownButtonPressed Then
            normalState = True
            draw_outside_border = False
            Using b As New SolidBrush(CheckedSelectedBackground)
                e.Graphics.FillRectangle(b, bounds)
            End Using
        ElseIf realItem.DropDownButtonSelected Then
            normalState = True
            CommonDrawing.DrawSelection(e.Graphics, bounds, False)
        End If

        ' A pressed main part is filled after the cases above, so within ButtonBounds it covers
        ' any whole-item fill.
        If realItem.ButtonPressed Then
            Using b As New SolidBrush(CheckedSelectedBackground)
                e.Graphics.FillRectangle(b, dropDownBounds)
            End Using
        End If

        ' Border and arrow are drawn only when the drop-down part is pressed or hovered. The arrow
        ' is redrawn because the whole-item fills above cover the one the base call painted.
        If normalState Then
            Using p As New Pen(Color.FromArgb(51, 153, 255))
                e.Graphics.DrawRectangle(p, bounds)
                If draw_outside_border Then
                    e.Graphics.DrawRectangle(p, dropDownBounds)
                End If
            End Using
            DrawCustomArrow(e.Graphics, realItem)
        End If
    End Sub
    ''' <summary>
    ''' The arrow is half the drop-down part's inner width plus one, half that tall, centred and
    ''' moved one pixel down. For a drop-down part 11 wide and 22 high, width 10 and height 21 give
    ''' a 6 by 3 triangle at Left+2, Top+10.
    ''' </summary>
    Private Sub DrawCustomArrow(ByVal g As Graphics, ByVal item As ToolStripSplitButton)
        ' calculate triangle size
        Dim width As Integer = (item.DropDownButtonBounds.Width - 1)
        Dim height As Integer = (item.DropDownButtonBounds.Height - 1)

        Dim triangle_width As Single = ((width / 2) + 1)
        Dim triangle_height As Single = (triangle_width / 2)

        Dim triangle_x As Single = (item.DropDownButtonBounds.Left + ((width - triangle_width) / 2))
        Dim triangle_y As Single = (item.DropDownButtonBounds.Top + ((height - triangle_height) / 2)) + 1

        ' CType from Single to Integer rounds halves to even rather than truncating.
        Dim dropDownArrowBounds As New Rectangle(CType(triangle_x, Integer), CType(triangle_y, Integer), CType(triangle_width, Integer), CType(triangle_height, Integer))
        ' draw custom arrow
        DrawCustomArrow(g, item, dropDownArrowBounds)
    End Sub
    ''' <summary>
    ''' Calls MyBase.OnRenderArrow directly with a black downward arrow, so the base arrow drawing
    ''' is used even if this class overrides OnRenderArrow.
    ''' </summary>
    Private Sub DrawCustomArrow(ByVal g As Graphics, ByVal item As ToolStripItem, ByVal rect As Rectangle)
        Dim arg As New ToolStripArrowRenderEventArgs(g, item, rect, Color.Black, ArrowDirection.Down)
        MyBase.OnRenderArrow(arg)
    End Sub
    ''' <summary>
    ''' Disabled items get nothing drawn and keep their ForeColor.
    ''' </summary>
    Protected Overrides Sub OnRenderMenuItemBackground(e As ToolStripItemRenderEventArgs)
        If e.Item.Enabled Then
            'Item is not Dropped
            If e.Item.Selected Then
                ' A top-level item gets the rounded selection on its full area; an item inside a
                ' drop-down is inset 2 pixels on each side horizontally.
                If e.Item.IsOnDropDown = False Then
                    Dim rect As Rectangle = New Rectangle(0, 0, e.Item.Width - 1, e.Item.Height - 1)
                    CommonDrawing.DrawSelection(e.Graphics, rect, True)
                Else

                    'Highlight of 1 MenuItem in a Column
                    Dim bounds As Rectangle = New Rectangle(2, 0, e.Item.Width - 4, e.Item.Height - 1)
                    CommonDrawing.DrawSelection(e.Graphics, bounds, True)
                End If
            End If

            'Root MenuItem is Dropped
            If CType(e.Item, ToolStripMenuItem).DropDown.Visible = True Then
                ' The CType above throws for any item that is not a ToolStripMenuItem. Only a
                ' top-level item whose drop-down is open gets the open look.
                If e.Item.IsOnDropDown = False Then
                    Dim rectSel As Rectangle = New Rectangle(0, 0, e.Item.Width - 1, e.Item.Height)
                    ' The gray fill starts at 1,1 and reaches 2 pixels below the item. On a
                    ' selected open item it paints over the selection drawn above, leaving the
                    ' rounded blue outline of rectSel around it.
                    Dim rectMenuStrip As Rectangle = New Rectangle(1, 1, e.Item.Width - 2, e.Item.Height + 2)

                    Using b As SolidBrush = New SolidBrush(Color.FromArgb(238, 236, 233))
                        e.Graphics.FillRectangle(b, rectMenuStrip)
                    End Using

                    Using p As Pen = New Pen(Color.FromArgb(51, 153, 255))
                        CommonDrawing.DrawRoundedRectangle(e.Graphics, p, rectSel.X, rectSel.Y, rectSel.Width, rectSel.Height, 2)
                    End Using
                End If
            End If

            ' Each enabled item's text is set to black on every background paint.
            e.Item.ForeColor = Color.Black
        End If

    End Sub

End Class
