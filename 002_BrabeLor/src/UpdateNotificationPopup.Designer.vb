Partial Class UpdateNotificationPopup
    Inherits Form

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            fadeTimer.Stop()
            fadeTimer.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

    Private ReadOnly notificationCard As UpdateNotificationCard = New UpdateNotificationCard()
    Private WithEvents fadeTimer As Timer = New Timer() With {.Interval = 20}

End Class
