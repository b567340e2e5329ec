Imports System.IO
''' <summary>
''' The main window: opens a .spt or .sptx file, which clsSpotFile converts to an .ass file beside
''' it, then writes the .srt beside it too, or shows the subtitles.
''' </summary>
Public Class Form1
    Private spotFile As clsSpotFile
    Private spotFileName As String

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ToolStripMain.Renderer = New clsMyToolStripRenderer
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpen.Click
        Using ofdOpen As New OpenFileDialog With {.Filter = "Spot subtitle files|*.spt;*.sptx"}
            If ofdOpen.ShowDialog() <> DialogResult.OK Then Return
            spotFileName = ofdOpen.FileName
        End Using
        internalSubtitleFilename = Path.ChangeExtension(spotFileName, ".ass")
        Dim started As Date = Date.Now.AddSeconds(-1)
        spotFile = New clsSpotFile(spotFileName)
        ' The constructor reports an invalid file itself and then writes nothing.
        Dim converted As Boolean = File.Exists(internalSubtitleFilename) AndAlso File.GetLastWriteTime(internalSubtitleFilename) >= started
        lblStatus.Text = If(converted, "Wrote " & internalSubtitleFilename, "Nothing written for " & spotFileName)
        btnWriteSRT.Enabled = converted
        btnView.Enabled = converted
    End Sub

    Private Sub btnWriteSRT_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWriteSRT.Click
        internalSubtitleFilename = Path.ChangeExtension(spotFileName, ".srt")
        spotFile.ConvertToSRT()
        lblStatus.Text = "Wrote " & internalSubtitleFilename
    End Sub

    Private Sub btnView_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnView.Click
        spotFile.ShowSubtitles()
    End Sub
End Class
