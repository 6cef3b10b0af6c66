<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReports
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReports))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PicWhatsup = New System.Windows.Forms.PictureBox()
        Me.Pic1 = New System.Windows.Forms.PictureBox()
        Me.LblTo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtSearchValue2 = New System.Windows.Forms.TextBox()
        Me.CboSearchField2 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DtTo = New System.Windows.Forms.DateTimePicker()
        Me.DtFrom = New System.Windows.Forms.DateTimePicker()
        Me.BtnPrintReport = New System.Windows.Forms.Button()
        Me.BtnSearchReports = New System.Windows.Forms.Button()
        Me.CboSearchField1 = New System.Windows.Forms.ComboBox()
        Me.TxtSearchValue1 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RbRentRanking = New System.Windows.Forms.RadioButton()
        Me.RbLateBooks = New System.Windows.Forms.RadioButton()
        Me.RbDelayHistory = New System.Windows.Forms.RadioButton()
        Me.RbActiveRents = New System.Windows.Forms.RadioButton()
        Me.RbAllRents = New System.Windows.Forms.RadioButton()
        Me.LblReportCount = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.DgReports = New System.Windows.Forms.DataGridView()
        Me.MenuReports = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripLetter = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripEditStudent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripEditBook = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripStuddentName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripBookName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.PicWhatsup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DgReports, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuReports.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.Panel1.Controls.Add(Me.PicWhatsup)
        Me.Panel1.Controls.Add(Me.Pic1)
        Me.Panel1.Controls.Add(Me.LblTo)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.LblReportCount)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1070, 240)
        Me.Panel1.TabIndex = 6
        '
        'PicWhatsup
        '
        Me.PicWhatsup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicWhatsup.Location = New System.Drawing.Point(12, 86)
        Me.PicWhatsup.Name = "PicWhatsup"
        Me.PicWhatsup.Size = New System.Drawing.Size(110, 110)
        Me.PicWhatsup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicWhatsup.TabIndex = 16
        Me.PicWhatsup.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicWhatsup, "סרוק את ה- QR בעזרת המצלמה של הטלפון הנייד על מנת לשלוח הודעה לתלמיד")
        '
        'Pic1
        '
        Me.Pic1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Pic1.Image = CType(resources.GetObject("Pic1.Image"), System.Drawing.Image)
        Me.Pic1.Location = New System.Drawing.Point(127, 61)
        Me.Pic1.Name = "Pic1"
        Me.Pic1.Size = New System.Drawing.Size(20, 20)
        Me.Pic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Pic1.TabIndex = 18
        Me.Pic1.TabStop = False
        Me.Pic1.Visible = False
        '
        'LblTo
        '
        Me.LblTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTo.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblTo.ForeColor = System.Drawing.Color.White
        Me.LblTo.Location = New System.Drawing.Point(9, 64)
        Me.LblTo.Name = "LblTo"
        Me.LblTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTo.Size = New System.Drawing.Size(112, 15)
        Me.LblTo.TabIndex = 17
        Me.LblTo.Text = "-"
        Me.LblTo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtSearchValue2)
        Me.GroupBox1.Controls.Add(Me.CboSearchField2)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.DtTo)
        Me.GroupBox1.Controls.Add(Me.DtFrom)
        Me.GroupBox1.Controls.Add(Me.BtnPrintReport)
        Me.GroupBox1.Controls.Add(Me.BtnSearchReports)
        Me.GroupBox1.Controls.Add(Me.CboSearchField1)
        Me.GroupBox1.Controls.Add(Me.TxtSearchValue1)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.White
        Me.GroupBox1.Location = New System.Drawing.Point(153, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(562, 182)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "חיפוש"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(255, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 17)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "וגם:"
        '
        'TxtSearchValue2
        '
        Me.TxtSearchValue2.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtSearchValue2.Location = New System.Drawing.Point(9, 24)
        Me.TxtSearchValue2.MaxLength = 50
        Me.TxtSearchValue2.Name = "TxtSearchValue2"
        Me.TxtSearchValue2.Size = New System.Drawing.Size(125, 27)
        Me.TxtSearchValue2.TabIndex = 20
        '
        'CboSearchField2
        '
        Me.CboSearchField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSearchField2.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CboSearchField2.FormattingEnabled = True
        Me.CboSearchField2.Location = New System.Drawing.Point(140, 24)
        Me.CboSearchField2.MaxDropDownItems = 15
        Me.CboSearchField2.Name = "CboSearchField2"
        Me.CboSearchField2.Size = New System.Drawing.Size(109, 28)
        Me.CboSearchField2.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(260, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 17)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "עד:"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.Location = New System.Drawing.Point(424, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 17)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "מתאריך:"
        '
        'DtTo
        '
        Me.DtTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtTo.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DtTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtTo.Location = New System.Drawing.Point(129, 74)
        Me.DtTo.Name = "DtTo"
        Me.DtTo.Size = New System.Drawing.Size(125, 27)
        Me.DtTo.TabIndex = 10
        '
        'DtFrom
        '
        Me.DtFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DtFrom.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DtFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DtFrom.Location = New System.Drawing.Point(293, 74)
        Me.DtFrom.Name = "DtFrom"
        Me.DtFrom.Size = New System.Drawing.Size(125, 27)
        Me.DtFrom.TabIndex = 9
        '
        'BtnPrintReport
        '
        Me.BtnPrintReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnPrintReport.BackColor = System.Drawing.Color.Transparent
        Me.BtnPrintReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnPrintReport.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.BtnPrintReport.FlatAppearance.BorderSize = 0
        Me.BtnPrintReport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnPrintReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnPrintReport.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnPrintReport.ForeColor = System.Drawing.Color.White
        Me.BtnPrintReport.Image = CType(resources.GetObject("BtnPrint.Image"), System.Drawing.Image)
        Me.BtnPrintReport.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnPrintReport.Location = New System.Drawing.Point(6, 131)
        Me.BtnPrintReport.Name = "BtnPrintReport"
        Me.BtnPrintReport.Size = New System.Drawing.Size(108, 45)
        Me.BtnPrintReport.TabIndex = 8
        Me.BtnPrintReport.Text = "הדפסה"
        Me.BtnPrintReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnPrintReport.UseVisualStyleBackColor = False
        '
        'BtnSearchReports
        '
        Me.BtnSearchReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnSearchReports.BackColor = System.Drawing.Color.Transparent
        Me.BtnSearchReports.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSearchReports.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.BtnSearchReports.FlatAppearance.BorderSize = 0
        Me.BtnSearchReports.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.BtnSearchReports.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSearchReports.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnSearchReports.ForeColor = System.Drawing.Color.White
        Me.BtnSearchReports.Image = CType(resources.GetObject("BtnSearch.Image"), System.Drawing.Image)
        Me.BtnSearchReports.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnSearchReports.Location = New System.Drawing.Point(441, 131)
        Me.BtnSearchReports.Name = "BtnSearchReports"
        Me.BtnSearchReports.Size = New System.Drawing.Size(108, 45)
        Me.BtnSearchReports.TabIndex = 6
        Me.BtnSearchReports.Text = "חיפוש"
        Me.BtnSearchReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtnSearchReports.UseVisualStyleBackColor = False
        '
        'CboSearchField1
        '
        Me.CboSearchField1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CboSearchField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSearchField1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CboSearchField1.FormattingEnabled = True
        Me.CboSearchField1.Location = New System.Drawing.Point(425, 24)
        Me.CboSearchField1.MaxDropDownItems = 15
        Me.CboSearchField1.Name = "CboSearchField1"
        Me.CboSearchField1.Size = New System.Drawing.Size(124, 28)
        Me.CboSearchField1.TabIndex = 4
        '
        'TxtSearchValue1
        '
        Me.TxtSearchValue1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtSearchValue1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtSearchValue1.Location = New System.Drawing.Point(293, 24)
        Me.TxtSearchValue1.MaxLength = 50
        Me.TxtSearchValue1.Name = "TxtSearchValue1"
        Me.TxtSearchValue1.Size = New System.Drawing.Size(125, 27)
        Me.TxtSearchValue1.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.RbRentRanking)
        Me.GroupBox2.Controls.Add(Me.RbLateBooks)
        Me.GroupBox2.Controls.Add(Me.RbDelayHistory)
        Me.GroupBox2.Controls.Add(Me.RbActiveRents)
        Me.GroupBox2.Controls.Add(Me.RbAllRents)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.White
        Me.GroupBox2.Location = New System.Drawing.Point(721, 52)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(337, 144)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "אפשרויות"
        '
        'RbRentRanking
        '
        Me.RbRentRanking.BackColor = System.Drawing.Color.Transparent
        Me.RbRentRanking.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbRentRanking.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RbRentRanking.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RbRentRanking.Location = New System.Drawing.Point(11, 59)
        Me.RbRentRanking.Name = "RbRentRanking"
        Me.RbRentRanking.Size = New System.Drawing.Size(149, 23)
        Me.RbRentRanking.TabIndex = 4
        Me.RbRentRanking.Text = "דירוג השאלות"
        Me.RbRentRanking.UseVisualStyleBackColor = False
        '
        'RbLateBooks
        '
        Me.RbLateBooks.BackColor = System.Drawing.Color.Transparent
        Me.RbLateBooks.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbLateBooks.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RbLateBooks.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RbLateBooks.Location = New System.Drawing.Point(189, 98)
        Me.RbLateBooks.Name = "RbLateBooks"
        Me.RbLateBooks.Size = New System.Drawing.Size(133, 23)
        Me.RbLateBooks.TabIndex = 3
        Me.RbLateBooks.Text = "כותרים באיחור"
        Me.RbLateBooks.UseVisualStyleBackColor = False
        '
        'RbDelayHistory
        '
        Me.RbDelayHistory.BackColor = System.Drawing.Color.Transparent
        Me.RbDelayHistory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbDelayHistory.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RbDelayHistory.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RbDelayHistory.Location = New System.Drawing.Point(11, 25)
        Me.RbDelayHistory.Name = "RbDelayHistory"
        Me.RbDelayHistory.Size = New System.Drawing.Size(149, 23)
        Me.RbDelayHistory.TabIndex = 2
        Me.RbDelayHistory.Text = "היסטורית איחורים"
        Me.RbDelayHistory.UseVisualStyleBackColor = False
        '
        'RbActiveRents
        '
        Me.RbActiveRents.BackColor = System.Drawing.Color.Transparent
        Me.RbActiveRents.Checked = True
        Me.RbActiveRents.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbActiveRents.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RbActiveRents.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RbActiveRents.Location = New System.Drawing.Point(189, 59)
        Me.RbActiveRents.Name = "RbActiveRents"
        Me.RbActiveRents.Size = New System.Drawing.Size(133, 23)
        Me.RbActiveRents.TabIndex = 1
        Me.RbActiveRents.TabStop = True
        Me.RbActiveRents.Text = "כותרים בהשאלה"
        Me.RbActiveRents.UseVisualStyleBackColor = False
        '
        'RbAllRents
        '
        Me.RbAllRents.BackColor = System.Drawing.Color.Transparent
        Me.RbAllRents.Cursor = System.Windows.Forms.Cursors.Hand
        Me.RbAllRents.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.RbAllRents.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.RbAllRents.Location = New System.Drawing.Point(189, 25)
        Me.RbAllRents.Name = "RbAllRents"
        Me.RbAllRents.Size = New System.Drawing.Size(133, 23)
        Me.RbAllRents.TabIndex = 0
        Me.RbAllRents.Text = "כל ההשאלות"
        Me.RbAllRents.UseVisualStyleBackColor = False
        '
        'LblReportCount
        '
        Me.LblReportCount.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblReportCount.Font = New System.Drawing.Font("Segoe UI", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblReportCount.ForeColor = System.Drawing.Color.White
        Me.LblReportCount.Location = New System.Drawing.Point(0, 0)
        Me.LblReportCount.Name = "LblReportCount"
        Me.LblReportCount.Size = New System.Drawing.Size(1070, 49)
        Me.LblReportCount.TabIndex = 0
        Me.LblReportCount.Text = "דוחות"
        Me.LblReportCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 458)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1070, 42)
        Me.Panel2.TabIndex = 10
        '
        'DgReports
        '
        Me.DgReports.AllowUserToAddRows = False
        Me.DgReports.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.DgReports.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgReports.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DgReports.ColumnHeadersHeight = 30
        Me.DgReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgReports.EnableHeadersVisualStyles = False
        Me.DgReports.Location = New System.Drawing.Point(0, 240)
        Me.DgReports.MultiSelect = False
        Me.DgReports.Name = "DgReports"
        Me.DgReports.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgReports.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DgReports.RowHeadersWidth = 30
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.DgReports.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DgReports.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DgReports.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DgReports.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.RoyalBlue
        Me.DgReports.RowTemplate.Height = 30
        Me.DgReports.RowTemplate.ReadOnly = True
        Me.DgReports.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgReports.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DgReports.Size = New System.Drawing.Size(1070, 218)
        Me.DgReports.TabIndex = 11
        '
        'MenuReports
        '
        Me.MenuReports.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLetter, Me.ToolStripSeparator1, Me.ToolStripEditStudent, Me.ToolStripSeparator4, Me.ToolStripEditBook, Me.ToolStripSeparator2, Me.ToolStripCopy, Me.ToolStripSeparator3, Me.ToolStripCSV})
        Me.MenuReports.Name = "MenuReports"
        Me.MenuReports.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MenuReports.Size = New System.Drawing.Size(149, 148)
        '
        'ToolStripLetter
        '
        Me.ToolStripLetter.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripLetter.Name = "ToolStripLetter"
        Me.ToolStripLetter.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripLetter.Text = "שלח מכתב"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'ToolStripEditStudent
        '
        Me.ToolStripEditStudent.Name = "ToolStripEditStudent"
        Me.ToolStripEditStudent.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripEditStudent.Text = "עריכת תלמיד"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(145, 6)
        '
        'ToolStripEditBook
        '
        Me.ToolStripEditBook.Name = "ToolStripEditBook"
        Me.ToolStripEditBook.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripEditBook.Text = "עריכת כותר"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(145, 6)
        '
        'ToolStripCopy
        '
        Me.ToolStripCopy.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStuddentName, Me.ToolStripBookName})
        Me.ToolStripCopy.Name = "ToolStripCopy"
        Me.ToolStripCopy.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripCopy.Text = "העתק"
        '
        'ToolStripStuddentName
        '
        Me.ToolStripStuddentName.Name = "ToolStripStuddentName"
        Me.ToolStripStuddentName.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripStuddentName.Text = "שם התלמיד"
        '
        'ToolStripBookName
        '
        Me.ToolStripBookName.Name = "ToolStripBookName"
        Me.ToolStripBookName.Size = New System.Drawing.Size(142, 22)
        Me.ToolStripBookName.Text = "שם הכותר"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(145, 6)
        '
        'ToolStripCSV
        '
        Me.ToolStripCSV.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripCSV.Name = "ToolStripCSV"
        Me.ToolStripCSV.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripCSV.Text = "ייצוא ל CSV"
        '
        'FrmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1070, 500)
        Me.Controls.Add(Me.DgReports)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmReports"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmReports"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.PicWhatsup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DgReports, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuReports.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents LblReportCount As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents BtnPrintReport As Button
    Friend WithEvents BtnSearchReports As Button
    Friend WithEvents CboSearchField1 As ComboBox
    Friend WithEvents TxtSearchValue1 As TextBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RbLateBooks As RadioButton
    Friend WithEvents RbDelayHistory As RadioButton
    Friend WithEvents RbActiveRents As RadioButton
    Friend WithEvents RbAllRents As RadioButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents DgReports As DataGridView
    Friend WithEvents DtFrom As DateTimePicker
    Friend WithEvents DtTo As DateTimePicker
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents MenuReports As ContextMenuStrip
    Friend WithEvents ToolStripLetter As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripCopy As ToolStripMenuItem
    Friend WithEvents ToolStripStuddentName As ToolStripMenuItem
    Friend WithEvents ToolStripBookName As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents LblTo As Label
    Friend WithEvents PicWhatsup As PictureBox
    Friend WithEvents Pic1 As PictureBox
    Friend WithEvents ToolStripCSV As ToolStripMenuItem
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents RbRentRanking As RadioButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripEditStudent As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripEditBook As ToolStripMenuItem
    Friend WithEvents TxtSearchValue2 As TextBox
    Friend WithEvents CboSearchField2 As ComboBox
    Friend WithEvents Label3 As Label
End Class
