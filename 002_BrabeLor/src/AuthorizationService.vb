''' <summary>
''' Guards admin-only actions: RequireAdministrator returns True when the session given to the
''' constructor has IsAdmin set; otherwise it shows a critical message and returns False, which
''' callers must check.
''' </summary>
Public Class AuthorizationService
    Private ReadOnly _currentUser As CurrentUserSession

    Public Sub New(currentUser As CurrentUserSession)
        If currentUser Is Nothing Then
            Throw New ArgumentNullException(NameOf(currentUser))
        End If

        _currentUser = currentUser
    End Sub

    Public Function RequireAdministrator() As Boolean
        If _currentUser.IsAdmin Then
            Return True
        End If

        UiHelpers.MSG("למשתמש זה אין הרשאה לביצוע פעולה זו.", MsgBoxStyle.Critical)
        Return False
    End Function
End Class
