''' <summary>
''' Plain property containers with no methods or logic, carrying library settings, chart points,
''' student records and bulk edits, book import rows, import counts and PDF label options between
''' other code. No class refers to another except through a caller, and none holds shared state.
''' Each value-type property keeps its default until a caller sets it: 0 for numbers, False for
''' Booleans and Color.Empty for the Color.
''' </summary>
Public Class LibrarySettings
  Public Property StoreName As String
  Public Property Address As String
  Public Property Phone As String
  Public Property Fax As String
  ''' <summary>
  ''' These four switches are Integers rather than Booleans, so the code that reads them decides
  ''' which values count as on.
  ''' </summary>
  Public Property RentMessage As Integer
  Public Property BackupEnabled As Integer
  Public Property AutoCodeForStudent As Integer
  Public Property AutoCodeForBook As Integer
  Public Property DefaultRentDays As Integer
  Public Property Payment As Decimal
  Public Property StickerCopies As Integer
End Class

Public Class InfoChartPoint
  Public Property Label As String
  Public Property Value As Integer
End Class

Public Class StudentBulkUpdate
  Public Property Street As String
  Public Property Town As String
  Public Property NumberOfMovies As String
  Public Property ClassName As String
  Public Property Payment As String
  ''' <summary>
  ''' This is nullable, unlike StudentDetails.EndDate, so a bulk update can carry no end date at
  ''' all, where a plain Date would read as 1 January 0001.
  ''' </summary>
  Public Property EndDate As Date?
  Public Property Memo As String
End Class

Public Class StudentDetails
  Public Property StudentId As Integer
  Public Property FirstName As String
  Public Property LastName As String
  Public Property IdentityNumber As String
  Public Property Street As String
  Public Property Town As String
  Public Property Email As String
  Public Property Phone As String
  Public Property Mobile As String
  Public Property DateIn As Date
  Public Property EndDate As Date
  Public Property NumberOfMovies As String
  Public Property Status As String
  Public Property Utilized As String
  Public Property ClassName As String
  Public Property Payment As String
  Public Property Memo As String
End Class

Public Class BookImportItem
  Public Property SourceRowNumber As Integer
  Public Property BookId As String
  Public Property Name As String
  Public Property Category As String
  Public Property BookType As String
  Public Property Actor As String
  Public Property Author As String
  Public Property Location As String
  Public Property Isbn As String
  ''' <summary>
  ''' As an Integer, an imported row whose year is never assigned reads as 0 rather than empty.
  ''' </summary>
  Public Property PublishYear As Integer
  Public Property Summary As String
  Public Property Illustrator As String
End Class

Public Class ImportResult
  Public Property ImportedCount As Integer
End Class

Public Class InternetLibraryCatalogResult
  Public Property Books As DataTable
  ''' <summary>
  ''' This is kept apart from the rows of Books, so it need not match Books.Rows.Count.
  ''' </summary>
  Public Property BooksWithIsbnCount As Integer
End Class

Public Class PhoneTransferCounts
  Public Property TransferCount As Integer
  Public Property NormalizationCount As Integer
End Class

Public Class PdfUserSettings
  Public Property DrawBorder As Boolean
  Public Property VerticalOffset As Decimal
  Public Property HighlightColor As Color
End Class

Public Class StudentLabelItem
  ''' <summary>
  ''' These names are Hebrew identifiers, and any binding or lookup by property name must use these
  ''' exact spellings.
  ''' </summary>
  Public Property קוד_תלמיד As String
  Public Property שם_תלמיד As String
  Public Property כיתה As String
  Public Property תעודת_זהות As String
  Public Property תאריך_סיום As String
End Class

Public Class StudentLabelPdfOptions
  ''' <summary>
  ''' Options that are never set stay at 0, False or Nothing.
  ''' </summary>
  Public Property CopiesPerLabel As Integer
  Public Property SkipLabelsFirstPage As Integer
  Public Property VerticalOffset As Decimal
  Public Property DrawBorder As Boolean
  Public Property ShowClass As Boolean
  Public Property ShowIdentityNumber As Boolean
  Public Property StoreName As String
  Public Property OutputFilePath As String
End Class
