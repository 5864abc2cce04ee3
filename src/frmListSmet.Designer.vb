<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListSmet
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListSmet))
        Me.chbOnlyMy = New System.Windows.Forms.CheckBox
        Me.tbAdresText = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbFIOText = New System.Windows.Forms.TextBox
        Me.dgvListSmet = New System.Windows.Forms.DataGridView
        Me.cntMenuListSmet = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntSmetaOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.cntSmetaCreate = New System.Windows.Forms.ToolStripMenuItem
        Me.cntSmetaCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.cntSmetaDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.cntSmetaSet = New System.Windows.Forms.ToolStripMenuItem
        Me.cntViewSmeta = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.cntDelAllSmeta = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.cntmKPInExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.cntmPrint_Spec = New System.Windows.Forms.ToolStripMenuItem
        Me.СоздатьКалькуляциюПоИзделиямToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.СоздатьКалькуляциюПоДеталямToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbObjectText = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbDateDo = New System.Windows.Forms.DateTimePicker
        Me.tbDateOt = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbNumSmeta = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chbBlock = New System.Windows.Forms.CheckBox
        Me.chbInWork = New System.Windows.Forms.CheckBox
        Me.chbThisYear = New System.Windows.Forms.CheckBox
        Me.mainMenuSmeta = New System.Windows.Forms.MenuStrip
        Me.mSmeta = New System.Windows.Forms.ToolStripMenuItem
        Me.m2SmetaCreate = New System.Windows.Forms.ToolStripMenuItem
        Me.m2SmetaOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.m2SmetaCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.m2SmetaDel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.m2SmetaSet = New System.Windows.Forms.ToolStripMenuItem
        Me.m2SmetaView = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.m2SmetaDelAll = New System.Windows.Forms.ToolStripMenuItem
        Me.m1Print = New System.Windows.Forms.ToolStripMenuItem
        Me.m2Print_KP = New System.Windows.Forms.ToolStripMenuItem
        Me.m2Print_Spec = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.dgvListSmet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuListSmet.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.mainMenuSmeta.SuspendLayout()
        Me.SuspendLayout()
        '
        'chbOnlyMy
        '
        Me.chbOnlyMy.AutoSize = True
        Me.chbOnlyMy.Location = New System.Drawing.Point(210, 88)
        Me.chbOnlyMy.Name = "chbOnlyMy"
        Me.chbOnlyMy.Size = New System.Drawing.Size(78, 17)
        Me.chbOnlyMy.TabIndex = 15
        Me.chbOnlyMy.Text = "мои сметы"
        Me.chbOnlyMy.UseVisualStyleBackColor = True
        '
        'tbAdresText
        '
        Me.tbAdresText.Location = New System.Drawing.Point(486, 70)
        Me.tbAdresText.Name = "tbAdresText"
        Me.tbAdresText.Size = New System.Drawing.Size(157, 21)
        Me.tbAdresText.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(362, 73)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Адрес содержит текст"
        '
        'tbFIOText
        '
        Me.tbFIOText.Location = New System.Drawing.Point(486, 45)
        Me.tbFIOText.Name = "tbFIOText"
        Me.tbFIOText.Size = New System.Drawing.Size(157, 21)
        Me.tbFIOText.TabIndex = 12
        '
        'dgvListSmet
        '
        Me.dgvListSmet.AllowUserToAddRows = False
        Me.dgvListSmet.AllowUserToDeleteRows = False
        Me.dgvListSmet.AllowUserToOrderColumns = True
        Me.dgvListSmet.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.dgvListSmet.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvListSmet.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvListSmet.ColumnHeadersHeight = 24
        Me.dgvListSmet.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvListSmet.ContextMenuStrip = Me.cntMenuListSmet
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvListSmet.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvListSmet.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvListSmet.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvListSmet.EnableHeadersVisualStyles = False
        Me.dgvListSmet.Location = New System.Drawing.Point(0, 166)
        Me.dgvListSmet.Name = "dgvListSmet"
        Me.dgvListSmet.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvListSmet.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvListSmet.RowHeadersWidth = 21
        Me.dgvListSmet.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvListSmet.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvListSmet.Size = New System.Drawing.Size(741, 218)
        Me.dgvListSmet.TabIndex = 6
        '
        'cntMenuListSmet
        '
        Me.cntMenuListSmet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntSmetaOpen, Me.cntSmetaCreate, Me.cntSmetaCopy, Me.cntSmetaDel, Me.ToolStripSeparator3, Me.cntSmetaSet, Me.cntViewSmeta, Me.ToolStripSeparator4, Me.cntDelAllSmeta, Me.ToolStripSeparator5, Me.cntmKPInExcel, Me.cntmPrint_Spec, Me.СоздатьКалькуляциюПоИзделиямToolStripMenuItem, Me.СоздатьКалькуляциюПоДеталямToolStripMenuItem})
        Me.cntMenuListSmet.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.cntMenuListSmet.Name = "CntMenuListSmet"
        Me.cntMenuListSmet.Size = New System.Drawing.Size(268, 286)
        '
        'cntSmetaOpen
        '
        Me.cntSmetaOpen.Name = "cntSmetaOpen"
        Me.cntSmetaOpen.Size = New System.Drawing.Size(267, 22)
        Me.cntSmetaOpen.Text = "Открыть смету"
        '
        'cntSmetaCreate
        '
        Me.cntSmetaCreate.Name = "cntSmetaCreate"
        Me.cntSmetaCreate.Size = New System.Drawing.Size(267, 22)
        Me.cntSmetaCreate.Text = "Создать смету"
        '
        'cntSmetaCopy
        '
        Me.cntSmetaCopy.Name = "cntSmetaCopy"
        Me.cntSmetaCopy.Size = New System.Drawing.Size(267, 22)
        Me.cntSmetaCopy.Text = "Создать копию"
        '
        'cntSmetaDel
        '
        Me.cntSmetaDel.Name = "cntSmetaDel"
        Me.cntSmetaDel.Size = New System.Drawing.Size(267, 22)
        Me.cntSmetaDel.Text = "Удалить смету"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(264, 6)
        '
        'cntSmetaSet
        '
        Me.cntSmetaSet.Name = "cntSmetaSet"
        Me.cntSmetaSet.Size = New System.Drawing.Size(267, 22)
        Me.cntSmetaSet.Text = "Вводные данные сметы"
        '
        'cntViewSmeta
        '
        Me.cntViewSmeta.Name = "cntViewSmeta"
        Me.cntViewSmeta.Size = New System.Drawing.Size(267, 22)
        Me.cntViewSmeta.Text = "Спецификация"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(264, 6)
        '
        'cntDelAllSmeta
        '
        Me.cntDelAllSmeta.Name = "cntDelAllSmeta"
        Me.cntDelAllSmeta.Size = New System.Drawing.Size(267, 22)
        Me.cntDelAllSmeta.Text = "Удалить все сметы"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(264, 6)
        '
        'cntmKPInExcel
        '
        Me.cntmKPInExcel.Name = "cntmKPInExcel"
        Me.cntmKPInExcel.Size = New System.Drawing.Size(267, 22)
        Me.cntmKPInExcel.Text = "Вывод КП в Excel"
        '
        'cntmPrint_Spec
        '
        Me.cntmPrint_Spec.Name = "cntmPrint_Spec"
        Me.cntmPrint_Spec.Size = New System.Drawing.Size(267, 22)
        Me.cntmPrint_Spec.Text = "Общая спецификация в Excel"
        '
        'СоздатьКалькуляциюПоИзделиямToolStripMenuItem
        '
        Me.СоздатьКалькуляциюПоИзделиямToolStripMenuItem.Name = "СоздатьКалькуляциюПоИзделиямToolStripMenuItem"
        Me.СоздатьКалькуляциюПоИзделиямToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.СоздатьКалькуляциюПоИзделиямToolStripMenuItem.Text = "Создать калькуляцию по изделиям"
        Me.СоздатьКалькуляциюПоИзделиямToolStripMenuItem.Visible = False
        '
        'СоздатьКалькуляциюПоДеталямToolStripMenuItem
        '
        Me.СоздатьКалькуляциюПоДеталямToolStripMenuItem.Name = "СоздатьКалькуляциюПоДеталямToolStripMenuItem"
        Me.СоздатьКалькуляциюПоДеталямToolStripMenuItem.Size = New System.Drawing.Size(267, 22)
        Me.СоздатьКалькуляциюПоДеталямToolStripMenuItem.Text = "Создать калькуляцию по деталям"
        Me.СоздатьКалькуляциюПоДеталямToolStripMenuItem.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(366, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "ФИО содержит текст"
        '
        'tbObjectText
        '
        Me.tbObjectText.Location = New System.Drawing.Point(486, 20)
        Me.tbObjectText.Name = "tbObjectText"
        Me.tbObjectText.Size = New System.Drawing.Size(157, 21)
        Me.tbObjectText.TabIndex = 10
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chbOnlyMy)
        Me.GroupBox1.Controls.Add(Me.tbAdresText)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.tbFIOText)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.tbObjectText)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.tbDateDo)
        Me.GroupBox1.Controls.Add(Me.tbDateOt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.tbNumSmeta)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chbBlock)
        Me.GroupBox1.Controls.Add(Me.chbInWork)
        Me.GroupBox1.Controls.Add(Me.chbThisYear)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(655, 110)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Фильтры"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(355, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(131, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Объект содержит текст"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Период до"
        '
        'tbDateDo
        '
        Me.tbDateDo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.tbDateDo.Location = New System.Drawing.Point(82, 73)
        Me.tbDateDo.Name = "tbDateDo"
        Me.tbDateDo.Size = New System.Drawing.Size(99, 21)
        Me.tbDateDo.TabIndex = 7
        '
        'tbDateOt
        '
        Me.tbDateOt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.tbDateOt.Location = New System.Drawing.Point(82, 48)
        Me.tbDateOt.Name = "tbDateOt"
        Me.tbDateOt.Size = New System.Drawing.Size(99, 21)
        Me.tbDateOt.TabIndex = 6
        Me.tbDateOt.Value = New Date(2000, 1, 1, 14, 4, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Период с"
        '
        'tbNumSmeta
        '
        Me.tbNumSmeta.Location = New System.Drawing.Point(82, 23)
        Me.tbNumSmeta.Name = "tbNumSmeta"
        Me.tbNumSmeta.Size = New System.Drawing.Size(99, 21)
        Me.tbNumSmeta.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "№ договора"
        '
        'chbBlock
        '
        Me.chbBlock.AutoSize = True
        Me.chbBlock.Enabled = False
        Me.chbBlock.Location = New System.Drawing.Point(210, 65)
        Me.chbBlock.Name = "chbBlock"
        Me.chbBlock.Size = New System.Drawing.Size(117, 17)
        Me.chbBlock.TabIndex = 3
        Me.chbBlock.Text = "заблокированные"
        Me.chbBlock.UseVisualStyleBackColor = True
        '
        'chbInWork
        '
        Me.chbInWork.AutoSize = True
        Me.chbInWork.Location = New System.Drawing.Point(210, 42)
        Me.chbInWork.Name = "chbInWork"
        Me.chbInWork.Size = New System.Drawing.Size(71, 17)
        Me.chbInWork.TabIndex = 2
        Me.chbInWork.Text = "в работе"
        Me.chbInWork.UseVisualStyleBackColor = True
        '
        'chbThisYear
        '
        Me.chbThisYear.AutoSize = True
        Me.chbThisYear.Location = New System.Drawing.Point(210, 19)
        Me.chbThisYear.Name = "chbThisYear"
        Me.chbThisYear.Size = New System.Drawing.Size(70, 17)
        Me.chbThisYear.TabIndex = 1
        Me.chbThisYear.Text = "этот год"
        Me.chbThisYear.UseVisualStyleBackColor = True
        '
        'mainMenuSmeta
        '
        Me.mainMenuSmeta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mSmeta, Me.m1Print})
        Me.mainMenuSmeta.Location = New System.Drawing.Point(0, 0)
        Me.mainMenuSmeta.MdiWindowListItem = Me.mSmeta
        Me.mainMenuSmeta.Name = "mainMenuSmeta"
        Me.mainMenuSmeta.ShowItemToolTips = True
        Me.mainMenuSmeta.Size = New System.Drawing.Size(741, 24)
        Me.mainMenuSmeta.TabIndex = 8
        Me.mainMenuSmeta.Text = "MenuStrip1"
        Me.mainMenuSmeta.Visible = False
        '
        'mSmeta
        '
        Me.mSmeta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2SmetaCreate, Me.m2SmetaOpen, Me.m2SmetaCopy, Me.m2SmetaDel, Me.ToolStripSeparator1, Me.m2SmetaSet, Me.m2SmetaView, Me.ToolStripSeparator2, Me.m2SmetaDelAll})
        Me.mSmeta.ImageTransparentColor = System.Drawing.SystemColors.Control
        Me.mSmeta.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.mSmeta.MergeIndex = 1
        Me.mSmeta.Name = "mSmeta"
        Me.mSmeta.Size = New System.Drawing.Size(53, 20)
        Me.mSmeta.Text = "Смета"
        '
        'm2SmetaCreate
        '
        Me.m2SmetaCreate.Name = "m2SmetaCreate"
        Me.m2SmetaCreate.Size = New System.Drawing.Size(204, 22)
        Me.m2SmetaCreate.Text = "Создать смету"
        '
        'm2SmetaOpen
        '
        Me.m2SmetaOpen.Name = "m2SmetaOpen"
        Me.m2SmetaOpen.Size = New System.Drawing.Size(204, 22)
        Me.m2SmetaOpen.Text = "Открыть смету"
        '
        'm2SmetaCopy
        '
        Me.m2SmetaCopy.Name = "m2SmetaCopy"
        Me.m2SmetaCopy.Size = New System.Drawing.Size(204, 22)
        Me.m2SmetaCopy.Text = "Создать копию"
        '
        'm2SmetaDel
        '
        Me.m2SmetaDel.Name = "m2SmetaDel"
        Me.m2SmetaDel.Size = New System.Drawing.Size(204, 22)
        Me.m2SmetaDel.Text = "Удалить смету"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(201, 6)
        '
        'm2SmetaSet
        '
        Me.m2SmetaSet.Name = "m2SmetaSet"
        Me.m2SmetaSet.Size = New System.Drawing.Size(204, 22)
        Me.m2SmetaSet.Text = "Вводные данные сметы"
        '
        'm2SmetaView
        '
        Me.m2SmetaView.Name = "m2SmetaView"
        Me.m2SmetaView.Size = New System.Drawing.Size(204, 22)
        Me.m2SmetaView.Text = "Спецификация"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(201, 6)
        '
        'm2SmetaDelAll
        '
        Me.m2SmetaDelAll.Name = "m2SmetaDelAll"
        Me.m2SmetaDelAll.Size = New System.Drawing.Size(204, 22)
        Me.m2SmetaDelAll.Text = "Удалить все сметы"
        '
        'm1Print
        '
        Me.m1Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Print_KP, Me.m2Print_Spec})
        Me.m1Print.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.m1Print.Name = "m1Print"
        Me.m1Print.Size = New System.Drawing.Size(58, 20)
        Me.m1Print.Text = "Печать"
        '
        'm2Print_KP
        '
        Me.m2Print_KP.Name = "m2Print_KP"
        Me.m2Print_KP.Size = New System.Drawing.Size(197, 22)
        Me.m2Print_KP.Text = "Вывод КП в Excel"
        '
        'm2Print_Spec
        '
        Me.m2Print_Spec.Name = "m2Print_Spec"
        Me.m2Print_Spec.Size = New System.Drawing.Size(197, 22)
        Me.m2Print_Spec.Text = "Общая спецификация"
        '
        'frmListSmet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(741, 384)
        Me.Controls.Add(Me.mainMenuSmeta)
        Me.Controls.Add(Me.dgvListSmet)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListSmet"
        Me.Text = "Список смет"
        CType(Me.dgvListSmet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuListSmet.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.mainMenuSmeta.ResumeLayout(False)
        Me.mainMenuSmeta.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chbOnlyMy As System.Windows.Forms.CheckBox
    Friend WithEvents tbAdresText As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbFIOText As System.Windows.Forms.TextBox
    Friend WithEvents dgvListSmet As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbObjectText As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbDateDo As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbDateOt As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbNumSmeta As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chbBlock As System.Windows.Forms.CheckBox
    Friend WithEvents chbInWork As System.Windows.Forms.CheckBox
    Friend WithEvents chbThisYear As System.Windows.Forms.CheckBox
    Friend WithEvents mainMenuSmeta As System.Windows.Forms.MenuStrip
    Friend WithEvents mSmeta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2SmetaOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2SmetaDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuListSmet As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntSmetaOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntSmetaDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntSmetaCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntmKPInExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntViewSmeta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2SmetaView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntSmetaCreate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2SmetaCreate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2SmetaCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2SmetaSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntSmetaSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntmPrint_Spec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents СоздатьКалькуляциюПоИзделиямToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents СоздатьКалькуляциюПоДеталямToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Print_KP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m2SmetaDelAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cntDelAllSmeta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m2Print_Spec As System.Windows.Forms.ToolStripMenuItem
End Class
