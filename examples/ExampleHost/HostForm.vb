''' <summary>
''' Does what the controls' COM host would: places them on one form, sets them going and lists
''' every event they raise.
''' </summary>
Public Class HostForm
    Inherits Form

    Private ReadOnly events As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Private WithEvents toolStrip As New InteropSubtitleToolStrip.InteropSubtitleToolStrip With {.Dock = DockStyle.Top}

    Public Shared Sub Main(ByVal args() As String)
        Application.Run(New HostForm())
    End Sub

    Public Sub New()
        Text = "Example host"
        Size = New Size(800, 600)
        Controls.Add(events)
        Controls.Add(toolStrip)
    End Sub

    Private Sub ShowEvent(ByVal source As String, ByVal ParamArray values() As Object)
        events.Items.Add(source & ": " & String.Join(", ", values))
        events.TopIndex = events.Items.Count - 1
    End Sub

    Private Sub toolStrip_ButtonClicked(ByVal ButtonName As String) Handles toolStrip.ButtonClicked
        ShowEvent("ButtonClicked", ButtonName)
    End Sub
    Private Sub toolStrip_RowButtonClicked() Handles toolStrip.RowButtonClicked
        ShowEvent("RowButtonClicked")
    End Sub
    Private Sub toolStrip_RowDropDownClicked(ByVal ButtonName As String) Handles toolStrip.RowDropDownClicked
        ShowEvent("RowDropDownClicked", ButtonName, "RowText " & toolStrip.RowText)
    End Sub
    Private Sub toolStrip_OutlineButtonClicked() Handles toolStrip.OutlineButtonClicked
        ShowEvent("OutlineButtonClicked")
    End Sub
    Private Sub toolStrip_OutlineDropDownClicked(ByVal ButtonName As String) Handles toolStrip.OutlineDropDownClicked
        ShowEvent("OutlineDropDownClicked", ButtonName)
    End Sub
    Private Sub toolStrip_ColorButtonClicked() Handles toolStrip.ColorButtonClicked
        ShowEvent("ColorButtonClicked")
    End Sub
    Private Sub toolStrip_ColorDropDownClicked(ByVal ButtonName As String) Handles toolStrip.ColorDropDownClicked
        ShowEvent("ColorDropDownClicked", ButtonName)
    End Sub
    Private Sub toolStrip_CommentButtonClicked() Handles toolStrip.CommentButtonClicked
        ShowEvent("CommentButtonClicked")
    End Sub
    Private Sub toolStrip_CommentDropDownClicked(ByVal ButtonName As String) Handles toolStrip.CommentDropDownClicked
        ShowEvent("CommentDropDownClicked", ButtonName)
    End Sub
End Class
