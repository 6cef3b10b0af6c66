''' <summary>
''' Holds a version string, message text and an integer maintenance value together.
''' </summary>
Public Class SoftwareUpdateInfo
    Public Property Version As String
    Public Property Messages As String
    Public Property Maintenance As Integer
End Class
