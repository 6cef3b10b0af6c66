<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmFamilyNames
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lstFamilyNames = New System.Windows.Forms.ListBox()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.BtnSeparate = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.chkShowLongNames = New System.Windows.Forms.CheckBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.txtNewName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboField = New System.Windows.Forms.ComboBox()
        Me.RadioPrivateFirst = New System.Windows.Forms.RadioButton()
        Me.RadioFamilyFirst = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.DTGrid = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtSearch = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstFamilyNames
        '
        Me.lstFamilyNames.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lstFamilyNames.FormattingEnabled = True
        Me.lstFamilyNames.ItemHeight = 20
        Me.lstFamilyNames.Location = New System.Drawing.Point(563, 300)
        Me.lstFamilyNames.Name = "lstFamilyNames"
        Me.lstFamilyNames.ScrollAlwaysVisible = True
        Me.lstFamilyNames.Size = New System.Drawing.Size(221, 224)
        Me.lstFamilyNames.Sorted = True
        Me.lstFamilyNames.TabIndex = 0
        '
        'btnRemove
        '
        Me.btnRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRemove.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(690, 535)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(94, 32)
        Me.btnRemove.TabIndex = 7
        Me.btnRemove.Text = "מחק שורה"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSave.Location = New System.Drawing.Point(563, 535)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(94, 32)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "שמור רשימה"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'BtnSeparate
        '
        Me.BtnSeparate.BackColor = System.Drawing.SystemColors.Control
        Me.BtnSeparate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSeparate.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSeparate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSeparate.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnSeparate.Location = New System.Drawing.Point(12, 564)
        Me.BtnSeparate.Name = "BtnSeparate"
        Me.BtnSeparate.Size = New System.Drawing.Size(95, 42)
        Me.BtnSeparate.TabIndex = 5
        Me.BtnSeparate.Text = "בצע הפרדה"
        Me.BtnSeparate.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DarkBlue
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(810, 38)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "הפרדת שם משפחה משם פרטי בטבלת תלמידים"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(125, 564)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(272, 19)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "אדום = שמות משפחה עם יותר משתי מילים."
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox1.Controls.Add(Me.chkShowLongNames)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.txtNewName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ComboField)
        Me.GroupBox1.Controls.Add(Me.RadioPrivateFirst)
        Me.GroupBox1.Controls.Add(Me.RadioFamilyFirst)
        Me.GroupBox1.Location = New System.Drawing.Point(-4, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(814, 192)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(434, 148)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 17)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "מילים"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Enabled = False
        Me.NumericUpDown1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.NumericUpDown1.Location = New System.Drawing.Point(482, 144)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(40, 25)
        Me.NumericUpDown1.TabIndex = 37
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkShowLongNames
        '
        Me.chkShowLongNames.AutoSize = True
        Me.chkShowLongNames.Enabled = False
        Me.chkShowLongNames.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.chkShowLongNames.Location = New System.Drawing.Point(517, 146)
        Me.chkShowLongNames.Name = "chkShowLongNames"
        Me.chkShowLongNames.Size = New System.Drawing.Size(238, 23)
        Me.chkShowLongNames.TabIndex = 36
        Me.chkShowLongNames.Text = "הצג בטבלה רק שמות עם יותר מ-"
        Me.chkShowLongNames.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdd.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(26, 155)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(57, 27)
        Me.btnAdd.TabIndex = 35
        Me.btnAdd.Text = "הוסף"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtNewName
        '
        Me.txtNewName.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtNewName.Location = New System.Drawing.Point(89, 155)
        Me.txtNewName.Name = "txtNewName"
        Me.txtNewName.Size = New System.Drawing.Size(158, 27)
        Me.txtNewName.TabIndex = 34
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(100, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(150, 17)
        Me.Label2.TabIndex = 33
        Me.Label2.Text = "הוסף שם משפחה חריג:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label7.Location = New System.Drawing.Point(376, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(263, 17)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "בחר באיזה שדה נמצאים הנתונים הכפולים:"
        '
        'ComboField
        '
        Me.ComboField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboField.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ComboField.FormattingEnabled = True
        Me.ComboField.Items.AddRange(New Object() {"שם פרטי", "שם משפחה"})
        Me.ComboField.Location = New System.Drawing.Point(645, 17)
        Me.ComboField.Name = "ComboField"
        Me.ComboField.Size = New System.Drawing.Size(151, 29)
        Me.ComboField.TabIndex = 0
        '
        'RadioPrivateFirst
        '
        Me.RadioPrivateFirst.AutoSize = True
        Me.RadioPrivateFirst.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RadioPrivateFirst.Location = New System.Drawing.Point(645, 101)
        Me.RadioPrivateFirst.Name = "RadioPrivateFirst"
        Me.RadioPrivateFirst.Size = New System.Drawing.Size(130, 21)
        Me.RadioPrivateFirst.TabIndex = 2
        Me.RadioPrivateFirst.Text = " שם פרטי ראשון?"
        Me.RadioPrivateFirst.UseVisualStyleBackColor = True
        '
        'RadioFamilyFirst
        '
        Me.RadioFamilyFirst.AutoSize = True
        Me.RadioFamilyFirst.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RadioFamilyFirst.Location = New System.Drawing.Point(628, 71)
        Me.RadioFamilyFirst.Name = "RadioFamilyFirst"
        Me.RadioFamilyFirst.Size = New System.Drawing.Size(147, 21)
        Me.RadioFamilyFirst.TabIndex = 1
        Me.RadioFamilyFirst.Text = " שם משפחה ראשון?"
        Me.RadioFamilyFirst.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label12.Location = New System.Drawing.Point(560, 277)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(211, 17)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "שמות משפחה חריגים "
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSelectAll.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSelectAll.Location = New System.Drawing.Point(316, 261)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(81, 32)
        Me.btnSelectAll.TabIndex = 20
        Me.btnSelectAll.Text = "סמן הכל"
        Me.btnSelectAll.UseVisualStyleBackColor = True
        '
        'DTGrid
        '
        Me.DTGrid.AllowUserToAddRows = False
        Me.DTGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DTGrid.ColumnHeadersHeight = 40
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DTGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.DTGrid.Location = New System.Drawing.Point(12, 300)
        Me.DTGrid.MultiSelect = False
        Me.DTGrid.Name = "DTGrid"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DTGrid.RowTemplate.Height = 30
        Me.DTGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DTGrid.Size = New System.Drawing.Size(469, 258)
        Me.DTGrid.TabIndex = 21
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(125, 585)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(272, 18)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "יש לסמן שורות ב-V על מנת לבצע הפרדה."
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Button1.Location = New System.Drawing.Point(403, 261)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 32)
        Me.Button1.TabIndex = 23
        Me.Button1.Text = "בטל סימון"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtSearch
        '
        Me.TxtSearch.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtSearch.Location = New System.Drawing.Point(67, 268)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(106, 25)
        Me.TxtSearch.TabIndex = 24
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 272)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 17)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "חיפוש:"
        '
        'FrmFamilyNames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(810, 612)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtSearch)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DTGrid)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnSeparate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.lstFamilyNames)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmFamilyNames"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DTGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstFamilyNames As ListBox
    Friend WithEvents btnRemove As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents BtnSeparate As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioPrivateFirst As RadioButton
    Friend WithEvents RadioFamilyFirst As RadioButton
    Friend WithEvents Label12 As Label
    Friend WithEvents ComboField As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnSelectAll As Button
    Friend WithEvents DTGrid As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents chkShowLongNames As CheckBox
    Friend WithEvents btnAdd As Button
    Friend WithEvents txtNewName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtSearch As TextBox
    Friend WithEvents Label5 As Label
End Class
