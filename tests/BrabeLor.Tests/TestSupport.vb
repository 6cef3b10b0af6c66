Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the message boxes a test's code shows, so that no modal box hangs the run, and keeps
''' their texts. A WinForms timer on the test's thread ticks inside the box's own modal loop.
''' </summary>
Public NotInheritable Class MessageBoxes
    Implements IDisposable

    Private ReadOnly _timer As New Timer() With {.Interval = 50}
    Private ReadOnly _answers As New Queue(Of DialogResult)()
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
