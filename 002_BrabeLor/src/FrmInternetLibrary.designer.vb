<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInternetLibrary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInternetLibrary))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChFilter = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LblCountISBN = New System.Windows.Forms.Label()
        Me.LblCount = New System.Windows.Forms.Label()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSearchType = New System.Windows.Forms.ComboBox()
        Me.Cmb1 = New System.Windows.Forms.ComboBox()
        Me.TxtSearch = New System.Windows.Forms.TextBox()
        Me.LblTop = New System.Windows.Forms.Label()
        Me.BtnSearch = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblImportTitle = New System.Windows.Forms.Label()
        Me.LblImportCount = New System.Windows.Forms.Label()
        Me.BtnImportAll = New System.Windows.Forms.Button()
        Me.DTGrid = New System.Windows.Forms.DataGridView()
        Me.DGImportList = New System.Windows.Forms.DataGridView()
        Me.ImportListMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DelLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DelAllList = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitBooks = New System.Windows.Forms.SplitContainer()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.DTGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGImportList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImportListMenu.SuspendLayout()
        CType(Me.SplitBooks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitBooks.Panel1.SuspendLayout()
        Me.SplitBooks.Panel2.SuspendLayout()
        Me.SplitBooks.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.RosyBrown
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ChFilter)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Controls.Add(Me.LblCountISBN)
        Me.Panel1.Controls.Add(Me.LblCount)
        Me.Panel1.Controls.Add(Me.btnConnect)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CmbSearchType)
        Me.Panel1.Controls.Add(Me.Cmb1)
        Me.Panel1.Controls.Add(Me.TxtSearch)
        Me.Panel1.Controls.Add(Me.LblTop)
        Me.Panel1.Controls.Add(Me.BtnSearch)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1185, 133)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label1.Location = New System.Drawing.Point(621, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(356, 17)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "להוספה: לחיצה כפולה על הטבלה או על המקשים Ctrl + Enter"
        '
        'ChFilter
        '
        Me.ChFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChFilter.AutoSize = True
        Me.ChFilter.Checked = True
        Me.ChFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChFilter.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChFilter.Location = New System.Drawing.Point(523, 44)
        Me.ChFilter.Name = "ChFilter"
        Me.ChFilter.Size = New System.Drawing.Size(141, 21)
        Me.ChFilter.TabIndex = 35
        Me.ChFilter.Text = "סנן תוך כדי הקלדה"
        Me.ChFilter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChFilter.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 30)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 34
        Me.PictureBox1.TabStop = False
        '
        'LblCountISBN
        '
        Me.LblCountISBN.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LblCountISBN.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblCountISBN.Location = New System.Drawing.Point(10, 51)
        Me.LblCountISBN.Name = "LblCountISBN"
        Me.LblCountISBN.Size = New System.Drawing.Size(362, 36)
        Me.LblCountISBN.TabIndex = 17
        Me.LblCountISBN.Text = "-"
        Me.LblCountISBN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblCount
        '
        Me.LblCount.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LblCount.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblCount.Location = New System.Drawing.Point(10, 87)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(362, 36)
        Me.LblCount.TabIndex = 14
        Me.LblCount.Text = "-"
        Me.LblCount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnConnect
        '
        Me.btnConnect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConnect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConnect.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnConnect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConnect.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnConnect.Location = New System.Drawing.Point(1067, 62)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(102, 44)
        Me.btnConnect.TabIndex = 4
        Me.btnConnect.Text = "טען נתונים מהמאגר"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.Location = New System.Drawing.Point(982, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "חיפוש לפי:"
        '
        'CmbSearchType
        '
        Me.CmbSearchType.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CmbSearchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSearchType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbSearchType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CmbSearchType.FormattingEnabled = True
        Me.CmbSearchType.Items.AddRange(New Object() {"חיפוש מורחב", "מהתחלה"})
        Me.CmbSearchType.Location = New System.Drawing.Point(673, 67)
        Me.CmbSearchType.Name = "CmbSearchType"
        Me.CmbSearchType.Size = New System.Drawing.Size(136, 28)
        Me.CmbSearchType.TabIndex = 2
        '
        'Cmb1
        '
        Me.Cmb1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Cmb1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Cmb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Cmb1.FormattingEnabled = True
        Me.Cmb1.Location = New System.Drawing.Point(817, 67)
        Me.Cmb1.Name = "Cmb1"
        Me.Cmb1.Size = New System.Drawing.Size(157, 28)
        Me.Cmb1.TabIndex = 3
        '
        'TxtSearch
        '
        Me.TxtSearch.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.TxtSearch.Location = New System.Drawing.Point(456, 68)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(208, 26)
        Me.TxtSearch.TabIndex = 0
        '
        'LblTop
        '
        Me.LblTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.LblTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblTop.ForeColor = System.Drawing.Color.White
        Me.LblTop.Location = New System.Drawing.Point(0, 0)
        Me.LblTop.Name = "LblTop"
        Me.LblTop.Size = New System.Drawing.Size(1185, 38)
        Me.LblTop.TabIndex = 2
        Me.LblTop.Text = "ייבוא כותרים מהמאגר האינטרנטי"
        Me.LblTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnSearch
        '
        Me.BtnSearch.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.BtnSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnSearch.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnSearch.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnSearch.Image = CType(resources.GetObject("BtnSearch.Image"), System.Drawing.Image)
        Me.BtnSearch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnSearch.Location = New System.Drawing.Point(395, 58)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(55, 55)
        Me.BtnSearch.TabIndex = 1
        Me.BtnSearch.Text = "חפש"
        Me.BtnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnSearch.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.RosyBrown
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.LblImportTitle)
        Me.Panel2.Controls.Add(Me.LblImportCount)
        Me.Panel2.Controls.Add(Me.BtnImportAll)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 524)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1185, 110)
        Me.Panel2.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(375, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 17)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "ניתן לרשום בשדה מיקום."
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(569, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(254, 17)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "הרשימה בטבלה נשמרת עד לסגירת התוכנה."
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(525, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(298, 17)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "מחיקת שורה/ הכל: קליק ימני של העכבר על הטבלה"
        '
        'LblImportTitle
        '
        Me.LblImportTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblImportTitle.AutoSize = True
        Me.LblImportTitle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblImportTitle.Location = New System.Drawing.Point(849, 10)
        Me.LblImportTitle.Name = "LblImportTitle"
        Me.LblImportTitle.Size = New System.Drawing.Size(138, 17)
        Me.LblImportTitle.TabIndex = 20
        Me.LblImportTitle.Text = "רשימת כותרים לייבוא"
        '
        'LblImportCount
        '
        Me.LblImportCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblImportCount.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblImportCount.Location = New System.Drawing.Point(849, 36)
        Me.LblImportCount.Name = "LblImportCount"
        Me.LblImportCount.Size = New System.Drawing.Size(135, 15)
        Me.LblImportCount.TabIndex = 21
        Me.LblImportCount.Text = "#"
        Me.LblImportCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnImportAll
        '
        Me.BtnImportAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnImportAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.BtnImportAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnImportAll.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BtnImportAll.Location = New System.Drawing.Point(993, 10)
        Me.BtnImportAll.Name = "BtnImportAll"
        Me.BtnImportAll.Size = New System.Drawing.Size(106, 41)
        Me.BtnImportAll.TabIndex = 0
        Me.BtnImportAll.Text = "ייבא רשימה"
        Me.BtnImportAll.UseVisualStyleBackColor = False
        '
        'DTGrid
        '
        Me.DTGrid.AllowUserToAddRows = False
        Me.DTGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.DTGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DTGrid.ColumnHeadersHeight = 40
        Me.DTGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DTGrid.EnableHeadersVisualStyles = False
        Me.DTGrid.Location = New System.Drawing.Point(0, 0)
        Me.DTGrid.MultiSelect = False
        Me.DTGrid.Name = "DTGrid"
        Me.DTGrid.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DTGrid.RowHeadersWidth = 30
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.DTGrid.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DTGrid.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DTGrid.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DTGrid.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.RoyalBlue
        Me.DTGrid.RowTemplate.Height = 30
        Me.DTGrid.RowTemplate.ReadOnly = True
        Me.DTGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DTGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DTGrid.Size = New System.Drawing.Size(928, 190)
        Me.DTGrid.TabIndex = 1
        '
        'DGImportList
        '
        Me.DGImportList.AllowUserToAddRows = False
        Me.DGImportList.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        Me.DGImportList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGImportList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DGImportList.ColumnHeadersHeight = 40
        Me.DGImportList.ContextMenuStrip = Me.ImportListMenu
        Me.DGImportList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGImportList.EnableHeadersVisualStyles = False
        Me.DGImportList.Location = New System.Drawing.Point(0, 0)
        Me.DGImportList.MultiSelect = False
        Me.DGImportList.Name = "DGImportList"
        Me.DGImportList.ReadOnly = True
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGImportList.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DGImportList.RowHeadersWidth = 30
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        Me.DGImportList.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.DGImportList.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DGImportList.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DGImportList.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.RoyalBlue
        Me.DGImportList.RowTemplate.Height = 30
        Me.DGImportList.RowTemplate.ReadOnly = True
        Me.DGImportList.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGImportList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGImportList.Size = New System.Drawing.Size(928, 127)
        Me.DGImportList.TabIndex = 2
        '
        'ImportListMenu
        '
        Me.ImportListMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DelLine, Me.ToolStripSeparator1, Me.DelAllList})
        Me.ImportListMenu.Name = "ImportListMenu"
        Me.ImportListMenu.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ImportListMenu.Size = New System.Drawing.Size(137, 66)
        '
        'DelLine
        '
        Me.DelLine.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.DelLine.Name = "DelLine"
        Me.DelLine.Size = New System.Drawing.Size(136, 22)
        Me.DelLine.Text = "מחק שורה"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(133, 6)
        '
        'DelAllList
        '
        Me.DelAllList.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.DelAllList.Name = "DelAllList"
        Me.DelAllList.Size = New System.Drawing.Size(136, 22)
        Me.DelAllList.Text = "מחק הכל"
        '
        'SplitBooks
        '
        Me.SplitBooks.Location = New System.Drawing.Point(185, 156)
        Me.SplitBooks.Name = "SplitBooks"
        Me.SplitBooks.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitBooks.Panel1
        '
        Me.SplitBooks.Panel1.Controls.Add(Me.DTGrid)
        Me.SplitBooks.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        '
        'SplitBooks.Panel2
        '
        Me.SplitBooks.Panel2.Controls.Add(Me.DGImportList)
        Me.SplitBooks.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.SplitBooks.Size = New System.Drawing.Size(928, 337)
        Me.SplitBooks.SplitterDistance = 190
        Me.SplitBooks.SplitterWidth = 20
        Me.SplitBooks.TabIndex = 19
        '
        'FrmInternetLibrary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1185, 634)
        Me.Controls.Add(Me.SplitBooks)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInternetLibrary"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Text = "FrmInternetLibrary"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DTGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGImportList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImportListMenu.ResumeLayout(False)
        Me.SplitBooks.Panel1.ResumeLayout(False)
        Me.SplitBooks.Panel2.ResumeLayout(False)
        CType(Me.SplitBooks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitBooks.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TxtSearch As TextBox
    Friend WithEvents LblTop As Label
    Friend WithEvents BtnSearch As Button
    Friend WithEvents CmbSearchType As ComboBox
    Friend WithEvents Cmb1 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnConnect As Button
    Friend WithEvents LblCount As Label
    Friend WithEvents LblCountISBN As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ChFilter As CheckBox
    Friend WithEvents BtnImportAll As Button
    Friend WithEvents DTGrid As DataGridView
    Friend WithEvents DGImportList As DataGridView
    Friend WithEvents LblImportCount As Label
    Friend WithEvents LblImportTitle As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents SplitBooks As SplitContainer
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ImportListMenu As ContextMenuStrip
    Friend WithEvents DelLine As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents DelAllList As ToolStripMenuItem
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
End Class
