''' <summary>
''' Flat record of one book's fields; PublishYear is a non-nullable Integer, so a new instance holds
''' 0 until set, while RentalDays stays a string as in the update type.
''' </summary>
Public Class BookDetails
    Public Property BookId As String
    Public Property Name As String
    Public Property Category As String
    Public Property BookType As String
    Public Property Author As String
    Public Property Actor As String
    Public Property RentalDays As String
    Public Property IsInStore As Boolean
    Public Property Isbn As String
    Public Property Summary As String
    Public Property Location As String
    Public Property Illustrator As String
    Public Property PublishYear As Integer
    Public Property RegisterDate As Date
End Class
