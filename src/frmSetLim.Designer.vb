<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetLim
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvLim = New System.Windows.Forms.DataGridView()
        Me.cntMenuLim = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuLimDel = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.dgvLim, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cntMenuLim.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvLim
        '
        Me.dgvLim.AllowUserToDeleteRows = False
        Me.dgvLim.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLim.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvLim.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvLim.ContextMenuStrip = Me.cntMenuLim
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLim.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvLim.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLim.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.dgvLim.Location = New System.Drawing.Point(0, 0)
        Me.dgvLim.AllowUserToAddRows = False
        Me.dgvLim.Name = "dgvLim"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLim.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvLim.RowHeadersWidth = 21
        Me.dgvLim.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLim.Size = New System.Drawing.Size(606, 346)
        Me.dgvLim.TabIndex = 0
        '
        'cntMenuLim
        '
        Me.cntMenuLim.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuLimDel})
        Me.cntMenuLim.Name = "cntmLimitExp"
        Me.cntMenuLim.Size = New System.Drawing.Size(119, 26)
        '
        'cntMenuLimDel
        '
        Me.cntMenuLimDel.Name = "cntMenuLimDel"
        Me.cntMenuLimDel.Size = New System.Drawing.Size(118, 22)
        Me.cntMenuLimDel.Text = "Удалить"
        '
        'frmSetLim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(606, 346)
        Me.Controls.Add(Me.dgvLim)
        Me.Name = "frmSetLim"
        Me.Text = "Лимитированные расходы, дополнительные затраты, скидки"
        CType(Me.dgvLim, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cntMenuLim.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvLim As System.Windows.Forms.DataGridView
    Friend WithEvents cntMenuLim As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuLimDel As System.Windows.Forms.ToolStripMenuItem
End Class
