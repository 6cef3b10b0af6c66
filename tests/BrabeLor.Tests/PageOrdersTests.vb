''' <summary>
''' FrmOrders as MDI opens it ("ניהול הזמנות כותר"): the list, lending an ordered title that came
''' back, deleting an order; and MDI's notice that an ordered title is back.
''' </summary>
Public Class PageOrdersTests
    Inherits PageTestBase

    Private Function OpenOrders() As FrmOrders
        ' Each call opens the page again through MDI's menu item, so calling it after the return
        ' reloads the list with the new status.
        Return OpenPage(Of FrmOrders)(Sub(m) m.OrdersStripMenu.PerformClick())
    End Function

    Private Shared Sub PickRow(page As FrmOrders, row As Integer)
        ' A right-button mouse-up on a row is what picks an order here; the test then checks that
        ' the lend item is enabled, which shows the row was picked.
        Raise(page, "DTGrid_CellMouseUp", RightClick(row))
    End Sub

    <Fact>
    Public Sub LendsAnOrderedTitleThatCameBackAndTheNoticeStops()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddStudent(102, "דן", "כהן")
        AddBook("5001", "הנסיך הקטן")
        Lend(102, "5001")
        ' Student 101 orders the title that student 102 holds, so the one order's status cell
        ' reads as still lent and MDI's notice timer stays off.
        Assert.True(AppServices.OrderData.Save(101, "5001", Date.Today))
        Dim page = OpenOrders()
        Assert.Equal(1, page.DTGrid.Rows.Count)
        Assert.Equal("עדיין מושאל", page.DTGrid.Rows(0).Cells(8).Value)
        Assert.False(MDIHost.Timer1.Enabled)

        ' The title comes back: MDI's notice starts blinking.
        Dim returnPage = OpenPage(Of FrmReturnBooks)(Sub(m) m.btnReturn.PerformClick())
        returnPage.TxtBookId.Text = "5001"
        returnPage.btnSave.PerformClick()
        ' The return goes through FrmReturnBooks rather than the data layer, and that return is
        ' what starts MDI's timer.
        Assert.True(MDIHost.Timer1.Enabled)

        page = OpenOrders()
        Assert.Equal("חזר לספרייה", page.DTGrid.Rows(0).Cells(8).Value)
        PickRow(page, 0)
        Assert.True(page.ToolStripRent.Enabled)
        ' Yes answers the lending question; after the loan the order leaves the list, and with no
        ' returned order left the timer stops.
        Using boxes As New MessageBoxes(DialogResult.Yes)
            page.ToolStripRent.PerformClick()
            Assert.Equal("ההשאלה בוצעה בהצלחה.", boxes.Last)
        End Using
        Assert.Equal(1, AppServices.RentData.GetActiveRentals(101).Rows.Count)
        Assert.Equal(0, page.DTGrid.Rows.Count)
        Assert.False(MDIHost.Timer1.Enabled)
    End Sub

    <Fact>
    Public Sub DeletesAnOrderAndRefusesAnEmptyOne()
        FreshStart()
        AddStudent(101, "נועה", "לוי")
        AddBook("5001", "הנסיך הקטן")
        AddBook("5002", "חיות בסוואנה")
        AppServices.OrderData.Save(101, "5001", Date.Today)
        AppServices.OrderData.Save(101, "5002", Date.Today)
        Dim page = OpenOrders()
        Assert.Equal(2, page.DTGrid.Rows.Count)

        ' The answers are used in order: OK for the warning that nothing is chosen, No at the
        ' first delete so both rows remain, and Yes at the second delete.
        Using boxes As New MessageBoxes(DialogResult.OK, DialogResult.No, DialogResult.Yes)
            page.btnSave.PerformClick()
            Assert.Equal("נא לבחור תלמיד.", boxes.Last)
            ' The row is found by title code so the test does not depend on the grid's order.
            Dim row = page.DTGrid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("קוד_כותר").Value) = "5002").Index
            PickRow(page, row)
            page.ToolStripDelete.PerformClick()
            Assert.Equal(2, page.DTGrid.Rows.Count)
            page.ToolStripDelete.PerformClick()
            Assert.Equal("ההזמנה נמחקה בהצלחה.", boxes.Last)
        End Using
        Assert.Equal({"5001"}, page.DTGrid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("קוד_כותר").Value)))
    End Sub
End Class
