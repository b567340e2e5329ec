''' <summary>
''' Restyles tool strips by overriding four drawing steps of the professional renderer, with no
''' border or grip drawn. Each separator is a one-pixel light gray bar inset 3 pixels at top and
''' bottom, so a 25-pixel item gets a 19-pixel bar. Button backgrounds follow checked, hovered and
''' pressed state: checked buttons get a pale blue fill that deepens while hovered but not pressed,
''' unchecked buttons get the deeper fill only while pressed, and all these cases plus plain hover
''' add a darker outline. Every item drawn here must be a ToolStripButton, and brushes and pens are
''' disposed after each call.
''' </summary>
Public Class clsMyToolStripRenderer
    Inherits ToolStripProfessionalRenderer
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
        ' Override this method with an empty body to eliminate a border
    End Sub


    Protected Overrides Sub OnRenderGrip(ByVal e As ToolStripGripRenderEventArgs)
        ' Override this method with an empty body to eliminate a grip
    End Sub

    Protected Overrides Sub OnRenderSeparator(ByVal e As ToolStripSeparatorRenderEventArgs)
        ' Override the method to draw separators with the gray brush
        Dim rc As New Rectangle(3, 3, 1, e.Item.Height - 6)
        Using LightGrayBrush As Brush = New SolidBrush(Color.FromArgb(210, 210, 210))

            e.Graphics.FillRectangle(LightGrayBrush, rc)

        End Using
    End Sub

    Protected Overrides Sub OnRenderButtonBackground(ByVal e As ToolStripItemRenderEventArgs)

        Dim RC As Rectangle = New Rectangle(0, 0, e.Item.Width - 1, e.Item.Height - 1)

        Dim Checked As Boolean = CType(e.Item, ToolStripButton).Checked
        Dim DrawBorder As Boolean = False

        If Checked Then

            DrawBorder = True
            If e.Item.Selected AndAlso Not e.Item.Pressed Then
                Using SelectedCheckedBrush As Brush = New SolidBrush(Color.FromArgb(153, 204, 255))
                    e.Graphics.FillRectangle(SelectedCheckedBrush, RC)
                End Using
            Else
                Using CheckedBrush As Brush = New SolidBrush(Color.FromArgb(194, 224, 255))
                    e.Graphics.FillRectangle(CheckedBrush, RC)
                End Using
            End If

        Else

            If (e.Item.Pressed) Then

                DrawBorder = True
                Using PressedDownBrush As Brush = New SolidBrush(Color.FromArgb(153, 204, 255))
                    e.Graphics.FillRectangle(PressedDownBrush, RC)
                End Using

            ElseIf e.Item.Selected Then

                DrawBorder = True


            End If

        End If

        ' Draw the rectangle border if necessary
        If DrawBorder Then
            Using Pen As New Pen(Color.FromArgb(51, 153, 255))
                e.Graphics.DrawRectangle(Pen, RC)
            End Using
        End If

    End Sub
End Class
