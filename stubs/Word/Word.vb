' Stand-in for Microsoft Word's COM automation (Word.ApplicationClass and friends), which can't be
' had on Linux. It offers only what MyApp's Form1 calls: Documents.Open, Paragraphs.Count,
' Paragraphs.Item(i).Range, Range.Text, Range.MoveEnd(character, count) and Quit. A document is
' read as plain text, one paragraph per line, each paragraph ending with Word's paragraph mark
' (vbCr); the file is read whole and released at once.
Public Class ApplicationClass
    Public ReadOnly Property Documents As New Documents

    Public Sub Quit()
    End Sub
End Class

Public Class Documents
    Public Function Open(ByVal FileName As Object) As DocumentClass
        Return New DocumentClass(CStr(FileName))
    End Function
End Class

Public Class DocumentClass
    Public ReadOnly Property Paragraphs As New Paragraphs

    Public Sub New()
    End Sub

    Friend Sub New(ByVal FileName As String)
        Dim Lines As String() = IO.File.ReadAllLines(FileName)
        If Lines.Length = 0 Then Lines = {""}
        Dim Text As String = String.Join(vbCr, Lines) & vbCr
        Dim Start As Integer = 0
        For Each Line As String In Lines
            Paragraphs.List.Add(New Paragraph With {.Range = New Range(Text, Start, Start + Line.Length + 1)})
            Start += Line.Length + 1
        Next
    End Sub
End Class

Public Class Paragraphs
    Friend ReadOnly List As New List(Of Paragraph)

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    ''' <summary>Word counts paragraphs from 1.</summary>
    Public Function Item(ByVal Index As Integer) As Paragraph
        If Index < 1 OrElse Index > List.Count Then
            Throw New ArgumentOutOfRangeException(NameOf(Index), "The requested member of the collection does not exist.")
        End If
        Return List(Index - 1)
    End Function
End Class

Public Class Paragraph
    Public Property Range As Range
End Class

''' <summary>A stretch of the document's text, from Start up to End.</summary>
Public Class Range
    Private ReadOnly DocText As String
    Public Property Start As Integer
    Public Property [End] As Integer

    Friend Sub New(ByVal DocText As String, ByVal Start As Integer, ByVal [End] As Integer)
        Me.DocText = DocText
        Me.Start = Start
        Me.End = [End]
    End Sub

    Public ReadOnly Property Text As String
        Get
            Return DocText.Substring(Start, [End] - Start)
        End Get
    End Property

    ''' <summary>Moves the end by Count characters (Unit 1, wdCharacter, the only unit here),
    ''' kept within the document and not before Start; returns how far it moved.</summary>
    Public Function MoveEnd(ByVal Unit As Object, ByVal Count As Object) As Integer
        If CInt(Unit) <> 1 Then Throw New NotSupportedException("Only unit 1 (wdCharacter) is supported.")
        Dim NewEnd As Integer = Math.Max(Start, Math.Min(DocText.Length, [End] + CInt(Count)))
        Dim Moved As Integer = NewEnd - [End]
        [End] = NewEnd
        Return Moved
    End Function
End Class
