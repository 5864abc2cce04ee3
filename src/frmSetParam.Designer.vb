<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetParam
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetParam))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvParam = New System.Windows.Forms.DataGridView()
        Me.ContextMenuParam = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuDelParam = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvValParam = New System.Windows.Forms.DataGridView()
        Me.ContextMenuValParam = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuDelValParam = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuParam.SuspendLayout()
        CType(Me.dgvValParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuValParam.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvParam)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvValParam)
        Me.SplitContainer1.Size = New System.Drawing.Size(911, 401)
        Me.SplitContainer1.SplitterDistance = 169
        Me.SplitContainer1.TabIndex = 0
        '
        'dgvParam
        '
        Me.dgvParam.AllowUserToDeleteRows = False
        Me.dgvParam.AllowUserToOrderColumns = True
        Me.dgvParam.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvParam.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvParam.ColumnHeadersHeight = 24
        Me.dgvParam.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvParam.ContextMenuStrip = Me.ContextMenuParam
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvParam.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvParam.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvParam.Location = New System.Drawing.Point(0, 0)
        Me.dgvParam.MultiSelect = False
        Me.dgvParam.AllowUserToAddRows = False
        Me.dgvParam.Name = "dgvParam"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvParam.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvParam.RowHeadersWidth = 21
        Me.dgvParam.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvParam.Size = New System.Drawing.Size(911, 169)
        Me.dgvParam.TabIndex = 0
        '
        'ContextMenuParam
        '
        Me.ContextMenuParam.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuDelParam})
        Me.ContextMenuParam.Name = "ContextMenuParam"
        Me.ContextMenuParam.Size = New System.Drawing.Size(119, 26)
        '
        'cntMenuDelParam
        '
        Me.cntMenuDelParam.Name = "cntMenuDelParam"
        Me.cntMenuDelParam.Size = New System.Drawing.Size(118, 22)
        Me.cntMenuDelParam.Text = "Удалить"
        '
        'dgvValParam
        '
        Me.dgvValParam.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvValParam.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvValParam.ColumnHeadersHeight = 24
        Me.dgvValParam.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvValParam.ContextMenuStrip = Me.ContextMenuValParam
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvValParam.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvValParam.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvValParam.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvValParam.Location = New System.Drawing.Point(0, 0)
        Me.dgvValParam.AllowUserToAddRows = False
        Me.dgvValParam.Name = "dgvValParam"
        Me.dgvValParam.RowHeadersWidth = 30
        Me.dgvValParam.Size = New System.Drawing.Size(911, 228)
        Me.dgvValParam.TabIndex = 0
        '
        'ContextMenuValParam
        '
        Me.ContextMenuValParam.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuDelValParam})
        Me.ContextMenuValParam.Name = "ContextMenuValParam"
        Me.ContextMenuValParam.Size = New System.Drawing.Size(119, 26)
        '
        'cntMenuDelValParam
        '
        Me.cntMenuDelValParam.Name = "cntMenuDelValParam"
        Me.cntMenuDelValParam.Size = New System.Drawing.Size(118, 22)
        Me.cntMenuDelValParam.Text = "Удалить"
        '
        'frmSetParam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(911, 401)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSetParam"
        Me.Text = "Настройка параметров"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuParam.ResumeLayout(False)
        CType(Me.dgvValParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuValParam.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvParam As System.Windows.Forms.DataGridView
    Friend WithEvents dgvValParam As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuParam As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuDelParam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuValParam As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuDelValParam As System.Windows.Forms.ToolStripMenuItem
End Class
