Public Module ProductInformation
    Public Const CopyrightText As String = "נבנה ע'י דוד לוי © כל הזכויות שמורות"
    Public ReadOnly ProductVersion As String = Application.ProductVersion
    ''' <summary>
    ''' ProductVersion is declared above this field, so it is already set when this footer is built.
    ''' </summary>
    Public ReadOnly ReportFooter As String = "נבנה ע'י דוד לוי © כל הזכויות שמורות - גרסה  " & ProductVersion & " - www.softhouse.example  "
End Module
