''' <summary>
''' Four string properties named in Hebrew, holding one label's text fields.
''' </summary>
Public Class LabelItem
    Public Property קוד_כותר As String
    Public Property כותר As String
    Public Property סופר As String
    Public Property מיקום As String
End Class
