''' <summary>
''' Carries book field values as strings, plus a nullable PublishYear that can be left as Nothing
''' when no year is given.
''' </summary>
Public Class BookBulkUpdate
    Public Property Isbn As String
    Public Property Category As String
    Public Property BookType As String
    Public Property Actor As String
    Public Property Author As String
    Public Property Illustrator As String
    Public Property RentalDays As String
    Public Property Location As String
    Public Property Summary As String
    Public Property PublishYear As Integer?
End Class
