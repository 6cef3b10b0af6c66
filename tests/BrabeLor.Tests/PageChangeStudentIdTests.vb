''' <summary>
''' FrmChangeStudentID as FrmStudent1's menu opens it ("שינוי קוד תלמיד").
''' </summary>
Public Class PageChangeStudentIdTests
    Inherits PageTestBase

    <Fact>
    Public Sub ChangesTheCodeOfTheStudentRightClickedAndRefusesATakenOne()
        ' Student 102 has an open loan, so the test can check that the loan follows the code
        ' change.
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddStudent(102, "דן", "כהן")
        AddBook("5001", "הנסיך הקטן")
        Lend(102, "5001")
        Dim page = OpenPage(Of FrmStudent1)(Sub(m) m.BtnStudents.PerformClick())
        ' The row is found by its code rather than its position. Raising the private right-click
        ' handler on that row is what makes it the target of ToolStripChangeID; the menu is closed
        ' before the item is clicked.
        Dim rowOf102 = page.DTGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CInt(r.Cells(0).Value) = 102).Index
        page.DTGrid.ClearSelection()
        page.DTGrid.Rows(rowOf102).Selected = True
        Raise(page, "DTGrid_CellMouseUp", RightClick(rowOf102))
        Dim shownCode As String = Nothing
        page.Menu1.Close()

        ' Inside the dialog, 101 is refused as taken and 500 then succeeds. The dialog may close
        ' itself on success, hence the IsDisposed check.
        Using boxes As New MessageBoxes(),
              dialog As New WhenShown(Of FrmChangeStudentID)(
                  Sub(f)
                      shownCode = f.LblSelectedId.Text
                      f.TxtId.Text = "101"
                      f.btnSave.PerformClick()
                      f.TxtId.Text = "500"
                      f.btnSave.PerformClick()
                      If Not f.IsDisposed Then f.Close()
                  End Sub)
            page.ToolStripChangeID.PerformClick()
            Assert.Equal("102", shownCode)
            Assert.Equal({"קוד תלמיד זה קיים במערכת, נא לבחור קוד אחר בבקשה.", "שינוי קוד התלמיד בוצע בהצלחה"}, boxes.Texts)
        End Using

        ' The old code no longer exists, while the record, its loan and the grid row all carry
        ' 500.
        Assert.Null(AppServices.StudentData.GetById(102))
        Assert.Equal("כהן", AppServices.StudentData.GetById(500).LastName)
        Assert.Equal(1, AppServices.RentData.GetActiveRentals(500).Rows.Count)
        Assert.Contains(500, page.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells(0).Value)))
    End Sub
End Class
