''' <summary>
''' Creates one shared instance of each session, authorization, repository and service object when
''' the module is first used, and wires them to the paths and connection strings in
''' AppConfiguration. Field initializers run in declaration order, so an object that is passed to a
''' later constructor must be declared above it. CurrentUserSession and LibraryOptionsState hold
''' in-memory copies of the logged-in user and of the library settings, and each is filled by
''' copying from a record. The preference modules read and write single keys through SettingsIni,
''' falling back to defaults when a stored value is missing or invalid.
''' </summary>
Public Module AppServices

    ''' <summary>
    ''' The field is ReadOnly, so this one session object lives for the whole run; SetCurrentUser
    ''' changes its values in place, which means Authorization always sees the user who is currently
    ''' logged in.
    ''' </summary>
    Public ReadOnly CurrentUser As New CurrentUserSession()
    ''' <summary>
    ''' This must come after CurrentUser, because initializers run top to bottom; if the order were
    ''' swapped, Authorization would receive Nothing.
    ''' </summary>
    Public ReadOnly Authorization As New AuthorizationService(CurrentUser)
    Public ReadOnly FormRefresh As New FormRefreshCoordinator()
    Public ReadOnly InternetLibraryImport As New InternetLibraryImportState()
    Public ReadOnly HebrewSmartSearch As New HebrewSmartSearchService()
    Public ReadOnly DatabaseMaintenance As New DatabaseMaintenanceService()
    Public ReadOnly DatabaseMigrations As New DatabaseMigrationService(AppConfiguration.AccessConnectionString)
    Public ReadOnly BarcodeQueue As New BarcodeQueueService()
    Public ReadOnly Backup As New BackupService()
    Public ReadOnly ImportFiles As New ImportFileService()
    Public ReadOnly CsvExporter As New CsvExportService()
    Public ReadOnly SpreadsheetExporter As New SpreadsheetExportService()
    Public ReadOnly SoftwareUpdates As New SoftwareUpdateService(AppConfiguration.InternetConnectionString)
    Public ReadOnly StudentLabelPdf As New StudentLabelPdfService()
    Public ReadOnly BookLabelPdf As New BookLabelPdfService()
    ''' <summary>
    ''' SettingsIni and PdfIni are separate instances, each bound to its own file, so their sections
    ''' and keys never mix.
    ''' </summary>
    Public ReadOnly SettingsIni As New IniSettingsService(AppConfiguration.SettingsFilePath)
    Public ReadOnly PdfIni As New IniSettingsService(AppConfiguration.PdfSettingsFilePath)
    ''' <summary>
    ''' PdfIni must be declared above this line for the same initialization-order reason as
    ''' Authorization.
    ''' </summary>
    Public ReadOnly PdfSettings As New PdfSettingsService(PdfIni)
    Public ReadOnly BookData As New BookRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly InternetLibraryData As New InternetLibraryRepository(AppConfiguration.InternetConnectionString)
    Public ReadOnly StudentData As New StudentRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly RentData As New RentRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly OrderData As New OrderRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly InfoData As New InfoRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly DashboardData As New DashboardRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly ReportData As New ReportRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly UserData As New UserRepository(AppConfiguration.AccessConnectionString)
    Public ReadOnly SettingsData As New SettingsRepository(AppConfiguration.AccessConnectionString)
    ''' <summary>
    ''' Every property starts at its default value until LibraryOptionsState.Load or Apply is
    ''' called.
    ''' </summary>
    Public ReadOnly LibraryOptions As New LibraryOptionsState()

End Module

