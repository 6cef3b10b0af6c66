' Option bag for a label PDF: copies, skipped first-page labels, offset, border, store name and
' output path.
Imports System.Drawing

Public Class BookLabelPdfOptions
    Public Property CopiesPerLabel As Integer
    Public Property SkipLabelsFirstPage As Integer
    Public Property VerticalOffset As Decimal
    Public Property DrawBorder As Boolean
    ''' <summary>
    ''' Color here comes from System.Drawing, hence the import.
    ''' </summary>
    Public Property HighlightColor As Color
    Public Property StoreName As String
    Public Property OutputFilePath As String
End Class
