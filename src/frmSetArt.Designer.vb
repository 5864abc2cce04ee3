<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetArt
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetArt))
        Me.cbValuta = New System.Windows.Forms.ComboBox()
        Me.cbUnGrp = New System.Windows.Forms.ComboBox()
        Me.cbGrp = New System.Windows.Forms.ComboBox()
        Me.cbUnit = New System.Windows.Forms.ComboBox()
        Me.dgvArt = New System.Windows.Forms.DataGridView()
        Me.cntMenu_dgvArt = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuDelArt = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRenUnGrp = New System.Windows.Forms.Button()
        Me.btnRenGrp = New System.Windows.Forms.Button()
        Me.btnDelUnGrp = New System.Windows.Forms.Button()
        Me.btnDelGrp = New System.Windows.Forms.Button()
        Me.btnAddUnGrp = New System.Windows.Forms.Button()
        Me.btnAddGrp = New System.Windows.Forms.Button()
        Me.cbUnGrpFlt = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbGrpFlt = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnEvro = New System.Windows.Forms.Button()
        Me.btnDollar = New System.Windows.Forms.Button()
        Me.tbEvro = New System.Windows.Forms.TextBox()
        Me.tbDollar = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.dgvArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenu_dgvArt.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbValuta
        '
        Me.cbValuta.BackColor = System.Drawing.Color.LightGreen
        Me.cbValuta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbValuta.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbValuta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbValuta.FormattingEnabled = True
        Me.cbValuta.Items.AddRange(New Object() {"₽", "$", "€"})
        Me.cbValuta.Location = New System.Drawing.Point(390, 114)
        Me.cbValuta.Name = "cbValuta"
        Me.cbValuta.Size = New System.Drawing.Size(84, 21)
        Me.cbValuta.TabIndex = 6
        '
        'cbUnGrp
        '
        Me.cbUnGrp.BackColor = System.Drawing.Color.LightGreen
        Me.cbUnGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnGrp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbUnGrp.FormattingEnabled = True
        Me.cbUnGrp.Location = New System.Drawing.Point(570, 114)
        Me.cbUnGrp.Name = "cbUnGrp"
        Me.cbUnGrp.Size = New System.Drawing.Size(85, 21)
        Me.cbUnGrp.TabIndex = 5
        '
        'cbGrp
        '
        Me.cbGrp.BackColor = System.Drawing.Color.LightGreen
        Me.cbGrp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbGrp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbGrp.FormattingEnabled = True
        Me.cbGrp.Location = New System.Drawing.Point(479, 114)
        Me.cbGrp.Name = "cbGrp"
        Me.cbGrp.Size = New System.Drawing.Size(85, 21)
        Me.cbGrp.TabIndex = 2
        '
        'cbUnit
        '
        Me.cbUnit.BackColor = System.Drawing.Color.LightGreen
        Me.cbUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbUnit.FormattingEnabled = True
        Me.cbUnit.Location = New System.Drawing.Point(300, 114)
        Me.cbUnit.Name = "cbUnit"
        Me.cbUnit.Size = New System.Drawing.Size(84, 21)
        Me.cbUnit.TabIndex = 1
        '
        'dgvArt
        '
        Me.dgvArt.AllowUserToDeleteRows = False
        Me.dgvArt.AllowUserToOrderColumns = True
        Me.dgvArt.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvArt.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvArt.ColumnHeadersHeight = 24
        Me.dgvArt.ContextMenuStrip = Me.cntMenu_dgvArt
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvArt.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvArt.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgvArt.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvArt.EnableHeadersVisualStyles = False
        Me.dgvArt.Location = New System.Drawing.Point(0, 186)
        Me.dgvArt.MultiSelect = False
        Me.dgvArt.AllowUserToAddRows = False
        Me.dgvArt.Name = "dgvArt"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvArt.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvArt.RowHeadersWidth = 21
        Me.dgvArt.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvArt.Size = New System.Drawing.Size(803, 128)
        Me.dgvArt.TabIndex = 0
        '
        'cntMenu_dgvArt
        '
        Me.cntMenu_dgvArt.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuDelArt})
        Me.cntMenu_dgvArt.Name = "ContextMenuSetMat"
        Me.cntMenu_dgvArt.Size = New System.Drawing.Size(119, 26)
        '
        'cntMenuDelArt
        '
        Me.cntMenuDelArt.Name = "cntMenuDelArt"
        Me.cntMenuDelArt.Size = New System.Drawing.Size(118, 22)
        Me.cntMenuDelArt.Text = "Удалить"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRenUnGrp)
        Me.GroupBox1.Controls.Add(Me.btnRenGrp)
        Me.GroupBox1.Controls.Add(Me.btnDelUnGrp)
        Me.GroupBox1.Controls.Add(Me.btnDelGrp)
        Me.GroupBox1.Controls.Add(Me.btnAddUnGrp)
        Me.GroupBox1.Controls.Add(Me.btnAddGrp)
        Me.GroupBox1.Controls.Add(Me.cbUnGrpFlt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbGrpFlt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 78)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Редактирование групп"
        '
        'btnRenUnGrp
        '
        Me.btnRenUnGrp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRenUnGrp.BackgroundImage = CType(resources.GetObject("btnRenUnGrp.BackgroundImage"), System.Drawing.Image)
        Me.btnRenUnGrp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRenUnGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRenUnGrp.Location = New System.Drawing.Point(513, 44)
        Me.btnRenUnGrp.Name = "btnRenUnGrp"
        Me.btnRenUnGrp.Size = New System.Drawing.Size(24, 24)
        Me.btnRenUnGrp.TabIndex = 11
        Me.btnRenUnGrp.UseVisualStyleBackColor = True
        '
        'btnRenGrp
        '
        Me.btnRenGrp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRenGrp.BackgroundImage = CType(resources.GetObject("btnRenGrp.BackgroundImage"), System.Drawing.Image)
        Me.btnRenGrp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRenGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRenGrp.Location = New System.Drawing.Point(513, 17)
        Me.btnRenGrp.Name = "btnRenGrp"
        Me.btnRenGrp.Size = New System.Drawing.Size(24, 24)
        Me.btnRenGrp.TabIndex = 10
        Me.btnRenGrp.UseVisualStyleBackColor = True
        '
        'btnDelUnGrp
        '
        Me.btnDelUnGrp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelUnGrp.BackgroundImage = CType(resources.GetObject("btnDelUnGrp.BackgroundImage"), System.Drawing.Image)
        Me.btnDelUnGrp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelUnGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelUnGrp.Location = New System.Drawing.Point(487, 44)
        Me.btnDelUnGrp.Name = "btnDelUnGrp"
        Me.btnDelUnGrp.Size = New System.Drawing.Size(24, 24)
        Me.btnDelUnGrp.TabIndex = 9
        Me.btnDelUnGrp.UseVisualStyleBackColor = True
        '
        'btnDelGrp
        '
        Me.btnDelGrp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelGrp.BackgroundImage = CType(resources.GetObject("btnDelGrp.BackgroundImage"), System.Drawing.Image)
        Me.btnDelGrp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDelGrp.Location = New System.Drawing.Point(487, 17)
        Me.btnDelGrp.Name = "btnDelGrp"
        Me.btnDelGrp.Size = New System.Drawing.Size(24, 24)
        Me.btnDelGrp.TabIndex = 8
        Me.btnDelGrp.UseVisualStyleBackColor = True
        '
        'btnAddUnGrp
        '
        Me.btnAddUnGrp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAddUnGrp.BackgroundImage = CType(resources.GetObject("btnAddUnGrp.BackgroundImage"), System.Drawing.Image)
        Me.btnAddUnGrp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAddUnGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddUnGrp.Location = New System.Drawing.Point(461, 44)
        Me.btnAddUnGrp.Name = "btnAddUnGrp"
        Me.btnAddUnGrp.Size = New System.Drawing.Size(24, 24)
        Me.btnAddUnGrp.TabIndex = 7
        Me.btnAddUnGrp.UseVisualStyleBackColor = True
        '
        'btnAddGrp
        '
        Me.btnAddGrp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAddGrp.BackgroundImage = CType(resources.GetObject("btnAddGrp.BackgroundImage"), System.Drawing.Image)
        Me.btnAddGrp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAddGrp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAddGrp.Location = New System.Drawing.Point(461, 17)
        Me.btnAddGrp.Name = "btnAddGrp"
        Me.btnAddGrp.Size = New System.Drawing.Size(24, 24)
        Me.btnAddGrp.TabIndex = 6
        Me.btnAddGrp.UseVisualStyleBackColor = True
        '
        'cbUnGrpFlt
        '
        Me.cbUnGrpFlt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnGrpFlt.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnGrpFlt.FormattingEnabled = True
        Me.cbUnGrpFlt.Location = New System.Drawing.Point(74, 46)
        Me.cbUnGrpFlt.MaxDropDownItems = 16
        Me.cbUnGrpFlt.Name = "cbUnGrpFlt"
        Me.cbUnGrpFlt.Size = New System.Drawing.Size(384, 21)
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
        Me.cbGrpFlt.Size = New System.Drawing.Size(384, 21)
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnEvro)
        Me.GroupBox2.Controls.Add(Me.btnDollar)
        Me.GroupBox2.Controls.Add(Me.tbEvro)
        Me.GroupBox2.Controls.Add(Me.tbDollar)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(562, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(217, 77)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Курс валюты"
        '
        'btnEvro
        '
        Me.btnEvro.Location = New System.Drawing.Point(128, 45)
        Me.btnEvro.Name = "btnEvro"
        Me.btnEvro.Size = New System.Drawing.Size(81, 22)
        Me.btnEvro.TabIndex = 5
        Me.btnEvro.Text = "Пересчитать"
        Me.btnEvro.UseVisualStyleBackColor = True
        '
        'btnDollar
        '
        Me.btnDollar.Location = New System.Drawing.Point(128, 18)
        Me.btnDollar.Name = "btnDollar"
        Me.btnDollar.Size = New System.Drawing.Size(81, 22)
        Me.btnDollar.TabIndex = 4
        Me.btnDollar.Text = "Пересчитать"
        Me.btnDollar.UseVisualStyleBackColor = True
        '
        'tbEvro
        '
        Me.tbEvro.Location = New System.Drawing.Point(70, 46)
        Me.tbEvro.Name = "tbEvro"
        Me.tbEvro.Size = New System.Drawing.Size(54, 21)
        Me.tbEvro.TabIndex = 3
        Me.tbEvro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tbDollar
        '
        Me.tbDollar.Location = New System.Drawing.Point(70, 19)
        Me.tbDollar.Name = "tbDollar"
        Me.tbDollar.Size = New System.Drawing.Size(54, 21)
        Me.tbDollar.TabIndex = 2
        Me.tbDollar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Евро, €"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Доллар, $"
        '
        'frmSetArt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(803, 314)
        Me.Controls.Add(Me.cbValuta)
        Me.Controls.Add(Me.cbUnGrp)
        Me.Controls.Add(Me.cbUnit)
        Me.Controls.Add(Me.cbGrp)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dgvArt)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSetArt"
        Me.Text = "Справочник материалов"
        CType(Me.dgvArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenu_dgvArt.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvArt As System.Windows.Forms.DataGridView
    Friend WithEvents cbGrp As System.Windows.Forms.ComboBox
    Friend WithEvents cbUnit As System.Windows.Forms.ComboBox
    Friend WithEvents cntMenuDelArt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenu_dgvArt As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cbUnGrp As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelUnGrp As System.Windows.Forms.Button
    Friend WithEvents btnDelGrp As System.Windows.Forms.Button
    Friend WithEvents btnAddUnGrp As System.Windows.Forms.Button
    Friend WithEvents btnAddGrp As System.Windows.Forms.Button
    Friend WithEvents cbUnGrpFlt As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbGrpFlt As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRenGrp As System.Windows.Forms.Button
    Friend WithEvents btnRenUnGrp As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEvro As System.Windows.Forms.Button
    Friend WithEvents btnDollar As System.Windows.Forms.Button
    Friend WithEvents tbEvro As System.Windows.Forms.TextBox
    Friend WithEvents tbDollar As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbValuta As System.Windows.Forms.ComboBox
End Class