Public Module AppConfiguration

    Public Const AccessDatabasePassword As String = "YOUR_DB_PASSWORD"

    ''' <summary>
    ''' All later paths are built from this directory, and each one depends on a field declared
    ''' above it, such as LogoFilePath depending on LogoDirectory.
    ''' </summary>
    Public ReadOnly ApplicationDirectory As String = Application.StartupPath
    Public ReadOnly DatabasePath As String = System.IO.Path.Combine(ApplicationDirectory, "Alretix.mdb")
    Public ReadOnly SettingsFilePath As String = System.IO.Path.Combine(ApplicationDirectory, "Settings.ini")
    Public ReadOnly PdfSettingsFilePath As String = System.IO.Path.Combine(ApplicationDirectory, "PdfSeting.INI")
    Public ReadOnly LogoDirectory As String = System.IO.Path.Combine(ApplicationDirectory, "LOGO")
    Public ReadOnly LogoFilePath As String = System.IO.Path.Combine(LogoDirectory, "logo.png")
    Public ReadOnly BackupDirectory As String = System.IO.Path.Combine(ApplicationDirectory, "BACKUP")

    ''' <summary>
    ''' The connection string is built by concatenation from DatabasePath and the password constant,
    ''' and it uses the Jet 4.0 OLE DB provider, which is available only to 32-bit processes.
    ''' </summary>
    Public ReadOnly AccessConnectionString As String =
        "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabasePath & " ;Persist Security Info=False;Jet OLEDB:Database Password = " & AccessDatabasePassword

    ''' <summary>
    ''' This uses MySQL-style keywords and the utf8mb4 charset, and it is shared by
    ''' InternetLibraryData and SoftwareUpdates.
    ''' </summary>
    Public ReadOnly InternetConnectionString As String =
        "Server=library-db.example;Database=library_books;Uid=YOUR_DB_USER;Pwd=YOUR_DB_PASSWORD;Charset=utf8mb4;"

    ''' <summary>
    ''' The update zip FrmCheckUpdate hands to AlretixUpdater; it lives on the maker's site, beside the
    ''' update information that InternetConnectionString reads.
    ''' </summary>
    Public Const UpdateZipUrl As String = "http://www.softhouse.example/latest.zip"

End Module

''' <summary>
''' Holds a copy of the logged-in user's identity and permission flags, not a reference to the
''' UserDetails record it came from.
''' </summary>
Public Class CurrentUserSession

    Public Property UserId As Integer
    Public Property UserName As String
    Public Property Password As String

    Public Property IsAdmin As Boolean
    Public Property CanAddBooks As Boolean
    Public Property CanEditBooks As Boolean
    Public Property CanAddStudents As Boolean
    Public Property CanEditStudents As Boolean
    Public Property CanRentBooks As Boolean
    Public Property CanReturnBooks As Boolean

    ''' <summary>
    ''' Every field is copied one by one, so a new permission added to UserDetails must also be
    ''' added here. A null user throws before any assignment, so the session is never left half
    ''' updated.
    ''' </summary>
    Public Sub SetCurrentUser(user As UserDetails)
        If user Is Nothing Then Throw New ArgumentNullException(NameOf(user))

        UserId = user.UserId
        UserName = user.UserName
        Password = user.Password
        IsAdmin = user.IsAdmin
        CanAddBooks = user.CanAddBooks
        CanEditBooks = user.CanEditBooks
        CanAddStudents = user.CanAddStudents
        CanEditStudents = user.CanEditStudents
        CanRentBooks = user.CanRentBooks
        CanReturnBooks = user.CanReturnBooks
    End Sub

End Class

Public Class LibraryOptionsState

    Public Property StoreName As String
    Public Property Address As String
    Public Property Phone As String
    Public Property Fax As String

    ''' <summary>
    ''' These are stored as Integer rather than Boolean to mirror LibrarySettings, and values other
    ''' than 0 or 1 pass through unchanged.
    ''' </summary>
    Public Property RentMessage As Integer
    Public Property BackupEnabled As Integer
    Public Property AutoCodeForStudent As Integer
    Public Property AutoCodeForBook As Integer
    Public Property DefaultRentDays As Integer
    Public Property Payment As Decimal
    Public Property StickerCopies As Integer

    ''' <summary>
    ''' Any failure, including SettingsData.Load returning Nothing (which Apply rejects), is shown
    ''' in a right-to-left Hebrew message box and then swallowed. In that case the properties keep
    ''' their previous values and the caller is not told.
    ''' </summary>
    Public Sub [Load]()
        Try
            Apply(SettingsData.Load())
        Catch ex As Exception
            MessageBox.Show(
                "שגיאה בטעינת הגדרות המערכת: " & ex.Message,
                String.Empty,
                MessageBoxButtons.OK,
                MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button1,
                MessageBoxOptions.RightAlign Or MessageBoxOptions.RtlReading
            )
        End Try
    End Sub

    ''' <summary>
    ''' Copies each field from the settings record and rejects a null argument before changing
    ''' anything.
    ''' </summary>
    Public Sub Apply(settings As LibrarySettings)
        If settings Is Nothing Then Throw New ArgumentNullException(NameOf(settings))

        StoreName = settings.StoreName
        Address = settings.Address
        Phone = settings.Phone
        Fax = settings.Fax

        RentMessage = settings.RentMessage
        BackupEnabled = settings.BackupEnabled
        AutoCodeForStudent = settings.AutoCodeForStudent
        AutoCodeForBook = settings.AutoCodeForBook
        DefaultRentDays = settings.DefaultRentDays
        Payment = settings.Payment
        StickerCopies = settings.StickerCopies
    End Sub

