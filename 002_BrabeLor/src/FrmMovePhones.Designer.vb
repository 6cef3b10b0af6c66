<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmMovePhones
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PanelHeader = New System.Windows.Forms.Panel()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.PanelContent = New System.Windows.Forms.Panel()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnMove = New System.Windows.Forms.Button()
        Me.GroupTransferMode = New System.Windows.Forms.GroupBox()
        Me.RbOverwriteMobile = New System.Windows.Forms.RadioButton()
        Me.RbOnlyEmptyMobile = New System.Windows.Forms.RadioButton()
        Me.LblCandidateCount = New System.Windows.Forms.Label()
        Me.LblCandidateCaption = New System.Windows.Forms.Label()
        Me.LblDescription = New System.Windows.Forms.Label()
        Me.PanelHeader.SuspendLayout()
        Me.PanelContent.SuspendLayout()
        Me.GroupTransferMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelHeader
        '
        Me.PanelHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.PanelHeader.Controls.Add(Me.LblTitle)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Size = New System.Drawing.Size(470, 58)
        Me.PanelHeader.TabIndex = 0
        '
        'LblTitle
        '
        Me.LblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTitle.Font = New System.Drawing.Font("Segoe UI", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblTitle.ForeColor = System.Drawing.Color.White
        Me.LblTitle.Location = New System.Drawing.Point(0, 0)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(470, 58)
        Me.LblTitle.TabIndex = 0
        Me.LblTitle.Text = "העברת טלפון לנייד"
        Me.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelContent
        '
        Me.PanelContent.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.PanelContent.Controls.Add(Me.BtnCancel)
        Me.PanelContent.Controls.Add(Me.BtnMove)
        Me.PanelContent.Controls.Add(Me.GroupTransferMode)
        Me.PanelContent.Controls.Add(Me.LblCandidateCount)
        Me.PanelContent.Controls.Add(Me.LblCandidateCaption)
        Me.PanelContent.Controls.Add(Me.LblDescription)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(0, 58)
        Me.PanelContent.Name = "PanelContent"
        Me.PanelContent.Padding = New System.Windows.Forms.Padding(18)
        Me.PanelContent.Size = New System.Drawing.Size(470, 264)
        Me.PanelContent.TabIndex = 1
        '
        'BtnCancel
        '
        Me.BtnCancel.BackColor = System.Drawing.Color.White
        Me.BtnCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(148, Byte), Integer), CType(CType(163, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.BtnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnCancel.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnCancel.Location = New System.Drawing.Point(18, 211)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(105, 36)
        Me.BtnCancel.TabIndex = 4
        Me.BtnCancel.Text = "סגירה"
        Me.BtnCancel.UseVisualStyleBackColor = False
        '
        'BtnMove
        '
        Me.BtnMove.BackColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(143, Byte), Integer), CType(CType(90, Byte), Integer))
        Me.BtnMove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnMove.FlatAppearance.BorderSize = 0
        Me.BtnMove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnMove.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnMove.ForeColor = System.Drawing.Color.White
        Me.BtnMove.Location = New System.Drawing.Point(311, 211)
        Me.BtnMove.Name = "BtnMove"
        Me.BtnMove.Size = New System.Drawing.Size(141, 36)
        Me.BtnMove.TabIndex = 3
        Me.BtnMove.Text = "העבר מספרים"
        Me.BtnMove.UseVisualStyleBackColor = False
        '
        'GroupTransferMode
        '
        Me.GroupTransferMode.Controls.Add(Me.RbOverwriteMobile)
        Me.GroupTransferMode.Controls.Add(Me.RbOnlyEmptyMobile)
        Me.GroupTransferMode.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupTransferMode.Location = New System.Drawing.Point(18, 108)
        Me.GroupTransferMode.Name = "GroupTransferMode"
        Me.GroupTransferMode.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupTransferMode.Size = New System.Drawing.Size(434, 89)
        Me.GroupTransferMode.TabIndex = 2
        Me.GroupTransferMode.TabStop = False
        Me.GroupTransferMode.Text = "טיפול במספר נייד קיים"
        '
        'RbOverwriteMobile
        '
        Me.RbOverwriteMobile.AutoSize = True
        Me.RbOverwriteMobile.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RbOverwriteMobile.Location = New System.Drawing.Point(162, 56)
        Me.RbOverwriteMobile.Name = "RbOverwriteMobile"
        Me.RbOverwriteMobile.Size = New System.Drawing.Size(215, 21)
        Me.RbOverwriteMobile.TabIndex = 1
        Me.RbOverwriteMobile.Text = "העבר גם  כאשר שדה נייד אינו ריק."
        Me.RbOverwriteMobile.UseVisualStyleBackColor = True
        '
        'RbOnlyEmptyMobile
        '
        Me.RbOnlyEmptyMobile.AutoSize = True
        Me.RbOnlyEmptyMobile.Checked = True
        Me.RbOnlyEmptyMobile.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RbOnlyEmptyMobile.Location = New System.Drawing.Point(188, 27)
        Me.RbOnlyEmptyMobile.Name = "RbOnlyEmptyMobile"
        Me.RbOnlyEmptyMobile.Size = New System.Drawing.Size(189, 21)
        Me.RbOnlyEmptyMobile.TabIndex = 0
        Me.RbOnlyEmptyMobile.TabStop = True
        Me.RbOnlyEmptyMobile.Text = "העבר רק כאשר שדה נייד ריק."
        Me.RbOnlyEmptyMobile.UseVisualStyleBackColor = True
        '
        'LblCandidateCount
        '
        Me.LblCandidateCount.Font = New System.Drawing.Font("Segoe UI", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblCandidateCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(86, Byte), Integer), CType(CType(117, Byte), Integer))
        Me.LblCandidateCount.Location = New System.Drawing.Point(104, 62)
        Me.LblCandidateCount.Name = "LblCandidateCount"
        Me.LblCandidateCount.Size = New System.Drawing.Size(150, 43)
        Me.LblCandidateCount.TabIndex = 1
        Me.LblCandidateCount.Text = "0"
        Me.LblCandidateCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblCandidateCaption
        '
        Me.LblCandidateCaption.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblCandidateCaption.Location = New System.Drawing.Point(260, 68)
        Me.LblCandidateCaption.Name = "LblCandidateCaption"
        Me.LblCandidateCaption.Size = New System.Drawing.Size(192, 24)
        Me.LblCandidateCaption.TabIndex = 1
        Me.LblCandidateCaption.Text = "רשומות מתאימות להעברה:"
        Me.LblCandidateCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDescription
        '
        Me.LblDescription.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblDescription.ForeColor = System.Drawing.Color.Black
        Me.LblDescription.Location = New System.Drawing.Point(18, 18)
        Me.LblDescription.Name = "LblDescription"
        Me.LblDescription.Size = New System.Drawing.Size(434, 30)
        Me.LblDescription.TabIndex = 0
        Me.LblDescription.Text = "העברת מספרי נייד תקינים בקידומת 05 משדה טלפון לשדה נייד"
        Me.LblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmMovePhones
        '
        Me.AcceptButton = Me.BtnMove
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(470, 322)
        Me.Controls.Add(Me.PanelContent)
        Me.Controls.Add(Me.PanelHeader)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMovePhones"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "העברת טלפון לנייד"
        Me.PanelHeader.ResumeLayout(False)
        Me.PanelContent.ResumeLayout(False)
        Me.GroupTransferMode.ResumeLayout(False)
        Me.GroupTransferMode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelHeader As Panel
    Friend WithEvents LblTitle As Label
    Friend WithEvents PanelContent As Panel
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnMove As Button
    Friend WithEvents GroupTransferMode As GroupBox
    Friend WithEvents RbOverwriteMobile As RadioButton
    Friend WithEvents RbOnlyEmptyMobile As RadioButton
    Friend WithEvents LblCandidateCount As Label
    Friend WithEvents LblCandidateCaption As Label
    Friend WithEvents LblDescription As Label
End Class
