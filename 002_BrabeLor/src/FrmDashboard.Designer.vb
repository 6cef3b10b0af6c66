<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDashboard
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
        Dim chartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim chartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.PanelContent = New System.Windows.Forms.Panel()
        Me.MainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelHeader = New System.Windows.Forms.Panel()
        Me.LblUpdatedAt = New System.Windows.Forms.Label()
        Me.LblSubtitle = New System.Windows.Forms.Label()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.KpiLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelBooks = New System.Windows.Forms.Panel()
        Me.LblBooksCaption = New System.Windows.Forms.Label()
        Me.LblBooksCount = New System.Windows.Forms.Label()
        Me.LblBooksTitle = New System.Windows.Forms.Label()
        Me.PanelStudents = New System.Windows.Forms.Panel()
        Me.LblStudentsCaption = New System.Windows.Forms.Label()
        Me.LblStudentsCount = New System.Windows.Forms.Label()
        Me.LblStudentsTitle = New System.Windows.Forms.Label()
        Me.PanelRents = New System.Windows.Forms.Panel()
        Me.LblActiveRentsCaption = New System.Windows.Forms.Label()
        Me.LblActiveRentsCount = New System.Windows.Forms.Label()
        Me.LblActiveRentsTitle = New System.Windows.Forms.Label()
        Me.PanelOverdue = New System.Windows.Forms.Panel()
        Me.LblOverdueCaption = New System.Windows.Forms.Label()
        Me.LblOverdueCount = New System.Windows.Forms.Label()
        Me.LblOverdueTitle = New System.Windows.Forms.Label()
        Me.PanelBorrowed = New System.Windows.Forms.Panel()
        Me.LblBorrowedCaption = New System.Windows.Forms.Label()
        Me.LblBorrowedCount = New System.Windows.Forms.Label()
        Me.LblBorrowedTitle = New System.Windows.Forms.Label()
        Me.PanelOrders = New System.Windows.Forms.Panel()
        Me.LblOrdersCaption = New System.Windows.Forms.Label()
        Me.LblOrdersCount = New System.Windows.Forms.Label()
        Me.LblOrdersTitle = New System.Windows.Forms.Label()
        Me.BodyLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelChart = New System.Windows.Forms.Panel()
        Me.ChartRents = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.PanelChartHeader = New System.Windows.Forms.Panel()
        Me.CmbRentYear = New System.Windows.Forms.ComboBox()
        Me.LblYearSelector = New System.Windows.Forms.Label()
        Me.LblChartTitle = New System.Windows.Forms.Label()
        Me.PanelRecent = New System.Windows.Forms.Panel()
        Me.ChartToday = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.LblRecentTitle = New System.Windows.Forms.Label()
        Me.PanelContent.SuspendLayout()
        Me.MainLayout.SuspendLayout()
        Me.PanelHeader.SuspendLayout()
        Me.KpiLayout.SuspendLayout()
        Me.PanelBooks.SuspendLayout()
        Me.PanelStudents.SuspendLayout()
        Me.PanelRents.SuspendLayout()
        Me.PanelOverdue.SuspendLayout()
        Me.PanelBorrowed.SuspendLayout()
        Me.PanelOrders.SuspendLayout()
        Me.BodyLayout.SuspendLayout()
        Me.PanelChart.SuspendLayout()
        CType(Me.ChartRents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelChartHeader.SuspendLayout()
        Me.PanelRecent.SuspendLayout()
        CType(Me.ChartToday, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelContent
        '
        Me.PanelContent.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(247, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.PanelContent.Controls.Add(Me.MainLayout)
        Me.PanelContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelContent.Location = New System.Drawing.Point(0, 0)
        Me.PanelContent.Name = "PanelContent"
        Me.PanelContent.Padding = New System.Windows.Forms.Padding(18, 18, 18, 34)
        Me.PanelContent.Size = New System.Drawing.Size(1180, 650)
        Me.PanelContent.TabIndex = 0
        '
        'MainLayout
        '
        Me.MainLayout.ColumnCount = 1
        Me.MainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Controls.Add(Me.PanelHeader, 0, 0)
        Me.MainLayout.Controls.Add(Me.KpiLayout, 0, 1)
        Me.MainLayout.Controls.Add(Me.BodyLayout, 0, 2)
        Me.MainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayout.Location = New System.Drawing.Point(18, 18)
        Me.MainLayout.Name = "MainLayout"
        Me.MainLayout.RowCount = 3
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 149.0!))
        Me.MainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayout.Size = New System.Drawing.Size(1144, 598)
        Me.MainLayout.TabIndex = 0
        '
        'PanelHeader
        '
        Me.PanelHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.PanelHeader.Controls.Add(Me.LblUpdatedAt)
        Me.PanelHeader.Controls.Add(Me.LblSubtitle)
        Me.PanelHeader.Controls.Add(Me.LblTitle)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelHeader.Location = New System.Drawing.Point(3, 3)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Padding = New System.Windows.Forms.Padding(20, 12, 20, 12)
        Me.PanelHeader.Size = New System.Drawing.Size(1138, 86)
        Me.PanelHeader.TabIndex = 0
        '
        'LblUpdatedAt
        '
        Me.LblUpdatedAt.Dock = System.Windows.Forms.DockStyle.Left
        Me.LblUpdatedAt.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblUpdatedAt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.LblUpdatedAt.Location = New System.Drawing.Point(20, 45)
        Me.LblUpdatedAt.Name = "LblUpdatedAt"
        Me.LblUpdatedAt.Size = New System.Drawing.Size(220, 29)
        Me.LblUpdatedAt.TabIndex = 2
        Me.LblUpdatedAt.Text = "עודכן: -"
        Me.LblUpdatedAt.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'LblSubtitle
        '
        Me.LblSubtitle.Dock = System.Windows.Forms.DockStyle.Right
        Me.LblSubtitle.Font = New System.Drawing.Font("Segoe UI", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblSubtitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.LblSubtitle.Location = New System.Drawing.Point(655, 45)
        Me.LblSubtitle.Name = "LblSubtitle"
        Me.LblSubtitle.Size = New System.Drawing.Size(463, 29)
        Me.LblSubtitle.TabIndex = 1
        Me.LblSubtitle.Text = "תמונת מצב עדכנית של כותרים, תלמידים והשאלות"
        Me.LblSubtitle.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LblTitle
        '
        Me.LblTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblTitle.Font = New System.Drawing.Font("Segoe UI", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblTitle.ForeColor = System.Drawing.Color.White
        Me.LblTitle.Location = New System.Drawing.Point(20, 12)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(1098, 33)
        Me.LblTitle.TabIndex = 0
        Me.LblTitle.Text = "דאשבורד ספרייה"
        Me.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KpiLayout
        '
        Me.KpiLayout.ColumnCount = 6
        Me.KpiLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.KpiLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.KpiLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.KpiLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.KpiLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.KpiLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.KpiLayout.Controls.Add(Me.PanelBooks, 0, 0)
        Me.KpiLayout.Controls.Add(Me.PanelStudents, 1, 0)
        Me.KpiLayout.Controls.Add(Me.PanelRents, 2, 0)
        Me.KpiLayout.Controls.Add(Me.PanelOverdue, 3, 0)
        Me.KpiLayout.Controls.Add(Me.PanelBorrowed, 4, 0)
        Me.KpiLayout.Controls.Add(Me.PanelOrders, 5, 0)
        Me.KpiLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KpiLayout.Location = New System.Drawing.Point(3, 95)
        Me.KpiLayout.Name = "KpiLayout"
        Me.KpiLayout.RowCount = 1
        Me.KpiLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.KpiLayout.Size = New System.Drawing.Size(1138, 143)
        Me.KpiLayout.TabIndex = 1
        '
        'PanelBooks
        '
        Me.PanelBooks.BackColor = System.Drawing.Color.White
        Me.PanelBooks.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBooks.Controls.Add(Me.LblBooksCaption)
        Me.PanelBooks.Controls.Add(Me.LblBooksCount)
        Me.PanelBooks.Controls.Add(Me.LblBooksTitle)
        Me.PanelBooks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBooks.Location = New System.Drawing.Point(957, 8)
        Me.PanelBooks.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelBooks.Name = "PanelBooks"
        Me.PanelBooks.Padding = New System.Windows.Forms.Padding(16)
        Me.PanelBooks.Size = New System.Drawing.Size(173, 127)
        Me.PanelBooks.TabIndex = 0
        '
        'LblBooksCaption
        '
        Me.LblBooksCaption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblBooksCaption.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblBooksCaption.ForeColor = System.Drawing.Color.Black
        Me.LblBooksCaption.Location = New System.Drawing.Point(16, 91)
        Me.LblBooksCaption.Name = "LblBooksCaption"
        Me.LblBooksCaption.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblBooksCaption.Size = New System.Drawing.Size(139, 18)
        Me.LblBooksCaption.TabIndex = 2
        Me.LblBooksCaption.Text = "כל הכותרים במאגר"
        Me.LblBooksCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblBooksCount
        '
        Me.LblBooksCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBooksCount.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblBooksCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.LblBooksCount.Location = New System.Drawing.Point(16, 40)
        Me.LblBooksCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBooksCount.Name = "LblBooksCount"
        Me.LblBooksCount.Size = New System.Drawing.Size(139, 69)
        Me.LblBooksCount.TabIndex = 1
        Me.LblBooksCount.Text = "0"
        Me.LblBooksCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblBooksTitle
        '
        Me.LblBooksTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblBooksTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblBooksTitle.ForeColor = System.Drawing.Color.Black
        Me.LblBooksTitle.Location = New System.Drawing.Point(16, 16)
        Me.LblBooksTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBooksTitle.Name = "LblBooksTitle"
        Me.LblBooksTitle.Size = New System.Drawing.Size(139, 24)
        Me.LblBooksTitle.TabIndex = 0
        Me.LblBooksTitle.Text = "כותרים"
        Me.LblBooksTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelStudents
        '
        Me.PanelStudents.BackColor = System.Drawing.Color.White
        Me.PanelStudents.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelStudents.Controls.Add(Me.LblStudentsCaption)
        Me.PanelStudents.Controls.Add(Me.LblStudentsCount)
        Me.PanelStudents.Controls.Add(Me.LblStudentsTitle)
        Me.PanelStudents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelStudents.Location = New System.Drawing.Point(768, 8)
        Me.PanelStudents.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelStudents.Name = "PanelStudents"
        Me.PanelStudents.Padding = New System.Windows.Forms.Padding(16)
        Me.PanelStudents.Size = New System.Drawing.Size(173, 127)
        Me.PanelStudents.TabIndex = 1
        '
        'LblStudentsCaption
        '
        Me.LblStudentsCaption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblStudentsCaption.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblStudentsCaption.ForeColor = System.Drawing.Color.Black
        Me.LblStudentsCaption.Location = New System.Drawing.Point(16, 91)
        Me.LblStudentsCaption.Name = "LblStudentsCaption"
        Me.LblStudentsCaption.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblStudentsCaption.Size = New System.Drawing.Size(139, 18)
        Me.LblStudentsCaption.TabIndex = 2
        Me.LblStudentsCaption.Text = "תלמידים רשומים"
        Me.LblStudentsCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblStudentsCount
        '
        Me.LblStudentsCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblStudentsCount.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblStudentsCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(80, Byte), Integer))
        Me.LblStudentsCount.Location = New System.Drawing.Point(16, 40)
        Me.LblStudentsCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblStudentsCount.Name = "LblStudentsCount"
        Me.LblStudentsCount.Size = New System.Drawing.Size(139, 69)
        Me.LblStudentsCount.TabIndex = 1
        Me.LblStudentsCount.Text = "0"
        Me.LblStudentsCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblStudentsTitle
        '
        Me.LblStudentsTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblStudentsTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblStudentsTitle.ForeColor = System.Drawing.Color.Black
        Me.LblStudentsTitle.Location = New System.Drawing.Point(16, 16)
        Me.LblStudentsTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblStudentsTitle.Name = "LblStudentsTitle"
        Me.LblStudentsTitle.Size = New System.Drawing.Size(139, 24)
        Me.LblStudentsTitle.TabIndex = 0
        Me.LblStudentsTitle.Text = "תלמידים"
        Me.LblStudentsTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelRents
        '
        Me.PanelRents.BackColor = System.Drawing.Color.White
        Me.PanelRents.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRents.Controls.Add(Me.LblActiveRentsCaption)
        Me.PanelRents.Controls.Add(Me.LblActiveRentsCount)
        Me.PanelRents.Controls.Add(Me.LblActiveRentsTitle)
        Me.PanelRents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRents.Location = New System.Drawing.Point(579, 8)
        Me.PanelRents.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelRents.Name = "PanelRents"
        Me.PanelRents.Padding = New System.Windows.Forms.Padding(16)
        Me.PanelRents.Size = New System.Drawing.Size(173, 127)
        Me.PanelRents.TabIndex = 2
        '
        'LblActiveRentsCaption
        '
        Me.LblActiveRentsCaption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblActiveRentsCaption.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblActiveRentsCaption.ForeColor = System.Drawing.Color.Black
        Me.LblActiveRentsCaption.Location = New System.Drawing.Point(16, 91)
        Me.LblActiveRentsCaption.Name = "LblActiveRentsCaption"
        Me.LblActiveRentsCaption.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblActiveRentsCaption.Size = New System.Drawing.Size(139, 18)
        Me.LblActiveRentsCaption.TabIndex = 2
        Me.LblActiveRentsCaption.Text = "תלמידים שתאריך הסיום עבר"
        Me.LblActiveRentsCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblActiveRentsCount
        '
        Me.LblActiveRentsCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblActiveRentsCount.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblActiveRentsCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(176, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.LblActiveRentsCount.Location = New System.Drawing.Point(16, 40)
        Me.LblActiveRentsCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblActiveRentsCount.Name = "LblActiveRentsCount"
        Me.LblActiveRentsCount.Size = New System.Drawing.Size(139, 69)
        Me.LblActiveRentsCount.TabIndex = 1
        Me.LblActiveRentsCount.Text = "0"
        Me.LblActiveRentsCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblActiveRentsTitle
        '
        Me.LblActiveRentsTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblActiveRentsTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblActiveRentsTitle.ForeColor = System.Drawing.Color.Black
        Me.LblActiveRentsTitle.Location = New System.Drawing.Point(16, 16)
        Me.LblActiveRentsTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblActiveRentsTitle.Name = "LblActiveRentsTitle"
        Me.LblActiveRentsTitle.Size = New System.Drawing.Size(139, 24)
        Me.LblActiveRentsTitle.TabIndex = 0
        Me.LblActiveRentsTitle.Text = "פג תוקף מנוי"
        Me.LblActiveRentsTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelOverdue
        '
        Me.PanelOverdue.BackColor = System.Drawing.Color.White
        Me.PanelOverdue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOverdue.Controls.Add(Me.LblOverdueCaption)
        Me.PanelOverdue.Controls.Add(Me.LblOverdueCount)
        Me.PanelOverdue.Controls.Add(Me.LblOverdueTitle)
        Me.PanelOverdue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOverdue.Location = New System.Drawing.Point(390, 8)
        Me.PanelOverdue.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelOverdue.Name = "PanelOverdue"
        Me.PanelOverdue.Padding = New System.Windows.Forms.Padding(16)
        Me.PanelOverdue.Size = New System.Drawing.Size(173, 127)
        Me.PanelOverdue.TabIndex = 4
        '
        'LblOverdueCaption
        '
        Me.LblOverdueCaption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblOverdueCaption.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblOverdueCaption.ForeColor = System.Drawing.Color.Black
        Me.LblOverdueCaption.Location = New System.Drawing.Point(16, 91)
        Me.LblOverdueCaption.Name = "LblOverdueCaption"
        Me.LblOverdueCaption.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblOverdueCaption.Size = New System.Drawing.Size(139, 18)
        Me.LblOverdueCaption.TabIndex = 2
        Me.LblOverdueCaption.Text = "השאלות שעברו את הזמן"
        Me.LblOverdueCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOverdueCount
        '
        Me.LblOverdueCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblOverdueCount.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblOverdueCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(189, Byte), Integer), CType(CType(70, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.LblOverdueCount.Location = New System.Drawing.Point(16, 40)
        Me.LblOverdueCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblOverdueCount.Name = "LblOverdueCount"
        Me.LblOverdueCount.Size = New System.Drawing.Size(139, 69)
        Me.LblOverdueCount.TabIndex = 1
        Me.LblOverdueCount.Text = "0"
        Me.LblOverdueCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOverdueTitle
        '
        Me.LblOverdueTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblOverdueTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblOverdueTitle.ForeColor = System.Drawing.Color.Black
        Me.LblOverdueTitle.Location = New System.Drawing.Point(16, 16)
        Me.LblOverdueTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblOverdueTitle.Name = "LblOverdueTitle"
        Me.LblOverdueTitle.Size = New System.Drawing.Size(139, 24)
        Me.LblOverdueTitle.TabIndex = 0
        Me.LblOverdueTitle.Text = "כותרים באיחור"
        Me.LblOverdueTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBorrowed
        '
        Me.PanelBorrowed.BackColor = System.Drawing.Color.White
        Me.PanelBorrowed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelBorrowed.Controls.Add(Me.LblBorrowedCaption)
        Me.PanelBorrowed.Controls.Add(Me.LblBorrowedCount)
        Me.PanelBorrowed.Controls.Add(Me.LblBorrowedTitle)
        Me.PanelBorrowed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBorrowed.Location = New System.Drawing.Point(201, 8)
        Me.PanelBorrowed.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelBorrowed.Name = "PanelBorrowed"
        Me.PanelBorrowed.Padding = New System.Windows.Forms.Padding(16)
        Me.PanelBorrowed.Size = New System.Drawing.Size(173, 127)
        Me.PanelBorrowed.TabIndex = 5
        '
        'LblBorrowedCaption
        '
        Me.LblBorrowedCaption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblBorrowedCaption.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblBorrowedCaption.ForeColor = System.Drawing.Color.Black
        Me.LblBorrowedCaption.Location = New System.Drawing.Point(16, 91)
        Me.LblBorrowedCaption.Name = "LblBorrowedCaption"
        Me.LblBorrowedCaption.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblBorrowedCaption.Size = New System.Drawing.Size(139, 18)
        Me.LblBorrowedCaption.TabIndex = 2
        Me.LblBorrowedCaption.Text = "השאלות פעילות"
        Me.LblBorrowedCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblBorrowedCount
        '
        Me.LblBorrowedCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblBorrowedCount.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblBorrowedCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(39, Byte), Integer), CType(CType(117, Byte), Integer), CType(CType(139, Byte), Integer))
        Me.LblBorrowedCount.Location = New System.Drawing.Point(16, 40)
        Me.LblBorrowedCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBorrowedCount.Name = "LblBorrowedCount"
        Me.LblBorrowedCount.Size = New System.Drawing.Size(139, 69)
        Me.LblBorrowedCount.TabIndex = 1
        Me.LblBorrowedCount.Text = "0"
        Me.LblBorrowedCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblBorrowedTitle
        '
        Me.LblBorrowedTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblBorrowedTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblBorrowedTitle.ForeColor = System.Drawing.Color.Black
        Me.LblBorrowedTitle.Location = New System.Drawing.Point(16, 16)
        Me.LblBorrowedTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblBorrowedTitle.Name = "LblBorrowedTitle"
        Me.LblBorrowedTitle.Size = New System.Drawing.Size(139, 24)
        Me.LblBorrowedTitle.TabIndex = 0
        Me.LblBorrowedTitle.Text = "כותרים בהשאלה"
        Me.LblBorrowedTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelOrders
        '
        Me.PanelOrders.BackColor = System.Drawing.Color.White
        Me.PanelOrders.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelOrders.Controls.Add(Me.LblOrdersCaption)
        Me.PanelOrders.Controls.Add(Me.LblOrdersCount)
        Me.PanelOrders.Controls.Add(Me.LblOrdersTitle)
        Me.PanelOrders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelOrders.Location = New System.Drawing.Point(8, 8)
        Me.PanelOrders.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelOrders.Name = "PanelOrders"
        Me.PanelOrders.Padding = New System.Windows.Forms.Padding(16)
        Me.PanelOrders.Size = New System.Drawing.Size(177, 127)
        Me.PanelOrders.TabIndex = 3
        '
        'LblOrdersCaption
        '
        Me.LblOrdersCaption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LblOrdersCaption.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblOrdersCaption.ForeColor = System.Drawing.Color.Black
        Me.LblOrdersCaption.Location = New System.Drawing.Point(16, 91)
        Me.LblOrdersCaption.Name = "LblOrdersCaption"
        Me.LblOrdersCaption.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LblOrdersCaption.Size = New System.Drawing.Size(143, 18)
        Me.LblOrdersCaption.TabIndex = 2
        Me.LblOrdersCaption.Text = "הזמנות פתוחות"
        Me.LblOrdersCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOrdersCount
        '
        Me.LblOrdersCount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblOrdersCount.Font = New System.Drawing.Font("Segoe UI", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblOrdersCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(126, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(148, Byte), Integer))
        Me.LblOrdersCount.Location = New System.Drawing.Point(16, 40)
        Me.LblOrdersCount.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblOrdersCount.Name = "LblOrdersCount"
        Me.LblOrdersCount.Size = New System.Drawing.Size(143, 69)
        Me.LblOrdersCount.TabIndex = 1
        Me.LblOrdersCount.Text = "0"
        Me.LblOrdersCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblOrdersTitle
        '
        Me.LblOrdersTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblOrdersTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblOrdersTitle.ForeColor = System.Drawing.Color.Black
        Me.LblOrdersTitle.Location = New System.Drawing.Point(16, 16)
        Me.LblOrdersTitle.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LblOrdersTitle.Name = "LblOrdersTitle"
        Me.LblOrdersTitle.Size = New System.Drawing.Size(143, 24)
        Me.LblOrdersTitle.TabIndex = 0
        Me.LblOrdersTitle.Text = "הזמנות כותר"
        Me.LblOrdersTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BodyLayout
        '
        Me.BodyLayout.ColumnCount = 2
        Me.BodyLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.0!))
        Me.BodyLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.0!))
        Me.BodyLayout.Controls.Add(Me.PanelChart, 0, 0)
        Me.BodyLayout.Controls.Add(Me.PanelRecent, 1, 0)
        Me.BodyLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyLayout.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.BodyLayout.Location = New System.Drawing.Point(3, 244)
        Me.BodyLayout.Name = "BodyLayout"
        Me.BodyLayout.RowCount = 1
        Me.BodyLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.BodyLayout.Size = New System.Drawing.Size(1138, 351)
        Me.BodyLayout.TabIndex = 2
        '
        'PanelChart
        '
        Me.PanelChart.BackColor = System.Drawing.Color.White
        Me.PanelChart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelChart.Controls.Add(Me.ChartRents)
        Me.PanelChart.Controls.Add(Me.PanelChartHeader)
        Me.PanelChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelChart.Location = New System.Drawing.Point(486, 8)
        Me.PanelChart.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelChart.Name = "PanelChart"
        Me.PanelChart.Padding = New System.Windows.Forms.Padding(14)
        Me.PanelChart.Size = New System.Drawing.Size(644, 335)
        Me.PanelChart.TabIndex = 0
        '
        'ChartRents
        '
        chartArea1.AxisX.Interval = 1.0R
        chartArea1.AxisX.IsLabelAutoFit = False
        chartArea1.AxisX.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea1.AxisX.LabelStyle.Interval = 1.0R
        chartArea1.AxisX.MajorGrid.Enabled = False
        chartArea1.AxisX.MajorTickMark.Interval = 1.0R
        chartArea1.AxisX.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea1.AxisX.TitleForeColor = System.Drawing.Color.DimGray
        chartArea1.AxisX2.IsLabelAutoFit = False
        chartArea1.AxisX2.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea1.AxisY.IsLabelAutoFit = False
        chartArea1.AxisY.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gainsboro
        chartArea1.AxisY.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea1.AxisY2.IsLabelAutoFit = False
        chartArea1.AxisY2.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea1.AxisY2.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea1.BackColor = System.Drawing.Color.White
        chartArea1.Name = "MainArea"
        Me.ChartRents.ChartAreas.Add(chartArea1)
        Me.ChartRents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartRents.Location = New System.Drawing.Point(14, 56)
        Me.ChartRents.Name = "ChartRents"
        Me.ChartRents.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Berry
        series1.ChartArea = "MainArea"
        series1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        series1.IsValueShownAsLabel = True
        series1.Name = "השאלות"
        Me.ChartRents.Series.Add(series1)
        Me.ChartRents.Size = New System.Drawing.Size(614, 263)
        Me.ChartRents.TabIndex = 1
        '
        'PanelChartHeader
        '
        Me.PanelChartHeader.Controls.Add(Me.CmbRentYear)
        Me.PanelChartHeader.Controls.Add(Me.LblYearSelector)
        Me.PanelChartHeader.Controls.Add(Me.LblChartTitle)
        Me.PanelChartHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelChartHeader.Location = New System.Drawing.Point(14, 14)
        Me.PanelChartHeader.Name = "PanelChartHeader"
        Me.PanelChartHeader.Size = New System.Drawing.Size(614, 42)
        Me.PanelChartHeader.TabIndex = 2
        '
        'CmbRentYear
        '
        Me.CmbRentYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRentYear.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.CmbRentYear.FormattingEnabled = True
        Me.CmbRentYear.Location = New System.Drawing.Point(54, 11)
        Me.CmbRentYear.Name = "CmbRentYear"
        Me.CmbRentYear.Size = New System.Drawing.Size(96, 33)
        Me.CmbRentYear.TabIndex = 2
        '
        'LblYearSelector
        '
        Me.LblYearSelector.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblYearSelector.ForeColor = System.Drawing.Color.Black
        Me.LblYearSelector.Location = New System.Drawing.Point(156, 10)
        Me.LblYearSelector.Name = "LblYearSelector"
        Me.LblYearSelector.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.LblYearSelector.Size = New System.Drawing.Size(62, 28)
        Me.LblYearSelector.TabIndex = 1
        Me.LblYearSelector.Text = "שנה:"
        Me.LblYearSelector.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblChartTitle
        '
        Me.LblChartTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblChartTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblChartTitle.ForeColor = System.Drawing.Color.Black
        Me.LblChartTitle.Location = New System.Drawing.Point(0, 0)
        Me.LblChartTitle.Name = "LblChartTitle"
        Me.LblChartTitle.Size = New System.Drawing.Size(614, 42)
        Me.LblChartTitle.TabIndex = 0
        Me.LblChartTitle.Text = "השאלות לפי שנה/חודש"
        Me.LblChartTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelRecent
        '
        Me.PanelRecent.BackColor = System.Drawing.Color.White
        Me.PanelRecent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelRecent.Controls.Add(Me.ChartToday)
        Me.PanelRecent.Controls.Add(Me.LblRecentTitle)
        Me.PanelRecent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRecent.Location = New System.Drawing.Point(8, 8)
        Me.PanelRecent.Margin = New System.Windows.Forms.Padding(8)
        Me.PanelRecent.Name = "PanelRecent"
        Me.PanelRecent.Padding = New System.Windows.Forms.Padding(14)
        Me.PanelRecent.Size = New System.Drawing.Size(462, 335)
        Me.PanelRecent.TabIndex = 1
        '
        'ChartToday
        '
        chartArea2.AxisX.IsLabelAutoFit = False
        chartArea2.AxisX.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea2.AxisX.MajorGrid.Enabled = False
        chartArea2.AxisX.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea2.AxisX2.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea2.AxisY.IsLabelAutoFit = False
        chartArea2.AxisY.LabelStyle.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.Gainsboro
        chartArea2.AxisY.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea2.AxisY2.TitleFont = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chartArea2.BackColor = System.Drawing.Color.White
        chartArea2.Name = "TodayArea"
        Me.ChartToday.ChartAreas.Add(chartArea2)
        Me.ChartToday.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartToday.Location = New System.Drawing.Point(14, 50)
        Me.ChartToday.Name = "ChartToday"
        Me.ChartToday.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SemiTransparent
        series2.ChartArea = "TodayArea"
        series2.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        series2.IsValueShownAsLabel = True
        series2.Name = "היום"
        Me.ChartToday.Series.Add(series2)
        Me.ChartToday.Size = New System.Drawing.Size(432, 269)
        Me.ChartToday.TabIndex = 1
        '
        'LblRecentTitle
        '
        Me.LblRecentTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.LblRecentTitle.Font = New System.Drawing.Font("Segoe UI", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LblRecentTitle.ForeColor = System.Drawing.Color.Black
        Me.LblRecentTitle.Location = New System.Drawing.Point(14, 14)
        Me.LblRecentTitle.Name = "LblRecentTitle"
        Me.LblRecentTitle.Size = New System.Drawing.Size(432, 36)
        Me.LblRecentTitle.TabIndex = 0
        Me.LblRecentTitle.Text = "פעילות היום"
        Me.LblRecentTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmDashboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1180, 650)
        Me.Controls.Add(Me.PanelContent)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmDashboard"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Text = "FrmDashboard"
        Me.PanelContent.ResumeLayout(False)
        Me.MainLayout.ResumeLayout(False)
        Me.PanelHeader.ResumeLayout(False)
        Me.KpiLayout.ResumeLayout(False)
        Me.PanelBooks.ResumeLayout(False)
        Me.PanelStudents.ResumeLayout(False)
        Me.PanelRents.ResumeLayout(False)
        Me.PanelOverdue.ResumeLayout(False)
        Me.PanelBorrowed.ResumeLayout(False)
        Me.PanelOrders.ResumeLayout(False)
        Me.BodyLayout.ResumeLayout(False)
        Me.PanelChart.ResumeLayout(False)
        CType(Me.ChartRents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelChartHeader.ResumeLayout(False)
        Me.PanelRecent.ResumeLayout(False)
        CType(Me.ChartToday, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelContent As Panel
    Friend WithEvents MainLayout As TableLayoutPanel
    Friend WithEvents PanelHeader As Panel
    Friend WithEvents LblUpdatedAt As Label
    Friend WithEvents LblSubtitle As Label
    Friend WithEvents LblTitle As Label
    Friend WithEvents KpiLayout As TableLayoutPanel
    Friend WithEvents PanelBooks As Panel
    Friend WithEvents LblBooksCaption As Label
    Friend WithEvents LblBooksCount As Label
    Friend WithEvents LblBooksTitle As Label
    Friend WithEvents PanelStudents As Panel
    Friend WithEvents LblStudentsCaption As Label
    Friend WithEvents LblStudentsCount As Label
    Friend WithEvents LblStudentsTitle As Label
    Friend WithEvents PanelRents As Panel
    Friend WithEvents LblActiveRentsCaption As Label
    Friend WithEvents LblActiveRentsCount As Label
    Friend WithEvents LblActiveRentsTitle As Label
    Friend WithEvents PanelOverdue As Panel
    Friend WithEvents LblOverdueCaption As Label
    Friend WithEvents LblOverdueCount As Label
    Friend WithEvents LblOverdueTitle As Label
    Friend WithEvents PanelBorrowed As Panel
    Friend WithEvents LblBorrowedCaption As Label
    Friend WithEvents LblBorrowedCount As Label
    Friend WithEvents LblBorrowedTitle As Label
    Friend WithEvents PanelOrders As Panel
    Friend WithEvents LblOrdersCaption As Label
    Friend WithEvents LblOrdersCount As Label
    Friend WithEvents LblOrdersTitle As Label
    Friend WithEvents BodyLayout As TableLayoutPanel
    Friend WithEvents PanelChart As Panel
    Friend WithEvents ChartRents As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents PanelChartHeader As Panel
    Friend WithEvents CmbRentYear As ComboBox
    Friend WithEvents LblYearSelector As Label
    Friend WithEvents LblChartTitle As Label
    Friend WithEvents PanelRecent As Panel
    Friend WithEvents ChartToday As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents LblRecentTitle As Label
End Class
