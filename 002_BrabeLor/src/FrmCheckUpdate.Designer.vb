<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCheckUpdate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblCurrentVersion = New System.Windows.Forms.Label()
        Me.LblNewVersion = New System.Windows.Forms.Label()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.TxtMessages = New System.Windows.Forms.TextBox()
        Me.BtnUpdate = New System.Windows.Forms.Button()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DarkSlateBlue
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(434, 51)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "בדיקת עדכונים"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 17)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "הגרסה המותקנת:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 17)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "הגרסה הזמינה:"
        '
        'LblCurrentVersion
        '
        Me.LblCurrentVersion.BackColor = System.Drawing.Color.Silver
        Me.LblCurrentVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblCurrentVersion.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblCurrentVersion.Location = New System.Drawing.Point(130, 63)
        Me.LblCurrentVersion.Name = "LblCurrentVersion"
        Me.LblCurrentVersion.Size = New System.Drawing.Size(150, 24)
        Me.LblCurrentVersion.TabIndex = 3
        Me.LblCurrentVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblNewVersion
        '
        Me.LblNewVersion.BackColor = System.Drawing.Color.Silver
        Me.LblNewVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblNewVersion.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblNewVersion.Location = New System.Drawing.Point(130, 93)
        Me.LblNewVersion.Name = "LblNewVersion"
        Me.LblNewVersion.Size = New System.Drawing.Size(150, 24)
        Me.LblNewVersion.TabIndex = 4
        Me.LblNewVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblStatus
        '
        Me.LblStatus.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblStatus.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.LblStatus.Location = New System.Drawing.Point(12, 126)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(410, 40)
        Me.LblStatus.TabIndex = 5
        '
        'TxtMessages
        '
        Me.TxtMessages.BackColor = System.Drawing.Color.Ivory
        Me.TxtMessages.Location = New System.Drawing.Point(12, 172)
        Me.TxtMessages.Multiline = True
        Me.TxtMessages.Name = "TxtMessages"
        Me.TxtMessages.ReadOnly = True
        Me.TxtMessages.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtMessages.Size = New System.Drawing.Size(410, 120)
        Me.TxtMessages.TabIndex = 6
        Me.TxtMessages.TabStop = False
        '
        'BtnUpdate
        '
        Me.BtnUpdate.Enabled = False
        Me.BtnUpdate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnUpdate.Location = New System.Drawing.Point(12, 304)
        Me.BtnUpdate.Name = "BtnUpdate"
        Me.BtnUpdate.Size = New System.Drawing.Size(100, 40)
        Me.BtnUpdate.TabIndex = 7
        Me.BtnUpdate.Text = "עדכן"
        Me.BtnUpdate.UseVisualStyleBackColor = True
        '
        'BtnClose
        '
        Me.BtnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnClose.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnClose.Location = New System.Drawing.Point(322, 304)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(100, 40)
        Me.BtnClose.TabIndex = 8
        Me.BtnClose.Text = "סגור"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'FrmCheckUpdate
        '
        Me.AcceptButton = Me.BtnUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtnClose
        Me.ClientSize = New System.Drawing.Size(434, 356)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.BtnUpdate)
        Me.Controls.Add(Me.TxtMessages)
        Me.Controls.Add(Me.LblStatus)
        Me.Controls.Add(Me.LblNewVersion)
        Me.Controls.Add(Me.LblCurrentVersion)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCheckUpdate"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "בדיקת עדכונים"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents LblCurrentVersion As Label
    Friend WithEvents LblNewVersion As Label
    Friend WithEvents LblStatus As Label
    Friend WithEvents TxtMessages As TextBox
    Friend WithEvents BtnUpdate As Button
    Friend WithEvents BtnClose As Button
End Class
