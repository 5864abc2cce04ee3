<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetTpl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetTpl))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnRenUnGrpT = New System.Windows.Forms.Button()
        Me.btnRenGrpT = New System.Windows.Forms.Button()
        Me.btnDelUnGrpT = New System.Windows.Forms.Button()
        Me.btnDelGrpT = New System.Windows.Forms.Button()
        Me.dgvTpl = New System.Windows.Forms.DataGridView()
        Me.btnAddUnGrpT = New System.Windows.Forms.Button()
        Me.btnAddGrpT = New System.Windows.Forms.Button()
        Me.cbUnGrpFlt = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbGrpFlt = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbUnGrp = New System.Windows.Forms.ComboBox()
        Me.cbGrp = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cntMenuTpl = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuTplDel = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgvTpl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.cntMenuTpl.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRenUnGrpT
        '
        Me.btnRenUnGrpT.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRenUnGrpT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRenUnGrpT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRenUnGrpT.Image = CType(resources.GetObject("btnRenUnGrpT.Image"), System.Drawing.Image)
        Me.btnRenUnGrpT.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnRenUnGrpT.Location = New System.Drawing.Point(524, 44)
        Me.btnRenUnGrpT.Name = "btnRenUnGrpT"
        Me.btnRenUnGrpT.Size = New System.Drawing.Size(24, 24)
        Me.btnRenUnGrpT.TabIndex = 11
        Me.btnRenUnGrpT.UseVisualStyleBackColor = True
        '
        'btnRenGrpT
        '
        Me.btnRenGrpT.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRenGrpT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRenGrpT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRenGrpT.Image = CType(resources.GetObject("btnRenGrpT.Image"), System.Drawing.Image)
        Me.btnRenGrpT.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnRenGrpT.Location = New System.Drawing.Point(524, 18)
        Me.btnRenGrpT.Name = "btnRenGrpT"
        Me.btnRenGrpT.Size = New System.Drawing.Size(24, 24)
        Me.btnRenGrpT.TabIndex = 10
        Me.btnRenGrpT.UseVisualStyleBackColor = True
        '
        'btnDelUnGrpT
        '
        Me.btnDelUnGrpT.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelUnGrpT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelUnGrpT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelUnGrpT.Image = CType(resources.GetObject("btnDelUnGrpT.Image"), System.Drawing.Image)
        Me.btnDelUnGrpT.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDelUnGrpT.Location = New System.Drawing.Point(499, 44)
        Me.btnDelUnGrpT.Name = "btnDelUnGrpT"
        Me.btnDelUnGrpT.Size = New System.Drawing.Size(24, 24)
        Me.btnDelUnGrpT.TabIndex = 9
        Me.btnDelUnGrpT.UseVisualStyleBackColor = True
        '
        'btnDelGrpT
        '
        Me.btnDelGrpT.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelGrpT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelGrpT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelGrpT.Image = CType(resources.GetObject("btnDelGrpT.Image"), System.Drawing.Image)
        Me.btnDelGrpT.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDelGrpT.Location = New System.Drawing.Point(499, 18)
        Me.btnDelGrpT.Name = "btnDelGrpT"
        Me.btnDelGrpT.Size = New System.Drawing.Size(24, 24)
        Me.btnDelGrpT.TabIndex = 8
        Me.btnDelGrpT.UseVisualStyleBackColor = True
        '
        'dgvTpl
        '
        Me.dgvTpl.AllowUserToAddRows = False
        Me.dgvTpl.AllowUserToDeleteRows = False
        Me.dgvTpl.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTpl.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTpl.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTpl.ContextMenuStrip = Me.cntMenuTpl
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvTpl.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvTpl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvTpl.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvTpl.EnableHeadersVisualStyles = False
        Me.dgvTpl.Location = New System.Drawing.Point(0, 151)
        Me.dgvTpl.MultiSelect = False
        Me.dgvTpl.Name = "dgvTpl"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTpl.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvTpl.RowHeadersWidth = 21
        Me.dgvTpl.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvTpl.Size = New System.Drawing.Size(783, 109)
        Me.dgvTpl.TabIndex = 5
        '
        'btnAddUnGrpT
        '
        Me.btnAddUnGrpT.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAddUnGrpT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAddUnGrpT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddUnGrpT.Image = CType(resources.GetObject("btnAddUnGrpT.Image"), System.Drawing.Image)
        Me.btnAddUnGrpT.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnAddUnGrpT.Location = New System.Drawing.Point(474, 44)
        Me.btnAddUnGrpT.Name = "btnAddUnGrpT"
        Me.btnAddUnGrpT.Size = New System.Drawing.Size(24, 24)
        Me.btnAddUnGrpT.TabIndex = 7
        Me.btnAddUnGrpT.UseVisualStyleBackColor = True
        '
        'btnAddGrpT
        '
        Me.btnAddGrpT.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAddGrpT.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddGrpT.Image = CType(resources.GetObject("btnAddGrpT.Image"), System.Drawing.Image)
        Me.btnAddGrpT.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnAddGrpT.Location = New System.Drawing.Point(474, 18)
        Me.btnAddGrpT.Name = "btnAddGrpT"
        Me.btnAddGrpT.Size = New System.Drawing.Size(24, 24)
        Me.btnAddGrpT.TabIndex = 12
        '
        'cbUnGrpFlt
        '
        Me.cbUnGrpFlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnGrpFlt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnGrpFlt.FormattingEnabled = True
        Me.cbUnGrpFlt.Location = New System.Drawing.Point(74, 46)
        Me.cbUnGrpFlt.MaxDropDownItems = 16
        Me.cbUnGrpFlt.Name = "cbUnGrpFlt"
        Me.cbUnGrpFlt.Size = New System.Drawing.Size(388, 21)
        Me.cbUnGrpFlt.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Подгруппа"
        '
        'cbGrpFlt
        '
        Me.cbGrpFlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrpFlt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbGrpFlt.FormattingEnabled = True
        Me.cbGrpFlt.Location = New System.Drawing.Point(74, 19)
        Me.cbGrpFlt.MaxDropDownItems = 16
        Me.cbGrpFlt.Name = "cbGrpFlt"
        Me.cbGrpFlt.Size = New System.Drawing.Size(388, 21)
        Me.cbGrpFlt.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Группа"
        '
        'cbUnGrp
        '
        Me.cbUnGrp.BackColor = System.Drawing.Color.LightGreen
        Me.cbUnGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnGrp.FormattingEnabled = True
        Me.cbUnGrp.ItemHeight = 13
        Me.cbUnGrp.Location = New System.Drawing.Point(390, 102)
        Me.cbUnGrp.Name = "cbUnGrp"
        Me.cbUnGrp.Size = New System.Drawing.Size(85, 21)
        Me.cbUnGrp.TabIndex = 9
        '
        'cbGrp
        '
        Me.cbGrp.BackColor = System.Drawing.Color.LightGreen
        Me.cbGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbGrp.FormattingEnabled = True
        Me.cbGrp.ItemHeight = 13
        Me.cbGrp.Location = New System.Drawing.Point(299, 102)
        Me.cbGrp.Name = "cbGrp"
        Me.cbGrp.Size = New System.Drawing.Size(85, 21)
        Me.cbGrp.TabIndex = 8
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRenUnGrpT)
        Me.GroupBox1.Controls.Add(Me.btnRenGrpT)
        Me.GroupBox1.Controls.Add(Me.btnDelUnGrpT)
        Me.GroupBox1.Controls.Add(Me.btnDelGrpT)
        Me.GroupBox1.Controls.Add(Me.btnAddUnGrpT)
        Me.GroupBox1.Controls.Add(Me.btnAddGrpT)
        Me.GroupBox1.Controls.Add(Me.cbUnGrpFlt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbGrpFlt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(561, 78)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Фильтр"
        '
        'cntMenuTpl
        '
        Me.cntMenuTpl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuTplDel})
        Me.cntMenuTpl.Name = "cntMenuTpl"
        Me.cntMenuTpl.Size = New System.Drawing.Size(167, 48)
        '
        'cntMenuTplDel
        '
        Me.cntMenuTplDel.Name = "cntMenuTplDel"
        Me.cntMenuTplDel.Size = New System.Drawing.Size(166, 22)
        Me.cntMenuTplDel.Text = "Удалить шаблон"
        '
        'frmSetTpl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(783, 260)
        Me.Controls.Add(Me.cbUnGrp)
        Me.Controls.Add(Me.cbGrp)
        Me.Controls.Add(Me.dgvTpl)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmSetTpl"
        Me.Text = "Шаблоны"
        CType(Me.dgvTpl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.cntMenuTpl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRenUnGrpT As System.Windows.Forms.Button
    Friend WithEvents btnRenGrpT As System.Windows.Forms.Button
    Friend WithEvents btnDelUnGrpT As System.Windows.Forms.Button
    Friend WithEvents btnDelGrpT As System.Windows.Forms.Button
    Friend WithEvents dgvTpl As System.Windows.Forms.DataGridView
    Friend WithEvents cntMenuSetTpl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuDelTpl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddUnGrpT As System.Windows.Forms.Button
    Friend WithEvents btnAddGrpT As System.Windows.Forms.Button
    Friend WithEvents cbUnGrpFlt As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbGrpFlt As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbUnGrp As System.Windows.Forms.ComboBox
    Friend WithEvents cbGrp As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cntMenuTpl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuTplDel As System.Windows.Forms.ToolStripMenuItem
End Class
