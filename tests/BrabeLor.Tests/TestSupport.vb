Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: FinalizersBeforeEachTest>

''' <summary>
''' Mono runs finalizers on a thread of their own. A Form, or the Fonts of a form, finalized there
''' works on GDI+ while the test's thread does, which now and then corrupts libgdiplus's heap: the
''' runner dies, or hangs in Mono's crash report. Before each test, the finalizers of what the tests
''' before it left run while this thread waits.
''' </summary>
<AttributeUsage(AttributeTargets.Assembly)>
Public NotInheritable Class FinalizersBeforeEachTestAttribute
    Inherits Sdk.BeforeAfterTestAttribute

    Public Overrides Sub Before(methodUnderTest As MethodInfo)
        RunFinalizers()
    End Sub

    ''' <summary>
    ''' Two passes: what the first pass's finalizers let go of is finalized in the second, while
    ''' this thread still waits.
    ''' </summary>
    Public Shared Sub RunFinalizers()
        For pass = 1 To 2
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Next
    End Sub
End Class

''' <summary>
''' Answers the message boxes a test's code shows, so that no modal box hangs the run, and keeps
''' their texts. A WinForms timer on the test's thread ticks inside the box's own modal loop.
''' </summary>
Public NotInheritable Class MessageBoxes
    Implements IDisposable

    Private ReadOnly _timer As New Timer() With {.Interval = 50}
    Private ReadOnly _answers As New Queue(Of DialogResult)()
    Private ReadOnly _closed As New List(Of Form)()
    Public ReadOnly Texts As New List(Of String)()

    ''' <summary>Each box gets the next answer; when they run out, OK (or Yes).</summary>
    Public Sub New(ParamArray answers As DialogResult())
        For Each answer In answers
            _answers.Enqueue(answer)
        Next
        AddHandler _timer.Tick, AddressOf CloseOpenBoxes
        _timer.Start()
    End Sub

    Private Sub CloseOpenBoxes(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
            If Not box.Visible Then Continue For
            Dim textField = box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Texts.Add(CStr(textField.GetValue(box)))
            Dim answer = If(_answers.Count > 0, _answers.Dequeue(), DialogResult.OK)
            box.DialogResult = answer
            box.Close()
            _closed.Add(box)
        Next
    End Sub

    Public ReadOnly Property Last As String
        Get
            Return Texts.LastOrDefault()
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Stop()
        _timer.Dispose()
        ' Mono's MessageBox.Show leaves its form undisposed, and its finalizer lays out the box's
        ' owner on the finalizer thread: the boxes are disposed here, on the test's thread.
        For Each box In _closed
            box.Dispose()
        Next
    End Sub
End Class

''' <summary>
''' The program folder of the tests (BrabeLor.exe and its files are copied beside them).
''' </summary>
Public Module TestFolder
    Public Function PathOf(fileName As String) As String
        Return Path.Combine(AppConfiguration.ApplicationDirectory, fileName)
    End Function
End Module

''' <summary>
''' Each test that touches the database starts from a new one: the file is deleted, and the Jet
''' stand-in creates it again from Alretix.sql on the next connection, as the installer would.
''' </summary>
Public Module TestDatabase
    Public Sub Reset()
        If File.Exists(AppConfiguration.DatabasePath) Then File.Delete(AppConfiguration.DatabasePath)
    End Sub
End Module
