<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetSmeta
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
        Me.tbAdres = New System.Windows.Forms.TextBox
        Me.tbKlient = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbNote = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.tbDate = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbMail = New System.Windows.Forms.TextBox
        Me.tbNumDog = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblIDYear = New System.Windows.Forms.Label
        Me.chbInWork = New System.Windows.Forms.CheckBox
        Me.lblIDSmeta = New System.Windows.Forms.Label
        Me.chbBlok = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.tbTel = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.tbObject = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbKExp = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.tbKMat = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.tbKWork = New System.Windows.Forms.TextBox
        Me.cbSetNDS = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.tbNDS = New System.Windows.Forms.TextBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnEditSmeta = New System.Windows.Forms.Button
        Me.dgvLim = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.tbKdfExp = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.tbKdfMat = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.tbKdfWork = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbNameL = New System.Windows.Forms.ComboBox
        Me.cbUnitL = New System.Windows.Forms.ComboBox
        Me.cntMenuLim = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cntMenuDelLim = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvLim, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.cntMenuLim.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbAdres
        '
        Me.tbAdres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbAdres.Location = New System.Drawing.Point(325, 78)
        Me.tbAdres.Name = "tbAdres"
        Me.tbAdres.Size = New System.Drawing.Size(364, 21)
        Me.tbAdres.TabIndex = 57
        '
        'tbKlient
        '
        Me.tbKlient.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbKlient.Location = New System.Drawing.Point(325, 105)
        Me.tbKlient.Name = "tbKlient"
        Me.tbKlient.Size = New System.Drawing.Size(364, 21)
        Me.tbKlient.TabIndex = 56
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.Location = New System.Drawing.Point(268, 135)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Телефон:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(281, 81)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Адрес:"
        '
        'tbNote
        '
        Me.tbNote.BackColor = System.Drawing.SystemColors.Window
        Me.tbNote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbNote.Location = New System.Drawing.Point(120, 172)
        Me.tbNote.MaxLength = 255
        Me.tbNote.Multiline = True
        Me.tbNote.Name = "tbNote"
        Me.tbNote.Size = New System.Drawing.Size(569, 54)
        Me.tbNote.TabIndex = 59
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(275, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "Клиент:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label6.Location = New System.Drawing.Point(46, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "Примечание:"
        '
        'tbDate
        '
        Me.tbDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.tbDate.Location = New System.Drawing.Point(120, 105)
        Me.tbDate.Name = "tbDate"
        Me.tbDate.Size = New System.Drawing.Size(131, 21)
        Me.tbDate.TabIndex = 53
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Дата регистрации:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label9.Location = New System.Drawing.Point(454, 135)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 65
        Me.Label9.Text = "E-mail:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(43, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "№ договора:"
        '
        'tbMail
        '
        Me.tbMail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbMail.Location = New System.Drawing.Point(495, 132)
        Me.tbMail.Name = "tbMail"
        Me.tbMail.Size = New System.Drawing.Size(194, 21)
        Me.tbMail.TabIndex = 66
        '
        'tbNumDog
        '
        Me.tbNumDog.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbNumDog.Location = New System.Drawing.Point(120, 132)
        Me.tbNumDog.Name = "tbNumDog"
        Me.tbNumDog.Size = New System.Drawing.Size(131, 21)
        Me.tbNumDog.TabIndex = 52
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.Location = New System.Drawing.Point(156, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(15, 16)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "/"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblIDYear
        '
        Me.lblIDYear.BackColor = System.Drawing.Color.Transparent
        Me.lblIDYear.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblIDYear.Location = New System.Drawing.Point(167, 13)
        Me.lblIDYear.Name = "lblIDYear"
        Me.lblIDYear.Size = New System.Drawing.Size(25, 16)
        Me.lblIDYear.TabIndex = 64
        Me.lblIDYear.Text = "99"
        Me.lblIDYear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chbInWork
        '
        Me.chbInWork.AutoSize = True
        Me.chbInWork.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbInWork.Location = New System.Drawing.Point(120, 53)
        Me.chbInWork.Name = "chbInWork"
        Me.chbInWork.Size = New System.Drawing.Size(71, 17)
        Me.chbInWork.TabIndex = 67
        Me.chbInWork.Text = "в работе"
        Me.chbInWork.UseVisualStyleBackColor = True
        '
        'lblIDSmeta
        '
        Me.lblIDSmeta.BackColor = System.Drawing.Color.Transparent
        Me.lblIDSmeta.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblIDSmeta.Location = New System.Drawing.Point(117, 13)
        Me.lblIDSmeta.Name = "lblIDSmeta"
        Me.lblIDSmeta.Size = New System.Drawing.Size(42, 16)
        Me.lblIDSmeta.TabIndex = 62
        Me.lblIDSmeta.Text = "9999"
        Me.lblIDSmeta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chbBlok
        '
        Me.chbBlok.AutoSize = True
        Me.chbBlok.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chbBlok.Location = New System.Drawing.Point(120, 76)
        Me.chbBlok.Name = "chbBlok"
        Me.chbBlok.Size = New System.Drawing.Size(131, 17)
        Me.chbBlok.TabIndex = 68
        Me.chbBlok.Text = "блокировать доступ"
        Me.chbBlok.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(57, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 16)
        Me.Label7.TabIndex = 61
        Me.Label7.Text = "Смета:"
        '
        'tbTel
        '
        Me.tbTel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbTel.Location = New System.Drawing.Point(325, 132)
        Me.tbTel.Name = "tbTel"
        Me.tbTel.Size = New System.Drawing.Size(112, 21)
        Me.tbTel.TabIndex = 69
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.Location = New System.Drawing.Point(275, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(50, 13)
        Me.Label10.TabIndex = 70
        Me.Label10.Text = "Объект:"
        '
        'tbObject
        '
        Me.tbObject.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbObject.Location = New System.Drawing.Point(325, 51)
        Me.tbObject.Name = "tbObject"
        Me.tbObject.Size = New System.Drawing.Size(364, 21)
        Me.tbObject.TabIndex = 71
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label11.Location = New System.Drawing.Point(230, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 13)
        Me.Label11.TabIndex = 72
        Me.Label11.Text = "НДС, %"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.tbKExp)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.tbKMat)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.tbKWork)
        Me.GroupBox1.Controls.Add(Me.cbSetNDS)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.tbNDS)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(46, 242)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(414, 100)
        Me.GroupBox1.TabIndex = 73
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Параметры расчёта сметы"
        '
        'tbKExp
        '
        Me.tbKExp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbKExp.Location = New System.Drawing.Point(169, 71)
        Me.tbKExp.Name = "tbKExp"
        Me.tbKExp.Size = New System.Drawing.Size(39, 21)
        Me.tbKExp.TabIndex = 81
        Me.tbKExp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label13.Location = New System.Drawing.Point(27, 74)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 13)
        Me.Label13.TabIndex = 80
        Me.Label13.Text = "Коэффициент на затраты:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbKMat
        '
        Me.tbKMat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbKMat.Location = New System.Drawing.Point(169, 19)
        Me.tbKMat.Name = "tbKMat"
        Me.tbKMat.Size = New System.Drawing.Size(39, 21)
        Me.tbKMat.TabIndex = 79
        Me.tbKMat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label19.Location = New System.Drawing.Point(12, 21)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(155, 13)
        Me.Label19.TabIndex = 78
        Me.Label19.Text = "Коэффициент на материалы:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbKWork
        '
        Me.tbKWork.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbKWork.Location = New System.Drawing.Point(169, 45)
        Me.tbKWork.Name = "tbKWork"
        Me.tbKWork.Size = New System.Drawing.Size(39, 21)
        Me.tbKWork.TabIndex = 77
        Me.tbKWork.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbSetNDS
        '
        Me.cbSetNDS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSetNDS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbSetNDS.FormattingEnabled = True
        Me.cbSetNDS.Items.AddRange(New Object() {"с учетом НДС", "без учета НДС"})
        Me.cbSetNDS.Location = New System.Drawing.Point(278, 47)
        Me.cbSetNDS.Name = "cbSetNDS"
        Me.cbSetNDS.Size = New System.Drawing.Size(119, 21)
        Me.cbSetNDS.TabIndex = 75
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label18.Location = New System.Drawing.Point(32, 48)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(135, 13)
        Me.Label18.TabIndex = 76
        Me.Label18.Text = "Коэффициент на работы:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.Location = New System.Drawing.Point(238, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 74
        Me.Label12.Text = "Итоги"
        '
        'tbNDS
        '
        Me.tbNDS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbNDS.Location = New System.Drawing.Point(278, 19)
        Me.tbNDS.Name = "tbNDS"
        Me.tbNDS.Size = New System.Drawing.Size(39, 20)
        Me.tbNDS.TabIndex = 73
        Me.tbNDS.Text = "20"
        Me.tbNDS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(588, 543)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 26)
        Me.btnExit.TabIndex = 75
        Me.btnExit.Text = "Выход"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnEditSmeta
        '
        Me.btnEditSmeta.Location = New System.Drawing.Point(482, 543)
        Me.btnEditSmeta.Name = "btnEditSmeta"
        Me.btnEditSmeta.Size = New System.Drawing.Size(100, 26)
        Me.btnEditSmeta.TabIndex = 76
        Me.btnEditSmeta.Text = "В дефектовку"
        Me.btnEditSmeta.UseVisualStyleBackColor = True
        '
        'dgvLim
        '
        Me.dgvLim.AllowUserToAddRows = False
        Me.dgvLim.AllowUserToDeleteRows = False
        Me.dgvLim.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLim.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvLim.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvLim.ContextMenuStrip = Me.cntMenuLim
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightGreen
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvLim.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvLim.Location = New System.Drawing.Point(46, 370)
        Me.dgvLim.MultiSelect = False
        Me.dgvLim.Name = "dgvLim"
        Me.dgvLim.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.DarkSeaGreen
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLim.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvLim.RowHeadersWidth = 21
        Me.dgvLim.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvLim.Size = New System.Drawing.Size(642, 167)
        Me.dgvLim.TabIndex = 77
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.tbKdfExp)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.tbKdfMat)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.tbKdfWork)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(466, 242)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(223, 100)
        Me.GroupBox2.TabIndex = 78
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "По умолчанию для изделия"
        '
        'tbKdfExp
        '
        Me.tbKdfExp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbKdfExp.Location = New System.Drawing.Point(170, 72)
        Me.tbKdfExp.Name = "tbKdfExp"
        Me.tbKdfExp.Size = New System.Drawing.Size(39, 21)
        Me.tbKdfExp.TabIndex = 87
        Me.tbKdfExp.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label14.Location = New System.Drawing.Point(28, 75)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(140, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "Коэффициент на затраты:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbKdfMat
        '
        Me.tbKdfMat.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbKdfMat.Location = New System.Drawing.Point(170, 20)
        Me.tbKdfMat.Name = "tbKdfMat"
        Me.tbKdfMat.Size = New System.Drawing.Size(39, 21)
        Me.tbKdfMat.TabIndex = 85
        Me.tbKdfMat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label15.Location = New System.Drawing.Point(13, 22)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(155, 13)
        Me.Label15.TabIndex = 84
        Me.Label15.Text = "Коэффициент на материалы:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbKdfWork
        '
        Me.tbKdfWork.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.tbKdfWork.Location = New System.Drawing.Point(170, 46)
        Me.tbKdfWork.Name = "tbKdfWork"
        Me.tbKdfWork.Size = New System.Drawing.Size(39, 21)
        Me.tbKdfWork.TabIndex = 83
        Me.tbKdfWork.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label16.Location = New System.Drawing.Point(33, 49)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(135, 13)
        Me.Label16.TabIndex = 82
        Me.Label16.Text = "Коэффициент на работы:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label17.Location = New System.Drawing.Point(46, 354)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(374, 13)
        Me.Label17.TabIndex = 79
        Me.Label17.Text = "Лимитированные расходы, дополнительные затраты, скидки"
        '
        'cbNameL
        '
        Me.cbNameL.BackColor = System.Drawing.Color.LightGreen
        Me.cbNameL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNameL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbNameL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbNameL.FormattingEnabled = True
        Me.cbNameL.Location = New System.Drawing.Point(124, 402)
        Me.cbNameL.Name = "cbNameL"
        Me.cbNameL.Size = New System.Drawing.Size(85, 21)
        Me.cbNameL.TabIndex = 81
        '
        'cbUnitL
        '
        Me.cbUnitL.BackColor = System.Drawing.Color.LightGreen
        Me.cbUnitL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnitL.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbUnitL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.cbUnitL.FormattingEnabled = True
        Me.cbUnitL.Items.AddRange(New Object() {"%", "р"})
        Me.cbUnitL.Location = New System.Drawing.Point(215, 402)
        Me.cbUnitL.Name = "cbUnitL"
        Me.cbUnitL.Size = New System.Drawing.Size(84, 21)
        Me.cbUnitL.TabIndex = 80
        '
        'cntMenuLim
        '
        Me.cntMenuLim.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cntMenuDelLim})
        Me.cntMenuLim.Name = "cntMenuLim"
        Me.cntMenuLim.Size = New System.Drawing.Size(159, 26)
        '
        'cntMenuDelLim
        '
        Me.cntMenuDelLim.Name = "cntMenuDelLim"
        Me.cntMenuDelLim.Size = New System.Drawing.Size(158, 22)
        Me.cntMenuDelLim.Text = "Удалить строку"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 12)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbAdres)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbNameL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbKlient)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbUnitL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label17)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbNote)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvLim)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnEditSmeta)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnExit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbObject)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbTel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbMail)
        Me.SplitContainer1.Panel1.Controls.Add(Me.tbNumDog)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chbBlok)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblIDSmeta)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblIDYear)
        Me.SplitContainer1.Panel1.Controls.Add(Me.chbInWork)
        Me.SplitContainer1.Size = New System.Drawing.Size(1171, 571)
        Me.SplitContainer1.SplitterDistance = 701
        Me.SplitContainer1.TabIndex = 82
        '
        'frmSetSmeta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1171, 583)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmSetSmeta"
        Me.Text = "Параметры сметы"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgvLim, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.cntMenuLim.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbAdres As System.Windows.Forms.TextBox
    Friend WithEvents tbKlient As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbNote As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tbDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbMail As System.Windows.Forms.TextBox
    Friend WithEvents tbNumDog As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblIDYear As System.Windows.Forms.Label
    Friend WithEvents chbInWork As System.Windows.Forms.CheckBox
    Friend WithEvents lblIDSmeta As System.Windows.Forms.Label
    Friend WithEvents chbBlok As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbTel As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbObject As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSetNDS As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbNDS As System.Windows.Forms.TextBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents tbKMat As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbKWork As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btnEditSmeta As System.Windows.Forms.Button
    Friend WithEvents dgvLim As System.Windows.Forms.DataGridView
    Friend WithEvents tbKExp As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tbKdfExp As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tbKdfMat As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tbKdfWork As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbNameL As System.Windows.Forms.ComboBox
    Friend WithEvents cbUnitL As System.Windows.Forms.ComboBox
    Friend WithEvents cntMenuLim As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuDelLim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
