<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddEditBooks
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAddEditBooks))
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LblBulkEditHint = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChClose = New System.Windows.Forms.CheckBox()
        Me.Lbl = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChAutoNumber = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtTakzir = New System.Windows.Forms.TextBox()
        Me.TxtMikom = New System.Windows.Forms.TextBox()
        Me.TxtRentTime = New System.Windows.Forms.TextBox()
        Me.TxtRegisterDate = New System.Windows.Forms.TextBox()
        Me.TxtPublishDate = New System.Windows.Forms.TextBox()
        Me.TxtIllustrator = New System.Windows.Forms.TextBox()
        Me.TxtAuthor = New System.Windows.Forms.TextBox()
        Me.TxtActor = New System.Windows.Forms.TextBox()
        Me.TxtStype = New System.Windows.Forms.TextBox()
        Me.TxtCategory = New System.Windows.Forms.TextBox()
        Me.TxtISBN = New System.Windows.Forms.TextBox()
        Me.TxtMovieName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtMovieID = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnSave
        '
        Me.BtnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSave.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSave.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnSave.ForeColor = System.Drawing.Color.White
        Me.BtnSave.Image = CType(resources.GetObject("BtnSave.Image"), System.Drawing.Image)
        Me.BtnSave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnSave.Location = New System.Drawing.Point(739, 7)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(60, 60)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "שמור"
        Me.BtnSave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSave.UseVisualStyleBackColor = False
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(225, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(103, 23)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "תקציר:"
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(225, 142)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 23)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "מיקום:"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(225, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(103, 23)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "זמן השאלה:"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(225, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(103, 23)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "תאריך רישום:"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(225, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(103, 24)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "שנת הוצאה:"
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(225, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(103, 24)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "מאייר:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(698, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 24)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "ISBN:"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(698, 173)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 24)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "סוג הכותר:"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(698, 141)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 24)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "קטגורייה:"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(698, 111)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 24)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "הוצאה:"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(698, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 24)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "שם הכותר:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(698, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 24)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "סופר:"
        '
        'BtnClose
        '
        Me.BtnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.BtnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.BtnClose.FlatAppearance.BorderSize = 0
        Me.BtnClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnClose.ForeColor = System.Drawing.Color.White
        Me.BtnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnClose.Location = New System.Drawing.Point(8, 6)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(30, 30)
        Me.BtnClose.TabIndex = 3
        Me.BtnClose.Text = "X"
        Me.BtnClose.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Panel1.Controls.Add(Me.LblBulkEditHint)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ChClose)
        Me.Panel1.Controls.Add(Me.BtnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 296)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(805, 75)
        Me.Panel1.TabIndex = 31
        '
        'LblBulkEditHint
        '
        Me.LblBulkEditHint.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblBulkEditHint.ForeColor = System.Drawing.Color.White
        Me.LblBulkEditHint.Location = New System.Drawing.Point(7, 7)
        Me.LblBulkEditHint.Name = "LblBulkEditHint"
        Me.LblBulkEditHint.Size = New System.Drawing.Size(430, 59)
        Me.LblBulkEditHint.TabIndex = 35
        Me.LblBulkEditHint.Text = "טיפ: למחיקת ערך קיים, הזן @ בלבד בשדות מיקום, סוג, קטגוריה או הוצאה."
        Me.LblBulkEditHint.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(633, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 15)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Ctrl + S לשמירה"
        '
        'ChClose
        '
        Me.ChClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChClose.AutoSize = True
        Me.ChClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ChClose.Checked = True
        Me.ChClose.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChClose.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChClose.ForeColor = System.Drawing.Color.White
        Me.ChClose.Location = New System.Drawing.Point(451, 33)
        Me.ChClose.Name = "ChClose"
        Me.ChClose.Size = New System.Drawing.Size(259, 24)
        Me.ChClose.TabIndex = 1
        Me.ChClose.Text = "סגור טופס לאחר לחיצה על שמור."
        Me.ChClose.UseVisualStyleBackColor = False
        '
        'Lbl
        '
        Me.Lbl.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Lbl.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Lbl.ForeColor = System.Drawing.Color.White
        Me.Lbl.Location = New System.Drawing.Point(0, 0)
        Me.Lbl.Name = "Lbl"
        Me.Lbl.Size = New System.Drawing.Size(805, 39)
        Me.Lbl.TabIndex = 27
        Me.Lbl.Text = "רישום כותר"
        Me.Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChAutoNumber)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtTakzir)
        Me.GroupBox1.Controls.Add(Me.TxtMikom)
        Me.GroupBox1.Controls.Add(Me.TxtRentTime)
        Me.GroupBox1.Controls.Add(Me.TxtRegisterDate)
        Me.GroupBox1.Controls.Add(Me.TxtPublishDate)
        Me.GroupBox1.Controls.Add(Me.TxtIllustrator)
        Me.GroupBox1.Controls.Add(Me.TxtAuthor)
        Me.GroupBox1.Controls.Add(Me.TxtActor)
        Me.GroupBox1.Controls.Add(Me.TxtStype)
        Me.GroupBox1.Controls.Add(Me.TxtCategory)
        Me.GroupBox1.Controls.Add(Me.TxtISBN)
        Me.GroupBox1.Controls.Add(Me.TxtMovieName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtMovieID)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(795, 251)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        '
        'ChAutoNumber
        '
        Me.ChAutoNumber.AutoSize = True
        Me.ChAutoNumber.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChAutoNumber.ForeColor = System.Drawing.Color.White
        Me.ChAutoNumber.Location = New System.Drawing.Point(385, 18)
        Me.ChAutoNumber.Name = "ChAutoNumber"
        Me.ChAutoNumber.Size = New System.Drawing.Size(118, 21)
        Me.ChAutoNumber.TabIndex = 35
        Me.ChAutoNumber.Text = "מספור אוטומטי"
        Me.ChAutoNumber.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(59, 114)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(103, 23)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "(ימים)"
        '
        'TxtTakzir
        '
        Me.TxtTakzir.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtTakzir.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtTakzir.Location = New System.Drawing.Point(7, 173)
        Me.TxtTakzir.MaxLength = 150
        Me.TxtTakzir.Multiline = True
        Me.TxtTakzir.Name = "TxtTakzir"
        Me.TxtTakzir.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtTakzir.Size = New System.Drawing.Size(210, 57)
        Me.TxtTakzir.TabIndex = 12
        '
        'TxtMikom
        '
        Me.TxtMikom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMikom.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtMikom.Location = New System.Drawing.Point(7, 142)
        Me.TxtMikom.MaxLength = 50
        Me.TxtMikom.Name = "TxtMikom"
        Me.TxtMikom.Size = New System.Drawing.Size(210, 29)
        Me.TxtMikom.TabIndex = 11
        '
        'TxtRentTime
        '
        Me.TxtRentTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRentTime.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtRentTime.Location = New System.Drawing.Point(168, 111)
        Me.TxtRentTime.MaxLength = 4
        Me.TxtRentTime.Name = "TxtRentTime"
        Me.TxtRentTime.Size = New System.Drawing.Size(49, 29)
        Me.TxtRentTime.TabIndex = 10
        '
        'TxtRegisterDate
        '
        Me.TxtRegisterDate.BackColor = System.Drawing.Color.Silver
        Me.TxtRegisterDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRegisterDate.Enabled = False
        Me.TxtRegisterDate.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtRegisterDate.Location = New System.Drawing.Point(119, 80)
        Me.TxtRegisterDate.MaxLength = 15
        Me.TxtRegisterDate.Name = "TxtRegisterDate"
        Me.TxtRegisterDate.Size = New System.Drawing.Size(98, 29)
        Me.TxtRegisterDate.TabIndex = 9
        '
        'TxtPublishDate
        '
        Me.TxtPublishDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtPublishDate.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtPublishDate.Location = New System.Drawing.Point(119, 49)
        Me.TxtPublishDate.MaxLength = 4
        Me.TxtPublishDate.Name = "TxtPublishDate"
        Me.TxtPublishDate.Size = New System.Drawing.Size(98, 29)
        Me.TxtPublishDate.TabIndex = 8
        '
        'TxtIllustrator
        '
        Me.TxtIllustrator.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtIllustrator.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtIllustrator.Location = New System.Drawing.Point(7, 18)
        Me.TxtIllustrator.MaxLength = 50
        Me.TxtIllustrator.Name = "TxtIllustrator"
        Me.TxtIllustrator.Size = New System.Drawing.Size(210, 29)
        Me.TxtIllustrator.TabIndex = 7
        '
        'TxtAuthor
        '
        Me.TxtAuthor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtAuthor.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtAuthor.Location = New System.Drawing.Point(418, 111)
        Me.TxtAuthor.MaxLength = 50
        Me.TxtAuthor.Name = "TxtAuthor"
        Me.TxtAuthor.Size = New System.Drawing.Size(275, 29)
        Me.TxtAuthor.TabIndex = 3
        '
        'TxtActor
        '
        Me.TxtActor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtActor.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtActor.Location = New System.Drawing.Point(418, 80)
        Me.TxtActor.MaxLength = 50
        Me.TxtActor.Name = "TxtActor"
        Me.TxtActor.Size = New System.Drawing.Size(275, 29)
        Me.TxtActor.TabIndex = 2
        '
        'TxtStype
        '
        Me.TxtStype.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtStype.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtStype.Location = New System.Drawing.Point(418, 173)
        Me.TxtStype.MaxLength = 50
        Me.TxtStype.Name = "TxtStype"
        Me.TxtStype.Size = New System.Drawing.Size(275, 29)
        Me.TxtStype.TabIndex = 5
        '
        'TxtCategory
        '
        Me.TxtCategory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCategory.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtCategory.Location = New System.Drawing.Point(418, 142)
        Me.TxtCategory.MaxLength = 50
        Me.TxtCategory.Name = "TxtCategory"
        Me.TxtCategory.Size = New System.Drawing.Size(275, 29)
        Me.TxtCategory.TabIndex = 4
        '
        'TxtISBN
        '
        Me.TxtISBN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtISBN.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtISBN.Location = New System.Drawing.Point(555, 204)
        Me.TxtISBN.MaxLength = 20
        Me.TxtISBN.Name = "TxtISBN"
        Me.TxtISBN.Size = New System.Drawing.Size(138, 29)
        Me.TxtISBN.TabIndex = 6
        '
        'TxtMovieName
        '
        Me.TxtMovieName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMovieName.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtMovieName.Location = New System.Drawing.Point(334, 49)
        Me.TxtMovieName.MaxLength = 200
        Me.TxtMovieName.Name = "TxtMovieName"
        Me.TxtMovieName.Size = New System.Drawing.Size(359, 29)
        Me.TxtMovieName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(698, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 24)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "קוד כותר:"
        '
        'TxtMovieID
        '
        Me.TxtMovieID.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TxtMovieID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtMovieID.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtMovieID.Location = New System.Drawing.Point(509, 18)
        Me.TxtMovieID.MaxLength = 20
        Me.TxtMovieID.Name = "TxtMovieID"
        Me.TxtMovieID.ReadOnly = True
        Me.TxtMovieID.Size = New System.Drawing.Size(184, 29)
        Me.TxtMovieID.TabIndex = 0
        Me.TxtMovieID.TabStop = False
        '
        'FrmAddEditBooks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(67, Byte), Integer), CType(CType(76, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(805, 371)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Lbl)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddEditBooks"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtnSave As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtnClose As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LblBulkEditHint As System.Windows.Forms.Label
    Friend WithEvents ChClose As System.Windows.Forms.CheckBox
    Friend WithEvents Lbl As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtTakzir As System.Windows.Forms.TextBox
    Friend WithEvents TxtMikom As System.Windows.Forms.TextBox
    Friend WithEvents TxtRentTime As System.Windows.Forms.TextBox
    Friend WithEvents TxtRegisterDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtPublishDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtIllustrator As System.Windows.Forms.TextBox
    Friend WithEvents TxtActor As System.Windows.Forms.TextBox
    Friend WithEvents TxtStype As System.Windows.Forms.TextBox
    Friend WithEvents TxtCategory As System.Windows.Forms.TextBox
    Friend WithEvents TxtISBN As System.Windows.Forms.TextBox
    Friend WithEvents TxtMovieName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtMovieID As System.Windows.Forms.TextBox
    Friend WithEvents TxtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ChAutoNumber As System.Windows.Forms.CheckBox
End Class
