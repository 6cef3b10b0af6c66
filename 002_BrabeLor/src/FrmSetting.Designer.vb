<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSetting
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSetting))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnLibSave = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtLibFax = New System.Windows.Forms.TextBox()
        Me.TxtLibPhone = New System.Windows.Forms.TextBox()
        Me.TxtLibAddres = New System.Windows.Forms.TextBox()
        Me.TxtLibName = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChSuppressBookReturnSuccessMsg = New System.Windows.Forms.CheckBox()
        Me.ChSuppressBookRentSuccessMsg = New System.Windows.Forms.CheckBox()
        Me.ChSuppressBookSuccessMsg = New System.Windows.Forms.CheckBox()
        Me.ChSuppressStudentSuccessMsg = New System.Windows.Forms.CheckBox()
        Me.LblUpdateCheckHours = New System.Windows.Forms.Label()
        Me.NumUpdateCheckHours = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtNumberOfStikers = New System.Windows.Forms.TextBox()
        Me.TxtPay = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChRentMsg = New System.Windows.Forms.CheckBox()
        Me.TxtDayNumber = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnDeleteUser = New System.Windows.Forms.Button()
        Me.btnAddUser = New System.Windows.Forms.Button()
        Me.btnEditUser = New System.Windows.Forms.Button()
        Me.DTGrid1 = New System.Windows.Forms.DataGridView()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnDownClass = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.BtnUpdateClass = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnInstallCrystalReport = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.BtnDeleteLogo = New System.Windows.Forms.Button()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.BtnOpenLogo = New System.Windows.Forms.Button()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.LblDbLocation = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LblDatabase = New System.Windows.Forms.Label()
        Me.btnCompact = New System.Windows.Forms.Button()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.btnBackup = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NumUpdateCheckHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.DTGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(619, 57)
        Me.Panel1.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.White
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(580, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(30, 30)
        Me.btnClose.TabIndex = 24
        Me.btnClose.Text = "X"
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(619, 46)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "הגדרות מערכת"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(80, 45)
        Me.TabControl1.Location = New System.Drawing.Point(6, 63)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RightToLeftLayout = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(608, 410)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnLibSave)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TxtLibFax)
        Me.TabPage1.Controls.Add(Me.TxtLibPhone)
        Me.TabPage1.Controls.Add(Me.TxtLibAddres)
        Me.TabPage1.Controls.Add(Me.TxtLibName)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 49)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(600, 357)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "פרטי הספרייה"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnLibSave
        '
        Me.btnLibSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLibSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnLibSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLibSave.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnLibSave.Location = New System.Drawing.Point(491, 297)
        Me.btnLibSave.Name = "btnLibSave"
        Me.btnLibSave.Size = New System.Drawing.Size(92, 45)
        Me.btnLibSave.TabIndex = 8
        Me.btnLibSave.Text = "[שמור]"
        Me.btnLibSave.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(487, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 19)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "פקס:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(487, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 19)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "טלפון:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(487, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 19)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "כתובת:"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(487, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 19)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "שם הספרייה:"
        '
        'TxtLibFax
        '
        Me.TxtLibFax.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLibFax.Location = New System.Drawing.Point(359, 188)
        Me.TxtLibFax.MaxLength = 30
        Me.TxtLibFax.Name = "TxtLibFax"
        Me.TxtLibFax.Size = New System.Drawing.Size(224, 25)
        Me.TxtLibFax.TabIndex = 3
        '
        'TxtLibPhone
        '
        Me.TxtLibPhone.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLibPhone.Location = New System.Drawing.Point(359, 138)
        Me.TxtLibPhone.MaxLength = 30
        Me.TxtLibPhone.Name = "TxtLibPhone"
        Me.TxtLibPhone.Size = New System.Drawing.Size(224, 25)
        Me.TxtLibPhone.TabIndex = 2
        '
        'TxtLibAddres
        '
        Me.TxtLibAddres.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLibAddres.Location = New System.Drawing.Point(359, 87)
        Me.TxtLibAddres.MaxLength = 50
        Me.TxtLibAddres.Name = "TxtLibAddres"
        Me.TxtLibAddres.Size = New System.Drawing.Size(224, 25)
        Me.TxtLibAddres.TabIndex = 1
        '
        'TxtLibName
        '
        Me.TxtLibName.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtLibName.Location = New System.Drawing.Point(359, 37)
        Me.TxtLibName.MaxLength = 50
        Me.TxtLibName.Name = "TxtLibName"
        Me.TxtLibName.Size = New System.Drawing.Size(224, 25)
        Me.TxtLibName.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChSuppressBookReturnSuccessMsg)
        Me.GroupBox1.Controls.Add(Me.ChSuppressBookRentSuccessMsg)
        Me.GroupBox1.Controls.Add(Me.ChSuppressBookSuccessMsg)
        Me.GroupBox1.Controls.Add(Me.ChSuppressStudentSuccessMsg)
        Me.GroupBox1.Controls.Add(Me.LblUpdateCheckHours)
        Me.GroupBox1.Controls.Add(Me.NumUpdateCheckHours)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TxtNumberOfStikers)
        Me.GroupBox1.Controls.Add(Me.TxtPay)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ChRentMsg)
        Me.GroupBox1.Controls.Add(Me.TxtDayNumber)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(321, 339)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "הגדרות"
        '
        'ChSuppressBookReturnSuccessMsg
        '
        Me.ChSuppressBookReturnSuccessMsg.AutoSize = True
        Me.ChSuppressBookReturnSuccessMsg.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChSuppressBookReturnSuccessMsg.Location = New System.Drawing.Point(104, 147)
        Me.ChSuppressBookReturnSuccessMsg.Name = "ChSuppressBookReturnSuccessMsg"
        Me.ChSuppressBookReturnSuccessMsg.Size = New System.Drawing.Size(201, 19)
        Me.ChSuppressBookReturnSuccessMsg.TabIndex = 21
        Me.ChSuppressBookReturnSuccessMsg.Text = "בטל הודעת הכותר הוחזר הצלחה"
        Me.ChSuppressBookReturnSuccessMsg.UseVisualStyleBackColor = True
        '
        'ChSuppressBookRentSuccessMsg
        '
        Me.ChSuppressBookRentSuccessMsg.AutoSize = True
        Me.ChSuppressBookRentSuccessMsg.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChSuppressBookRentSuccessMsg.Location = New System.Drawing.Point(97, 121)
        Me.ChSuppressBookRentSuccessMsg.Name = "ChSuppressBookRentSuccessMsg"
        Me.ChSuppressBookRentSuccessMsg.Size = New System.Drawing.Size(208, 19)
        Me.ChSuppressBookRentSuccessMsg.TabIndex = 20
        Me.ChSuppressBookRentSuccessMsg.Text = "בטל הודעת הכותר הושאל הצלחה"
        Me.ChSuppressBookRentSuccessMsg.UseVisualStyleBackColor = True
        '
        'ChSuppressBookSuccessMsg
        '
        Me.ChSuppressBookSuccessMsg.AutoSize = True
        Me.ChSuppressBookSuccessMsg.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChSuppressBookSuccessMsg.Location = New System.Drawing.Point(59, 95)
        Me.ChSuppressBookSuccessMsg.Name = "ChSuppressBookSuccessMsg"
        Me.ChSuppressBookSuccessMsg.Size = New System.Drawing.Size(246, 19)
        Me.ChSuppressBookSuccessMsg.TabIndex = 19
        Me.ChSuppressBookSuccessMsg.Text = "בטל הודעת הצלחה בהוספה / עדכון כותר"
        Me.ChSuppressBookSuccessMsg.UseVisualStyleBackColor = True
        '
        'ChSuppressStudentSuccessMsg
        '
        Me.ChSuppressStudentSuccessMsg.AutoSize = True
        Me.ChSuppressStudentSuccessMsg.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChSuppressStudentSuccessMsg.Location = New System.Drawing.Point(52, 69)
        Me.ChSuppressStudentSuccessMsg.Name = "ChSuppressStudentSuccessMsg"
        Me.ChSuppressStudentSuccessMsg.Size = New System.Drawing.Size(253, 19)
        Me.ChSuppressStudentSuccessMsg.TabIndex = 18
        Me.ChSuppressStudentSuccessMsg.Text = "בטל הודעת הצלחה בהוספה / עדכון תלמיד"
        Me.ChSuppressStudentSuccessMsg.UseVisualStyleBackColor = True
        '
        'LblUpdateCheckHours
        '
        Me.LblUpdateCheckHours.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblUpdateCheckHours.Location = New System.Drawing.Point(19, 205)
        Me.LblUpdateCheckHours.Name = "LblUpdateCheckHours"
        Me.LblUpdateCheckHours.Size = New System.Drawing.Size(225, 19)
        Me.LblUpdateCheckHours.TabIndex = 17
        Me.LblUpdateCheckHours.Text = "בדיקת עדכונים אוטומטית כל (שעות)"
        '
        'NumUpdateCheckHours
        '
        Me.NumUpdateCheckHours.BackColor = System.Drawing.Color.White
        Me.NumUpdateCheckHours.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.NumUpdateCheckHours.Location = New System.Drawing.Point(248, 203)
        Me.NumUpdateCheckHours.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumUpdateCheckHours.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpdateCheckHours.Name = "NumUpdateCheckHours"
        Me.NumUpdateCheckHours.ReadOnly = True
        Me.NumUpdateCheckHours.Size = New System.Drawing.Size(61, 25)
        Me.NumUpdateCheckHours.TabIndex = 16
        Me.NumUpdateCheckHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumUpdateCheckHours.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label8.Location = New System.Drawing.Point(10, 301)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(234, 19)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "מספר מדבקות ברקוד להדפסה עבור כותר"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label7.Location = New System.Drawing.Point(48, 269)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(196, 19)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "ערך ברירת מחדל לתשלום"
        '
        'TxtNumberOfStikers
        '
        Me.TxtNumberOfStikers.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtNumberOfStikers.Location = New System.Drawing.Point(248, 296)
        Me.TxtNumberOfStikers.MaxLength = 2
        Me.TxtNumberOfStikers.Name = "TxtNumberOfStikers"
        Me.TxtNumberOfStikers.Size = New System.Drawing.Size(61, 25)
        Me.TxtNumberOfStikers.TabIndex = 14
        '
        'TxtPay
        '
        Me.TxtPay.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtPay.Location = New System.Drawing.Point(248, 265)
        Me.TxtPay.MaxLength = 10
        Me.TxtPay.Name = "TxtPay"
        Me.TxtPay.Size = New System.Drawing.Size(61, 25)
        Me.TxtPay.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.Location = New System.Drawing.Point(27, 237)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(217, 19)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "ערך ברירת מחדל לימי השאלת כותר"
        '
        'ChRentMsg
        '
        Me.ChRentMsg.AutoSize = True
        Me.ChRentMsg.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChRentMsg.Location = New System.Drawing.Point(97, 43)
        Me.ChRentMsg.Name = "ChRentMsg"
        Me.ChRentMsg.Size = New System.Drawing.Size(208, 19)
        Me.ChRentMsg.TabIndex = 9
        Me.ChRentMsg.Text = "בטל הודעה על איחור החזרת כותר"
        Me.ChRentMsg.UseVisualStyleBackColor = True
        '
        'TxtDayNumber
        '
        Me.TxtDayNumber.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtDayNumber.Location = New System.Drawing.Point(248, 234)
        Me.TxtDayNumber.MaxLength = 5
        Me.TxtDayNumber.Name = "TxtDayNumber"
        Me.TxtDayNumber.Size = New System.Drawing.Size(61, 25)
        Me.TxtDayNumber.TabIndex = 10
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnDeleteUser)
        Me.TabPage2.Controls.Add(Me.btnAddUser)
        Me.TabPage2.Controls.Add(Me.btnEditUser)
        Me.TabPage2.Controls.Add(Me.DTGrid1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 49)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(600, 357)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "משתמשים"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnDeleteUser
        '
        Me.btnDeleteUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDeleteUser.FlatAppearance.BorderSize = 0
        Me.btnDeleteUser.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDeleteUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnDeleteUser.Location = New System.Drawing.Point(271, 280)
        Me.btnDeleteUser.Name = "btnDeleteUser"
        Me.btnDeleteUser.Size = New System.Drawing.Size(92, 45)
        Me.btnDeleteUser.TabIndex = 20
        Me.btnDeleteUser.Text = "[מחיקה]"
        Me.btnDeleteUser.UseVisualStyleBackColor = True
        '
        'btnAddUser
        '
        Me.btnAddUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddUser.FlatAppearance.BorderSize = 0
        Me.btnAddUser.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnAddUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnAddUser.Location = New System.Drawing.Point(485, 280)
        Me.btnAddUser.Name = "btnAddUser"
        Me.btnAddUser.Size = New System.Drawing.Size(92, 45)
        Me.btnAddUser.TabIndex = 19
        Me.btnAddUser.Text = "[הוספה]"
        Me.btnAddUser.UseVisualStyleBackColor = True
        '
        'btnEditUser
        '
        Me.btnEditUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditUser.FlatAppearance.BorderSize = 0
        Me.btnEditUser.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnEditUser.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditUser.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnEditUser.Location = New System.Drawing.Point(378, 280)
        Me.btnEditUser.Name = "btnEditUser"
        Me.btnEditUser.Size = New System.Drawing.Size(92, 45)
        Me.btnEditUser.TabIndex = 18
        Me.btnEditUser.Text = "[עריכה]"
        Me.btnEditUser.UseVisualStyleBackColor = True
        '
        'DTGrid1
        '
        Me.DTGrid1.AllowUserToAddRows = False
        Me.DTGrid1.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.DTGrid1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DTGrid1.Anchor = System.Windows.Forms.AnchorStyles.Left
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DTGrid1.ColumnHeadersHeight = 35
        Me.DTGrid1.EnableHeadersVisualStyles = False
        Me.DTGrid1.Location = New System.Drawing.Point(19, 48)
        Me.DTGrid1.MultiSelect = False
        Me.DTGrid1.Name = "DTGrid1"
        Me.DTGrid1.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid1.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DTGrid1.RowHeadersWidth = 30
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.DTGrid1.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DTGrid1.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DTGrid1.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DTGrid1.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DTGrid1.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Lavender
        Me.DTGrid1.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.DTGrid1.RowTemplate.Height = 30
        Me.DTGrid1.RowTemplate.ReadOnly = True
        Me.DTGrid1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DTGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DTGrid1.Size = New System.Drawing.Size(558, 199)
        Me.DTGrid1.TabIndex = 17
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label15)
        Me.TabPage5.Controls.Add(Me.btnDownClass)
        Me.TabPage5.Controls.Add(Me.Label14)
        Me.TabPage5.Controls.Add(Me.BtnUpdateClass)
        Me.TabPage5.Location = New System.Drawing.Point(4, 49)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(600, 357)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "העלאת כיתה"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label15.Location = New System.Drawing.Point(157, 105)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 19)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "הורדת כיתה."
        '
        'btnDownClass
        '
        Me.btnDownClass.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnDownClass.Location = New System.Drawing.Point(155, 141)
        Me.btnDownClass.Name = "btnDownClass"
        Me.btnDownClass.Size = New System.Drawing.Size(96, 63)
        Me.btnDownClass.TabIndex = 2
        Me.btnDownClass.Text = "בצע"
        Me.btnDownClass.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label14.Location = New System.Drawing.Point(348, 105)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 19)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "העלאת כיתה."
        '
        'BtnUpdateClass
        '
        Me.BtnUpdateClass.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnUpdateClass.Location = New System.Drawing.Point(348, 141)
        Me.BtnUpdateClass.Name = "BtnUpdateClass"
        Me.BtnUpdateClass.Size = New System.Drawing.Size(96, 63)
        Me.BtnUpdateClass.TabIndex = 0
        Me.BtnUpdateClass.Text = "בצע"
        Me.BtnUpdateClass.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.Transparent
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.btnInstallCrystalReport)
        Me.TabPage3.Controls.Add(Me.PictureBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 49)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(600, 357)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "שונות"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label12.Location = New System.Drawing.Point(62, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(240, 20)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "סוג מדבקות נדרש עבור התוכנה"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label11.Location = New System.Drawing.Point(336, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(240, 20)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "התקנת מחולל דוחות לתוכנה."
        '
        'btnInstallCrystalReport
        '
        Me.btnInstallCrystalReport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnInstallCrystalReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInstallCrystalReport.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnInstallCrystalReport.Location = New System.Drawing.Point(421, 53)
        Me.btnInstallCrystalReport.Name = "btnInstallCrystalReport"
        Me.btnInstallCrystalReport.Size = New System.Drawing.Size(93, 57)
        Me.btnInstallCrystalReport.TabIndex = 1
        Me.btnInstallCrystalReport.Text = "התקנה"
        Me.btnInstallCrystalReport.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(41, 46)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(277, 250)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Label13)
        Me.TabPage6.Controls.Add(Me.BtnDeleteLogo)
        Me.TabPage6.Controls.Add(Me.PicLogo)
        Me.TabPage6.Controls.Add(Me.BtnOpenLogo)
        Me.TabPage6.Location = New System.Drawing.Point(4, 49)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(600, 357)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "לוגו"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label13.Location = New System.Drawing.Point(212, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(177, 21)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "הלוגו יופיע בכל הדוחות"
        '
        'BtnDeleteLogo
        '
        Me.BtnDeleteLogo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnDeleteLogo.Location = New System.Drawing.Point(467, 127)
        Me.BtnDeleteLogo.Name = "BtnDeleteLogo"
        Me.BtnDeleteLogo.Size = New System.Drawing.Size(84, 45)
        Me.BtnDeleteLogo.TabIndex = 2
        Me.BtnDeleteLogo.Text = "מחק לוגו"
        Me.BtnDeleteLogo.UseVisualStyleBackColor = True
        '
        'PicLogo
        '
        Me.PicLogo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PicLogo.Location = New System.Drawing.Point(62, 55)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(100, 100)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 1
        Me.PicLogo.TabStop = False
        '
        'BtnOpenLogo
        '
        Me.BtnOpenLogo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnOpenLogo.Location = New System.Drawing.Point(467, 55)
        Me.BtnOpenLogo.Name = "BtnOpenLogo"
        Me.BtnOpenLogo.Size = New System.Drawing.Size(84, 45)
        Me.BtnOpenLogo.TabIndex = 0
        Me.BtnOpenLogo.Text = "בחר לוגו"
        Me.BtnOpenLogo.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.LblDbLocation)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.Label9)
        Me.TabPage4.Controls.Add(Me.LblDatabase)
        Me.TabPage4.Controls.Add(Me.btnCompact)
        Me.TabPage4.Controls.Add(Me.btnRestore)
        Me.TabPage4.Controls.Add(Me.btnBackup)
        Me.TabPage4.Location = New System.Drawing.Point(4, 49)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(600, 357)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "גיבוי נתונים"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'LblDbLocation
        '
        Me.LblDbLocation.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LblDbLocation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDbLocation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblDbLocation.Location = New System.Drawing.Point(80, 118)
        Me.LblDbLocation.Name = "LblDbLocation"
        Me.LblDbLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblDbLocation.Size = New System.Drawing.Size(447, 23)
        Me.LblDbLocation.TabIndex = 6
        Me.LblDbLocation.Text = "-"
        Me.LblDbLocation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label10.Location = New System.Drawing.Point(394, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(133, 17)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "מיקום בסיס הנתונים:"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label9.Location = New System.Drawing.Point(403, 42)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 17)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "גודל בסיס הנתונים:"
        '
        'LblDatabase
        '
        Me.LblDatabase.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LblDatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDatabase.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblDatabase.Location = New System.Drawing.Point(80, 65)
        Me.LblDatabase.Name = "LblDatabase"
        Me.LblDatabase.Size = New System.Drawing.Size(447, 23)
        Me.LblDatabase.TabIndex = 3
        Me.LblDatabase.Text = "-"
        Me.LblDatabase.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCompact
        '
        Me.btnCompact.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCompact.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnCompact.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCompact.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnCompact.Location = New System.Drawing.Point(80, 175)
        Me.btnCompact.Name = "btnCompact"
        Me.btnCompact.Size = New System.Drawing.Size(120, 60)
        Me.btnCompact.TabIndex = 2
        Me.btnCompact.Text = "דחיסה"
        Me.btnCompact.UseVisualStyleBackColor = True
        Me.btnCompact.Visible = False
        '
        'btnRestore
        '
        Me.btnRestore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnRestore.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestore.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnRestore.Location = New System.Drawing.Point(246, 175)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(120, 60)
        Me.btnRestore.TabIndex = 1
        Me.btnRestore.Text = "[שחזר]"
        Me.btnRestore.UseVisualStyleBackColor = True
        '
        'btnBackup
        '
        Me.btnBackup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBackup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBackup.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnBackup.Location = New System.Drawing.Point(407, 175)
        Me.btnBackup.Name = "btnBackup"
        Me.btnBackup.Size = New System.Drawing.Size(120, 60)
        Me.btnBackup.TabIndex = 0
        Me.btnBackup.Text = "גיבוי ודחיסה"
        Me.btnBackup.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FrmSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(619, 485)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSetting"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NumUpdateCheckHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DTGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtLibFax As TextBox
    Friend WithEvents TxtLibPhone As TextBox
    Friend WithEvents TxtLibAddres As TextBox
    Friend WithEvents TxtLibName As TextBox
    Friend WithEvents btnLibSave As Button
    Friend WithEvents DTGrid1 As DataGridView
    Friend WithEvents btnDeleteUser As Button
    Friend WithEvents btnAddUser As Button
    Friend WithEvents btnEditUser As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtPay As TextBox
    Friend WithEvents TxtDayNumber As TextBox
    Friend WithEvents ChRentMsg As CheckBox
    Friend WithEvents btnRestore As Button
    Friend WithEvents btnBackup As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents btnClose As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents TxtNumberOfStikers As TextBox
    Friend WithEvents btnCompact As Button
    Friend WithEvents LblDatabase As Label
    Friend WithEvents LblDbLocation As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents btnInstallCrystalReport As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents Label14 As Label
    Friend WithEvents BtnUpdateClass As Button
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents BtnOpenLogo As Button
    Friend WithEvents PicLogo As PictureBox
    Friend WithEvents BtnDeleteLogo As Button
    Friend WithEvents Label13 As Label
    Friend WithEvents btnDownClass As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents LblUpdateCheckHours As Label
    Friend WithEvents NumUpdateCheckHours As NumericUpDown
    Friend WithEvents ChSuppressStudentSuccessMsg As CheckBox
    Friend WithEvents ChSuppressBookSuccessMsg As CheckBox
    Friend WithEvents ChSuppressBookRentSuccessMsg As CheckBox
    Friend WithEvents ChSuppressBookReturnSuccessMsg As CheckBox
End Class
