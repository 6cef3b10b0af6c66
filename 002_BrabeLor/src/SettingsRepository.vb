' Loads and saves the program's settings from the Store and SysOpt tables of an OLE DB database
' into a LibrarySettings object. Load and Save each open one connection and run the Store step
' before the SysOpt step, while UpdateRentMessage changes one option alone. Reads turn nulls into
' empty strings or zeros, so missing data yields defaults rather than errors.
Imports System.Data.OleDb

Public Class SettingsRepository
  Private ReadOnly _connectionString As String

  Public Sub New(ByVal connectionString As String)
    If String.IsNullOrWhiteSpace(connectionString) Then
      Throw New ArgumentException("לא הוגדרה מחרוזת חיבור למסד הנתונים.", NameOf(connectionString))
    End If
    _connectionString = connectionString
  End Sub

  ''' <summary>
  ''' If a table has no rows, its loader returns early and leaves the values LibrarySettings was
  ''' constructed with.
  ''' </summary>
  Public Function Load() As LibrarySettings
    Dim settings As New LibrarySettings()

    Using connection As New OleDbConnection(_connectionString)
      connection.Open()
      LoadStore(connection, settings)
      LoadSystemOptions(connection, settings)
    End Using

    Return settings
  End Function

  ''' <summary>
  ''' Writes four of the seven SysOpt values that Load reads; the backup and auto-code values are
  ''' left untouched.
  ''' </summary>
  Public Sub Save(ByVal settings As LibrarySettings)
    If settings Is Nothing Then
      Throw New ArgumentNullException(NameOf(settings))
    End If

    Using connection As New OleDbConnection(_connectionString)
      connection.Open()
      SaveStore(connection, settings)
      SaveSystemOptions(connection, settings)
    End Using
  End Sub

  ''' <summary>
  ''' Has no WHERE clause, so it sets rent_msg on every SysOpt row.
  ''' </summary>
  Public Sub UpdateRentMessage(ByVal value As Integer)
    Using connection As New OleDbConnection(_connectionString)
      connection.Open()
      Using command As New OleDbCommand("UPDATE SysOpt SET rent_msg = ?", connection)
        command.Parameters.Add("?", OleDbType.Integer).Value = value
        command.ExecuteNonQuery()
      End Using
    End Using
  End Sub

  Private Sub LoadStore(ByVal connection As OleDbConnection, ByVal settings As LibrarySettings)
    ' Only the first row is read, and TOP 1 with no ORDER BY does not fix which row that is.
    Using command As New OleDbCommand("SELECT TOP 1 * FROM Store", connection)
      Using reader As OleDbDataReader = command.ExecuteReader()
        If Not reader.Read() Then
          Return
        End If

        settings.StoreName = ReadText(reader("store_name"))
        settings.Address = ReadText(reader("address"))
        settings.Phone = ReadText(reader("phone"))
        settings.Fax = ReadText(reader("fax"))
      End Using
    End Using
  End Sub

  Private Sub LoadSystemOptions(ByVal connection As OleDbConnection, ByVal settings As LibrarySettings)
    Using command As New OleDbCommand("SELECT TOP 1 * FROM SysOpt", connection)
      Using reader As OleDbDataReader = command.ExecuteReader()
        If Not reader.Read() Then
          Return
        End If

        settings.RentMessage = ReadInteger(reader("rent_msg"))
        settings.BackupEnabled = ReadInteger(reader("sBackUp"))
        settings.AutoCodeForStudent = ReadInteger(reader("AutoCodeForStu"))
        settings.AutoCodeForBook = ReadInteger(reader("AutoCodeForBook"))
        settings.DefaultRentDays = ReadInteger(reader("DayNumber"))
        settings.Payment = ReadPayment(reader("Pay"))
        settings.StickerCopies = ReadInteger(reader("NumberOfStikers"))
      End Using
    End Using
  End Sub

  ''' <summary>
  ''' Counts rows first to choose between UPDATE and INSERT, so the table ends with at least one
  ''' row. The UPDATE has no WHERE and rewrites every Store row, and null fields are saved as empty
  ''' strings.
  ''' </summary>
  Private Sub SaveStore(ByVal connection As OleDbConnection, ByVal settings As LibrarySettings)
    ' Insert or update the Store row
    Dim storeExists As Boolean
    Using command As New OleDbCommand("SELECT COUNT(*) FROM Store", connection)
      storeExists = Convert.ToInt32(command.ExecuteScalar()) > 0
    End Using

    Dim sql As String
    If storeExists Then
      sql = "UPDATE Store SET store_name = ?, address = ?, phone = ?, fax = ?"
    Else
      sql = "INSERT INTO Store (store_name, address, phone, fax) VALUES (?, ?, ?, ?)"
    End If

    Using command As New OleDbCommand(sql, connection)
      command.Parameters.AddWithValue("?", If(settings.StoreName, String.Empty).Trim())
      command.Parameters.AddWithValue("?", If(settings.Address, String.Empty).Trim())
      command.Parameters.AddWithValue("?", If(settings.Phone, String.Empty).Trim())
      command.Parameters.AddWithValue("?", If(settings.Fax, String.Empty).Trim())
      command.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Only updates, so with no SysOpt row present nothing is written. Pay is bound as Currency
  ''' explicitly, while the other values take their OLE DB type from AddWithValue.
  ''' </summary>
  Private Sub SaveSystemOptions(ByVal connection As OleDbConnection, ByVal settings As LibrarySettings)
    Using command As New OleDbCommand("UPDATE SysOpt SET rent_msg = ?, DayNumber = ?, Pay = ?, NumberOfStikers = ?", connection)
      command.Parameters.AddWithValue("?", settings.RentMessage)
      command.Parameters.AddWithValue("?", settings.DefaultRentDays)
      command.Parameters.Add("?", OleDbType.Currency).Value = settings.Payment
      command.Parameters.AddWithValue("?", settings.StickerCopies)
      command.ExecuteNonQuery()
    End Using
  End Sub

  Private Function ReadText(ByVal value As Object) As String
    If value Is Nothing OrElse value Is DBNull.Value Then
      Return String.Empty
    End If
    Return value.ToString()
  End Function

  ''' <summary>
  ''' Accepts null (0), Boolean (True is 1, False is 0), text holding an integer, and otherwise any
  ''' value Convert.ToInt32 accepts. For example, a Double 3.6 fails TryParse on "3.6" and then
  ''' converts to 4. Values Convert.ToInt32 cannot convert throw.
  ''' </summary>
  Private Function ReadInteger(ByVal value As Object) As Integer
    If value Is Nothing OrElse value Is DBNull.Value Then
      Return 0
    End If
    If TypeOf value Is Boolean Then
      Return If(CBool(value), 1, 0)
    End If
    Dim parsed As Integer
    If Integer.TryParse(value.ToString(), parsed) Then
      Return parsed
    End If
    Return Convert.ToInt32(value)
  End Function

  ''' <summary>
  ''' Returns 0 whenever PaymentValueService.TryParse reports failure, so an unreadable Pay never
  ''' stops Load.
  ''' </summary>
  Private Function ReadPayment(ByVal value As Object) As Decimal
    Dim paymentValue As Decimal
    If PaymentValueService.TryParse(value, paymentValue) Then
      Return paymentValue
    End If
    Return 0D
  End Function
End Class
