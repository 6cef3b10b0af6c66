''' <summary>
''' Values of the library options stored as numbers. RentMessage is 0 while the late-return
''' question is asked; the settings checkbox "בטל הודעה על איחור החזרת כותר" stores 1.
''' </summary>
Public NotInheritable Class LibraryOptionsAdd
    Public Enum RentMessageBehavior
        Confirm = 0
        Silent = 1
    End Enum
End Class
