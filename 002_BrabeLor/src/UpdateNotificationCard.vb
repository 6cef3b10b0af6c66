' A self-painted card with a rounded outline and a blue accent strip that announces an available
' update. The constructor places two labels, an update button, a close button and an icon label at
' fixed pixel positions and leaves the card hidden; ShowUpdate fills in the message and shows it.
' Button clicks are only forwarded as UpdateRequested and DismissRequested, so hiding the card and
' running the update are left to whoever handles them. OnResize clips the control to the same
' rounded shape that OnPaint outlines, and CreateRoundedRectangle builds both.
Imports System.Drawing.Drawing2D

Public Class UpdateNotificationCard

    Public Event UpdateRequested As EventHandler
    Public Event DismissRequested As EventHandler

    Public Sub New()
        ' User painting with optimized double buffering keeps the border and accent strip from
        ' flickering when they are redrawn.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        BackColor = Color.White
        RightToLeft = RightToLeft.Yes
        Size = New Size(370, 115)
        Visible = False

        titleLabel.AutoEllipsis = True
        titleLabel.Font = New Font("Segoe UI", 12.0F, FontStyle.Bold)
        titleLabel.ForeColor = Color.FromArgb(30, 41, 59)
        titleLabel.Location = New Point(90, 12)
        titleLabel.Size = New Size(245, 28)
        titleLabel.Text = "קיים עדכון חדש"
        titleLabel.TextAlign = ContentAlignment.MiddleLeft

        messageLabel.AutoEllipsis = True
        messageLabel.Font = New Font("Segoe UI", 9.5F, FontStyle.Regular)
        messageLabel.ForeColor = Color.FromArgb(71, 85, 105)
        messageLabel.Location = New Point(90, 40)
        messageLabel.Size = New Size(245, 25)
        messageLabel.TextAlign = ContentAlignment.MiddleLeft

        updateButton.BackColor = Color.FromArgb(37, 99, 235)
        updateButton.Cursor = Cursors.Hand
        updateButton.FlatAppearance.BorderSize = 0
        updateButton.FlatStyle = FlatStyle.Flat
        updateButton.Font = New Font("Segoe UI", 9.5F, FontStyle.Bold)
        updateButton.ForeColor = Color.White
        updateButton.Location = New Point(230, 72)
        updateButton.Size = New Size(105, 31)
        updateButton.Text = "עדכן עכשיו"
        updateButton.UseVisualStyleBackColor = False

        closeButton.BackColor = Color.Transparent
        closeButton.Cursor = Cursors.Hand
        closeButton.FlatAppearance.BorderSize = 0
        closeButton.FlatAppearance.MouseOverBackColor = Color.FromArgb(241, 245, 249)
        closeButton.FlatStyle = FlatStyle.Flat
        closeButton.Font = New Font("Segoe UI", 11.0F, FontStyle.Regular)
        closeButton.ForeColor = Color.FromArgb(71, 85, 105)
        closeButton.Location = New Point(8, 7)
        closeButton.Size = New Size(28, 28)
        closeButton.Text = "×"
        closeButton.UseVisualStyleBackColor = False

        updateIcon.BackColor = Color.FromArgb(37, 99, 235)
        updateIcon.Font = New Font("Segoe UI Symbol", 20.0F, FontStyle.Bold)
        updateIcon.ForeColor = Color.White
        updateIcon.Location = New Point(20, 43)
        updateIcon.Size = New Size(48, 48)
        updateIcon.Text = "↓"
        updateIcon.TextAlign = ContentAlignment.MiddleCenter

        Controls.Add(titleLabel)
        Controls.Add(messageLabel)
        Controls.Add(updateButton)
        Controls.Add(closeButton)
        Controls.Add(updateIcon)

        AddHandler updateButton.Click, AddressOf UpdateButton_Click
        AddHandler closeButton.Click, AddressOf CloseButton_Click
        AddHandler updateIcon.Paint, AddressOf UpdateIcon_Paint
    End Sub

    Public Sub ShowUpdate(version As String)
        ' A blank or whitespace-only version gives a generic sentence; otherwise the spaces around
        ' the version are trimmed before it goes into the sentence.
        If String.IsNullOrWhiteSpace(version) Then
            messageLabel.Text = "גרסה חדשה של תוכנת מרים זמינה"
        Else
            messageLabel.Text = "גרסה " & version.Trim() & " של תוכנת מרים זמינה"
        End If

        Visible = True
        BringToFront()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)

        ' A zero or negative size leaves the current region in place.
        If Width <= 0 OrElse Height <= 0 Then Return

        ' The region clips the card to a rounded rectangle with a 12-pixel radius. The old region
        ' is disposed only after the new one is assigned, so the control never holds a disposed
        ' region.
        Using path As GraphicsPath = CreateRoundedRectangle(New Rectangle(0, 0, Width, Height), 12)
            Dim previousRegion As Region = Region
            Region = New Region(path)
            previousRegion?.Dispose()
        End Using
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' Width - 1 and Height - 1 keep the right and bottom edges of the outline inside the
        ' drawable area, which ends one pixel short of Width and Height.
        Using borderPath As GraphicsPath = CreateRoundedRectangle(New Rectangle(0, 0, Width - 1, Height - 1), 12)
            Using borderPen As Pen = New Pen(Color.FromArgb(203, 213, 225))
                e.Graphics.DrawPath(borderPen, borderPath)
            End Using
        End Using

        Using accentBrush As SolidBrush = New SolidBrush(Color.FromArgb(37, 99, 235))
            ' This 5-pixel strip is drawn after the border, so it covers the border's right edge,
            ' and the region rounds its corners.
            e.Graphics.FillRectangle(accentBrush, Width - 5, 0, 5, Height)
        End Using
    End Sub

    Private Sub UpdateButton_Click(sender As Object, e As EventArgs)
        RaiseEvent UpdateRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs)
        RaiseEvent DismissRequested(Me, EventArgs.Empty)
    End Sub

    Private Sub UpdateIcon_Paint(sender As Object, e As PaintEventArgs)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        ' The ring is inset by one pixel on the right and bottom so that all of it fits inside the
        ' 48 by 48 icon label.
        e.Graphics.DrawEllipse(Pens.White, 0, 0, updateIcon.Width - 1, updateIcon.Height - 1)
    End Sub

    ''' <summary>
    ''' Each corner is a 90-degree arc in a square whose side is 2 × radius, placed clockwise:
    ''' top-left (180°), top-right (270°), bottom-right (0°) and bottom-left (90°); CloseFigure adds
    ''' the last straight edge. With radius 12 on the 370 by 115 card, the right arcs start at x 346
    ''' and the bottom arcs at y 91.
    ''' </summary>
    Private Function CreateRoundedRectangle(bounds As Rectangle, radius As Integer) As GraphicsPath
        Dim path As GraphicsPath = New GraphicsPath()
        Dim diameter As Integer = radius * 2

        path.AddArc(bounds.Left, bounds.Top, diameter, diameter, 180, 90)
        path.AddArc(bounds.Right - diameter, bounds.Top, diameter, diameter, 270, 90)
        path.AddArc(bounds.Right - diameter, bounds.Bottom - diameter, diameter, diameter, 0, 90)
        path.AddArc(bounds.Left, bounds.Bottom - diameter, diameter, diameter, 90, 90)
        path.CloseFigure()
        Return path
    End Function

End Class
