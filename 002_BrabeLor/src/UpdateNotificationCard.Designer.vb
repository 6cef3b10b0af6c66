Partial Class UpdateNotificationCard
    Inherits UserControl

    Private ReadOnly titleLabel As Label = New Label()
    Private ReadOnly messageLabel As Label = New Label()
    Private ReadOnly updateButton As Button = New Button()
    Private ReadOnly closeButton As Button = New Button()
    Private ReadOnly updateIcon As Label = New Label()

End Class
