' A borderless owned window that hosts an UpdateNotificationCard and fades it in. It passes the
' card's update request on and handles the card's dismiss request itself by hiding. ShowUpdate and
' HideNotification both stop fadeTimer first, so a running fade never carries into a new show or
' past a hide.
Imports System.ComponentModel

Public Class UpdateNotificationPopup

    Public Event UpdateRequested As EventHandler

    Public Sub New()
        AutoScaleMode = AutoScaleMode.None
        BackColor = Color.White
        FormBorderStyle = FormBorderStyle.None
        MaximizeBox = False
        MinimizeBox = False
        RightToLeft = RightToLeft.Yes
        ShowIcon = False
        ShowInTaskbar = False
        Size = notificationCard.Size
        StartPosition = FormStartPosition.Manual

        notificationCard.Dock = DockStyle.Fill
        Controls.Add(notificationCard)

        AddHandler notificationCard.UpdateRequested, AddressOf NotificationCard_UpdateRequested
        AddHandler notificationCard.DismissRequested, AddressOf NotificationCard_DismissRequested
    End Sub

    Public Sub ShowUpdate(ownerForm As Form, version As String)
        notificationCard.ShowUpdate(version)

        fadeTimer.Stop()
        Opacity = 0

        If Not Visible Then
            ' Show(ownerForm) keeps the popup above its owner; a popup that is already visible
            ' only restarts its fade from 0.
            Show(ownerForm)
        End If

        BringToFront()
        fadeTimer.Start()
    End Sub

    Public Sub HideNotification()
        fadeTimer.Stop()
        Hide()
        ' ShowUpdate sets this back to 0 before the next fade.
        Opacity = 1
    End Sub

    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Together with ShowWithoutActivation, this keeps the popup from taking focus from the
            ' owner.
            cp.ExStyle = cp.ExStyle Or &H8000000 ' WS_EX_NOACTIVATE
            cp.ClassStyle = cp.ClassStyle Or &H20000 ' CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private Sub FadeTimer_Tick(sender As Object, e As EventArgs) Handles fadeTimer.Tick
        ' Each tick adds 0.1, so a fade from 0 reaches full opacity in about ten ticks, and
        ' Math.Min caps it at 1.
        Opacity = Math.Min(1, Opacity + 0.1)

        If Opacity >= 1 Then
            fadeTimer.Stop()
        End If
    End Sub

    Private Sub NotificationCard_UpdateRequested(sender As Object, e As EventArgs)
        RaiseEvent UpdateRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub NotificationCard_DismissRequested(sender As Object, e As EventArgs)
        HideNotification()
    End Sub

End Class
