Partial Class frmKit
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKit))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cntPart_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.cntPart_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.cntPart_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.cbUnGrpKit = New System.Windows.Forms.ComboBox()
        Me.cbGrpKit = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRenUnGrpKit = New System.Windows.Forms.Button()
        Me.btnRenGrpKit = New System.Windows.Forms.Button()
        Me.btnDelUnGrpKit = New System.Windows.Forms.Button()
        Me.btnDelGrpKit = New System.Windows.Forms.Button()
        Me.btnAddUnGrpKit = New System.Windows.Forms.Button()
        Me.btnAddGrpKit = New System.Windows.Forms.Button()
        Me.cbUnGrpKitFltr = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbGrpKitFltr = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgvKit = New System.Windows.Forms.DataGridView()
        Me.cntMenuKit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuDelKit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cntMenuCopyKit = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvKitItem = New System.Windows.Forms.DataGridView()
        Me.cntMenuKitItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuDelKitItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.tbBm = New System.Windows.Forms.TextBox()
        Me.lblBm = New System.Windows.Forms.Label()
        Me.tbCut = New System.Windows.Forms.TextBox()
        Me.lblCut = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tbBmin = New System.Windows.Forms.TextBox()
        Me.lblmB = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbLmax = New System.Windows.Forms.TextBox()
        Me.tbHmax = New System.Windows.Forms.TextBox()
        Me.tbBmax = New System.Windows.Forms.TextBox()
        Me.tbHmin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblmL = New System.Windows.Forms.Label()
        Me.tbLmin = New System.Windows.Forms.TextBox()
        Me.lblmH = New System.Windows.Forms.Label()
        Me.tbStep = New System.Windows.Forms.TextBox()
        Me.lblStep = New System.Windows.Forms.Label()
        Me.cbCalcBy = New System.Windows.Forms.ComboBox()
        Me.cbCalcAs = New System.Windows.Forms.ComboBox()
        Me.lblCalcBy = New System.Windows.Forms.Label()
        Me.lblCalcAs = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.rbGlu4 = New System.Windows.Forms.RadioButton()
        Me.tbPlusB = New System.Windows.Forms.TextBox()
        Me.lblPlusB = New System.Windows.Forms.Label()
        Me.tbStepL = New System.Windows.Forms.TextBox()
        Me.lblStepL = New System.Windows.Forms.Label()
        Me.tbStepB = New System.Windows.Forms.TextBox()
        Me.tbStepH = New System.Windows.Forms.TextBox()
        Me.lblStepB = New System.Windows.Forms.Label()
        Me.rbGlu2 = New System.Windows.Forms.RadioButton()
        Me.rbGlu3 = New System.Windows.Forms.RadioButton()
        Me.lblStepH = New System.Windows.Forms.Label()
        Me.rbGlu1 = New System.Windows.Forms.RadioButton()
        Me.rbGlu0 = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.tbP = New System.Windows.Forms.TextBox()
        Me.lblB = New System.Windows.Forms.Label()
        Me.rbLkmP = New System.Windows.Forms.RadioButton()
        Me.rbLkmNo = New System.Windows.Forms.RadioButton()
        Me.rbLkm3 = New System.Windows.Forms.RadioButton()
        Me.rbLkm2 = New System.Windows.Forms.RadioButton()
        Me.rbLkm6 = New System.Windows.Forms.RadioButton()
        Me.rbLkm1 = New System.Windows.Forms.RadioButton()
        Me.rbLkm5 = New System.Windows.Forms.RadioButton()
        Me.rbLkm4 = New System.Windows.Forms.RadioButton()
        Me.tbCurve = New System.Windows.Forms.TextBox()
        Me.tbS = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.rbLkmS = New System.Windows.Forms.RadioButton()
        Me.rbLkmС = New System.Windows.Forms.RadioButton()
        Me.cbPrmVal = New System.Windows.Forms.ComboBox()
        Me.cbParam = New System.Windows.Forms.ComboBox()
        Me.dgvPrm = New System.Windows.Forms.DataGridView()
        Me.cntMenuPrm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuDelPrm = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.tvGrpWM = New System.Windows.Forms.TreeView()
        Me.tsWorkMat = New System.Windows.Forms.ToolStrip()
        Me.btnMat = New System.Windows.Forms.ToolStripButton()
        Me.btnWork = New System.Windows.Forms.ToolStripButton()
        Me.btnExp = New System.Windows.Forms.ToolStripButton()
        Me.btnComp = New System.Windows.Forms.ToolStripButton()
        Me.btnSubKit = New System.Windows.Forms.ToolStripButton()
        Me.dgvWorkMat = New System.Windows.Forms.DataGridView()
        Me.cntSmeta_DelStr = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvKit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuKit.SuspendLayout()
        CType(Me.dgvKitItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuKitItem.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.dgvPrm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuPrm.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.tsWorkMat.SuspendLayout()
        CType(Me.dgvWorkMat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cntPart_Add
        '
        Me.cntPart_Add.Name = "cntPart_Add"
        Me.cntPart_Add.Size = New System.Drawing.Size(166, 22)
        Me.cntPart_Add.Text = "Добавить раздел"
        '
        'cntPart_Del
        '
        Me.cntPart_Del.Name = "cntPart_Del"
        Me.cntPart_Del.Size = New System.Drawing.Size(166, 22)
        Me.cntPart_Del.Text = "Удалить раздел"
        '
        'cntPart_Copy
        '
        Me.cntPart_Copy.Name = "cntPart_Copy"
        Me.cntPart_Copy.Size = New System.Drawing.Size(166, 22)
        Me.cntPart_Copy.Text = "Создать копию"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1134, 547)
        Me.SplitContainer1.SplitterDistance = 453
        Me.SplitContainer1.TabIndex = 78
        '
        'SplitContainer5
        '
        Me.SplitContainer5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.cbUnGrpKit)
        Me.SplitContainer5.Panel1.Controls.Add(Me.cbGrpKit)
        Me.SplitContainer5.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer5.Panel1.Controls.Add(Me.dgvKit)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.dgvKitItem)
        Me.SplitContainer5.Size = New System.Drawing.Size(449, 543)
        Me.SplitContainer5.SplitterDistance = 245
        Me.SplitContainer5.TabIndex = 0
        '
        'cbUnGrpKit
        '
        Me.cbUnGrpKit.BackColor = System.Drawing.Color.LightGreen
        Me.cbUnGrpKit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnGrpKit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbUnGrpKit.FormattingEnabled = True
        Me.cbUnGrpKit.Location = New System.Drawing.Point(218, 146)
        Me.cbUnGrpKit.Name = "cbUnGrpKit"
        Me.cbUnGrpKit.Size = New System.Drawing.Size(85, 21)
        Me.cbUnGrpKit.TabIndex = 7
        '
        'cbGrpKit
        '
        Me.cbGrpKit.BackColor = System.Drawing.Color.LightGreen
        Me.cbGrpKit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbGrpKit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbGrpKit.FormattingEnabled = True
        Me.cbGrpKit.Location = New System.Drawing.Point(127, 146)
        Me.cbGrpKit.Name = "cbGrpKit"
        Me.cbGrpKit.Size = New System.Drawing.Size(85, 21)
        Me.cbGrpKit.TabIndex = 6
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRenUnGrpKit)
        Me.GroupBox1.Controls.Add(Me.btnRenGrpKit)
        Me.GroupBox1.Controls.Add(Me.btnDelUnGrpKit)
        Me.GroupBox1.Controls.Add(Me.btnDelGrpKit)
        Me.GroupBox1.Controls.Add(Me.btnAddUnGrpKit)
        Me.GroupBox1.Controls.Add(Me.btnAddGrpKit)
        Me.GroupBox1.Controls.Add(Me.cbUnGrpKitFltr)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cbGrpKitFltr)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 80)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Группы наборов"
        '
        'btnRenUnGrpKit
        '
        Me.btnRenUnGrpKit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRenUnGrpKit.BackgroundImage = CType(resources.GetObject("btnRenUnGrpKit.BackgroundImage"), System.Drawing.Image)
        Me.btnRenUnGrpKit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRenUnGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRenUnGrpKit.Location = New System.Drawing.Point(375, 44)
        Me.btnRenUnGrpKit.Name = "btnRenUnGrpKit"
        Me.btnRenUnGrpKit.Size = New System.Drawing.Size(24, 24)
        Me.btnRenUnGrpKit.TabIndex = 11
        Me.btnRenUnGrpKit.UseVisualStyleBackColor = True
        '
        'btnRenGrpKit
        '
        Me.btnRenGrpKit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRenGrpKit.BackgroundImage = CType(resources.GetObject("btnRenGrpKit.BackgroundImage"), System.Drawing.Image)
        Me.btnRenGrpKit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRenGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRenGrpKit.Location = New System.Drawing.Point(375, 17)
        Me.btnRenGrpKit.Name = "btnRenGrpKit"
        Me.btnRenGrpKit.Size = New System.Drawing.Size(24, 24)
        Me.btnRenGrpKit.TabIndex = 10
        Me.btnRenGrpKit.UseVisualStyleBackColor = True
        '
        'btnDelUnGrpKit
        '
        Me.btnDelUnGrpKit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelUnGrpKit.BackgroundImage = CType(resources.GetObject("btnDelUnGrpKit.BackgroundImage"), System.Drawing.Image)
        Me.btnDelUnGrpKit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelUnGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelUnGrpKit.Location = New System.Drawing.Point(349, 44)
        Me.btnDelUnGrpKit.Name = "btnDelUnGrpKit"
        Me.btnDelUnGrpKit.Size = New System.Drawing.Size(24, 24)
        Me.btnDelUnGrpKit.TabIndex = 9
        Me.btnDelUnGrpKit.UseVisualStyleBackColor = True
        '
        'btnDelGrpKit
        '
        Me.btnDelGrpKit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelGrpKit.BackgroundImage = CType(resources.GetObject("btnDelGrpKit.BackgroundImage"), System.Drawing.Image)
        Me.btnDelGrpKit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelGrpKit.Location = New System.Drawing.Point(349, 17)
        Me.btnDelGrpKit.Name = "btnDelGrpKit"
        Me.btnDelGrpKit.Size = New System.Drawing.Size(24, 24)
        Me.btnDelGrpKit.TabIndex = 8
        Me.btnDelGrpKit.UseVisualStyleBackColor = True
        '
        'btnAddUnGrpKit
        '
        Me.btnAddUnGrpKit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAddUnGrpKit.BackgroundImage = CType(resources.GetObject("btnAddUnGrpKit.BackgroundImage"), System.Drawing.Image)
        Me.btnAddUnGrpKit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAddUnGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddUnGrpKit.Location = New System.Drawing.Point(323, 44)
        Me.btnAddUnGrpKit.Name = "btnAddUnGrpKit"
        Me.btnAddUnGrpKit.Size = New System.Drawing.Size(24, 24)
        Me.btnAddUnGrpKit.TabIndex = 7
        Me.btnAddUnGrpKit.UseVisualStyleBackColor = True
        '
        'btnAddGrpKit
        '
        Me.btnAddGrpKit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAddGrpKit.BackgroundImage = CType(resources.GetObject("btnAddGrpKit.BackgroundImage"), System.Drawing.Image)
        Me.btnAddGrpKit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAddGrpKit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddGrpKit.Location = New System.Drawing.Point(323, 17)
        Me.btnAddGrpKit.Name = "btnAddGrpKit"
        Me.btnAddGrpKit.Size = New System.Drawing.Size(24, 24)
        Me.btnAddGrpKit.TabIndex = 6
        Me.btnAddGrpKit.UseVisualStyleBackColor = True
        '
        'cbUnGrpKitFltr
        '
        Me.cbUnGrpKitFltr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnGrpKitFltr.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnGrpKitFltr.FormattingEnabled = True
        Me.cbUnGrpKitFltr.Location = New System.Drawing.Point(74, 47)
        Me.cbUnGrpKitFltr.MaxDropDownItems = 16
        Me.cbUnGrpKitFltr.Name = "cbUnGrpKitFltr"
        Me.cbUnGrpKitFltr.Size = New System.Drawing.Size(245, 21)
        Me.cbUnGrpKitFltr.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Подгруппа"
        '
        'cbGrpKitFltr
        '
        Me.cbGrpKitFltr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrpKitFltr.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbGrpKitFltr.FormattingEnabled = True
        Me.cbGrpKitFltr.Location = New System.Drawing.Point(74, 19)
        Me.cbGrpKitFltr.MaxDropDownItems = 16
        Me.cbGrpKitFltr.Name = "cbGrpKitFltr"
        Me.cbGrpKitFltr.Size = New System.Drawing.Size(245, 21)
        Me.cbGrpKitFltr.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(25, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Группа"
        '
        'dgvKit
        '
        Me.dgvKit.AllowUserToAddRows = False
        Me.dgvKit.AllowUserToDeleteRows = False
        Me.dgvKit.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvKit.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKit.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKit.ColumnHeadersHeight = 24
        Me.dgvKit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKit.ContextMenuStrip = Me.cntMenuKit
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvKit.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvKit.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvKit.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvKit.Location = New System.Drawing.Point(0, 116)
        Me.dgvKit.Name = "dgvKit"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKit.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvKit.RowHeadersWidth = 21
        Me.dgvKit.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKit.Size = New System.Drawing.Size(447, 127)
        Me.dgvKit.TabIndex = 0
        '
        'cntMenuKit
        '
        Me.cntMenuKit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuDelKit, Me.cntMenuCopyKit})
        Me.cntMenuKit.Name = "cntMenuKit"
        Me.cntMenuKit.Size = New System.Drawing.Size(177, 48)
        Me.cntMenuKit.Text = "Название набора"
        '
        'cntMenuDelKit
        '
        Me.cntMenuDelKit.Name = "cntMenuDelKit"
        Me.cntMenuDelKit.Size = New System.Drawing.Size(176, 22)
        Me.cntMenuDelKit.Text = "Удалить набор"
        '
        'cntMenuCopyKit
        '
        Me.cntMenuCopyKit.Name = "cntMenuCopyKit"
        Me.cntMenuCopyKit.Size = New System.Drawing.Size(176, 22)
        Me.cntMenuCopyKit.Text = "Копировать набор"
        '
        'dgvKitItem
        '
        Me.dgvKitItem.AllowUserToAddRows = False
        Me.dgvKitItem.AllowUserToDeleteRows = False
        Me.dgvKitItem.AllowUserToResizeRows = False
        Me.dgvKitItem.BackgroundColor = System.Drawing.SystemColors.Control
        Me.dgvKitItem.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKitItem.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvKitItem.ColumnHeadersHeight = 24
        Me.dgvKitItem.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKitItem.ContextMenuStrip = Me.cntMenuKitItem
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvKitItem.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvKitItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvKitItem.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvKitItem.EnableHeadersVisualStyles = False
        Me.dgvKitItem.Location = New System.Drawing.Point(0, 0)
        Me.dgvKitItem.MultiSelect = False
        Me.dgvKitItem.Name = "dgvKitItem"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKitItem.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvKitItem.RowHeadersWidth = 21
        Me.dgvKitItem.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKitItem.Size = New System.Drawing.Size(447, 292)
        Me.dgvKitItem.TabIndex = 6
        '
        'cntMenuKitItem
        '
        Me.cntMenuKitItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuDelKitItem})
        Me.cntMenuKitItem.Name = "cntMenuKitItem"
        Me.cntMenuKitItem.Size = New System.Drawing.Size(172, 26)
        Me.cntMenuKitItem.Text = "Набор"
        '
        'cntMenuDelKitItem
        '
        Me.cntMenuDelKitItem.Name = "cntMenuDelKitItem"
        Me.cntMenuDelKitItem.Size = New System.Drawing.Size(171, 22)
        Me.cntMenuDelKitItem.Text = "Удалить позицию"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(677, 547)
        Me.SplitContainer2.SplitterDistance = 235
        Me.SplitContainer2.TabIndex = 0
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.TabControl)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.cbPrmVal)
        Me.SplitContainer4.Panel2.Controls.Add(Me.cbParam)
        Me.SplitContainer4.Panel2.Controls.Add(Me.dgvPrm)
        Me.SplitContainer4.Size = New System.Drawing.Size(231, 543)
        Me.SplitContainer4.SplitterDistance = 449
        Me.SplitContainer4.TabIndex = 0
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.Controls.Add(Me.TabPage3)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(231, 449)
        Me.TabControl.TabIndex = 132
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.tbBm)
        Me.TabPage1.Controls.Add(Me.lblBm)
        Me.TabPage1.Controls.Add(Me.tbCut)
        Me.TabPage1.Controls.Add(Me.lblCut)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.tbStep)
        Me.TabPage1.Controls.Add(Me.lblStep)
        Me.TabPage1.Controls.Add(Me.cbCalcBy)
        Me.TabPage1.Controls.Add(Me.cbCalcAs)
        Me.TabPage1.Controls.Add(Me.lblCalcBy)
        Me.TabPage1.Controls.Add(Me.lblCalcAs)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(223, 423)
        Me.TabPage1.TabIndex = 3
        Me.TabPage1.Text = "Расчёт"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'tbBm
        '
        Me.tbBm.Location = New System.Drawing.Point(172, 120)
        Me.tbBm.Name = "tbBm"
        Me.tbBm.Size = New System.Drawing.Size(47, 21)
        Me.tbBm.TabIndex = 37
        Me.tbBm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBm
        '
        Me.lblBm.AutoSize = True
        Me.lblBm.Location = New System.Drawing.Point(66, 123)
        Me.lblBm.Name = "lblBm"
        Me.lblBm.Size = New System.Drawing.Size(103, 13)
        Me.lblBm.TabIndex = 36
        Me.lblBm.Text = "Ширина доски, мм:"
        '
        'tbCut
        '
        Me.tbCut.Location = New System.Drawing.Point(172, 92)
        Me.tbCut.Name = "tbCut"
        Me.tbCut.Size = New System.Drawing.Size(47, 21)
        Me.tbCut.TabIndex = 35
        Me.tbCut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCut
        '
        Me.lblCut.AutoSize = True
        Me.lblCut.Location = New System.Drawing.Point(90, 95)
        Me.lblCut.Name = "lblCut"
        Me.lblCut.Size = New System.Drawing.Size(79, 13)
        Me.lblCut.TabIndex = 34
        Me.lblCut.Text = "Подрезка, мм:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tbBmin)
        Me.GroupBox2.Controls.Add(Me.lblmB)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.tbLmax)
        Me.GroupBox2.Controls.Add(Me.tbHmax)
        Me.GroupBox2.Controls.Add(Me.tbBmax)
        Me.GroupBox2.Controls.Add(Me.tbHmin)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.lblmL)
        Me.GroupBox2.Controls.Add(Me.tbLmin)
        Me.GroupBox2.Controls.Add(Me.lblmH)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 155)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(205, 116)
        Me.GroupBox2.TabIndex = 33
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ограничения"
        '
        'tbBmin
        '
        Me.tbBmin.Location = New System.Drawing.Point(100, 57)
        Me.tbBmin.Name = "tbBmin"
        Me.tbBmin.Size = New System.Drawing.Size(40, 21)
        Me.tbBmin.TabIndex = 23
        Me.tbBmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblmB
        '
        Me.lblmB.AutoSize = True
        Me.lblmB.Location = New System.Drawing.Point(18, 60)
        Me.lblmB.Name = "lblmB"
        Me.lblmB.Size = New System.Drawing.Size(79, 13)
        Me.lblmB.TabIndex = 24
        Me.lblmB.Text = "Ширина В, мм:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(156, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "max"
        '
        'tbLmax
        '
        Me.tbLmax.Location = New System.Drawing.Point(146, 80)
        Me.tbLmax.Name = "tbLmax"
        Me.tbLmax.Size = New System.Drawing.Size(40, 21)
        Me.tbLmax.TabIndex = 28
        Me.tbLmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbHmax
        '
        Me.tbHmax.Location = New System.Drawing.Point(146, 34)
        Me.tbHmax.Name = "tbHmax"
        Me.tbHmax.Size = New System.Drawing.Size(40, 21)
        Me.tbHmax.TabIndex = 21
        Me.tbHmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbBmax
        '
        Me.tbBmax.Location = New System.Drawing.Point(146, 57)
        Me.tbBmax.Name = "tbBmax"
        Me.tbBmax.Size = New System.Drawing.Size(40, 21)
        Me.tbBmax.TabIndex = 25
        Me.tbBmax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbHmin
        '
        Me.tbHmin.Location = New System.Drawing.Point(100, 34)
        Me.tbHmin.Name = "tbHmin"
        Me.tbHmin.Size = New System.Drawing.Size(40, 21)
        Me.tbHmin.TabIndex = 15
        Me.tbHmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(110, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "min"
        '
        'lblmL
        '
        Me.lblmL.AutoSize = True
        Me.lblmL.Location = New System.Drawing.Point(27, 83)
        Me.lblmL.Name = "lblmL"
        Me.lblmL.Size = New System.Drawing.Size(70, 13)
        Me.lblmL.TabIndex = 27
        Me.lblmL.Text = "Длина L, мм:"
        '
        'tbLmin
        '
        Me.tbLmin.Location = New System.Drawing.Point(100, 80)
        Me.tbLmin.Name = "tbLmin"
        Me.tbLmin.Size = New System.Drawing.Size(40, 21)
        Me.tbLmin.TabIndex = 26
        Me.tbLmin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblmH
        '
        Me.lblmH.AutoSize = True
        Me.lblmH.Location = New System.Drawing.Point(20, 37)
        Me.lblmH.Name = "lblmH"
        Me.lblmH.Size = New System.Drawing.Size(77, 13)
        Me.lblmH.TabIndex = 19
        Me.lblmH.Text = "Высота H, мм:"
        '
        'tbStep
        '
        Me.tbStep.Location = New System.Drawing.Point(172, 65)
        Me.tbStep.Name = "tbStep"
        Me.tbStep.Size = New System.Drawing.Size(47, 21)
        Me.tbStep.TabIndex = 32
        Me.tbStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStep
        '
        Me.lblStep.AutoSize = True
        Me.lblStep.Location = New System.Drawing.Point(118, 68)
        Me.lblStep.Name = "lblStep"
        Me.lblStep.Size = New System.Drawing.Size(51, 13)
        Me.lblStep.TabIndex = 31
        Me.lblStep.Text = "Шаг, мм:"
        '
        'cbCalcBy
        '
        Me.cbCalcBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCalcBy.FormattingEnabled = True
        Me.cbCalcBy.Items.AddRange(New Object() {"", "количеству", "высоте H", "ширине B", "длине L", "L с шагом по B", "L с шагом по H", "периметру 2(B+L)", "площади B*L", "площади H*L", "площади H*B", "всей площади"})
        Me.cbCalcBy.Location = New System.Drawing.Point(89, 38)
        Me.cbCalcBy.Name = "cbCalcBy"
        Me.cbCalcBy.Size = New System.Drawing.Size(130, 21)
        Me.cbCalcBy.TabIndex = 30
        '
        'cbCalcAs
        '
        Me.cbCalcAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCalcAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCalcAs.FormattingEnabled = True
        Me.cbCalcAs.Items.AddRange(New Object() {"", "Прочее", "Необрезной п/м", "Обрезной п/м", "Клей", "ЛКМ"})
        Me.cbCalcAs.Location = New System.Drawing.Point(89, 11)
        Me.cbCalcAs.Name = "cbCalcAs"
        Me.cbCalcAs.Size = New System.Drawing.Size(130, 21)
        Me.cbCalcAs.TabIndex = 18
        '
        'lblCalcBy
        '
        Me.lblCalcBy.AutoSize = True
        Me.lblCalcBy.Location = New System.Drawing.Point(17, 41)
        Me.lblCalcBy.Name = "lblCalcBy"
        Me.lblCalcBy.Size = New System.Drawing.Size(69, 13)
        Me.lblCalcBy.TabIndex = 29
        Me.lblCalcBy.Text = "Считать по:"
        '
        'lblCalcAs
        '
        Me.lblCalcAs.AutoSize = True
        Me.lblCalcAs.Location = New System.Drawing.Point(11, 14)
        Me.lblCalcAs.Name = "lblCalcAs"
        Me.lblCalcAs.Size = New System.Drawing.Size(75, 13)
        Me.lblCalcAs.TabIndex = 14
        Me.lblCalcAs.Text = "Считать как:"
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.rbGlu4)
        Me.TabPage2.Controls.Add(Me.tbPlusB)
        Me.TabPage2.Controls.Add(Me.lblPlusB)
        Me.TabPage2.Controls.Add(Me.tbStepL)
        Me.TabPage2.Controls.Add(Me.lblStepL)
        Me.TabPage2.Controls.Add(Me.tbStepB)
        Me.TabPage2.Controls.Add(Me.tbStepH)
        Me.TabPage2.Controls.Add(Me.lblStepB)
        Me.TabPage2.Controls.Add(Me.rbGlu2)
        Me.TabPage2.Controls.Add(Me.rbGlu3)
        Me.TabPage2.Controls.Add(Me.lblStepH)
        Me.TabPage2.Controls.Add(Me.rbGlu1)
        Me.TabPage2.Controls.Add(Me.rbGlu0)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(223, 423)
        Me.TabPage2.TabIndex = 0
        Me.TabPage2.Text = "Склейка"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'rbGlu4
        '
        Me.rbGlu4.AutoSize = True
        Me.rbGlu4.Location = New System.Drawing.Point(51, 137)
        Me.rbGlu4.Name = "rbGlu4"
        Me.rbGlu4.Size = New System.Drawing.Size(146, 17)
        Me.rbGlu4.TabIndex = 26
        Me.rbGlu4.TabStop = True
        Me.rbGlu4.Text = "Сращивание по длине L"
        Me.rbGlu4.UseVisualStyleBackColor = True
        '
        'tbPlusB
        '
        Me.tbPlusB.Enabled = False
        Me.tbPlusB.Location = New System.Drawing.Point(155, 255)
        Me.tbPlusB.Name = "tbPlusB"
        Me.tbPlusB.Size = New System.Drawing.Size(44, 21)
        Me.tbPlusB.TabIndex = 23
        Me.tbPlusB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPlusB
        '
        Me.lblPlusB.AutoSize = True
        Me.lblPlusB.Enabled = False
        Me.lblPlusB.Location = New System.Drawing.Point(56, 258)
        Me.lblPlusB.Name = "lblPlusB"
        Me.lblPlusB.Size = New System.Drawing.Size(96, 13)
        Me.lblPlusB.TabIndex = 22
        Me.lblPlusB.Text = "Припуск по B, мм:"
        '
        'tbStepL
        '
        Me.tbStepL.Enabled = False
        Me.tbStepL.Location = New System.Drawing.Point(155, 228)
        Me.tbStepL.Name = "tbStepL"
        Me.tbStepL.Size = New System.Drawing.Size(44, 21)
        Me.tbStepL.TabIndex = 19
        Me.tbStepL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStepL
        '
        Me.lblStepL.AutoSize = True
        Me.lblStepL.Enabled = False
        Me.lblStepL.Location = New System.Drawing.Point(78, 231)
        Me.lblStepL.Name = "lblStepL"
        Me.lblStepL.Size = New System.Drawing.Size(74, 13)
        Me.lblStepL.TabIndex = 18
        Me.lblStepL.Text = "Шаг по L, мм:"
        '
        'tbStepB
        '
        Me.tbStepB.Enabled = False
        Me.tbStepB.Location = New System.Drawing.Point(155, 201)
        Me.tbStepB.Name = "tbStepB"
        Me.tbStepB.Size = New System.Drawing.Size(44, 21)
        Me.tbStepB.TabIndex = 15
        Me.tbStepB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbStepH
        '
        Me.tbStepH.Enabled = False
        Me.tbStepH.Location = New System.Drawing.Point(155, 174)
        Me.tbStepH.Name = "tbStepH"
        Me.tbStepH.Size = New System.Drawing.Size(44, 21)
        Me.tbStepH.TabIndex = 12
        Me.tbStepH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStepB
        '
        Me.lblStepB.AutoSize = True
        Me.lblStepB.Enabled = False
        Me.lblStepB.Location = New System.Drawing.Point(77, 204)
        Me.lblStepB.Name = "lblStepB"
        Me.lblStepB.Size = New System.Drawing.Size(75, 13)
        Me.lblStepB.TabIndex = 14
        Me.lblStepB.Text = "Шаг по B, мм:"
        '
        'rbGlu2
        '
        Me.rbGlu2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbGlu2.Image = CType(resources.GetObject("rbGlu2.Image"), System.Drawing.Image)
        Me.rbGlu2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbGlu2.Location = New System.Drawing.Point(3, 69)
        Me.rbGlu2.Margin = New System.Windows.Forms.Padding(0)
        Me.rbGlu2.Name = "rbGlu2"
        Me.rbGlu2.Size = New System.Drawing.Size(112, 64)
        Me.rbGlu2.TabIndex = 8
        Me.rbGlu2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbGlu2.UseVisualStyleBackColor = True
        '
        'rbGlu3
        '
        Me.rbGlu3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbGlu3.Image = CType(resources.GetObject("rbGlu3.Image"), System.Drawing.Image)
        Me.rbGlu3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbGlu3.Location = New System.Drawing.Point(115, 69)
        Me.rbGlu3.Margin = New System.Windows.Forms.Padding(0)
        Me.rbGlu3.Name = "rbGlu3"
        Me.rbGlu3.Size = New System.Drawing.Size(112, 64)
        Me.rbGlu3.TabIndex = 13
        Me.rbGlu3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbGlu3.UseVisualStyleBackColor = True
        '
        'lblStepH
        '
        Me.lblStepH.AutoSize = True
        Me.lblStepH.Enabled = False
        Me.lblStepH.Location = New System.Drawing.Point(76, 177)
        Me.lblStepH.Name = "lblStepH"
        Me.lblStepH.Size = New System.Drawing.Size(76, 13)
        Me.lblStepH.TabIndex = 11
        Me.lblStepH.Text = "Шаг по H, мм:"
        '
        'rbGlu1
        '
        Me.rbGlu1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbGlu1.Image = CType(resources.GetObject("rbGlu1.Image"), System.Drawing.Image)
        Me.rbGlu1.Location = New System.Drawing.Point(115, 6)
        Me.rbGlu1.Margin = New System.Windows.Forms.Padding(0)
        Me.rbGlu1.Name = "rbGlu1"
        Me.rbGlu1.Size = New System.Drawing.Size(112, 64)
        Me.rbGlu1.TabIndex = 9
        Me.rbGlu1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbGlu1.UseVisualStyleBackColor = True
        '
        'rbGlu0
        '
        Me.rbGlu0.AutoSize = True
        Me.rbGlu0.Checked = True
        Me.rbGlu0.Location = New System.Drawing.Point(19, 32)
        Me.rbGlu0.Name = "rbGlu0"
        Me.rbGlu0.Size = New System.Drawing.Size(87, 17)
        Me.rbGlu0.TabIndex = 10
        Me.rbGlu0.TabStop = True
        Me.rbGlu0.Text = "нет склейки"
        Me.rbGlu0.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.Controls.Add(Me.tbP)
        Me.TabPage3.Controls.Add(Me.lblB)
        Me.TabPage3.Controls.Add(Me.rbLkmP)
        Me.TabPage3.Controls.Add(Me.rbLkmNo)
        Me.TabPage3.Controls.Add(Me.rbLkm3)
        Me.TabPage3.Controls.Add(Me.rbLkm2)
        Me.TabPage3.Controls.Add(Me.rbLkm6)
        Me.TabPage3.Controls.Add(Me.rbLkm1)
        Me.TabPage3.Controls.Add(Me.rbLkm5)
        Me.TabPage3.Controls.Add(Me.rbLkm4)
        Me.TabPage3.Controls.Add(Me.tbCurve)
        Me.TabPage3.Controls.Add(Me.tbS)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.rbLkmS)
        Me.TabPage3.Controls.Add(Me.rbLkmС)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(223, 423)
        Me.TabPage3.TabIndex = 1
        Me.TabPage3.Text = "Покрытие"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'tbP
        '
        Me.tbP.Location = New System.Drawing.Point(180, 282)
        Me.tbP.Name = "tbP"
        Me.tbP.Size = New System.Drawing.Size(47, 21)
        Me.tbP.TabIndex = 23
        '
        'lblB
        '
        Me.lblB.AutoSize = True
        Me.lblB.Location = New System.Drawing.Point(66, 285)
        Me.lblB.Name = "lblB"
        Me.lblB.Size = New System.Drawing.Size(110, 13)
        Me.lblB.TabIndex = 22
        Me.lblB.Text = "Ширина полосы, мм:"
        '
        'rbLkmP
        '
        Me.rbLkmP.AutoSize = True
        Me.rbLkmP.Location = New System.Drawing.Point(20, 262)
        Me.rbLkmP.Name = "rbLkmP"
        Me.rbLkmP.Size = New System.Drawing.Size(152, 17)
        Me.rbLkmP.TabIndex = 21
        Me.rbLkmP.TabStop = True
        Me.rbLkmP.Text = "по периметру B:L детали"
        Me.rbLkmP.UseVisualStyleBackColor = True
        '
        'rbLkmNo
        '
        Me.rbLkmNo.AutoSize = True
        Me.rbLkmNo.Checked = True
        Me.rbLkmNo.Location = New System.Drawing.Point(20, 340)
        Me.rbLkmNo.Name = "rbLkmNo"
        Me.rbLkmNo.Size = New System.Drawing.Size(95, 17)
        Me.rbLkmNo.TabIndex = 20
        Me.rbLkmNo.TabStop = True
        Me.rbLkmNo.Text = "без покрытия"
        Me.rbLkmNo.UseVisualStyleBackColor = True
        '
        'rbLkm3
        '
        Me.rbLkm3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbLkm3.Image = CType(resources.GetObject("rbLkm3.Image"), System.Drawing.Image)
        Me.rbLkm3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbLkm3.Location = New System.Drawing.Point(3, 67)
        Me.rbLkm3.Margin = New System.Windows.Forms.Padding(0)
        Me.rbLkm3.Name = "rbLkm3"
        Me.rbLkm3.Size = New System.Drawing.Size(112, 64)
        Me.rbLkm3.TabIndex = 11
        Me.rbLkm3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbLkm3.UseVisualStyleBackColor = True
        '
        'rbLkm2
        '
        Me.rbLkm2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbLkm2.Image = CType(resources.GetObject("rbLkm2.Image"), System.Drawing.Image)
        Me.rbLkm2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbLkm2.Location = New System.Drawing.Point(123, 3)
        Me.rbLkm2.Margin = New System.Windows.Forms.Padding(0)
        Me.rbLkm2.Name = "rbLkm2"
        Me.rbLkm2.Size = New System.Drawing.Size(112, 64)
        Me.rbLkm2.TabIndex = 10
        Me.rbLkm2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbLkm2.UseVisualStyleBackColor = True
        '
        'rbLkm6
        '
        Me.rbLkm6.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbLkm6.Image = CType(resources.GetObject("rbLkm6.Image"), System.Drawing.Image)
        Me.rbLkm6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbLkm6.Location = New System.Drawing.Point(123, 131)
        Me.rbLkm6.Margin = New System.Windows.Forms.Padding(0)
        Me.rbLkm6.Name = "rbLkm6"
        Me.rbLkm6.Size = New System.Drawing.Size(112, 64)
        Me.rbLkm6.TabIndex = 14
        Me.rbLkm6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbLkm6.UseVisualStyleBackColor = True
        '
        'rbLkm1
        '
        Me.rbLkm1.BackColor = System.Drawing.Color.White
        Me.rbLkm1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbLkm1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.rbLkm1.Image = CType(resources.GetObject("rbLkm1.Image"), System.Drawing.Image)
        Me.rbLkm1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbLkm1.Location = New System.Drawing.Point(3, 3)
        Me.rbLkm1.Margin = New System.Windows.Forms.Padding(0)
        Me.rbLkm1.Name = "rbLkm1"
        Me.rbLkm1.Size = New System.Drawing.Size(112, 64)
        Me.rbLkm1.TabIndex = 9
        Me.rbLkm1.Tag = ""
        Me.rbLkm1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbLkm1.UseVisualStyleBackColor = False
        '
        'rbLkm5
        '
        Me.rbLkm5.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbLkm5.Image = CType(resources.GetObject("rbLkm5.Image"), System.Drawing.Image)
        Me.rbLkm5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbLkm5.Location = New System.Drawing.Point(3, 131)
        Me.rbLkm5.Margin = New System.Windows.Forms.Padding(0)
        Me.rbLkm5.Name = "rbLkm5"
        Me.rbLkm5.Size = New System.Drawing.Size(112, 64)
        Me.rbLkm5.TabIndex = 13
        Me.rbLkm5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbLkm5.UseVisualStyleBackColor = True
        '
        'rbLkm4
        '
        Me.rbLkm4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbLkm4.Image = CType(resources.GetObject("rbLkm4.Image"), System.Drawing.Image)
        Me.rbLkm4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbLkm4.Location = New System.Drawing.Point(123, 67)
        Me.rbLkm4.Margin = New System.Windows.Forms.Padding(0)
        Me.rbLkm4.Name = "rbLkm4"
        Me.rbLkm4.Size = New System.Drawing.Size(112, 64)
        Me.rbLkm4.TabIndex = 12
        Me.rbLkm4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbLkm4.UseVisualStyleBackColor = True
        '
        'tbCurve
        '
        Me.tbCurve.Location = New System.Drawing.Point(159, 223)
        Me.tbCurve.Name = "tbCurve"
        Me.tbCurve.Size = New System.Drawing.Size(50, 21)
        Me.tbCurve.TabIndex = 17
        Me.tbCurve.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbS
        '
        Me.tbS.Location = New System.Drawing.Point(180, 316)
        Me.tbS.Name = "tbS"
        Me.tbS.Size = New System.Drawing.Size(47, 21)
        Me.tbS.TabIndex = 19
        Me.tbS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(130, 207)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 13)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "длина кривой, мм:"
        '
        'rbLkmS
        '
        Me.rbLkmS.AutoSize = True
        Me.rbLkmS.Location = New System.Drawing.Point(20, 317)
        Me.rbLkmS.Name = "rbLkmS"
        Me.rbLkmS.Size = New System.Drawing.Size(157, 17)
        Me.rbLkmS.TabIndex = 18
        Me.rbLkmS.Text = "площадь покрытия, кв.м:"
        Me.rbLkmS.UseVisualStyleBackColor = True
        '
        'rbLkmС
        '
        Me.rbLkmС.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.rbLkmС.Image = CType(resources.GetObject("rbLkmС.Image"), System.Drawing.Image)
        Me.rbLkmС.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rbLkmС.Location = New System.Drawing.Point(3, 195)
        Me.rbLkmС.Margin = New System.Windows.Forms.Padding(0)
        Me.rbLkmС.Name = "rbLkmС"
        Me.rbLkmС.Size = New System.Drawing.Size(112, 64)
        Me.rbLkmС.TabIndex = 15
        Me.rbLkmС.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.rbLkmС.UseVisualStyleBackColor = True
        '
        'cbPrmVal
        '
        Me.cbPrmVal.BackColor = System.Drawing.Color.LightGreen
        Me.cbPrmVal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPrmVal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbPrmVal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbPrmVal.FormattingEnabled = True
        Me.cbPrmVal.Location = New System.Drawing.Point(125, 20)
        Me.cbPrmVal.Name = "cbPrmVal"
        Me.cbPrmVal.Size = New System.Drawing.Size(85, 21)
        Me.cbPrmVal.TabIndex = 9
        '
        'cbParam
        '
        Me.cbParam.BackColor = System.Drawing.Color.LightGreen
        Me.cbParam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParam.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbParam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbParam.FormattingEnabled = True
        Me.cbParam.Location = New System.Drawing.Point(34, 20)
        Me.cbParam.Name = "cbParam"
        Me.cbParam.Size = New System.Drawing.Size(85, 21)
        Me.cbParam.TabIndex = 8
        '
        'dgvPrm
        '
        Me.dgvPrm.AllowUserToAddRows = False
        Me.dgvPrm.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPrm.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPrm.ColumnHeadersHeight = 24
        Me.dgvPrm.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvPrm.ContextMenuStrip = Me.cntMenuPrm
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPrm.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvPrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPrm.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvPrm.Location = New System.Drawing.Point(0, 0)
        Me.dgvPrm.Name = "dgvPrm"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPrm.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvPrm.RowHeadersWidth = 21
        Me.dgvPrm.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvPrm.Size = New System.Drawing.Size(231, 90)
        Me.dgvPrm.TabIndex = 10
        '
        'cntMenuPrm
        '
        Me.cntMenuPrm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuDelPrm})
        Me.cntMenuPrm.Name = "cntMenuPrm"
        Me.cntMenuPrm.Size = New System.Drawing.Size(175, 26)
        '
        'cntMenuDelPrm
        '
        Me.cntMenuDelPrm.Name = "cntMenuDelPrm"
        Me.cntMenuDelPrm.Size = New System.Drawing.Size(174, 22)
        Me.cntMenuDelPrm.Text = "Удалить параметр"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.tvGrpWM)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.dgvWorkMat)
        Me.SplitContainer3.Panel2.Controls.Add(Me.tsWorkMat)
        Me.SplitContainer3.Size = New System.Drawing.Size(434, 543)
        Me.SplitContainer3.SplitterDistance = 203
        Me.SplitContainer3.TabIndex = 0
        '
        'tvGrpWM
        '
        Me.tvGrpWM.BackColor = System.Drawing.Color.LightYellow
        Me.tvGrpWM.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvGrpWM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvGrpWM.Location = New System.Drawing.Point(0, 0)
        Me.tvGrpWM.Name = "tvGrpWM"
        Me.tvGrpWM.Size = New System.Drawing.Size(434, 203)
        Me.tvGrpWM.TabIndex = 0
        '
        'tsWorkMat
        '
        Me.tsWorkMat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnMat, Me.btnWork, Me.btnExp, Me.btnComp, Me.btnSubKit})
        Me.tsWorkMat.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsWorkMat.Location = New System.Drawing.Point(0, 0)
        Me.tsWorkMat.Name = "tsWorkMat"
        Me.tsWorkMat.Size = New System.Drawing.Size(434, 25)
        Me.tsWorkMat.TabIndex = 1
        '
        'btnMat
        '
        Me.btnMat.AutoSize = False
        Me.btnMat.Checked = True
        Me.btnMat.CheckOnClick = True
        Me.btnMat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnMat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnMat.Name = "btnMat"
        Me.btnMat.Size = New System.Drawing.Size(80, 22)
        Me.btnMat.Text = "Материалы"
        '
        'btnWork
        '
        Me.btnWork.AutoSize = False
        Me.btnWork.CheckOnClick = True
        Me.btnWork.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnWork.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnWork.Name = "btnWork"
        Me.btnWork.Size = New System.Drawing.Size(70, 22)
        Me.btnWork.Text = "Работы"
        '
        'btnExp
        '
        Me.btnExp.AutoSize = False
        Me.btnExp.CheckOnClick = True
        Me.btnExp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnExp.Name = "btnExp"
        Me.btnExp.Size = New System.Drawing.Size(70, 22)
        Me.btnExp.Text = "Затраты"
        '
        'btnComp
        '
        Me.btnComp.AutoSize = False
        Me.btnComp.CheckOnClick = True
        Me.btnComp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnComp.Name = "btnComp"
        Me.btnComp.Size = New System.Drawing.Size(105, 22)
        Me.btnComp.Text = "Комплектующие"
        '
        'btnSubKit
        '
        Me.btnSubKit.AutoSize = False
        Me.btnSubKit.CheckOnClick = True
        Me.btnSubKit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSubKit.Name = "btnSubKit"
        Me.btnSubKit.Size = New System.Drawing.Size(70, 22)
        Me.btnSubKit.Text = "Наборы"
        '
        'dgvWorkMat
        '
        Me.dgvWorkMat.AllowUserToAddRows = False
        Me.dgvWorkMat.AllowUserToDeleteRows = False
        Me.dgvWorkMat.AllowUserToOrderColumns = True
        Me.dgvWorkMat.BackgroundColor = System.Drawing.Color.LightYellow
        Me.dgvWorkMat.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvWorkMat.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvWorkMat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.LightYellow
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvWorkMat.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgvWorkMat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvWorkMat.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvWorkMat.Location = New System.Drawing.Point(0, 25)
        Me.dgvWorkMat.Name = "dgvWorkMat"
        Me.dgvWorkMat.ReadOnly = True
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvWorkMat.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvWorkMat.RowHeadersWidth = 21
        Me.dgvWorkMat.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvWorkMat.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvWorkMat.Size = New System.Drawing.Size(434, 311)
        Me.dgvWorkMat.TabIndex = 0
        '
        'cntSmeta_DelStr
        '
        Me.cntSmeta_DelStr.Name = "cntSmeta_DelStr"
        Me.cntSmeta_DelStr.Size = New System.Drawing.Size(158, 22)
        Me.cntSmeta_DelStr.Text = "Удалить строку"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 23)
        '
        'frmKit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1134, 547)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Name = "frmKit"
        Me.Text = "Наборы"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvKit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuKit.ResumeLayout(False)
        CType(Me.dgvKitItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuKitItem.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.dgvPrm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuPrm.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.tsWorkMat.ResumeLayout(False)
        Me.tsWorkMat.PerformLayout()
        CType(Me.dgvWorkMat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
