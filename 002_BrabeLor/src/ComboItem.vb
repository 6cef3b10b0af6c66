''' <summary>
''' An item for a combo box without DisplayMember: the box shows ToString, the text, and the code
''' reads Value, the key behind it.
''' </summary>
Public Class ComboItem
    Public Property Text As String
    Public Property Value As Object

    Public Sub New(text As String, value As Object)
        Me.Text = text
        Me.Value = value
    End Sub

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
