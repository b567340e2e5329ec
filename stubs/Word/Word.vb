' Stand-in for Microsoft Word's interop assembly. Word is a host program and there is no COM here,
' so this is a plain stand-in with only the members the notes editor calls: a document holds the
' text it is given and gives it back, SaveAs with format 6 writes that text as RTF, Documents.Open
' reads a file's text, and there is no dictionary, so spelling finds no errors and CheckSpelling
' has no dialog to show.

Public Enum WdWindowState
    wdWindowStateNormal = 0
    wdWindowStateMaximize = 1
    wdWindowStateMinimize = 2
End Enum

Public Enum WdLanguageID
    wdEnglishUS = 1033
    wdEnglishUK = 2057
End Enum

Public Interface _Application
    Sub Quit(Optional ByRef SaveChanges As Object = Nothing)
End Interface

Public Class Application
    Implements _Application

    Public Property Visible As Boolean
    Public Property WindowState As WdWindowState
    Public ReadOnly Property Documents As New Documents()

    Public ReadOnly Property ActiveDocument As Document
        Get
            Return Documents.Active
        End Get
    End Property

    Public Sub Activate()
    End Sub

    Public Function GetSpellingSuggestions(ByVal Word As String) As SpellingSuggestions
        Return New SpellingSuggestions()
    End Function

    Public Sub Quit(Optional ByRef SaveChanges As Object = Nothing) Implements _Application.Quit
        Documents.Active = Nothing
    End Sub
End Class

Public Class Documents
    Friend Active As Document

    Public Function Add() As Document
        Active = New Document()
        Return Active
    End Function

    Public Function Open(ByVal FileName As Object) As Document
        Add()
        Active.Content.Text = IO.File.ReadAllText(CStr(FileName))
        Return Active
    End Function
End Class

Public Class Document
    Public ReadOnly Property Content As New Range()
    Public ReadOnly Property SpellingErrors As New ProofreadingErrors()

    Public ReadOnly Property Words As Words
        Get
            Return New Words(Content)
        End Get
    End Property

    Public Function Range() As Range
        Return Content
    End Function

    Public Sub Activate()
    End Sub

    Public Sub CheckSpelling()
    End Sub

    ' Format 6 is wdFormatRTF, the only format the editor asks for.
    Public Sub SaveAs(ByVal FileName As Object, ByVal FileFormat As Object)
        If CInt(FileFormat) <> 6 Then Throw New NotSupportedException("File format " & CStr(FileFormat))
        Using writer As New RichTextBox()
            writer.Text = Content.Text
            writer.SaveFile(CStr(FileName), RichTextBoxStreamType.RichText)
        End Using
    End Sub

    Public Sub Close()
    End Sub
End Class

Public Class Range
    Public Property Text As String = ""
    Public Property LanguageID As WdLanguageID
    Public Property Start As Integer
    Public Property [End] As Integer

    Public Sub InsertBefore(ByVal Text As String)
        Me.Text = Text & Me.Text
    End Sub
End Class

Public Class Words
    Public ReadOnly Property First As Range

    Friend Sub New(ByVal content As Range)
        First = content
    End Sub
End Class

Public Class ProofreadingErrors
    Inherits List(Of Range)
End Class

Public Class SpellingSuggestion
    Public Property Name As String
End Class

Public Class SpellingSuggestions
    Inherits List(Of SpellingSuggestion)

    Public ReadOnly Property SpellingErrorType As Integer
End Class
