Imports System.IO

''' <summary>
''' FrmFamilyNames as FrmStudent1 opens it (Ctrl+Shift+S): a full name kept in one field is split
''' into family and first name, with the do-not-split list.
''' </summary>
Public Class PageFamilyNamesTests
    Inherits PageTestBase

    <Fact>
    Public Sub SplitsTheChosenFullNamesKeepingListedFamilyNamesWhole()
        FreshStart()
        ' 101 holds a full name with a two-word family name in one field, and 102 holds a plain
        ' two-word name. 103 is already split and must come through unchanged.
        AddStudent(101, "יוסף בן דוד", "")
        AddStudent(102, "נועה לוי", "")
        AddStudent(103, "דן", "כהן")
        Dim listFile = Path.Combine(AppConfiguration.ApplicationDirectory, "שמות_משפחה_לא_להפרדה.txt")
        ' The do-not-split list file is deleted, so afterwards it holds only the entry added
        ' below.
        If File.Exists(listFile) Then File.Delete(listFile)
        Dim page = OpenPage(Of FrmStudent1)(Sub(m) m.BtnStudents.PerformClick())
        Dim boxTexts As New List(Of String)
        Dim searched As (Integer, Boolean)

        ' The queued answers are given to the message boxes in the order they appear during the
        ' dialog's steps.
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.OK, DialogResult.Yes),
              dialog As New WhenShown(Of FrmFamilyNames)(
                  Sub(f)
                      f.txtNewName.Text = "בן דוד"
                      f.btnAdd.PerformClick()
                      f.btnSave.PerformClick()
                      ' Splitting before a field is chosen is refused.
                      f.BtnSeparate.PerformClick()
                      f.ComboField.SelectedIndex = 0
                      ' The search filters the rows and keeps the grid's columns: the id stays hidden.
                      f.TxtSearch.Text = "נועה"
                      ' The count and visibility are captured inside the handler, because the
                      ' dialog is closed before Raise returns.
                      searched = (f.DTGrid.Rows.Count, f.DTGrid.Columns("customer_id").Visible)
                      f.TxtSearch.Text = ""
                      ' With the first name taken first, "יוסף בן דוד" splits into יוסף plus the
                      ' listed family name "בן דוד", and "נועה לוי" splits into נועה plus לוי.
                      f.RadioPrivateFirst.Checked = True
                      f.btnSelectAll.PerformClick()
                      f.BtnSeparate.PerformClick()
                      boxTexts.AddRange(boxes.Texts)
                      f.Close()
                  End Sub)
            Raise(page, "FrmStudent1_KeyDown", New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.S))
            Assert.True(dialog.Ran)
        End Using

        ' The first two messages are the list save and the refusal to split with no field chosen.
        ' The last one is the update success.
        Assert.Equal({"הרשימה נשמרה בהצלחה!", "נא לבחור שם פרטי או שם משפחה"}, boxTexts.Take(2))
        Assert.Equal("העדכון בוצע בהצלחה", boxTexts.Last)
        Assert.Equal((1, False), searched)
        Assert.Equal({"בן דוד"}, File.ReadAllLines(listFile).Where(Function(l) l <> ""))
        Dim yosef = AppServices.StudentData.GetById(101)
        Assert.Equal(("בן דוד", "יוסף"), (yosef.LastName, yosef.FirstName))
        Dim noa = AppServices.StudentData.GetById(102)
        Assert.Equal(("לוי", "נועה"), (noa.LastName, noa.FirstName))
        ' 103 was selected too, but its first name stays "דן".
        Assert.Equal("דן", AppServices.StudentData.GetById(103).FirstName)
    End Sub
End Class
