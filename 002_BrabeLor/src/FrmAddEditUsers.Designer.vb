<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmAddEditUsers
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAddEditUsers))
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtUserPassword = New System.Windows.Forms.TextBox()
        Me.TxtUserName = New System.Windows.Forms.TextBox()
        Me.ChNewStudents = New System.Windows.Forms.CheckBox()
        Me.ChNewBooks = New System.Windows.Forms.CheckBox()
        Me.ChAdmin = New System.Windows.Forms.CheckBox()
        Me.ChReturnBooks = New System.Windows.Forms.CheckBox()
        Me.ChDelEditStudents = New System.Windows.Forms.CheckBox()
        Me.ChRentBooks = New System.Windows.Forms.CheckBox()
        Me.ChDelEditBooks = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Lbl = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtUserId = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(53, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 19)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "סיסמה:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(53, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 19)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "שם משתמש:"
        '
        'TxtUserPassword
        '
        Me.TxtUserPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtUserPassword.Location = New System.Drawing.Point(152, 148)
        Me.TxtUserPassword.MaxLength = 20
        Me.TxtUserPassword.Name = "TxtUserPassword"
        Me.TxtUserPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtUserPassword.Size = New System.Drawing.Size(129, 26)
        Me.TxtUserPassword.TabIndex = 11
        '
        'TxtUserName
        '
        Me.TxtUserName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtUserName.Location = New System.Drawing.Point(152, 114)
        Me.TxtUserName.MaxLength = 20
        Me.TxtUserName.Name = "TxtUserName"
        Me.TxtUserName.Size = New System.Drawing.Size(129, 26)
        Me.TxtUserName.TabIndex = 10
        '
        'ChNewStudents
        '
        Me.ChNewStudents.AutoSize = True
        Me.ChNewStudents.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChNewStudents.ForeColor = System.Drawing.Color.White
        Me.ChNewStudents.Location = New System.Drawing.Point(22, 266)
        Me.ChNewStudents.Name = "ChNewStudents"
        Me.ChNewStudents.Size = New System.Drawing.Size(167, 21)
        Me.ChNewStudents.TabIndex = 18
        Me.ChNewStudents.Text = "הוספת תלמידים חדשים"
        Me.ChNewStudents.UseVisualStyleBackColor = True
        '
        'ChNewBooks
        '
        Me.ChNewBooks.AutoSize = True
        Me.ChNewBooks.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChNewBooks.ForeColor = System.Drawing.Color.White
        Me.ChNewBooks.Location = New System.Drawing.Point(22, 232)
        Me.ChNewBooks.Name = "ChNewBooks"
        Me.ChNewBooks.Size = New System.Drawing.Size(159, 21)
        Me.ChNewBooks.TabIndex = 17
        Me.ChNewBooks.Text = "הוספת כותרים חדשים"
        Me.ChNewBooks.UseVisualStyleBackColor = True
        '
        'ChAdmin
        '
        Me.ChAdmin.AutoSize = True
        Me.ChAdmin.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChAdmin.ForeColor = System.Drawing.Color.White
        Me.ChAdmin.Location = New System.Drawing.Point(22, 198)
        Me.ChAdmin.Name = "ChAdmin"
        Me.ChAdmin.Size = New System.Drawing.Size(106, 21)
        Me.ChAdmin.TabIndex = 16
        Me.ChAdmin.Text = "מנהל מערכת"
        Me.ChAdmin.UseVisualStyleBackColor = True
        '
        'ChReturnBooks
        '
        Me.ChReturnBooks.AutoSize = True
        Me.ChReturnBooks.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChReturnBooks.ForeColor = System.Drawing.Color.White
        Me.ChReturnBooks.Location = New System.Drawing.Point(216, 300)
        Me.ChReturnBooks.Name = "ChReturnBooks"
        Me.ChReturnBooks.Size = New System.Drawing.Size(115, 21)
        Me.ChReturnBooks.TabIndex = 22
        Me.ChReturnBooks.Text = "החזרת כותרים"
        Me.ChReturnBooks.UseVisualStyleBackColor = True
        '
        'ChDelEditStudents
        '
        Me.ChDelEditStudents.AutoSize = True
        Me.ChDelEditStudents.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChDelEditStudents.ForeColor = System.Drawing.Color.White
        Me.ChDelEditStudents.Location = New System.Drawing.Point(216, 234)
        Me.ChDelEditStudents.Name = "ChDelEditStudents"
        Me.ChDelEditStudents.Size = New System.Drawing.Size(175, 21)
        Me.ChDelEditStudents.TabIndex = 21
        Me.ChDelEditStudents.Text = "עריכה/מחיקה של תלמיד"
        Me.ChDelEditStudents.UseVisualStyleBackColor = True
        '
        'ChRentBooks
        '
        Me.ChRentBooks.AutoSize = True
        Me.ChRentBooks.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChRentBooks.ForeColor = System.Drawing.Color.White
        Me.ChRentBooks.Location = New System.Drawing.Point(216, 267)
        Me.ChRentBooks.Name = "ChRentBooks"
        Me.ChRentBooks.Size = New System.Drawing.Size(121, 21)
        Me.ChRentBooks.TabIndex = 20
        Me.ChRentBooks.Text = "השאלת כותרים"
        Me.ChRentBooks.UseVisualStyleBackColor = True
        '
        'ChDelEditBooks
        '
        Me.ChDelEditBooks.AutoSize = True
        Me.ChDelEditBooks.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChDelEditBooks.ForeColor = System.Drawing.Color.White
        Me.ChDelEditBooks.Location = New System.Drawing.Point(22, 300)
        Me.ChDelEditBooks.Name = "ChDelEditBooks"
        Me.ChDelEditBooks.Size = New System.Drawing.Size(167, 21)
        Me.ChDelEditBooks.TabIndex = 19
        Me.ChDelEditBooks.Text = "עריכה/מחיקה של כותר"
        Me.ChDelEditBooks.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.FlatAppearance.BorderSize = 0
        Me.btnSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Location = New System.Drawing.Point(25, 336)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 33)
        Me.btnSave.TabIndex = 23
        Me.btnSave.Text = "שמור"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(99, Byte), Integer), CType(CType(91, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.Location = New System.Drawing.Point(362, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(30, 27)
        Me.btnClose.TabIndex = 24
        Me.btnClose.Text = "X"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(9, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.Lbl)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(401, 66)
        Me.Panel1.TabIndex = 25
        '
        'Lbl
        '
        Me.Lbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(105, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.Lbl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Lbl.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Lbl.ForeColor = System.Drawing.Color.White
        Me.Lbl.Location = New System.Drawing.Point(0, 0)
        Me.Lbl.Name = "Lbl"
        Me.Lbl.Size = New System.Drawing.Size(401, 55)
        Me.Lbl.TabIndex = 0
        Me.Lbl.Text = "משתמש"
        Me.Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(53, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 19)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "קוד:"
        '
        'TxtUserId
        '
        Me.TxtUserId.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxtUserId.Enabled = False
        Me.TxtUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtUserId.Location = New System.Drawing.Point(152, 81)
        Me.TxtUserId.MaxLength = 50
        Me.TxtUserId.Name = "TxtUserId"
        Me.TxtUserId.Size = New System.Drawing.Size(76, 26)
        Me.TxtUserId.TabIndex = 26
        '
        'FrmAddEditUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(104, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(401, 380)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtUserId)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.ChReturnBooks)
        Me.Controls.Add(Me.ChDelEditStudents)
        Me.Controls.Add(Me.ChRentBooks)
        Me.Controls.Add(Me.ChDelEditBooks)
        Me.Controls.Add(Me.ChNewStudents)
        Me.Controls.Add(Me.ChNewBooks)
        Me.Controls.Add(Me.ChAdmin)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtUserPassword)
        Me.Controls.Add(Me.TxtUserName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddEditUsers"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents TxtUserPassword As TextBox
    Friend WithEvents TxtUserName As TextBox
    Friend WithEvents ChNewStudents As CheckBox
    Friend WithEvents ChNewBooks As CheckBox
    Friend WithEvents ChAdmin As CheckBox
    Friend WithEvents ChReturnBooks As CheckBox
    Friend WithEvents ChDelEditStudents As CheckBox
    Friend WithEvents ChRentBooks As CheckBox
    Friend WithEvents ChDelEditBooks As CheckBox
    Friend WithEvents btnSave As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Lbl As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TxtUserId As TextBox
End Class
