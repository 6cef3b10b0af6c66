''' <summary>
''' Refreshes the forms currently hosted in MDI.Panel2 after data changes. Each control is matched
''' by type and, when its flag is True, the matching reload is called: LoadStudentList,
''' LoadMovieList or List, or for FrmRent both BaundStudentDetails and BaundBookDetails. All flags
''' default to True, so a call with no arguments refreshes every recognized form; other controls are
''' skipped.
''' </summary>
Public Class FormRefreshCoordinator
    Public Sub RefreshOpenForms(Optional refreshStudentList As Boolean = True,
                                Optional refreshBooksList As Boolean = True,
                                Optional refreshReports As Boolean = True,
                                Optional refreshRentForm As Boolean = True)
        For Each openedForm As Control In MDI.Panel2.Controls
            If TypeOf openedForm Is FrmStudent1 Then
                If refreshStudentList Then
                    CType(openedForm, FrmStudent1).LoadStudentList()
                End If
            ElseIf TypeOf openedForm Is FrmRent Then
                If refreshRentForm Then
                    CType(openedForm, FrmRent).BaundStudentDetails()
                    CType(openedForm, FrmRent).BaundBookDetails()
                End If
            ElseIf TypeOf openedForm Is FrmBooks1 Then
                If refreshBooksList Then
                    CType(openedForm, FrmBooks1).LoadMovieList()
                End If
            ElseIf TypeOf openedForm Is FrmReports Then
                If refreshReports Then
                    CType(openedForm, FrmReports).List()
                End If
            End If
        Next
    End Sub
End Class
