''' <summary>
''' FrmMovePhones as FrmStudent1 opens it (Ctrl+Shift+T): mobile numbers kept under "טלפון" move to
''' "נייד".
''' </summary>
Public Class PageMovePhonesTests
    Inherits PageTestBase

    <Fact>
    Public Sub MovesMobileNumbersOutOfThePhoneField()
        FreshStart()
        ' Only 101 qualifies: a mobile-style number with a space and dash in phone, and no mobile.
        ' 102 has a landline, and 103 already has a mobile.
        AddStudent(101, "נועה", "לוי", phone:="050 123-4567")
        AddStudent(102, "דן", "כהן", phone:="04-8123456")
        AddStudent(103, "רון", "גל", phone:="0521234567", mobile:="054-1112233")
        Dim page = OpenPage(Of FrmStudent1)(Sub(m) m.BtnStudents.PerformClick())
        Dim counted As String = Nothing

        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmMovePhones)(
                  Sub(f)
                      ' The candidate count is read before the move and is expected to be "1".
                      counted = f.LblCandidateCount.Text
                      f.BtnMove.PerformClick()
                      ' Cancel closes the dialog after the move, so Raise returns and the success
                      ' message can be checked.
                      f.BtnCancel.PerformClick()
                  End Sub)
            Raise(page, "FrmStudent1_KeyDown", New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.T))
            Assert.True(dialog.Ran)
            Assert.Equal("הועברו 1 מספרים בהצלחה.", boxes.Last)
        End Using

        Assert.Equal("1", counted)
        ' The moved number is stored as "050-1234567" and the phone field is emptied, while the
        ' other two students keep their phones.
        Assert.Equal("050-1234567", AppServices.StudentData.GetById(101).Mobile)
        Assert.Equal("", AppServices.StudentData.GetById(101).Phone)
        Assert.Equal("04-8123456", AppServices.StudentData.GetById(102).Phone)
        Assert.Equal("0521234567", AppServices.StudentData.GetById(103).Phone)
        ' The students grid is refreshed and shows the new mobile.
        Assert.Contains("050-1234567", page.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("נייד").Value)))
    End Sub

    <Fact>
    Public Sub WithNothingToMoveItSaysSo()
        FreshStart()
        ' A landline alone gives no candidates, so Move only reports that there is nothing to
        ' move.
        AddStudent(102, "דן", "כהן", phone:="04-8123456")
        Dim page = OpenPage(Of FrmStudent1)(Sub(m) m.BtnStudents.PerformClick())

        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmMovePhones)(
                  Sub(f)
                      f.BtnMove.PerformClick()
                      f.BtnCancel.PerformClick()
                  End Sub)
            Raise(page, "FrmStudent1_KeyDown", New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.T))
            Assert.Equal("אין מספרי טלפון מתאימים להעברה.", boxes.Last)
        End Using
    End Sub
End Class
