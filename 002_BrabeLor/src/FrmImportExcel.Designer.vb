<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportExcel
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmImportExcel))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Ch1 = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Cmb11 = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Cmb10 = New System.Windows.Forms.ComboBox()
        Me.Cmb1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Cmb9 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Cmb8 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Cmb7 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Cmb6 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Cmb5 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Cmb4 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Cmb3 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Cmb2 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RB_Student = New System.Windows.Forms.RadioButton()
        Me.RB_Books = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.BtnOpenFile = New System.Windows.Forms.ToolStripButton()
        Me.btnChooseFile = New System.Windows.Forms.ToolStripButton()
        Me.BtnImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LblFileName = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.Cbo = New System.Windows.Forms.ToolStripComboBox()
        Me.LblCount = New System.Windows.Forms.ToolStripLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DTGrid = New System.Windows.Forms.DataGridView()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DTGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Ch1)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Cmb11)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Cmb10)
        Me.GroupBox1.Controls.Add(Me.Cmb1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Cmb9)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Cmb8)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Cmb7)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Cmb6)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Cmb5)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Cmb4)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Cmb3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Cmb2)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(10, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(651, 212)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "שיוך שדות לתוכנה."
        Me.GroupBox1.Visible = False
        '
        'Ch1
        '
        Me.Ch1.AutoSize = True
        Me.Ch1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Ch1.Location = New System.Drawing.Point(306, 27)
        Me.Ch1.Name = "Ch1"
        Me.Ch1.Size = New System.Drawing.Size(120, 20)
        Me.Ch1.TabIndex = 63
        Me.Ch1.Text = "ייצר קוד אוטומטי"
        Me.Ch1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label10.Location = New System.Drawing.Point(112, 106)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 18)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "שנת הוצאה:"
        '
        'Cmb11
        '
        Me.Cmb11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb11.FormattingEnabled = True
        Me.Cmb11.Location = New System.Drawing.Point(15, 142)
        Me.Cmb11.Name = "Cmb11"
        Me.Cmb11.Size = New System.Drawing.Size(91, 25)
        Me.Cmb11.TabIndex = 61
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label11.Location = New System.Drawing.Point(112, 178)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 18)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "תקציר:"
        '
        'Cmb10
        '
        Me.Cmb10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb10.FormattingEnabled = True
        Me.Cmb10.Location = New System.Drawing.Point(15, 178)
        Me.Cmb10.Name = "Cmb10"
        Me.Cmb10.Size = New System.Drawing.Size(91, 25)
        Me.Cmb10.TabIndex = 59
        '
        'Cmb1
        '
        Me.Cmb1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb1.FormattingEnabled = True
        Me.Cmb1.Location = New System.Drawing.Point(443, 27)
        Me.Cmb1.Name = "Cmb1"
        Me.Cmb1.Size = New System.Drawing.Size(91, 25)
        Me.Cmb1.TabIndex = 41
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(540, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 18)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "קוד כותר:"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label12.Location = New System.Drawing.Point(112, 142)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 18)
        Me.Label12.TabIndex = 58
        Me.Label12.Text = "מאייר:"
        '
        'Cmb9
        '
        Me.Cmb9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb9.FormattingEnabled = True
        Me.Cmb9.Location = New System.Drawing.Point(15, 106)
        Me.Cmb9.Name = "Cmb9"
        Me.Cmb9.Size = New System.Drawing.Size(91, 25)
        Me.Cmb9.TabIndex = 57
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label9.Location = New System.Drawing.Point(335, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 18)
        Me.Label9.TabIndex = 56
        Me.Label9.Text = "ISBN:"
        '
        'Cmb8
        '
        Me.Cmb8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb8.FormattingEnabled = True
        Me.Cmb8.Location = New System.Drawing.Point(233, 176)
        Me.Cmb8.Name = "Cmb8"
        Me.Cmb8.Size = New System.Drawing.Size(91, 25)
        Me.Cmb8.TabIndex = 55
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label8.Location = New System.Drawing.Point(335, 142)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 18)
        Me.Label8.TabIndex = 54
        Me.Label8.Text = "מיקום:"
        '
        'Cmb7
        '
        Me.Cmb7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb7.FormattingEnabled = True
        Me.Cmb7.Location = New System.Drawing.Point(233, 142)
        Me.Cmb7.Name = "Cmb7"
        Me.Cmb7.Size = New System.Drawing.Size(91, 25)
        Me.Cmb7.TabIndex = 53
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label7.Location = New System.Drawing.Point(335, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(83, 18)
        Me.Label7.TabIndex = 52
        Me.Label7.Text = "הוצאה:"
        '
        'Cmb6
        '
        Me.Cmb6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb6.FormattingEnabled = True
        Me.Cmb6.Location = New System.Drawing.Point(233, 108)
        Me.Cmb6.Name = "Cmb6"
        Me.Cmb6.Size = New System.Drawing.Size(91, 25)
        Me.Cmb6.TabIndex = 51
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label6.Location = New System.Drawing.Point(540, 173)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 18)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "סופר:"
        '
        'Cmb5
        '
        Me.Cmb5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb5.FormattingEnabled = True
        Me.Cmb5.Location = New System.Drawing.Point(443, 173)
        Me.Cmb5.Name = "Cmb5"
        Me.Cmb5.Size = New System.Drawing.Size(91, 25)
        Me.Cmb5.TabIndex = 49
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label5.Location = New System.Drawing.Point(540, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 18)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "סוג:"
        '
        'Cmb4
        '
        Me.Cmb4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb4.FormattingEnabled = True
        Me.Cmb4.Location = New System.Drawing.Point(443, 139)
        Me.Cmb4.Name = "Cmb4"
        Me.Cmb4.Size = New System.Drawing.Size(91, 25)
        Me.Cmb4.TabIndex = 47
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label4.Location = New System.Drawing.Point(540, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 18)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "קטגורייה:"
        '
        'Cmb3
        '
        Me.Cmb3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb3.FormattingEnabled = True
        Me.Cmb3.Location = New System.Drawing.Point(443, 105)
        Me.Cmb3.Name = "Cmb3"
        Me.Cmb3.Size = New System.Drawing.Size(91, 25)
        Me.Cmb3.TabIndex = 45
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Label3.Location = New System.Drawing.Point(540, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 18)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "שם הכותר:"
        '
        'Cmb2
        '
        Me.Cmb2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb2.FormattingEnabled = True
        Me.Cmb2.Location = New System.Drawing.Point(443, 70)
        Me.Cmb2.Name = "Cmb2"
        Me.Cmb2.Size = New System.Drawing.Size(91, 25)
        Me.Cmb2.TabIndex = 43
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.RB_Student)
        Me.GroupBox2.Controls.Add(Me.RB_Books)
        Me.GroupBox2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(667, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(188, 127)
        Me.GroupBox2.TabIndex = 42
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "לאן לייבא את הרשימה?"
        Me.GroupBox2.Visible = False
        '
        'RB_Student
        '
        Me.RB_Student.AutoSize = True
        Me.RB_Student.Location = New System.Drawing.Point(77, 74)
        Me.RB_Student.Name = "RB_Student"
        Me.RB_Student.Size = New System.Drawing.Size(77, 21)
        Me.RB_Student.TabIndex = 18
        Me.RB_Student.Text = "תלמידים"
        Me.RB_Student.UseVisualStyleBackColor = True
        '
        'RB_Books
        '
        Me.RB_Books.AutoSize = True
        Me.RB_Books.Location = New System.Drawing.Point(85, 41)
        Me.RB_Books.Name = "RB_Books"
        Me.RB_Books.Size = New System.Drawing.Size(69, 21)
        Me.RB_Books.TabIndex = 17
        Me.RB_Books.Text = "כותרים"
        Me.RB_Books.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 522)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(863, 50)
        Me.Panel2.TabIndex = 43
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(666, 144)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.RightToLeftLayout = True
        Me.ProgressBar1.Size = New System.Drawing.Size(189, 26)
        Me.ProgressBar1.TabIndex = 45
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtnOpenFile, Me.btnChooseFile, Me.BtnImport, Me.ToolStripSeparator1, Me.LblFileName, Me.ToolStripSeparator2, Me.ToolStripLabel2, Me.Cbo, Me.LblCount})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(863, 81)
        Me.ToolStrip1.TabIndex = 46
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'BtnOpenFile
        '
        Me.BtnOpenFile.AutoSize = False
        Me.BtnOpenFile.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BtnOpenFile.Image = CType(resources.GetObject("BtnOpenFile.Image"), System.Drawing.Image)
        Me.BtnOpenFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnOpenFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnOpenFile.Margin = New System.Windows.Forms.Padding(0, 20, 50, 10)
        Me.BtnOpenFile.Name = "BtnOpenFile"
        Me.BtnOpenFile.Size = New System.Drawing.Size(45, 51)
        Me.BtnOpenFile.Text = "סגור"
        Me.BtnOpenFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnChooseFile
        '
        Me.btnChooseFile.AutoSize = False
        Me.btnChooseFile.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnChooseFile.Image = CType(resources.GetObject("btnChooseFile.Image"), System.Drawing.Image)
        Me.btnChooseFile.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnChooseFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnChooseFile.Margin = New System.Windows.Forms.Padding(0, 20, 20, 10)
        Me.btnChooseFile.Name = "btnChooseFile"
        Me.btnChooseFile.Size = New System.Drawing.Size(45, 51)
        Me.btnChooseFile.Text = "בחר"
        Me.btnChooseFile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnChooseFile.ToolTipText = "בחר קובץ"
        '
        'BtnImport
        '
        Me.BtnImport.AutoSize = False
        Me.BtnImport.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BtnImport.Image = CType(resources.GetObject("BtnImport.Image"), System.Drawing.Image)
        Me.BtnImport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BtnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnImport.Margin = New System.Windows.Forms.Padding(0, 20, 20, 10)
        Me.BtnImport.Name = "BtnImport"
        Me.BtnImport.Size = New System.Drawing.Size(45, 51)
        Me.BtnImport.Text = "ייבוא"
        Me.BtnImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 81)
        '
        'LblFileName
        '
        Me.LblFileName.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LblFileName.Margin = New System.Windows.Forms.Padding(0, 20, 20, 10)
        Me.LblFileName.Name = "LblFileName"
        Me.LblFileName.Size = New System.Drawing.Size(0, 51)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 81)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(0, 20, 20, 10)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(41, 51)
        Me.ToolStripLabel2.Text = "טבלה:"
        '
        'Cbo
        '
        Me.Cbo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Cbo.Margin = New System.Windows.Forms.Padding(1, 20, 1, 10)
        Me.Cbo.MaxDropDownItems = 15
        Me.Cbo.Name = "Cbo"
        Me.Cbo.Size = New System.Drawing.Size(121, 51)
        '
        'LblCount
        '
        Me.LblCount.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCount.Margin = New System.Windows.Forms.Padding(0, 20, 50, 10)
        Me.LblCount.Name = "LblCount"
        Me.LblCount.Size = New System.Drawing.Size(77, 51)
        Me.LblCount.Text = "רשומות"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GroupBox2)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 81)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(863, 224)
        Me.Panel1.TabIndex = 47
        '
        'DTGrid
        '
        Me.DTGrid.AllowUserToAddRows = False
        Me.DTGrid.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.DTGrid.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DTGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DTGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DTGrid.ColumnHeadersHeight = 35
        Me.DTGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DTGrid.EnableHeadersVisualStyles = False
        Me.DTGrid.Location = New System.Drawing.Point(0, 305)
        Me.DTGrid.MultiSelect = False
        Me.DTGrid.Name = "DTGrid"
        Me.DTGrid.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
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
        Me.DTGrid.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DTGrid.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Lavender
        Me.DTGrid.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.DTGrid.RowTemplate.Height = 25
        Me.DTGrid.RowTemplate.ReadOnly = True
        Me.DTGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DTGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DTGrid.Size = New System.Drawing.Size(863, 217)
        Me.DTGrid.TabIndex = 48
        '
        'FrmImportExcel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(118, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(863, 572)
        Me.Controls.Add(Me.DTGrid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImportExcel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DTGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Cmb11 As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Cmb10 As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Cmb9 As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Cmb8 As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Cmb7 As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Cmb6 As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Cmb5 As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Cmb4 As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Cmb3 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Cmb2 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Cmb1 As ComboBox
    Friend WithEvents Ch1 As CheckBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RB_Student As RadioButton
    Friend WithEvents RB_Books As RadioButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents BtnOpenFile As ToolStripButton
    Friend WithEvents btnChooseFile As ToolStripButton
    Friend WithEvents BtnImport As ToolStripButton
    Friend WithEvents LblFileName As ToolStripLabel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents Cbo As ToolStripComboBox
    Friend WithEvents LblCount As ToolStripLabel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents DTGrid As DataGridView
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
End Class
