''' <summary>
''' The version is ProductInformation.ProductVersion, the number the update check compares with
''' the server's, so the user reads here what the update check goes by.
''' </summary>
Public Class FrmAbout
    Private Sub FrmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LblVersion.Text = "גירסה: " & ProductInformation.ProductVersion
        LblCopyright.Text = ProductInformation.CopyrightText
    End Sub
End Class
