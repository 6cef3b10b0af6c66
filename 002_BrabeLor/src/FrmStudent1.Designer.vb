<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStudent1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStudent1))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.BtnAdd = New System.Windows.Forms.ToolStripButton()
        Me.BtnEdit = New System.Windows.Forms.ToolStripButton()
        Me.BtnDelete = New System.Windows.Forms.ToolStripButton()
        Me.BtnPrint = New System.Windows.Forms.ToolStripButton()
        Me.BtnPrintCard = New System.Windows.Forms.ToolStripButton()
        Me.BtnPrintRent = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.Cbo = New System.Windows.Forms.ToolStripComboBox()
        Me.TxtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.CboSearchType = New System.Windows.Forms.ToolStripComboBox()
        Me.BtnSearch = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.LblCount = New System.Windows.Forms.ToolStripLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Menu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripBooksNotReturn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripBooksHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripPrintCard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripRent = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripChangeID = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LblHelp = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.DTGrid = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1.SuspendLayout()
        Me.Menu1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DTGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnAdd, Me.BtnEdit, Me.BtnDelete, Me.BtnPrint, Me.BtnPrintCard, Me.BtnPrintRent, Me.ToolStripSeparator6, Me.ToolStripLabel1, Me.Cbo, Me.TxtSearch, Me.CboSearchType, Me.BtnSearch, Me.ToolStripSeparator7, Me.LblCount})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ToolStrip1.Size = New System.Drawing.Size(954, 82)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'BtnAdd
        '
        Me.BtnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnAdd.ForeColor = System.Drawing.Color.Black
        Me.BtnAdd.Image = CType(resources.GetObject("BtnAdd.Image"), System.Drawing.Image)
        Me.BtnAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnAdd.Margin = New System.Windows.Forms.Padding(10, 10, 30, 2)
        Me.BtnAdd.Name = "BtnAdd"
        Me.BtnAdd.Size = New System.Drawing.Size(52, 70)
        Me.BtnAdd.Text = "הוספה"
        Me.BtnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnEdit
        '
        Me.BtnEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnEdit.ForeColor = System.Drawing.Color.Black
        Me.BtnEdit.Image = CType(resources.GetObject("BtnEdit.Image"), System.Drawing.Image)
        Me.BtnEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnEdit.Margin = New System.Windows.Forms.Padding(10, 10, 0, 2)
        Me.BtnEdit.Name = "BtnEdit"
        Me.BtnEdit.Size = New System.Drawing.Size(49, 70)
        Me.BtnEdit.Text = "עריכה"
        Me.BtnEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnDelete
        '
        Me.BtnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnDelete.ForeColor = System.Drawing.Color.Black
        Me.BtnDelete.Image = CType(resources.GetObject("BtnDelete.Image"), System.Drawing.Image)
        Me.BtnDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnDelete.Margin = New System.Windows.Forms.Padding(10, 10, 0, 2)
        Me.BtnDelete.Name = "BtnDelete"
        Me.BtnDelete.Size = New System.Drawing.Size(52, 70)
        Me.BtnDelete.Text = "מחיקה"
        Me.BtnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnPrint
        '
        Me.BtnPrint.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnPrint.ForeColor = System.Drawing.Color.Black
        Me.BtnPrint.Image = CType(resources.GetObject("BtnPrint.Image"), System.Drawing.Image)
        Me.BtnPrint.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnPrint.Margin = New System.Windows.Forms.Padding(10, 10, 0, 2)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(55, 70)
        Me.BtnPrint.Text = "הדפסה"
        Me.BtnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'BtnPrintCard
        '
        Me.BtnPrintCard.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnPrintCard.ForeColor = System.Drawing.Color.Black
        Me.BtnPrintCard.Image = CType(resources.GetObject("BtnPrintCard.Image"), System.Drawing.Image)
        Me.BtnPrintCard.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnPrintCard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnPrintCard.Margin = New System.Windows.Forms.Padding(10, 10, 0, 2)
        Me.BtnPrintCard.Name = "BtnPrintCard"
        Me.BtnPrintCard.Size = New System.Drawing.Size(54, 70)
        Me.BtnPrintCard.Text = "מדבקה"
        Me.BtnPrintCard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnPrintCard.ToolTipText = "הדפסת מדבקה בגודל" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "70X35mm"
        '
        'BtnPrintRent
        '
        Me.BtnPrintRent.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnPrintRent.ForeColor = System.Drawing.Color.Black
        Me.BtnPrintRent.Image = CType(resources.GetObject("BtnPrintRent.Image"), System.Drawing.Image)
        Me.BtnPrintRent.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnPrintRent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnPrintRent.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.BtnPrintRent.Name = "BtnPrintRent"
        Me.BtnPrintRent.Size = New System.Drawing.Size(63, 70)
        Me.BtnPrintRent.Text = "השאלות"
        Me.BtnPrintRent.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.BtnPrintRent.ToolTipText = "דוח השאלות לתלמיד"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 82)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Black
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(10, 1, 10, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(59, 79)
        Me.ToolStripLabel1.Text = "חיפוש:"
        '
        'Cbo
        '
        Me.Cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cbo.Items.AddRange(New Object() {"גכעיעכ", "טקראט", "המנסב", "יגכעיגכי", "קאטקא"})
        Me.Cbo.MaxDropDownItems = 15
        Me.Cbo.Name = "Cbo"
        Me.Cbo.Size = New System.Drawing.Size(140, 82)
        Me.Cbo.ToolTipText = "בחר מה לחפש"
        '
        'TxtSearch
        '
        Me.TxtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtSearch.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSearch.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.TxtSearch.MaxLength = 50
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(130, 82)
        Me.TxtSearch.ToolTipText = "כתוב מה לחפש"
        '
        'CboSearchType
        '
        Me.CboSearchType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboSearchType.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CboSearchType.Margin = New System.Windows.Forms.Padding(5, 0, 1, 0)
        Me.CboSearchType.Name = "CboSearchType"
        Me.CboSearchType.Size = New System.Drawing.Size(150, 82)
        '
        'BtnSearch
        '
        Me.BtnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BtnSearch.ForeColor = System.Drawing.Color.Black
        Me.BtnSearch.Image = CType(resources.GetObject("BtnSearch.Image"), System.Drawing.Image)
        Me.BtnSearch.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnSearch.Margin = New System.Windows.Forms.Padding(0, 10, 5, 2)
        Me.BtnSearch.Name = "BtnSearch"
        Me.BtnSearch.Size = New System.Drawing.Size(49, 53)
        Me.BtnSearch.Text = "חיפוש"
        Me.BtnSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 82)
        '
        'LblCount
        '
        Me.LblCount.Font = New System.Drawing.Font("Segoe UI", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCount.ForeColor = System.Drawing.Color.Black
        Me.LblCount.Margin = New System.Windows.Forms.Padding(10, 1, 10, 2)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(21, 30)
        Me.LblCount.Text = "-"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 372)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(954, 50)
        Me.Panel1.TabIndex = 4
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(625, 14)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.RightToLeftLayout = True
        Me.ProgressBar1.Size = New System.Drawing.Size(317, 23)
        Me.ProgressBar1.TabIndex = 7
        '
        'Menu1
        '
        Me.Menu1.BackColor = System.Drawing.SystemColors.Control
        Me.Menu1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Menu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripReport, Me.ToolStripBooksNotReturn, Me.ToolStripBooksHistory, Me.ToolStripSeparator1, Me.ToolStripPrintCard, Me.ToolStripSeparator8, Me.ToolStripRent, Me.ToolStripSeparator4, Me.ToolStripSelectAll, Me.ToolStripSeparator2, Me.ToolStripEdit, Me.ToolStripSeparator3, Me.ToolStripDelete, Me.ToolStripSeparator9, Me.ToolStripChangeID, Me.ToolStripSeparator5, Me.ToolStripCSV})
        Me.Menu1.Name = "Menu1"
        Me.Menu1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Menu1.Size = New System.Drawing.Size(232, 316)
        '
        'ToolStripReport
        '
        Me.ToolStripReport.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripReport.Name = "ToolStripReport"
        Me.ToolStripReport.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripReport.Text = "הצג דוח השאלות תלמיד"
        '
        'ToolStripBooksNotReturn
        '
        Me.ToolStripBooksNotReturn.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripBooksNotReturn.Name = "ToolStripBooksNotReturn"
        Me.ToolStripBooksNotReturn.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripBooksNotReturn.Text = "הצג דוח כותרים שלא הוחזרו"
        '
        'ToolStripBooksHistory
        '
        Me.ToolStripBooksHistory.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripBooksHistory.Name = "ToolStripBooksHistory"
        Me.ToolStripBooksHistory.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripBooksHistory.Text = "הצג דוח כותרים באיחור"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(228, 6)
        '
        'ToolStripPrintCard
        '
        Me.ToolStripPrintCard.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripPrintCard.Name = "ToolStripPrintCard"
        Me.ToolStripPrintCard.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripPrintCard.Text = "הדפסת מדבקה"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(228, 6)
        '
        'ToolStripRent
        '
        Me.ToolStripRent.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripRent.Name = "ToolStripRent"
        Me.ToolStripRent.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripRent.Text = "השאלה"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(228, 6)
        '
        'ToolStripSelectAll
        '
        Me.ToolStripSelectAll.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripSelectAll.Name = "ToolStripSelectAll"
        Me.ToolStripSelectAll.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripSelectAll.Text = "בחר הכל"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(228, 6)
        '
        'ToolStripEdit
        '
        Me.ToolStripEdit.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripEdit.Name = "ToolStripEdit"
        Me.ToolStripEdit.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripEdit.Text = "עריכת תלמיד"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(228, 6)
        '
        'ToolStripDelete
        '
        Me.ToolStripDelete.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripDelete.Name = "ToolStripDelete"
        Me.ToolStripDelete.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripDelete.Text = "מחיקת תלמיד"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(228, 6)
        '
        'ToolStripChangeID
        '
        Me.ToolStripChangeID.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripChangeID.Name = "ToolStripChangeID"
        Me.ToolStripChangeID.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripChangeID.Text = "שינוי קוד תלמיד"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(228, 6)
        '
        'ToolStripCSV
        '
        Me.ToolStripCSV.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.ToolStripCSV.Name = "ToolStripCSV"
        Me.ToolStripCSV.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripCSV.Text = "ייצוא רשימת תלמידים ל CSV"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LblHelp)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.ProgressBar1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 82)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(954, 50)
        Me.Panel2.TabIndex = 10
        '
        'LblHelp
        '
        Me.LblHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LblHelp.Location = New System.Drawing.Point(12, 8)
        Me.LblHelp.Name = "LblHelp"
        Me.LblHelp.Size = New System.Drawing.Size(80, 29)
        Me.LblHelp.TabIndex = 11
        Me.LblHelp.Text = "קיצורי מקלדת"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(10, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(30, 30)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'DTGrid
        '
        Me.DTGrid.AllowUserToAddRows = False
        Me.DTGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        Me.DTGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.SandyBrown
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DTGrid.ColumnHeadersHeight = 40
        Me.DTGrid.ContextMenuStrip = Me.Menu1
        Me.DTGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DTGrid.EnableHeadersVisualStyles = False
        Me.DTGrid.Location = New System.Drawing.Point(0, 132)
        Me.DTGrid.Name = "DTGrid"
        Me.DTGrid.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DTGrid.RowHeadersWidth = 30
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.DTGrid.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DTGrid.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DTGrid.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.DTGrid.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.RoyalBlue
        Me.DTGrid.RowTemplate.Height = 30
        Me.DTGrid.RowTemplate.ReadOnly = True
        Me.DTGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DTGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DTGrid.Size = New System.Drawing.Size(954, 240)
        Me.DTGrid.TabIndex = 11
        '
        'FrmStudent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = False
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(954, 422)
        Me.ControlBox = False
        Me.Controls.Add(Me.DTGrid)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmStudent1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        Me.Menu1.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.DTGrid,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents BtnAdd As ToolStripButton
    Friend WithEvents BtnEdit As ToolStripButton
    Friend WithEvents BtnDelete As ToolStripButton
    Friend WithEvents BtnPrint As ToolStripButton
    Friend WithEvents BtnPrintCard As ToolStripButton
    Friend WithEvents BtnPrintRent As ToolStripButton
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents Cbo As ToolStripComboBox
    Friend WithEvents BtnSearch As ToolStripButton
    Friend WithEvents TxtSearch As ToolStripTextBox
    Friend WithEvents LblCount As ToolStripLabel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Menu1 As ContextMenuStrip
    Friend WithEvents ToolStripReport As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripRent As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStripSelectAll As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripEdit As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripDelete As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripCSV As ToolStripMenuItem
    Friend WithEvents Panel2 As Panel
    Friend WithEvents DTGrid As DataGridView
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripBooksNotReturn As ToolStripMenuItem
    Friend WithEvents ToolStripBooksHistory As ToolStripMenuItem
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ToolStripPrintCard As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents CboSearchType As ToolStripComboBox
    Friend WithEvents LblHelp As Label
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripChangeID As ToolStripMenuItem
End Class
