''' <summary>
''' Collects updated book ids (initially empty), row and book counts, and failure details; Succeeded
''' is true only while FailedBookId is Nothing or empty.
''' </summary>
Public Class BookBulkUpdateResult
    Public Property UpdatedBookIds As New List(Of String)
    Public Property AffectedRows As Integer
    Public Property CompletedBookCount As Integer
    Public Property FailedBookId As String
    Public Property FailureMessage As String
    Public Property FailedBookWasPartiallyUpdated As Boolean
    Public ReadOnly Property Succeeded As Boolean
        Get
            Return String.IsNullOrEmpty(FailedBookId)
        End Get
    End Property
End Class
