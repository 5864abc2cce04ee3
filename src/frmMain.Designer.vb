<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mainMenu = New System.Windows.Forms.MenuStrip()
        Me.m1File = New System.Windows.Forms.ToolStripMenuItem()
        Me.mFile_SelectBase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.m2File_ExportArtExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.m2File_ImportArt = New System.Windows.Forms.ToolStripMenuItem()
        Me.m3File_ImpArtNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.m3File_ImportMatAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.m3File_ImportMatRepl = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.m2File_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1Smeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Smeta_List = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Smeta_Create = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Smeta_Set = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Smeta_Open = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Smeta_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Smeta_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1Part = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Prod_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Part_Del = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Part_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Part_SaveBlok = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1Calc = New System.Windows.Forms.ToolStripMenuItem()
        Me.СхемаToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.УдалитьДетальToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.СоздатьКопиюToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1Catalog = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_Mat = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_Work = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_Exp = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_Comp = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_Limit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.m2Catalog_Kit = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_Tpl = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_Param = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.m2Catalog_UnitMat = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_UnitWork = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_UnitExp = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Catalog_UnitComp = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Print_KP = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Print_Spec = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1View = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2View_ToolBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2View_StatusBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1Win = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Win_Cascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Win_TileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Win_TileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Win_CloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.m1Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Help_Contents = New System.Windows.Forms.ToolStripMenuItem()
        Me.m2Help_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreviewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelBase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.mainMenu.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu
        '
        Me.mainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m1File, Me.m1Smeta, Me.m1Part, Me.m1Calc, Me.m1Catalog, Me.m1Print, Me.m1View, Me.m1Win, Me.m1Help})
        Me.mainMenu.Location = New System.Drawing.Point(0, 0)
        Me.mainMenu.MdiWindowListItem = Me.m1Win
        Me.mainMenu.Name = "mainMenu"
        Me.mainMenu.Size = New System.Drawing.Size(1007, 24)
        Me.mainMenu.TabIndex = 5
        Me.mainMenu.Text = "MenuStrip"
        '
        'm1File
        '
        Me.m1File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mFile_SelectBase, Me.ToolStripSeparator4, Me.m2File_ExportArtExcel, Me.ToolStripSeparator3, Me.m2File_ImportArt, Me.ToolStripSeparator5, Me.m2File_Exit})
        Me.m1File.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.m1File.MergeIndex = 0
        Me.m1File.Name = "m1File"
        Me.m1File.Size = New System.Drawing.Size(48, 20)
        Me.m1File.Text = "Файл"
        '
        'mFile_SelectBase
        '
        Me.mFile_SelectBase.Name = "mFile_SelectBase"
        Me.mFile_SelectBase.Size = New System.Drawing.Size(232, 22)
        Me.mFile_SelectBase.Text = "Подключить другую базу"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(229, 6)
        '
        'm2File_ExportArtExcel
        '
        Me.m2File_ExportArtExcel.Enabled = False
        Me.m2File_ExportArtExcel.Name = "m2File_ExportArtExcel"
        Me.m2File_ExportArtExcel.Size = New System.Drawing.Size(232, 22)
        Me.m2File_ExportArtExcel.Text = "Экспорт артикулов в Excel"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(229, 6)
        '
        'm2File_ImportArt
        '
        Me.m2File_ImportArt.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m3File_ImpArtNew, Me.m3File_ImportMatAdd, Me.m3File_ImportMatRepl})
        Me.m2File_ImportArt.Enabled = False
        Me.m2File_ImportArt.Name = "m2File_ImportArt"
        Me.m2File_ImportArt.Size = New System.Drawing.Size(232, 22)
        Me.m2File_ImportArt.Text = "Импорт материалов из Excel"
        '
        'm3File_ImpArtNew
        '
        Me.m3File_ImpArtNew.Name = "m3File_ImpArtNew"
        Me.m3File_ImpArtNew.Size = New System.Drawing.Size(213, 22)
        Me.m3File_ImpArtNew.Text = "Замена всех строк"
        '
        'm3File_ImportMatAdd
        '
        Me.m3File_ImportMatAdd.Name = "m3File_ImportMatAdd"
        Me.m3File_ImportMatAdd.Size = New System.Drawing.Size(213, 22)
        Me.m3File_ImportMatAdd.Text = "Добавление строк"
        '
        'm3File_ImportMatRepl
        '
        Me.m3File_ImportMatRepl.Name = "m3File_ImportMatRepl"
        Me.m3File_ImportMatRepl.Size = New System.Drawing.Size(213, 22)
        Me.m3File_ImportMatRepl.Text = "Обновление по артикулу"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(229, 6)
        '
        'm2File_Exit
        '
        Me.m2File_Exit.Name = "m2File_Exit"
        Me.m2File_Exit.Size = New System.Drawing.Size(232, 22)
        Me.m2File_Exit.Text = "В&ыход"
        '
        'm1Smeta
        '
        Me.m1Smeta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Smeta_List, Me.m2Smeta_Create, Me.m2Smeta_Set, Me.m2Smeta_Open, Me.m2Smeta_Del, Me.m2Smeta_Copy})
        Me.m1Smeta.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.m1Smeta.MergeIndex = 1
        Me.m1Smeta.Name = "m1Smeta"
        Me.m1Smeta.Size = New System.Drawing.Size(53, 20)
        Me.m1Smeta.Text = "Смета"
        '
        'm2Smeta_List
        '
        Me.m2Smeta_List.Enabled = False
        Me.m2Smeta_List.Name = "m2Smeta_List"
        Me.m2Smeta_List.Size = New System.Drawing.Size(204, 22)
        Me.m2Smeta_List.Text = "Список смет"
        '
        'm2Smeta_Create
        '
        Me.m2Smeta_Create.Enabled = False
        Me.m2Smeta_Create.Name = "m2Smeta_Create"
        Me.m2Smeta_Create.Size = New System.Drawing.Size(204, 22)
        Me.m2Smeta_Create.Text = "Создать смету"
        '
        'm2Smeta_Set
        '
        Me.m2Smeta_Set.Enabled = False
        Me.m2Smeta_Set.Name = "m2Smeta_Set"
        Me.m2Smeta_Set.Size = New System.Drawing.Size(204, 22)
        Me.m2Smeta_Set.Text = "Вводные данные сметы"
        '
        'm2Smeta_Open
        '
        Me.m2Smeta_Open.Enabled = False
        Me.m2Smeta_Open.Name = "m2Smeta_Open"
        Me.m2Smeta_Open.Size = New System.Drawing.Size(204, 22)
        Me.m2Smeta_Open.Text = "Открыть смету"
        '
        'm2Smeta_Del
        '
        Me.m2Smeta_Del.Enabled = False
        Me.m2Smeta_Del.Name = "m2Smeta_Del"
        Me.m2Smeta_Del.Size = New System.Drawing.Size(204, 22)
        Me.m2Smeta_Del.Text = "Удалить смету"
        '
        'm2Smeta_Copy
        '
        Me.m2Smeta_Copy.Enabled = False
        Me.m2Smeta_Copy.Name = "m2Smeta_Copy"
        Me.m2Smeta_Copy.Size = New System.Drawing.Size(204, 22)
        Me.m2Smeta_Copy.Text = "Создать копию"
        '
        'm1Part
        '
        Me.m1Part.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Prod_Add, Me.m2Part_Del, Me.m2Part_Copy, Me.m2Part_SaveBlok})
        Me.m1Part.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.m1Part.MergeIndex = 2
        Me.m1Part.Name = "m1Part"
        Me.m1Part.Size = New System.Drawing.Size(65, 20)
        Me.m1Part.Text = "Изделие"
        '
        'm2Prod_Add
        '
        Me.m2Prod_Add.Enabled = False
        Me.m2Prod_Add.Name = "m2Prod_Add"
        Me.m2Prod_Add.Size = New System.Drawing.Size(184, 22)
        Me.m2Prod_Add.Text = "Добавить изделие"
        '
        'm2Part_Del
        '
        Me.m2Part_Del.Enabled = False
        Me.m2Part_Del.Name = "m2Part_Del"
        Me.m2Part_Del.Size = New System.Drawing.Size(184, 22)
        Me.m2Part_Del.Text = "Удалить изделие"
        '
        'm2Part_Copy
        '
        Me.m2Part_Copy.Enabled = False
        Me.m2Part_Copy.Name = "m2Part_Copy"
        Me.m2Part_Copy.Size = New System.Drawing.Size(184, 22)
        Me.m2Part_Copy.Text = "Создать копию"
        '
        'm2Part_SaveBlok
        '
        Me.m2Part_SaveBlok.Enabled = False
        Me.m2Part_SaveBlok.Name = "m2Part_SaveBlok"
        Me.m2Part_SaveBlok.Size = New System.Drawing.Size(184, 22)
        Me.m2Part_SaveBlok.Text = "Сохранить как блок"
        '
        'm1Calc
        '
        Me.m1Calc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.СхемаToolStripMenuItem, Me.УдалитьДетальToolStripMenuItem, Me.СоздатьКопиюToolStripMenuItem})
        Me.m1Calc.MergeIndex = 3
        Me.m1Calc.Name = "m1Calc"
        Me.m1Calc.Size = New System.Drawing.Size(57, 20)
        Me.m1Calc.Text = "Деталь"
        '
        'СхемаToolStripMenuItem
        '
        Me.СхемаToolStripMenuItem.Enabled = False
        Me.СхемаToolStripMenuItem.Name = "СхемаToolStripMenuItem"
        Me.СхемаToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.СхемаToolStripMenuItem.Text = "Добавить деталь"
        '
        'УдалитьДетальToolStripMenuItem
        '
        Me.УдалитьДетальToolStripMenuItem.Enabled = False
        Me.УдалитьДетальToolStripMenuItem.Name = "УдалитьДетальToolStripMenuItem"
        Me.УдалитьДетальToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.УдалитьДетальToolStripMenuItem.Text = "Удалить деталь"
        '
        'СоздатьКопиюToolStripMenuItem
        '
        Me.СоздатьКопиюToolStripMenuItem.Enabled = False
        Me.СоздатьКопиюToolStripMenuItem.Name = "СоздатьКопиюToolStripMenuItem"
        Me.СоздатьКопиюToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.СоздатьКопиюToolStripMenuItem.Text = "Создать копию"
        '
        'm1Catalog
        '
        Me.m1Catalog.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Catalog_Mat, Me.m2Catalog_Work, Me.m2Catalog_Exp, Me.m2Catalog_Comp, Me.m2Catalog_Limit, Me.ToolStripSeparator6, Me.m2Catalog_Kit, Me.m2Catalog_Tpl, Me.m2Catalog_Param, Me.ToolStripSeparator7, Me.m2Catalog_UnitMat, Me.m2Catalog_UnitWork, Me.m2Catalog_UnitExp, Me.m2Catalog_UnitComp})
        Me.m1Catalog.MergeIndex = 4
        Me.m1Catalog.Name = "m1Catalog"
        Me.m1Catalog.Size = New System.Drawing.Size(94, 20)
        Me.m1Catalog.Text = "Справочники"
        '
        'm2Catalog_Mat
        '
        Me.m2Catalog_Mat.Enabled = False
        Me.m2Catalog_Mat.Name = "m2Catalog_Mat"
        Me.m2Catalog_Mat.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Mat.Text = "Материалы"
        '
        'm2Catalog_Work
        '
        Me.m2Catalog_Work.Enabled = False
        Me.m2Catalog_Work.Name = "m2Catalog_Work"
        Me.m2Catalog_Work.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Work.Text = "Работы"
        '
        'm2Catalog_Exp
        '
        Me.m2Catalog_Exp.Enabled = False
        Me.m2Catalog_Exp.Name = "m2Catalog_Exp"
        Me.m2Catalog_Exp.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Exp.Text = "Затраты"
        '
        'm2Catalog_Comp
        '
        Me.m2Catalog_Comp.Enabled = False
        Me.m2Catalog_Comp.Name = "m2Catalog_Comp"
        Me.m2Catalog_Comp.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Comp.Text = "Комплектующие"
        '
        'm2Catalog_Limit
        '
        Me.m2Catalog_Limit.Enabled = False
        Me.m2Catalog_Limit.Name = "m2Catalog_Limit"
        Me.m2Catalog_Limit.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Limit.Text = "Лимитированные расходы"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(219, 6)
        '
        'm2Catalog_Kit
        '
        Me.m2Catalog_Kit.Enabled = False
        Me.m2Catalog_Kit.Name = "m2Catalog_Kit"
        Me.m2Catalog_Kit.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Kit.Text = "Наборы"
        '
        'm2Catalog_Tpl
        '
        Me.m2Catalog_Tpl.Enabled = False
        Me.m2Catalog_Tpl.Name = "m2Catalog_Tpl"
        Me.m2Catalog_Tpl.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Tpl.Text = "Шаблоны"
        '
        'm2Catalog_Param
        '
        Me.m2Catalog_Param.Enabled = False
        Me.m2Catalog_Param.Name = "m2Catalog_Param"
        Me.m2Catalog_Param.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_Param.Text = "Параметры"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(219, 6)
        '
        'm2Catalog_UnitMat
        '
        Me.m2Catalog_UnitMat.Enabled = False
        Me.m2Catalog_UnitMat.Name = "m2Catalog_UnitMat"
        Me.m2Catalog_UnitMat.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_UnitMat.Text = "Ед.изм. материалов"
        '
        'm2Catalog_UnitWork
        '
        Me.m2Catalog_UnitWork.Enabled = False
        Me.m2Catalog_UnitWork.Name = "m2Catalog_UnitWork"
        Me.m2Catalog_UnitWork.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_UnitWork.Text = "Ед.изм. работ"
        '
        'm2Catalog_UnitExp
        '
        Me.m2Catalog_UnitExp.Enabled = False
        Me.m2Catalog_UnitExp.Name = "m2Catalog_UnitExp"
        Me.m2Catalog_UnitExp.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_UnitExp.Text = "Ед.изм. затрат"
        '
        'm2Catalog_UnitComp
        '
        Me.m2Catalog_UnitComp.Enabled = False
        Me.m2Catalog_UnitComp.Name = "m2Catalog_UnitComp"
        Me.m2Catalog_UnitComp.Size = New System.Drawing.Size(222, 22)
        Me.m2Catalog_UnitComp.Text = "Ед.изм. комплектующих"
        '
        'm1Print
        '
        Me.m1Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Print_KP, Me.m2Print_Spec})
        Me.m1Print.Name = "m1Print"
        Me.m1Print.Size = New System.Drawing.Size(58, 20)
        Me.m1Print.Text = "Печать"
        '
        'm2Print_KP
        '
        Me.m2Print_KP.Enabled = False
        Me.m2Print_KP.Name = "m2Print_KP"
        Me.m2Print_KP.Size = New System.Drawing.Size(197, 22)
        Me.m2Print_KP.Text = "Вывод КП в Excel"
        '
        'm2Print_Spec
        '
        Me.m2Print_Spec.Enabled = False
        Me.m2Print_Spec.Name = "m2Print_Spec"
        Me.m2Print_Spec.Size = New System.Drawing.Size(197, 22)
        Me.m2Print_Spec.Text = "Общая спецификация"
        '
        'm1View
        '
        Me.m1View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2View_ToolBar, Me.m2View_StatusBar})
        Me.m1View.MergeIndex = 6
        Me.m1View.Name = "m1View"
        Me.m1View.Size = New System.Drawing.Size(39, 20)
        Me.m1View.Text = "Вид"
        '
        'm2View_ToolBar
        '
        Me.m2View_ToolBar.Checked = True
        Me.m2View_ToolBar.CheckOnClick = True
        Me.m2View_ToolBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.m2View_ToolBar.Enabled = False
        Me.m2View_ToolBar.Name = "m2View_ToolBar"
        Me.m2View_ToolBar.Size = New System.Drawing.Size(196, 22)
        Me.m2View_ToolBar.Text = "&Панель инструментов"
        '
        'm2View_StatusBar
        '
        Me.m2View_StatusBar.Checked = True
        Me.m2View_StatusBar.CheckOnClick = True
        Me.m2View_StatusBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.m2View_StatusBar.Name = "m2View_StatusBar"
        Me.m2View_StatusBar.Size = New System.Drawing.Size(196, 22)
        Me.m2View_StatusBar.Text = "&Строка состояния"
        '
        'm1Win
        '
        Me.m1Win.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Win_Cascade, Me.m2Win_TileVertical, Me.m2Win_TileHorizontal, Me.m2Win_CloseAll})
        Me.m1Win.MergeIndex = 7
        Me.m1Win.Name = "m1Win"
        Me.m1Win.Size = New System.Drawing.Size(47, 20)
        Me.m1Win.Text = "Окна"
        '
        'm2Win_Cascade
        '
        Me.m2Win_Cascade.Name = "m2Win_Cascade"
        Me.m2Win_Cascade.Size = New System.Drawing.Size(156, 22)
        Me.m2Win_Cascade.Text = "&Каскадом"
        '
        'm2Win_TileVertical
        '
        Me.m2Win_TileVertical.Name = "m2Win_TileVertical"
        Me.m2Win_TileVertical.Size = New System.Drawing.Size(156, 22)
        Me.m2Win_TileVertical.Text = "С&лева направо"
        '
        'm2Win_TileHorizontal
        '
        Me.m2Win_TileHorizontal.Name = "m2Win_TileHorizontal"
        Me.m2Win_TileHorizontal.Size = New System.Drawing.Size(156, 22)
        Me.m2Win_TileHorizontal.Text = "С&верху вниз"
        '
        'm2Win_CloseAll
        '
        Me.m2Win_CloseAll.Name = "m2Win_CloseAll"
        Me.m2Win_CloseAll.Size = New System.Drawing.Size(156, 22)
        Me.m2Win_CloseAll.Text = "&Закрыть все"
        '
        'm1Help
        '
        Me.m1Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m2Help_Contents, Me.m2Help_About})
        Me.m1Help.MergeIndex = 8
        Me.m1Help.Name = "m1Help"
        Me.m1Help.Size = New System.Drawing.Size(65, 20)
        Me.m1Help.Text = "Справка"
        '
        'm2Help_Contents
        '
        Me.m2Help_Contents.Name = "m2Help_Contents"
        Me.m2Help_Contents.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.m2Help_Contents.Size = New System.Drawing.Size(180, 22)
        Me.m2Help_Contents.Text = "On-line справка"
        '
        'm2Help_About
        '
        Me.m2Help_About.Name = "m2Help_About"
        Me.m2Help_About.Size = New System.Drawing.Size(180, 22)
        Me.m2Help_About.Text = "&О программе ..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.ToolStripSeparator1, Me.PrintToolStripButton, Me.PrintPreviewToolStripButton, Me.ToolStripSeparator2, Me.HelpToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(787, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.TabStop = True
        Me.ToolStrip.Text = "ToolStrip"
        Me.ToolStrip.Visible = False
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.NewToolStripButton.Text = "Создать"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Text = "Открыть"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Text = "Сохранить"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'PrintToolStripButton
        '
        Me.PrintToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintToolStripButton.Image = CType(resources.GetObject("PrintToolStripButton.Image"), System.Drawing.Image)
        Me.PrintToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintToolStripButton.Name = "PrintToolStripButton"
        Me.PrintToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintToolStripButton.Text = "Печать"
        '
        'PrintPreviewToolStripButton
        '
        Me.PrintPreviewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintPreviewToolStripButton.Image = CType(resources.GetObject("PrintPreviewToolStripButton.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.PrintPreviewToolStripButton.Name = "PrintPreviewToolStripButton"
        Me.PrintPreviewToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PrintPreviewToolStripButton.Text = "Предварительный просмотр"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Справка"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.StatusLabelBase, Me.ToolStripStatusLabel3, Me.StatusLabelVersion})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 476)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1007, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(84, 17)
        Me.ToolStripStatusLabel.Text = "Текущая база:"
        '
        'StatusLabelBase
        '
        Me.StatusLabelBase.Name = "StatusLabelBase"
        Me.StatusLabelBase.Size = New System.Drawing.Size(119, 17)
        Me.StatusLabelBase.Text = "База не подключена"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(127, 17)
        Me.ToolStripStatusLabel3.Text = "   Версия программы:"
        '
        'StatusLabelVersion
        '
        Me.StatusLabelVersion.Name = "StatusLabelVersion"
        Me.StatusLabelVersion.Size = New System.Drawing.Size(40, 17)
        Me.StatusLabelVersion.Text = "1.0.0.0"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1007, 498)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.mainMenu)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mainMenu
        Me.Name = "frmMain"
        Me.Text = "AlmeLia"
        Me.mainMenu.ResumeLayout(False)
        Me.mainMenu.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents m2Help_Contents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Help_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Win_CloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Win As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Win_Cascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Win_TileVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Win_TileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintPreviewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents PrintToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m2File_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m1File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents m1View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2View_ToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2View_StatusBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Smeta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Smeta_List As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mFile_SelectBase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabelBase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents m2Smeta_Create As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Part As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2File_ExportArtExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2File_ImportArt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m3File_ImpArtNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m3File_ImportMatAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Smeta_Open As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Smeta_Del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Smeta_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Prod_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Part_Del As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Part_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Smeta_Set As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Catalog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Mat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Exp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Work As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m2Catalog_UnitExp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_UnitMat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_UnitWork As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Calc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents СхемаToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Part_SaveBlok As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Limit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents УдалитьДетальToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents СоздатьКопиюToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Kit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Param As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Comp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Catalog_Tpl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m1Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Print_KP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents m2Catalog_UnitComp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Print_Spec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m3File_ImportMatRepl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelVersion As System.Windows.Forms.ToolStripStatusLabel

End Class
