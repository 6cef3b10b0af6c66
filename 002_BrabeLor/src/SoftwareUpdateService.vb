' Reads one status row, holding version, messages and maintenance flag, from a MySQL table into
' SoftwareUpdateInfo. MySQL failures are rethrown as UpdateServerUnavailableException so callers
' can handle an unreachable update server separately.
Imports System.Data.Common
Imports System.Threading
Imports System.Threading.Tasks
Imports MySql.Data.MySqlClient

Public Class SoftwareUpdateService
    Private ReadOnly _connectionString as String

    Public Sub New(connectionString as String)
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור לשרת העדכונים.", NameOf(connectionString))
        End If

        Me._connectionString = connectionString
    End Sub

    ''' <summary>
    ''' Returns Nothing when the table has no rows.
    ''' </summary>
    Public Async Function GetInfoAsync(cancellationToken as CancellationToken) as Task(Of SoftwareUpdateInfo)
        Try
            Using connection as New MySqlConnection(Me._connectionString)
                Await connection.OpenAsync(cancellationToken)
                Using command as New MySqlCommand("SELECT version, Messages, maintenance FROM tbl_software LIMIT 1", connection)
                    ' Caps the query at 10 seconds.
                    command.CommandTimeout = 10

                    Using reader as DbDataReader = Await command.ExecuteReaderAsync(cancellationToken)
                        If Not reader.Read() Then
                            Return Nothing
                        End If

                        Return New SoftwareUpdateInfo() With {
                            .Version = Convert.ToString(reader("version")),
                            .Messages = Convert.ToString(reader("Messages")),
                            .Maintenance = Convert.ToInt32(reader("maintenance"))
                        }
                    End Using
                End Using
            End Using
        Catch ex as MySqlException
            ' Only MySqlException is wrapped; cancellation and conversion errors, such as a DBNull
            ' maintenance value failing Convert.ToInt32, propagate unchanged.
            Throw New UpdateServerUnavailableException("לא ניתן להתחבר לשרת העדכונים.", ex)
        End Try
    End Function
End Class

Public Class UpdateServerUnavailableException
    Inherits Exception

    Public Sub New(message as String, innerException as Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
