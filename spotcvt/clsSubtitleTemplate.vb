Option Strict Off
Option Explicit On
''' <summary>
''' Serialization stores every field by name, so renaming or removing one changes the saved form.
''' </summary>
<Serializable()> _
Public Class clsSubtitleTemplate
    Public Number As Integer
    Public Text As String
    Public Comment As String
    Public TimeIn As String
    Public TimeOut As String
    Public FramesIn As Integer
    Public FramesOut As Integer
    Public HAlign As Integer
    Public VAlign As Integer
    Public ZDepth As Single
    Public Row As Integer
    Public Outline As Integer
    Public AllItalics As Boolean
    Public Reserved As String

    'Subtitle Color
    <VBFixedString(11)> _
    Public ForcedAlign As String
    ''' <summary>
    ''' VBFixedString fixes 11 characters only for VB file I/O; assignment neither pads nor cuts.
    ''' </summary>
    <VBFixedString(11)> _
    Public Color As String

    'PNG Filename to be shown
    Public pngFileName As String

    'Position
    Public xPos As Integer
    Public yPos As Integer

    'Subtitle props
    Public Cookie As UInt32

    'Flag's
    Public Added As Boolean         'Is subtitle added to playlist?
    Public Removed As Boolean       'Is subtitle removed from playlist?
    Public Shown As Boolean         'Is subtitle shown?

End Class
