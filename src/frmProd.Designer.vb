Partial Class frmProd
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gbSize = New System.Windows.Forms.GroupBox()
        Me.tbB = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbH = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbQntPart = New System.Windows.Forms.TextBox()
        Me.tbL = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.m2Prod_AsTpl = New System.Windows.Forms.ToolStripMenuItem()
        Me.ДетальToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Part_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Part_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Part_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Prod_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Prod_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Prod_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.ИзделиеToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Prod_LoadPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mainMenuProd = New System.Windows.Forms.MenuStrip()
        Me.m2Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Print_KP = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Print_Spec = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblPartSum = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblProdAll = New System.Windows.Forms.Label()
        Me.lblProdExp = New System.Windows.Forms.Label()
        Me.lblProdWork = New System.Windows.Forms.Label()
        Me.lblProdMat = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblPartAll = New System.Windows.Forms.Label()
        Me.lblPartExp = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvProduct = New System.Windows.Forms.TreeView()
        Me.сntMenuTV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuTVdelProd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cntMenuTVcopyProd = New System.Windows.Forms.ToolStripMenuItem()
        Me.cntMenuTVdelPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.cntMenuTVcopyPart = New System.Windows.Forms.ToolStripMenuItem()
        Me.StripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cntMenuLoadPartExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.chbByPart = New System.Windows.Forms.CheckBox()
        Me.gbSum = New System.Windows.Forms.GroupBox()
        Me.lblDefSum = New System.Windows.Forms.Label()
        Me.lblProdSum = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblDefAll = New System.Windows.Forms.Label()
        Me.lblDefExp = New System.Windows.Forms.Label()
        Me.lblDefMat = New System.Windows.Forms.Label()
        Me.lblDefWork = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblPartWork = New System.Windows.Forms.Label()
        Me.lblPartMat = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnCalc = New System.Windows.Forms.Button()
        Me.gbK = New System.Windows.Forms.GroupBox()
        Me.tbKExp = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbKWork = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbKMat = New System.Windows.Forms.TextBox()
        Me.tbQntProd = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbPrmVal = New System.Windows.Forms.ComboBox()
        Me.cbParam = New System.Windows.Forms.ComboBox()
        Me.dgvPrm = New System.Windows.Forms.DataGridView()
        Me.cntMenuParam = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuParamDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvDefKit = New System.Windows.Forms.DataGridView()
        Me.cntMenuDefKit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.УдалитьСтрокуToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.tvGrpWM = New System.Windows.Forms.TreeView()
        Me.tsWorkMat = New System.Windows.Forms.ToolStrip()
        Me.btnKit = New System.Windows.Forms.ToolStripButton()
        Me.btnMat = New System.Windows.Forms.ToolStripButton()
        Me.btnWork = New System.Windows.Forms.ToolStripButton()
        Me.btnExp = New System.Windows.Forms.ToolStripButton()
        Me.btnComp = New System.Windows.Forms.ToolStripButton()
        Me.btnTpl = New System.Windows.Forms.ToolStripButton()
        Me.dgvWorkMat = New System.Windows.Forms.DataGridView()
        Me.gbSize.SuspendLayout()
        Me.mainMenuProd.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.сntMenuTV.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.gbSum.SuspendLayout()
        Me.gbK.SuspendLayout()
        CType(Me.dgvPrm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuParam.SuspendLayout()
        CType(Me.dgvDefKit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuDefKit.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.tsWorkMat.SuspendLayout()
        CType(Me.dgvWorkMat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(116, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Кол-во на 1 изд., шт:"
        '
        'gbSize
        '
        Me.gbSize.Controls.Add(Me.tbB)
        Me.gbSize.Controls.Add(Me.Label2)
        Me.gbSize.Controls.Add(Me.tbH)
        Me.gbSize.Controls.Add(Me.Label1)
        Me.gbSize.Controls.Add(Me.tbQntPart)
        Me.gbSize.Controls.Add(Me.Label6)
        Me.gbSize.Controls.Add(Me.tbL)
        Me.gbSize.Controls.Add(Me.Label3)
        Me.gbSize.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.gbSize.Location = New System.Drawing.Point(3, 42)
        Me.gbSize.Name = "gbSize"
        Me.gbSize.Size = New System.Drawing.Size(255, 127)
        Me.gbSize.TabIndex = 0
        Me.gbSize.TabStop = False
        Me.gbSize.Text = "Деталь"
        '
        'tbB
        '
        Me.tbB.Location = New System.Drawing.Point(88, 45)
        Me.tbB.Name = "tbB"
        Me.tbB.Size = New System.Drawing.Size(161, 21)
        Me.tbB.TabIndex = 4
        Me.tbB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Ширина, B мм:"
        '
        'tbH
        '
        Me.tbH.Location = New System.Drawing.Point(88, 71)
        Me.tbH.Name = "tbH"
        Me.tbH.Size = New System.Drawing.Size(161, 21)
        Me.tbH.TabIndex = 1
        Me.tbH.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Высота, H мм:"
        '
        'tbQntPart
        '
        Me.tbQntPart.Location = New System.Drawing.Point(124, 98)
        Me.tbQntPart.Name = "tbQntPart"
        Me.tbQntPart.Size = New System.Drawing.Size(125, 21)
        Me.tbQntPart.TabIndex = 7
        Me.tbQntPart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbL
        '
        Me.tbL.Location = New System.Drawing.Point(88, 19)
        Me.tbL.Name = "tbL"
        Me.tbL.Size = New System.Drawing.Size(161, 21)
        Me.tbL.TabIndex = 5
        Me.tbL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Длина, L мм:"
        '
        'm2Prod_AsTpl
        '
        Me.m2Prod_AsTpl.Name = "m2Prod_AsTpl"
        Me.m2Prod_AsTpl.Size = New System.Drawing.Size(212, 22)
        Me.m2Prod_AsTpl.Text = "Сохранить как шаблон"
        '
        'ДетальToolStripMenuItem
        '
        Me.ДетальToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Part_Add, Me.m2Part_Del, Me.m2Part_Copy})
        Me.ДетальToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.ДетальToolStripMenuItem.MergeIndex = 4
        Me.ДетальToolStripMenuItem.Name = "ДетальToolStripMenuItem"
        Me.ДетальToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.ДетальToolStripMenuItem.Text = "Деталь"
        '
        'm2Part_Add
        '
        Me.m2Part_Add.Name = "m2Part_Add"
        Me.m2Part_Add.Size = New System.Drawing.Size(178, 22)
        Me.m2Part_Add.Text = "Добавить деталь"
        '
        'm2Part_Del
        '
        Me.m2Part_Del.Name = "m2Part_Del"
        Me.m2Part_Del.Size = New System.Drawing.Size(178, 22)
        Me.m2Part_Del.Text = "Удалить деталь"
        '
        'm2Part_Copy
        '
        Me.m2Part_Copy.Name = "m2Part_Copy"
        Me.m2Part_Copy.Size = New System.Drawing.Size(178, 22)
        Me.m2Part_Copy.Text = "Копировать деталь"
        '
        'm2Prod_Copy
        '
        Me.m2Prod_Copy.Name = "m2Prod_Copy"
        Me.m2Prod_Copy.Size = New System.Drawing.Size(212, 22)
        Me.m2Prod_Copy.Text = "Создать копию"
        '
        'm2Prod_Del
        '
        Me.m2Prod_Del.Name = "m2Prod_Del"
        Me.m2Prod_Del.Size = New System.Drawing.Size(212, 22)
        Me.m2Prod_Del.Text = "Удалить изделие"
        '
        'm2Prod_Add
        '
        Me.m2Prod_Add.Name = "m2Prod_Add"
        Me.m2Prod_Add.Size = New System.Drawing.Size(212, 22)
        Me.m2Prod_Add.Text = "Добавить изделие"
        '
        'ИзделиеToolStripMenuItem
        '
        Me.ИзделиеToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Prod_Add, Me.m2Prod_Del, Me.m2Prod_Copy, Me.m2Prod_AsTpl, Me.m2Prod_LoadPart})
        Me.ИзделиеToolStripMenuItem.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.ИзделиеToolStripMenuItem.MergeIndex = 3
        Me.ИзделиеToolStripMenuItem.Name = "ИзделиеToolStripMenuItem"
        Me.ИзделиеToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ИзделиеToolStripMenuItem.Text = "Изделие"
        '
        'm2Prod_LoadPart
        '
        Me.m2Prod_LoadPart.Name = "m2Prod_LoadPart"
        Me.m2Prod_LoadPart.Size = New System.Drawing.Size(212, 22)
        Me.m2Prod_LoadPart.Text = "Загрузить детали из Excel"
        '
        'mainMenuProd
        '
        Me.mainMenuProd.Dock = System.Windows.Forms.DockStyle.None
        Me.mainMenuProd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ИзделиеToolStripMenuItem, Me.ДетальToolStripMenuItem, Me.m2Print})
        Me.mainMenuProd.Location = New System.Drawing.Point(3, 4)
        Me.mainMenuProd.MdiWindowListItem = Me.m2Print
        Me.mainMenuProd.Name = "mainMenuProd"
        Me.mainMenuProd.Size = New System.Drawing.Size(188, 24)
        Me.mainMenuProd.TabIndex = 3
        Me.mainMenuProd.Text = "MenuStrip1"
        '
        'm2Print
        '
        Me.m2Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Print_KP, Me.m2Print_Spec})
        Me.m2Print.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.m2Print.Name = "m2Print"
        Me.m2Print.Size = New System.Drawing.Size(58, 20)
        Me.m2Print.Text = "Печать"
        '
        'm2Print_KP
        '
        Me.m2Print_KP.Name = "m2Print_KP"
        Me.m2Print_KP.Size = New System.Drawing.Size(188, 22)
        Me.m2Print_KP.Text = "Вывод КП в Excel"
        '
        'm2Print_Spec
        '
        Me.m2Print_Spec.Name = "m2Print_Spec"
        Me.m2Print_Spec.Size = New System.Drawing.Size(188, 22)
        Me.m2Print_Spec.Text = "Общая специикация"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.GroupBox4.Location = New System.Drawing.Point(15, 132)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(350, 3)
        Me.GroupBox4.TabIndex = 129
        Me.GroupBox4.TabStop = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(15, 143)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(84, 13)
        Me.Label17.TabIndex = 128
        Me.Label17.Text = "Итого по смете"
        '
        'lblPartSum
        '
        Me.lblPartSum.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblPartSum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPartSum.Location = New System.Drawing.Point(146, 139)
        Me.lblPartSum.Name = "lblPartSum"
        Me.lblPartSum.Size = New System.Drawing.Size(60, 21)
        Me.lblPartSum.TabIndex = 127
        Me.lblPartSum.Text = "Label10"
        Me.lblPartSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(226, 17)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(50, 13)
        Me.Label23.TabIndex = 126
        Me.Label23.Text = "Изделие"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(147, 17)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(58, 13)
        Me.Label22.TabIndex = 125
        Me.Label22.Text = "В таблице"
        '
        'lblProdAll
        '
        Me.lblProdAll.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblProdAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProdAll.Location = New System.Drawing.Point(221, 108)
        Me.lblProdAll.Name = "lblProdAll"
        Me.lblProdAll.Size = New System.Drawing.Size(60, 21)
        Me.lblProdAll.TabIndex = 124
        Me.lblProdAll.Text = "Label10"
        Me.lblProdAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProdExp
        '
        Me.lblProdExp.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblProdExp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProdExp.Location = New System.Drawing.Point(221, 78)
        Me.lblProdExp.Name = "lblProdExp"
        Me.lblProdExp.Size = New System.Drawing.Size(60, 21)
        Me.lblProdExp.TabIndex = 123
        Me.lblProdExp.Text = "Label9"
        Me.lblProdExp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProdWork
        '
        Me.lblProdWork.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblProdWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProdWork.Location = New System.Drawing.Point(221, 56)
        Me.lblProdWork.Name = "lblProdWork"
        Me.lblProdWork.Size = New System.Drawing.Size(60, 21)
        Me.lblProdWork.TabIndex = 122
        Me.lblProdWork.Text = "Label10"
        Me.lblProdWork.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProdMat
        '
        Me.lblProdMat.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblProdMat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProdMat.Location = New System.Drawing.Point(221, 34)
        Me.lblProdMat.Name = "lblProdMat"
        Me.lblProdMat.Size = New System.Drawing.Size(60, 21)
        Me.lblProdMat.TabIndex = 121
        Me.lblProdMat.Text = "Label9"
        Me.lblProdMat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(15, 112)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 13)
        Me.Label19.TabIndex = 120
        Me.Label19.Text = "Себестоимость"
        '
        'lblPartAll
        '
        Me.lblPartAll.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblPartAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPartAll.Location = New System.Drawing.Point(146, 108)
        Me.lblPartAll.Name = "lblPartAll"
        Me.lblPartAll.Size = New System.Drawing.Size(60, 21)
        Me.lblPartAll.TabIndex = 119
        Me.lblPartAll.Text = "Label10"
        Me.lblPartAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPartExp
        '
        Me.lblPartExp.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblPartExp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPartExp.Location = New System.Drawing.Point(146, 78)
        Me.lblPartExp.Name = "lblPartExp"
        Me.lblPartExp.Size = New System.Drawing.Size(60, 21)
        Me.lblPartExp.TabIndex = 118
        Me.lblPartExp.Text = "Label9"
        Me.lblPartExp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvProduct)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(947, 506)
        Me.SplitContainer1.SplitterDistance = 103
        Me.SplitContainer1.TabIndex = 2
        Me.SplitContainer1.Text = "SplitContainer1"
        '
        'tvProduct
        '
        Me.tvProduct.BackColor = System.Drawing.SystemColors.Window
        Me.tvProduct.ContextMenuStrip = Me.сntMenuTV
        Me.tvProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvProduct.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tvProduct.Indent = 10
        Me.tvProduct.ItemHeight = 16
        Me.tvProduct.LabelEdit = True
        Me.tvProduct.Location = New System.Drawing.Point(0, 0)
        Me.tvProduct.Name = "tvProduct"
        Me.tvProduct.ShowRootLines = False
        Me.tvProduct.Size = New System.Drawing.Size(103, 506)
        Me.tvProduct.TabIndex = 0
        '
        'сntMenuTV
        '
        Me.сntMenuTV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuTVdelProd, Me.cntMenuTVcopyProd, Me.cntMenuTVdelPart, Me.cntMenuTVcopyPart, Me.StripSeparator1, Me.cntMenuLoadPartExcel})
        Me.сntMenuTV.Name = "сntMenuTV"
        Me.сntMenuTV.Size = New System.Drawing.Size(213, 120)
        '
        'cntMenuTVdelProd
        '
        Me.cntMenuTVdelProd.Name = "cntMenuTVdelProd"
        Me.cntMenuTVdelProd.Size = New System.Drawing.Size(212, 22)
        Me.cntMenuTVdelProd.Text = "Удалить изделие"
        '
        'cntMenuTVcopyProd
        '
        Me.cntMenuTVcopyProd.Name = "cntMenuTVcopyProd"
        Me.cntMenuTVcopyProd.Size = New System.Drawing.Size(212, 22)
        Me.cntMenuTVcopyProd.Text = "Копировать изделие"
        '
        'cntMenuTVdelPart
        '
        Me.cntMenuTVdelPart.Name = "cntMenuTVdelPart"
        Me.cntMenuTVdelPart.Size = New System.Drawing.Size(212, 22)
        Me.cntMenuTVdelPart.Text = "Удалить деталь"
        '
        'cntMenuTVcopyPart
        '
        Me.cntMenuTVcopyPart.Name = "cntMenuTVcopyPart"
        Me.cntMenuTVcopyPart.Size = New System.Drawing.Size(212, 22)
        Me.cntMenuTVcopyPart.Text = "Копировать деталь"
        '
        'StripSeparator1
        '
        Me.StripSeparator1.Name = "StripSeparator1"
        Me.StripSeparator1.Size = New System.Drawing.Size(209, 6)
        '
        'cntMenuLoadPartExcel
        '
        Me.cntMenuLoadPartExcel.Name = "cntMenuLoadPartExcel"
        Me.cntMenuLoadPartExcel.Size = New System.Drawing.Size(212, 22)
        Me.cntMenuLoadPartExcel.Text = "Загрузить детали из Excel"
        '
        'SplitContainer2
        '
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
        Me.SplitContainer2.Size = New System.Drawing.Size(840, 506)
        Me.SplitContainer2.SplitterDistance = 523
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
        Me.SplitContainer4.Panel1.Controls.Add(Me.SplitContainer5)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.dgvDefKit)
        Me.SplitContainer4.Size = New System.Drawing.Size(523, 506)
        Me.SplitContainer4.SplitterDistance = 357
        Me.SplitContainer4.TabIndex = 0
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.chbByPart)
        Me.SplitContainer5.Panel1.Controls.Add(Me.gbSum)
        Me.SplitContainer5.Panel1.Controls.Add(Me.btnCalc)
        Me.SplitContainer5.Panel1.Controls.Add(Me.gbK)
        Me.SplitContainer5.Panel1.Controls.Add(Me.tbQntProd)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer5.Panel1.Controls.Add(Me.gbSize)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.cbPrmVal)
        Me.SplitContainer5.Panel2.Controls.Add(Me.cbParam)
        Me.SplitContainer5.Panel2.Controls.Add(Me.dgvPrm)
        Me.SplitContainer5.Size = New System.Drawing.Size(523, 357)
        Me.SplitContainer5.SplitterDistance = 386
        Me.SplitContainer5.TabIndex = 0
        '
        'chbByPart
        '
        Me.chbByPart.AutoSize = True
        Me.chbByPart.Location = New System.Drawing.Point(273, 13)
        Me.chbByPart.Name = "chbByPart"
        Me.chbByPart.Size = New System.Drawing.Size(91, 17)
        Me.chbByPart.TabIndex = 134
        Me.chbByPart.Text = "деталировка"
        Me.chbByPart.UseVisualStyleBackColor = True
        '
        'gbSum
        '
        Me.gbSum.Controls.Add(Me.lblDefSum)
        Me.gbSum.Controls.Add(Me.lblProdSum)
        Me.gbSum.Controls.Add(Me.Label4)
        Me.gbSum.Controls.Add(Me.lblDefAll)
        Me.gbSum.Controls.Add(Me.lblDefExp)
        Me.gbSum.Controls.Add(Me.lblDefMat)
        Me.gbSum.Controls.Add(Me.lblDefWork)
        Me.gbSum.Controls.Add(Me.GroupBox1)
        Me.gbSum.Controls.Add(Me.Label15)
        Me.gbSum.Controls.Add(Me.Label16)
        Me.gbSum.Controls.Add(Me.lblPartWork)
        Me.gbSum.Controls.Add(Me.GroupBox4)
        Me.gbSum.Controls.Add(Me.lblPartMat)
        Me.gbSum.Controls.Add(Me.Label17)
        Me.gbSum.Controls.Add(Me.Label14)
        Me.gbSum.Controls.Add(Me.lblPartSum)
        Me.gbSum.Controls.Add(Me.lblPartExp)
        Me.gbSum.Controls.Add(Me.Label23)
        Me.gbSum.Controls.Add(Me.lblPartAll)
        Me.gbSum.Controls.Add(Me.Label22)
        Me.gbSum.Controls.Add(Me.Label19)
        Me.gbSum.Controls.Add(Me.lblProdAll)
        Me.gbSum.Controls.Add(Me.GroupBox3)
        Me.gbSum.Controls.Add(Me.lblProdExp)
        Me.gbSum.Controls.Add(Me.lblProdMat)
        Me.gbSum.Controls.Add(Me.lblProdWork)
        Me.gbSum.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.gbSum.Location = New System.Drawing.Point(3, 184)
        Me.gbSum.Name = "gbSum"
        Me.gbSum.Size = New System.Drawing.Size(374, 169)
        Me.gbSum.TabIndex = 133
        Me.gbSum.TabStop = False
        Me.gbSum.Text = "Итоги"
        '
        'lblDefSum
        '
        Me.lblDefSum.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblDefSum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDefSum.Location = New System.Drawing.Point(296, 139)
        Me.lblDefSum.Name = "lblDefSum"
        Me.lblDefSum.Size = New System.Drawing.Size(70, 21)
        Me.lblDefSum.TabIndex = 138
        Me.lblDefSum.Text = "Label10"
        Me.lblDefSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProdSum
        '
        Me.lblProdSum.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblProdSum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblProdSum.Location = New System.Drawing.Point(221, 139)
        Me.lblProdSum.Name = "lblProdSum"
        Me.lblProdSum.Size = New System.Drawing.Size(60, 21)
        Me.lblProdSum.TabIndex = 137
        Me.lblProdSum.Text = "Label10"
        Me.lblProdSum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(317, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 13)
        Me.Label4.TabIndex = 136
        Me.Label4.Text = "Все"
        '
        'lblDefAll
        '
        Me.lblDefAll.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblDefAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDefAll.Location = New System.Drawing.Point(296, 108)
        Me.lblDefAll.Name = "lblDefAll"
        Me.lblDefAll.Size = New System.Drawing.Size(70, 21)
        Me.lblDefAll.TabIndex = 135
        Me.lblDefAll.Text = "Label10"
        Me.lblDefAll.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDefExp
        '
        Me.lblDefExp.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblDefExp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDefExp.Location = New System.Drawing.Point(296, 78)
        Me.lblDefExp.Name = "lblDefExp"
        Me.lblDefExp.Size = New System.Drawing.Size(70, 21)
        Me.lblDefExp.TabIndex = 134
        Me.lblDefExp.Text = "Label9"
        Me.lblDefExp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDefMat
        '
        Me.lblDefMat.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblDefMat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDefMat.Location = New System.Drawing.Point(296, 34)
        Me.lblDefMat.Name = "lblDefMat"
        Me.lblDefMat.Size = New System.Drawing.Size(70, 21)
        Me.lblDefMat.TabIndex = 132
        Me.lblDefMat.Text = "Label9"
        Me.lblDefMat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDefWork
        '
        Me.lblDefWork.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblDefWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDefWork.Location = New System.Drawing.Point(296, 56)
        Me.lblDefWork.Name = "lblDefWork"
        Me.lblDefWork.Size = New System.Drawing.Size(70, 21)
        Me.lblDefWork.TabIndex = 133
        Me.lblDefWork.Text = "Label10"
        Me.lblDefWork.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.GroupBox1.Location = New System.Drawing.Point(287, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(3, 110)
        Me.GroupBox1.TabIndex = 131
        Me.GroupBox1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(15, 38)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(124, 13)
        Me.Label15.TabIndex = 113
        Me.Label15.Text = "Стоимость материалов"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 60)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(94, 13)
        Me.Label16.TabIndex = 112
        Me.Label16.Text = "Стоимость работ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPartWork
        '
        Me.lblPartWork.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblPartWork.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPartWork.Location = New System.Drawing.Point(146, 56)
        Me.lblPartWork.Name = "lblPartWork"
        Me.lblPartWork.Size = New System.Drawing.Size(60, 21)
        Me.lblPartWork.TabIndex = 114
        Me.lblPartWork.Text = "Label9"
        Me.lblPartWork.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPartMat
        '
        Me.lblPartMat.BackColor = System.Drawing.SystemColors.HighlightText
        Me.lblPartMat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPartMat.Location = New System.Drawing.Point(146, 34)
        Me.lblPartMat.Name = "lblPartMat"
        Me.lblPartMat.Size = New System.Drawing.Size(60, 21)
        Me.lblPartMat.TabIndex = 115
        Me.lblPartMat.Text = "9999999"
        Me.lblPartMat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(15, 82)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(99, 13)
        Me.Label14.TabIndex = 117
        Me.Label14.Text = "Стоимость затрат"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.GroupBox3.Location = New System.Drawing.Point(212, 25)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(3, 110)
        Me.GroupBox3.TabIndex = 116
        Me.GroupBox3.TabStop = False
        '
        'btnCalc
        '
        Me.btnCalc.Location = New System.Drawing.Point(262, 146)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(115, 25)
        Me.btnCalc.TabIndex = 130
        Me.btnCalc.Text = "Пересчитать . . ."
        Me.btnCalc.UseVisualStyleBackColor = True
        '
        'gbK
        '
        Me.gbK.Controls.Add(Me.tbKExp)
        Me.gbK.Controls.Add(Me.Label13)
        Me.gbK.Controls.Add(Me.tbKWork)
        Me.gbK.Controls.Add(Me.Label11)
        Me.gbK.Controls.Add(Me.Label12)
        Me.gbK.Controls.Add(Me.tbKMat)
        Me.gbK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.gbK.Location = New System.Drawing.Point(264, 42)
        Me.gbK.Name = "gbK"
        Me.gbK.Size = New System.Drawing.Size(115, 100)
        Me.gbK.TabIndex = 111
        Me.gbK.TabStop = False
        Me.gbK.Text = "Коэффициенты"
        '
        'tbKExp
        '
        Me.tbKExp.Location = New System.Drawing.Point(73, 71)
        Me.tbKExp.Name = "tbKExp"
        Me.tbKExp.Size = New System.Drawing.Size(38, 21)
        Me.tbKExp.TabIndex = 112
        Me.tbKExp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(21, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 111
        Me.Label13.Text = "Затраты"
        '
        'tbKWork
        '
        Me.tbKWork.Location = New System.Drawing.Point(73, 45)
        Me.tbKWork.Name = "tbKWork"
        Me.tbKWork.Size = New System.Drawing.Size(38, 21)
        Me.tbKWork.TabIndex = 108
        Me.tbKWork.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 13)
        Me.Label11.TabIndex = 107
        Me.Label11.Text = "Материалы"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(29, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 106
        Me.Label12.Text = "Работа"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbKMat
        '
        Me.tbKMat.Location = New System.Drawing.Point(73, 19)
        Me.tbKMat.Name = "tbKMat"
        Me.tbKMat.Size = New System.Drawing.Size(38, 21)
        Me.tbKMat.TabIndex = 105
        Me.tbKMat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbQntProd
        '
        Me.tbQntProd.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbQntProd.Location = New System.Drawing.Point(186, 9)
        Me.tbQntProd.Name = "tbQntProd"
        Me.tbQntProd.Size = New System.Drawing.Size(60, 23)
        Me.tbQntProd.TabIndex = 132
        Me.tbQntProd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.Location = New System.Drawing.Point(11, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(144, 16)
        Me.Label9.TabIndex = 130
        Me.Label9.Text = "Количество изделий"
        '
        'cbPrmVal
        '
        Me.cbPrmVal.BackColor = System.Drawing.Color.LightGreen
        Me.cbPrmVal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPrmVal.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbPrmVal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbPrmVal.FormattingEnabled = True
        Me.cbPrmVal.Location = New System.Drawing.Point(13, 145)
        Me.cbPrmVal.Name = "cbPrmVal"
        Me.cbPrmVal.Size = New System.Drawing.Size(85, 21)
        Me.cbPrmVal.TabIndex = 11
        '
        'cbParam
        '
        Me.cbParam.BackColor = System.Drawing.Color.LightGreen
        Me.cbParam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParam.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbParam.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbParam.FormattingEnabled = True
        Me.cbParam.Location = New System.Drawing.Point(13, 118)
        Me.cbParam.Name = "cbParam"
        Me.cbParam.Size = New System.Drawing.Size(85, 21)
        Me.cbParam.TabIndex = 10
        '
        'dgvPrm
        '
        Me.dgvPrm.AllowUserToAddRows = False
        Me.dgvPrm.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPrm.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvPrm.ColumnHeadersHeight = 24
        Me.dgvPrm.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvPrm.ContextMenuStrip = Me.cntMenuParam
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPrm.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgvPrm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPrm.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvPrm.Location = New System.Drawing.Point(0, 0)
        Me.dgvPrm.Name = "dgvPrm"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPrm.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPrm.RowHeadersWidth = 21
        Me.dgvPrm.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvPrm.Size = New System.Drawing.Size(133, 357)
        Me.dgvPrm.TabIndex = 12
        '
        'cntMenuParam
        '
        Me.cntMenuParam.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuParamDel})
        Me.cntMenuParam.Name = "cntMenuParam"
        Me.cntMenuParam.Size = New System.Drawing.Size(175, 26)
        '
        'cntMenuParamDel
        '
        Me.cntMenuParamDel.Name = "cntMenuParamDel"
        Me.cntMenuParamDel.Size = New System.Drawing.Size(174, 22)
        Me.cntMenuParamDel.Text = "Удалить параметр"
        '
        'dgvDefKit
        '
        Me.dgvDefKit.AllowUserToAddRows = False
        Me.dgvDefKit.AllowUserToDeleteRows = False
        Me.dgvDefKit.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDefKit.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDefKit.ColumnHeadersHeight = 24
        Me.dgvDefKit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDefKit.ContextMenuStrip = Me.cntMenuDefKit
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDefKit.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDefKit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDefKit.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvDefKit.Location = New System.Drawing.Point(0, 0)
        Me.dgvDefKit.Name = "dgvDefKit"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDefKit.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDefKit.RowHeadersWidth = 21
        Me.dgvDefKit.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvDefKit.Size = New System.Drawing.Size(523, 145)
        Me.dgvDefKit.TabIndex = 0
        '
        'cntMenuDefKit
        '
        Me.cntMenuDefKit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.УдалитьСтрокуToolStripMenuItem})
        Me.cntMenuDefKit.Name = "cntMenuDefKit"
        Me.cntMenuDefKit.Size = New System.Drawing.Size(159, 26)
        '
        'УдалитьСтрокуToolStripMenuItem
        '
        Me.УдалитьСтрокуToolStripMenuItem.Name = "УдалитьСтрокуToolStripMenuItem"
        Me.УдалитьСтрокуToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.УдалитьСтрокуToolStripMenuItem.Text = "Удалить строку"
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.tsWorkMat)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.dgvWorkMat)
        Me.SplitContainer3.Size = New System.Drawing.Size(313, 506)
        Me.SplitContainer3.SplitterDistance = 201
        Me.SplitContainer3.SplitterWidth = 10
        Me.SplitContainer3.TabIndex = 0
        '
        'tvGrpWM
        '
        Me.tvGrpWM.BackColor = System.Drawing.Color.LightYellow
        Me.tvGrpWM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tvGrpWM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvGrpWM.Location = New System.Drawing.Point(0, 50)
        Me.tvGrpWM.Name = "tvGrpWM"
        Me.tvGrpWM.Size = New System.Drawing.Size(313, 151)
        Me.tvGrpWM.TabIndex = 0
        '
        'tsWorkMat
        '
        Me.tsWorkMat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnKit, Me.btnMat, Me.btnWork, Me.btnExp, Me.btnComp, Me.btnTpl})
        Me.tsWorkMat.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.tsWorkMat.Location = New System.Drawing.Point(0, 0)
        Me.tsWorkMat.Name = "tsWorkMat"
        Me.tsWorkMat.Size = New System.Drawing.Size(313, 50)
        Me.tsWorkMat.TabIndex = 3
        Me.tsWorkMat.Text = "ToolStrip2"
        '
        'btnKit
        '
        Me.btnKit.AutoSize = False
        Me.btnKit.Checked = True
        Me.btnKit.CheckOnClick = True
        Me.btnKit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.btnKit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnKit.Name = "btnKit"
        Me.btnKit.Size = New System.Drawing.Size(70, 22)
        Me.btnKit.Text = "Наборы"
        '
        'btnMat
        '
        Me.btnMat.AutoSize = False
        Me.btnMat.CheckOnClick = True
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
        'btnTpl
        '
        Me.btnTpl.AutoSize = False
        Me.btnTpl.CheckOnClick = True
        Me.btnTpl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnTpl.Name = "btnTpl"
        Me.btnTpl.Size = New System.Drawing.Size(70, 22)
        Me.btnTpl.Text = "Шаблоны"
        '
        'dgvWorkMat
        '
        Me.dgvWorkMat.AllowUserToAddRows = False
        Me.dgvWorkMat.AllowUserToDeleteRows = False
        Me.dgvWorkMat.AllowUserToOrderColumns = True
        Me.dgvWorkMat.BackgroundColor = System.Drawing.Color.LightYellow
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvWorkMat.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvWorkMat.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.LightYellow
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvWorkMat.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgvWorkMat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvWorkMat.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvWorkMat.Location = New System.Drawing.Point(0, 0)
        Me.dgvWorkMat.Name = "dgvWorkMat"
        Me.dgvWorkMat.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvWorkMat.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvWorkMat.RowHeadersWidth = 30
        Me.dgvWorkMat.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvWorkMat.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvWorkMat.Size = New System.Drawing.Size(313, 295)
        Me.dgvWorkMat.TabIndex = 2
        '
        'frmProd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(947, 506)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.mainMenuProd)
        Me.Name = "frmProd"
        Me.Text = "Работа со сметой"
        Me.gbSize.ResumeLayout(False)
        Me.gbSize.PerformLayout()
        Me.mainMenuProd.ResumeLayout(False)
        Me.mainMenuProd.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.сntMenuTV.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.gbSum.ResumeLayout(False)
        Me.gbSum.PerformLayout()
        Me.gbK.ResumeLayout(False)
        Me.gbK.PerformLayout()
        CType(Me.dgvPrm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuParam.ResumeLayout(False)
        CType(Me.dgvDefKit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuDefKit.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.tsWorkMat.ResumeLayout(False)
        Me.tsWorkMat.PerformLayout()
        CType(Me.dgvWorkMat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