End Class

Public Class InternetLibraryImportState

    ''' <summary>
    ''' The property is read-only, so the DataTable instance itself never changes; callers add,
    ''' clear or edit its rows and columns in place.
    ''' </summary>
    Public ReadOnly Property Items As New DataTable()

End Class

Public Module UpdateCheckPreferences

    Public Const DefaultIntervalHours As Integer = 6
    Public Const MinimumIntervalHours As Integer = 1
    Public Const MaximumIntervalHours As Integer = 168

    Private Const SettingsSection As String = "Settings"
    Private Const IntervalKey As String = "UpdateCheckHours"

    ''' <summary>
    ''' A stored value is used only if it parses as an integer and falls within 1 to 168 inclusive.
    ''' For example, a missing key gives "6" and returns 6, "24" returns 24, and "0", "200" or "abc"
    ''' all return 6.
    ''' </summary>
    Public Function LoadIntervalHours() As Integer
        Dim rawValue As String = SettingsIni.Read(
            SettingsSection,
            IntervalKey,
            DefaultIntervalHours.ToString()
        )

        Dim intervalHours As Integer
        If Integer.TryParse(rawValue, intervalHours) AndAlso
           intervalHours >= MinimumIntervalHours AndAlso
           intervalHours <= MaximumIntervalHours Then
            Return intervalHours
        End If

        Return DefaultIntervalHours
    End Function

    ''' <summary>
    ''' The range is checked before anything is written, so an out-of-range value never reaches the
    ''' file.
    ''' </summary>
    Public Sub SaveIntervalHours(intervalHours As Integer)
        If intervalHours < MinimumIntervalHours OrElse intervalHours > MaximumIntervalHours Then
            Throw New ArgumentOutOfRangeException(NameOf(intervalHours))
        End If

        ' Write reports failure through its Boolean result, and that failure is turned into an
        ' exception here.
        If Not SettingsIni.Write(
            SettingsSection,
            IntervalKey,
            intervalHours.ToString()
        ) Then
            Throw New InvalidOperationException("לא ניתן לשמור את מרווח בדיקת העדכונים.")
        End If
    End Sub

End Module

Public Module StudentMessagePreferences

    Private Const SettingsSection As String = "Students"

    Private Const SuppressSuccessMessagesKey As String = "SuppressSuccessMessages"

    Public Function LoadSuppressSuccessMessages() As Boolean
        Dim rawValue As String = SettingsIni.Read(
            SettingsSection,
            SuppressSuccessMessagesKey,
            "0"
        )

        ' Only "1" or "true" in any letter case count as on; any other text, such as "yes", reads
        ' as off.
        Return rawValue = "1" OrElse rawValue.Equals("true", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub SaveSuppressSuccessMessages(suppressMessages As Boolean)
        ' Writes "1" or "0", both of which LoadSuppressSuccessMessages reads back correctly.
        Dim value As String = If(suppressMessages, "1", "0")
        If Not SettingsIni.Write(
            SettingsSection,
            SuppressSuccessMessagesKey,
            value
        ) Then
            Throw New InvalidOperationException("לא ניתן לשמור את הגדרת הודעות ההצלחה לתלמידים.")
        End If
    End Sub

End Module

Public Module BookMessagePreferences

    ''' <summary>
    ''' This uses the same key name as StudentMessagePreferences but under a different section, so
    ''' the book and student settings stay independent.
    ''' </summary>
    Private Const SettingsSection As String = "Books"

    Private Const SuppressSuccessMessagesKey As String = "SuppressSuccessMessages"
    Private Const SuppressRentSuccessMessageKey As String = "SuppressRentSuccessMessage"
    Private Const SuppressReturnSuccessMessageKey As String = "SuppressReturnSuccessMessage"

    Public Function LoadSuppressSuccessMessages() As Boolean
        Dim rawValue As String = SettingsIni.Read(
            SettingsSection,
            SuppressSuccessMessagesKey,
            "0"
        )

        ' The parsing rule is the same as for students: "1" or "true" in any case means on.
        Return rawValue = "1" OrElse rawValue.Equals("true", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub SaveSuppressSuccessMessages(suppressMessages As Boolean)
        Dim value As String = If(suppressMessages, "1", "0")
        If Not SettingsIni.Write(
            SettingsSection,
            SuppressSuccessMessagesKey,
            value
        ) Then
            Throw New InvalidOperationException("לא ניתן לשמור את הגדרת הודעות ההצלחה לכותרות.")
        End If
    End Sub

    ''' <summary>
    ''' The rent message has its own key, so it can be suppressed even while the general book
    ''' success messages stay on.
    ''' </summary>
    Public Function LoadSuppressRentSuccessMessage() As Boolean
        Dim rawValue As String = SettingsIni.Read(
            SettingsSection,
            SuppressRentSuccessMessageKey,
            "0"
        )

        Return rawValue = "1" OrElse rawValue.Equals("true", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub SaveSuppressRentSuccessMessage(suppressMessage As Boolean)
        Dim value As String = If(suppressMessage, "1", "0")
        If Not SettingsIni.Write(
            SettingsSection,
            SuppressRentSuccessMessageKey,
            value
        ) Then
            Throw New InvalidOperationException("לא ניתן לשמור את הגדרת הודעת הצלחת ההשאלה.")
        End If
    End Sub

    ''' <summary>
    ''' The return message uses a third key that works independently of the other two, and it falls
    ''' back to "0" (off) when the key is missing.
    ''' </summary>
    Public Function LoadSuppressReturnSuccessMessage() As Boolean
        Dim rawValue As String = SettingsIni.Read(
            SettingsSection,
            SuppressReturnSuccessMessageKey,
            "0"
        )

        Return rawValue = "1" OrElse rawValue.Equals("true", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub SaveSuppressReturnSuccessMessage(suppressMessage As Boolean)
        ' As with the other flags, "1" means suppress and "0" means show, and a failed write
        ' raises InvalidOperationException.
        Dim value As String = If(suppressMessage, "1", "0")
        If Not SettingsIni.Write(
            SettingsSection,
            SuppressReturnSuccessMessageKey,
            value
        ) Then
            Throw New InvalidOperationException("Cannot save the book return success message preference.")
        End If
    End Sub

End Module
