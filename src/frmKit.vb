Option Explicit On
Imports System.Data.SqlServerCe

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmKit
    Inherits System.Windows.Forms.Form

#Region " Код декомпозиции, созданный конструктором форм Windows "

#End Region

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvGrpWM As System.Windows.Forms.TreeView
    Friend WithEvents cbUnGrpKit As System.Windows.Forms.ComboBox
    Friend WithEvents cbGrpKit As System.Windows.Forms.ComboBox
    Friend WithEvents rbLkmNo As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tbLmax As System.Windows.Forms.TextBox
    Friend WithEvents cbCalcBy As System.Windows.Forms.ComboBox
    Friend WithEvents tbHmin As System.Windows.Forms.TextBox
    Friend WithEvents lblmL As System.Windows.Forms.Label
    Friend WithEvents cbCalcAs As System.Windows.Forms.ComboBox
    Friend WithEvents lblmH As System.Windows.Forms.Label
    Friend WithEvents lblCalcBy As System.Windows.Forms.Label
    Friend WithEvents tbLmin As System.Windows.Forms.TextBox
    Friend WithEvents lblCalcAs As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbBmax As System.Windows.Forms.TextBox
    Friend WithEvents tbBmin As System.Windows.Forms.TextBox
    Friend WithEvents tbHmax As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblmB As System.Windows.Forms.Label
    Friend WithEvents tbStep As System.Windows.Forms.TextBox
    Friend WithEvents lblStep As System.Windows.Forms.Label
    Friend WithEvents tbPlusB As System.Windows.Forms.TextBox
    Friend WithEvents lblPlusB As System.Windows.Forms.Label
    Friend WithEvents tbStepL As System.Windows.Forms.TextBox
    Friend WithEvents lblStepL As System.Windows.Forms.Label
    Friend WithEvents dgvKit As System.Windows.Forms.DataGridView
    Friend WithEvents cbPrmVal As System.Windows.Forms.ComboBox
    Friend WithEvents cbParam As System.Windows.Forms.ComboBox
    Friend WithEvents dgvPrm As System.Windows.Forms.DataGridView
    Friend WithEvents cntMenuKit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuDelKit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuKitItem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuDelKitItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuPrm As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuDelPrm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuCopyKit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbGlu4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbLkmP As System.Windows.Forms.RadioButton
    Friend WithEvents tbCut As System.Windows.Forms.TextBox
    Friend WithEvents lblCut As System.Windows.Forms.Label
    Friend WithEvents tbP As System.Windows.Forms.TextBox
    Friend WithEvents lblB As System.Windows.Forms.Label
    Friend WithEvents tbBm As System.Windows.Forms.TextBox
    Friend WithEvents lblBm As System.Windows.Forms.Label
    Friend WithEvents btnComp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsWorkMat As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Each table is created with the form, so each starts empty rather than Nothing and can be
    ''' filled or cleared without creating it first.
    ''' </summary>
    Dim DT_Art As New DataTable 'Таблица с отделами предприятия
    Dim DT_Unit As New DataTable 'Таблица с подразделениями
    Dim DT_Grp As New DataTable 'Таблица с Назн. покупки
    Dim DT_UnGrp As New DataTable 'Таблица с Назн. покупки
    Dim DT_Kit As New DataTable 'Выборка строк комплектаций
    Dim DT_KitGrp As New DataTable 'Таблица с группами изделий
    Dim DT_KitUnGrp As New DataTable 'Таблица с группами изделий
    Dim DT_KitItem As New DataTable 'Таблица с элементами комплектации

    Dim DT_Prm As New DataTable 'Таблица с параметрами
    Dim DT_PrmItem As New DataTable 'Таблица со значениями параметров эл-та комплектации
    Dim DT_ValPrm As New DataTable 'Таблица с возможными значениями параметров 
    ''' <summary>
    ''' The DTf_ tables are held apart from DT_KitGrp and DT_KitUnGrp, so filling one pair leaves
    ''' the rows of the other pair untouched.
    ''' </summary>
    Dim DTf_KitGrp As New DataTable 'Таблица с группами изделий
    Dim DTf_KitUnGrp As New DataTable 'Таблица с группами изделий

    ''' <summary>
    ''' The sub-kit tables are separate instances from the kit tables above, so the two sets of rows
    ''' never share a table.
    ''' </summary>
    Dim DT_SubKit As New DataTable 'Таблица с подкомплектами
    Dim DT_SubKitGrp As New DataTable 'Таблица с группами подкомплектов
    Dim DT_SubKitUnGrp As New DataTable 'Таблица с группами подкомплектов
    ''' <summary>
    ''' Flag starts as False for every new form instance.
    ''' </summary>
    Dim Flag As Boolean = False

    Dim flgNewRowKit As Boolean 'Обозначает добавление новой строки в dgvKit (списке комплектаций). Записывается в бд, только после изменеия одной из ячеек кроме особой колонки с кнопкой скрыть/открыть
    Dim flgNewRowPrm As Boolean
    Dim oldVarKit As String 'Переменные для сохранения значения ячейки до ее изменения. При последующем изменении ячейки, если оно отличается от старого значения, производим запись в бд
    Dim oldVarItem As String
    Dim oldVarPrm As String
    ''' <summary>
    ''' newRowKit starts as Nothing, not an empty string, until code assigns it.
    ''' </summary>
    Dim newRowKit As String
    ''' <summary>
    ''' -1 means no row has been remembered yet, since real DataGridView row indices start at 0.
    ''' Check for it before indexing the rows.
    ''' </summary>
    Dim nRowKit As Integer = -1 ' Для запоминания выбранной строки в dgvKit (Комплектаций)
    ''' <summary>
    ''' The same -1 convention applies here.
    ''' </summary>
    Dim nRowKitItem As Integer = -1 ' Для запоминания выбранной строки в dgvKitItem (Комплектующие)

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control. Until then every WithEvents
    ''' field below is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if components.Dispose throws, so the
        ' form's window handle and child controls are still released.
        Try
            ' Only dispose the components container when disposing is True. On the finalizer path
            ' other managed objects may already be gone. The field stays Nothing when no component
            ' was added to the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
