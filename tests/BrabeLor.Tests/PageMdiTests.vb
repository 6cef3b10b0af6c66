''' <summary>
''' MDI, the main window: each button and menu hosts its page in Panel2, and the rights a user
''' lacks keep the current page.
''' </summary>
Public Class PageMdiTests
    Inherits PageTestBase

    <Fact>
    Public Sub EachButtonAndMenuHostsItsPage()
        FreshStart()
        Dim pages As New List(Of Type)
        For Each open As Action(Of MDI) In {
                Sub(m As MDI) m.btnRent.PerformClick(), Sub(m As MDI) m.btnReturn.PerformClick(),
                Sub(m As MDI) m.btnSearch.PerformClick(), Sub(m As MDI) m.BtnStudents.PerformClick(),
                Sub(m As MDI) m.HomeStripMenu.PerformClick(), Sub(m As MDI) m.OrdersStripMenu.PerformClick(),
                Sub(m As MDI) m.ExcelMenu.PerformClick()}
            pages.Add(OpenPage(Of Form)(open).GetType())
        Next
        Assert.Equal({GetType(FrmRent), GetType(FrmReturnBooks), GetType(FrmReports), GetType(FrmStudent1),
                      GetType(FrmSetting), GetType(FrmOrders), GetType(FrmImportExcel)}, pages)

        ' Users opens the settings on their tab; Home closes the page.
        Dim settings = OpenPage(Of FrmSetting)(Sub(m) m.UsersMenu.PerformClick())
        Assert.Equal(1, settings.TabControl1.SelectedIndex)
        MDIHost.btnHome.PerformClick()
        Assert.Null(HostedPage())
    End Sub

    <Fact>
    Public Sub AUserWithoutTheRightKeepsTheCurrentPage()
        FreshStart()
        SignIn(admin:=False, canRent:=False, canReturn:=True)
        OpenPage(Of FrmReturnBooks)(Sub(m) m.btnReturn.PerformClick())

        Using boxes As New MessageBoxes()
            MDIHost.btnRent.PerformClick()
            MDIHost.HomeStripMenu.PerformClick()
            MDIHost.ExcelMenu.PerformClick()
            Assert.Equal(3, boxes.Texts.Count)
            Assert.All(boxes.Texts, Sub(t) Assert.Equal("למשתמש זה אין הרשאה לביצוע פעולה זו.", t))
        End Using
        Assert.IsType(Of FrmReturnBooks)(HostedPage())
    End Sub
End Class
