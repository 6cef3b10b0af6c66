' Brings an older Access schema up to date each time ApplyPendingMigrations runs. Each statement
' in a fixed list runs in its own Try with errors ignored, so a statement whose change is already
' present simply fails and the rest still run. The class keeps no record of which steps were
' applied. EnsureSettingsRow then makes sure SysOpt holds at least one row. If the connection
' cannot be opened, a right-to-left message is shown and nothing runs.
Imports System.Data.OleDb

Public Class DatabaseMigrationService
    Private ReadOnly _connectionString As String

    Public Sub New(connectionString As String)
        If String.IsNullOrWhiteSpace(connectionString) Then
            Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
        End If

        _connectionString = connectionString
    End Sub

    Public Sub ApplyPendingMigrations()
        Using connection As New OleDbConnection(_connectionString)
            Try
                connection.Open()
            Catch ex As Exception
                MessageBox.Show("לא ניתן לפתוח את החיבור לבסיס הנתונים" & vbCrLf & ex.Message, String.Empty, _
                                MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, _
                                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading)
                Return
            End Try

            For Each commandText As String In GetMigrationCommands()
                Try
                    Using command As New OleDbCommand(commandText, connection)
                        ' A failure here, such as a table or column that already exists or a view
                        ' already defined, is swallowed so the next statement still runs.
                        command.ExecuteNonQuery()
                    End Using
                Catch
                End Try
            Next

            EnsureSettingsRow(connection)
        End Using
    End Sub

    Private Function GetMigrationCommands() As List(Of String)
        ' Order matters. On a new database, CREATE TABLE SysOpt already includes NumberOfStikers,
        ' so the ALTER after it fails harmlessly. On an older one, the CREATE fails and the ALTER
        ' adds the column, which the UPDATE then sets to 1 where it is NULL. PINIQR selects
        ' Movies.BarcodeImg, so it must come after that column is added.
        Return New List(Of String) From {
            "ALTER TABLE Movies ALTER COLUMN movie_name TEXT(200)",
            "ALTER TABLE Movies ALTER COLUMN movie_id TEXT(100)",
            "ALTER TABLE Movies ALTER COLUMN rent_time TEXT(10)",
            "CREATE VIEW RentCount AS SELECT Movies.movie_id, Movies.movie_name, Count(Rents.movie_id) AS Total FROM Movies LEFT JOIN Rents ON Movies.movie_id = Rents.movie_id GROUP BY Movies.movie_id, Movies.movie_name",
            "CREATE TABLE SysOpt (rent_msg INT,sBackUp INT,AutoCodeForStu INT,AutoCodeForBook INT,DayNumber INT,Pay CURRENCY,NumberOfStikers INT)",
            "ALTER TABLE SysOpt ADD COLUMN NumberOfStikers INT",
            "ALTER TABLE Movies ADD COLUMN BarcodeImg OLEOBJECT",
            "UPDATE Movies SET BarcodeImg = NULL",
            "UPDATE SysOpt SET NumberOfStikers = 1 WHERE NumberOfStikers IS NULL",
            "CREATE VIEW PINIQR AS SELECT Customers.*, Rents.movie_id, Rents.movie_name, Rents.date_rent, Rents.date_return,Rents.executed_by,Rents.returned_by, Movies.rent_time,Movies.BarcodeImg FROM (Customers INNER JOIN Rents ON Customers.customer_id = Rents.customer_id) INNER JOIN Movies ON Rents.movie_id = Movies.movie_id"
        }
    End Function

    ''' <summary>
    ''' Any error, for example SysOpt being absent, is ignored.
    ''' </summary>
    Private Sub EnsureSettingsRow(connection As OleDbConnection)
        Try
            Dim rowCount As Integer

            Using command As New OleDbCommand("SELECT COUNT(*) FROM SysOpt", connection)
                rowCount = Convert.ToInt32(command.ExecuteScalar())
            End Using

            ' An existing row is left untouched, so settings are never reset here.
            If rowCount > 0 Then
                Return
            End If

            ' Defaults are all zero except NumberOfStikers, which is 1, matching the migration's
            ' UPDATE.
            Using command As New OleDbCommand("INSERT INTO SysOpt (rent_msg,sBackUp,AutoCodeForStu,AutoCodeForBook,DayNumber,Pay,NumberOfStikers) VALUES (0,0,0,0,0,0,1)", connection)
                command.ExecuteNonQuery()
            End Using
        Catch
        End Try
    End Sub
End Class
