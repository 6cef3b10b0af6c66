' Maintains the Access database file at AppConfiguration.DatabasePath. CompactDatabase has JRO
' write a compacted copy to Temp.mdb in the application directory, then replaces the original with
' it. ChangePassword first proves the old password with an OLE DB connection, then has DAO set the
' new one. Both methods show any exception in a message box instead of throwing.
Imports System.Data.OleDb
Imports System.IO

Public Class DatabaseMaintenanceService
    Public Sub CompactDatabase()
        Dim tempDatabasePath As String = Path.Combine(AppConfiguration.ApplicationDirectory, "Temp.mdb")

        Try
            ' A leftover temp file from an earlier run is removed, because JRO needs a destination
            ' that does not exist yet.
            If File.Exists(tempDatabasePath) Then
                File.Delete(tempDatabasePath)
            End If

            Dim jetEngine As New JRO.JetEngine()
            jetEngine.CompactDatabase(
                BuildAccessConnectionString(AppConfiguration.DatabasePath, AppConfiguration.AccessDatabasePassword),
                "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & tempDatabasePath & ";Jet OLEDB:Encrypt Database=False")

            ' The original file is deleted only once a compacted copy is on disk.
            If Not File.Exists(tempDatabasePath) Then
                Throw New IOException("קובץ מסד הנתונים הדחוס לא נוצר.")
            End If

            File.Delete(AppConfiguration.DatabasePath)
            File.Move(tempDatabasePath, AppConfiguration.DatabasePath)
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub ChangePassword(oldPassword As String, newPassword As String)
        Try
            Dim oldConnectionString As String = BuildAccessConnectionString(AppConfiguration.DatabasePath, oldPassword)
            ' Opening throws on a wrong old password, so the DAO step below is skipped.
            Using connection As New OleDbConnection(oldConnectionString)
                connection.Open()
            End Using

            Dim dbEngine As New DAO.DBEngine()
            ' The database is opened exclusive and writable, which DAO requires before
            ' NewPassword.
            Dim database As DAO.Database = dbEngine.Workspaces(0).OpenDatabase(AppConfiguration.DatabasePath, True, False, ";pwd=" & oldPassword)
            database.NewPassword(oldPassword, newPassword)
            database.Close()
        Catch ex As Exception
            UiHelpers.MSG(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Function BuildAccessConnectionString(databasePath As String, password As String) As String
        Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & databasePath & ";Persist Security Info=False;"

        ' An empty or Nothing password leaves the password keyword out, for unprotected files.
        If Not String.IsNullOrEmpty(password) Then
            connectionString &= "Jet OLEDB:Database Password=" & password
        End If

        Return connectionString
    End Function
End Class
