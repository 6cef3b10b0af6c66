' Stands in for Crystal Reports 13's CrystalDecisions.CrystalReports.Engine: ReportDocument, ReportClass
' and the report-definition objects BrabeLor reaches. Nothing is laid out on paper: a report keeps
' the .rpt it was loaded from, the table it prints, its parameter values and its text objects, and
' CrystalReportViewer shows them plainly.
Imports System.ComponentModel
Imports System.IO

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>
    ''' A report loaded from a .rpt file. The designs can't be had (the program ships blank .rpt
    ''' placeholders), so Load only needs the file to exist; what the report shows is what the code
    ''' gives it.
    ''' </summary>
    Public Class ReportDocument
        Inherits Component

        Private _fileName As String
        Private _dataSource As DataTable
        Private ReadOnly _parameters As New List(Of KeyValuePair(Of String, Object))()
        Private ReadOnly _reportDefinition As New ReportDefinition()

        ''' <summary>
        ''' Fails as Crystal does when the file is missing, so a report that was not installed beside
        ''' the program shows its error instead of an empty window.
        ''' </summary>
        Public Sub Load(filename As String)
            If Not File.Exists(filename) Then Throw New FileNotFoundException("Load report failed: " & filename, filename)
            _fileName = filename
        End Sub

        Public Sub SetDataSource(dataTable As DataTable)
            _dataSource = dataTable
        End Sub

        ''' <summary>
        ''' A value set again under the same name replaces the first one and keeps its place.
        ''' </summary>
        Public Sub SetParameterValue(name As String, val As Object)
            Dim index = _parameters.FindIndex(Function(p) String.Equals(p.Key, name, StringComparison.OrdinalIgnoreCase))
            Dim parameter = New KeyValuePair(Of String, Object)(name, val)
            If index < 0 Then
                _parameters.Add(parameter)
            Else
                _parameters(index) = parameter
            End If
        End Sub

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                Return _reportDefinition
            End Get
        End Property

        ''' <summary>
        ''' Lets go of the data and the values; the report can be loaded again afterwards.
        ''' </summary>
        Public Sub Close()
            _fileName = Nothing
            _dataSource = Nothing
            _parameters.Clear()
            _reportDefinition.Clear()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>The name the viewer shows: the .rpt file's name without its extension.</summary>
        Friend Overridable ReadOnly Property Title As String
            Get
                If _fileName Is Nothing Then Return ""
                Return Path.GetFileNameWithoutExtension(_fileName)
            End Get
        End Property

        Friend ReadOnly Property DataSource As DataTable
            Get
                Return _dataSource
            End Get
        End Property

        Friend ReadOnly Property ParameterValues As IList(Of KeyValuePair(Of String, Object))
            Get
                Return _parameters
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The base of a typed report (RptRents and the rest), which names its .rpt through
    ''' ResourceName; until a file is loaded the viewer shows that name.
    ''' </summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String

        Friend Overrides ReadOnly Property Title As String
            Get
                Dim loadedTitle = MyBase.Title
                If loadedTitle <> "" OrElse ResourceName Is Nothing Then Return loadedTitle
                Return Path.GetFileNameWithoutExtension(ResourceName)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The sections of a report. The blank design lists none, so a section is made the first time
    ''' the code asks for it by name, and keeps what is set in it for the report's life.
    ''' </summary>
    Public Class ReportDefinition
        Private ReadOnly _sections As New Sections()

        Public ReadOnly Property Sections As Sections
            Get
                Return _sections
            End Get
        End Property

        ''' <summary>The text objects of every section, in the order they were first asked for.</summary>
        Friend Function TextObjects() As IEnumerable(Of TextObject)
            Return _sections.All.SelectMany(Function(s) s.ReportObjects.All.OfType(Of TextObject)())
        End Function

        Friend Sub Clear()
            _sections.All.Clear()
        End Sub
    End Class

    Public Class Sections
        Friend ReadOnly All As New List(Of Section)()

        Default Public ReadOnly Property Item(name As String) As Section
            Get
                Dim found = All.Find(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then
                    found = New Section(name)
                    All.Add(found)
                End If
                Return found
            End Get
        End Property
    End Class

    Public Class Section
        Friend ReadOnly Name As String
        Private ReadOnly _reportObjects As New ReportObjects()

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property ReportObjects As ReportObjects
            Get
                Return _reportObjects
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The objects of a section. The ones the code reaches are text objects (a title it rewrites),
    ''' so an object asked for by a name not yet seen is made as an empty TextObject.
    ''' </summary>
    Public Class ReportObjects
        Friend ReadOnly All As New List(Of ReportObject)()

        Default Public ReadOnly Property Item(name As String) As ReportObject
            Get
                Dim found = All.Find(Function(o) String.Equals(o.Name, name, StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then
                    found = New TextObject(name)
                    All.Add(found)
                End If
                Return found
            End Get
        End Property
    End Class

    Public MustInherit Class ReportObject
        Friend ReadOnly Name As String

        Friend Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class TextObject
        Inherits ReportObject

        Friend Sub New(name As String)
            MyBase.New(name)
        End Sub

        Public Property Text As String = ""
    End Class

End Namespace
