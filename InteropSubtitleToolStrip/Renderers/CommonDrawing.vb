' Shared GDI+ helpers for toolbar highlights. DrawSelection fills a rectangle as two stacked
' light-blue halves and outlines it, either square-cornered or through DrawRoundedRectangle. The
' two rounded-rectangle methods build the same clockwise path of edges and corner arcs; one
' strokes it and the other fills it. None of them keep state, and callers pass in the Graphics and
' own any pen or brush they hand over.
Imports System.Drawing.Drawing2D

Namespace Renderers
Public Class CommonDrawing

    Public Shared Sub DrawSelection(ByVal g As Graphics, ByVal rect As Rectangle, ByVal rounded As Boolean)

        'Hover selection
        Dim top_half_inner As New Rectangle
        Dim bottom_half_inner As New Rectangle

        If rounded = True Then
            ' The fill area is inset one pixel at the top and left, while the rounded border later
            ' is stroked on the full rect, so the outline stays visible over the fill.
            Dim bounds As Rectangle = New Rectangle(rect.X + 1, rect.Y + 1, rect.Width - 1, rect.Height - 1)

            top_half_inner = bounds
            ' CInt rounds halves to even: a rounded rect of height 20 gives bounds height 19,
            ' CInt(9.5)=10, a top half of 9 and a bottom half of 10.
            top_half_inner.Height = top_half_inner.Height - CInt(top_half_inner.Height / 2)
            bottom_half_inner = New Rectangle(top_half_inner.X, top_half_inner.Bottom, top_half_inner.Width, (bounds.Height - top_half_inner.Height))

        Else
            top_half_inner = rect
            ' Non-rounded example: height 21 gives CInt(10.5)=10, a top half of 11 and a bottom
            ' half of 10, which together cover exactly the original height.
            top_half_inner.Height = top_half_inner.Height - CInt(top_half_inner.Height / 2)
            bottom_half_inner = New Rectangle(top_half_inner.X, top_half_inner.Bottom, top_half_inner.Width, (rect.Height - top_half_inner.Height))
        End If

        ' Both gradient stops and the bottom brush use the same color, so the two halves form one
        ' flat fill.
        Using bg1 As New LinearGradientBrush(top_half_inner, Color.FromArgb(194, 224, 255), Color.FromArgb(194, 224, 255), LinearGradientMode.Vertical)
            g.FillRectangle(bg1, top_half_inner)
        End Using

        Using bg2 As SolidBrush = New SolidBrush(Color.FromArgb(194, 224, 255))
            g.FillRectangle(bg2, bottom_half_inner)
        End Using

        Using p As Pen = New Pen(Color.FromArgb(51, 153, 255))
            If rounded Then
                ' The rounded border is stroked with a corner radius of 2.
                DrawRoundedRectangle(g, p, rect.X, rect.Y, rect.Width, rect.Height, 2)
            Else
                g.DrawRectangle(p, rect)
            End If
        End Using

    End Sub

    ''' <summary>
    ''' The path runs clockwise from the top-left: top edge, top-right arc from 270 degrees, right
    ''' edge, bottom-right arc, bottom edge, bottom-left arc, left edge, top-left arc. Each arc sits
    ''' in a 2*radius square at a corner, so for x=0, y=0, width=20, height=10, radius=2 the squares
    ''' start at (16,0), (16,6), (0,6) and (0,0). GraphicsPath joins each segment to the next with a
    ''' straight line.
    ''' </summary>
    Public Shared Sub DrawRoundedRectangle(ByVal g As Graphics, ByVal p As Pen, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal radius As Single)
        Using gp As New GraphicsPath
            gp.AddLine(x + radius, y, (x + width) - (radius * 2), y)
            gp.AddArc((x + width) - (radius * 2), y, radius * 2, radius * 2, 270, 90)
            gp.AddLine(x + width, y + radius, x + width, (y + height) - (radius * 2))
            gp.AddArc((x + width) - (radius * 2), (y + height) - (radius * 2), radius * 2, radius * 2, 0, 90)
            gp.AddLine((x + width) - (radius * 2), y + height, x + radius, y + height)
            gp.AddArc(x, (y + height) - (radius * 2), radius * 2, radius * 2, 90, 90)
            gp.AddLine(x, (y + height) - (radius * 2), x, y + radius)
            gp.AddArc(x, y, radius * 2, radius * 2, 180, 90)
            gp.CloseFigure()

            ' Anti-aliasing applies only to this stroke; afterwards the mode is set to Default,
            ' not to whatever it was before the call.
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.DrawPath(p, gp)
            g.SmoothingMode = SmoothingMode.Default
        End Using
    End Sub

    ''' <summary>
    ''' Same path as DrawRoundedRectangle, filled instead of stroked, and it ends with the same
    ''' reset of SmoothingMode to Default.
    ''' </summary>
    Public Shared Sub FillRoundedRectangle(ByVal g As Graphics, ByVal b As Brush, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single, ByVal radius As Single)
        Using gp As New GraphicsPath
            gp.AddLine(x + radius, y, (x + width) - (radius * 2), y)
            gp.AddArc((x + width) - (radius * 2), y, radius * 2, radius * 2, 270, 90)
            gp.AddLine(x + width, y + radius, x + width, (y + height) - (radius * 2))
            gp.AddArc((x + width) - (radius * 2), (y + height) - (radius * 2), radius * 2, radius * 2, 0, 90)
            gp.AddLine((x + width) - (radius * 2), y + height, x + radius, y + height)
            gp.AddArc(x, (y + height) - (radius * 2), radius * 2, radius * 2, 90, 90)
            gp.AddLine(x, (y + height) - (radius * 2), x, y + radius)
            gp.AddArc(x, y, radius * 2, radius * 2, 180, 90)
            gp.CloseFigure()

            g.SmoothingMode = SmoothingMode.AntiAlias
            g.FillPath(b, gp)
            g.SmoothingMode = SmoothingMode.Default
        End Using
    End Sub


End Class
End Namespace
