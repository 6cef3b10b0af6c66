''' <summary>
''' The shortcuts FrmStudent1 handles, shown while the mouse is over its "קיצורי מקלדת" label.
''' FrmStudent1 creates, places, shows and hides it; it only lists, so it never takes the focus
''' from the students page.
''' </summary>
Public Class FrmHelpStu
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property
End Class
