' Designer half of a Windows Forms form that declares its controls (tree view, combo boxes, grids,
' tool strip buttons, context menus, labels), a set of DataTables and some edit-state fields. The
' constructor builds the controls through InitializeComponent. Dispose releases the components
' container before the base form is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProd
    Inherits System.Windows.Forms.Form

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one moves any Handles-clause
    ''' handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents tvGrpWM As System.Windows.Forms.TreeView
    Friend WithEvents cbPrmVal As System.Windows.Forms.ComboBox
    Friend WithEvents cbParam As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvDefKit As System.Windows.Forms.DataGridView
    Friend WithEvents dgvWorkMat As System.Windows.Forms.DataGridView
    Friend WithEvents tsWorkMat As System.Windows.Forms.ToolStrip
    Friend WithEvents btnMat As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnWork As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExp As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnKit As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvPrm As System.Windows.Forms.DataGridView
    Friend WithEvents btnTpl As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCalc As System.Windows.Forms.Button
    Friend WithEvents cntMenuDefKit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents УдалитьСтрокуToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The first letter of this name is the Cyrillic с, not the Latin c used by the other cntMenu
    ''' fields, so references must use the same character.
    ''' </summary>
    Friend WithEvents сntMenuTV As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuTVdelProd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuTVdelPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDefSum As System.Windows.Forms.Label
    Friend WithEvents lblProdSum As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblDefAll As System.Windows.Forms.Label
    Friend WithEvents lblDefExp As System.Windows.Forms.Label
    Friend WithEvents lblDefMat As System.Windows.Forms.Label
    Friend WithEvents lblDefWork As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbByPart As System.Windows.Forms.CheckBox
    Friend WithEvents btnComp As System.Windows.Forms.ToolStripButton
    Friend WithEvents m2Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Print_KP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuLoadPartExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Prod_LoadPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m2Print_Spec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuTVcopyProd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuTVcopyPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cntMenuParam As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cntMenuParamDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StripSeparator1 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' DT_WM has no New, so it stays Nothing until assigned. The tables below start empty, with no
    ''' columns.
    ''' </summary>
    Dim DT_WM As DataTable
    Dim DT_Cust As New DataTable
    Dim DT_Kit As New DataTable
    Dim DT_Tpl As New DataTable
    Dim DT_Grp As New DataTable
    Dim DT_UnGrp As New DataTable
    Dim DT_Prm As New DataTable
    Dim DT_ValPrm As New DataTable
    Dim DT_Prod As New DataTable
    Dim DT_Part As New DataTable
    Dim DT_PrmProd As New DataTable
    Dim DT_DefKit As New DataTable

    Dim _sDf As String
    Dim _sYr As String
    Dim sI As String
    Dim sD As String

    ''' <summary>
    ''' Flag starts False. The strings above and oldVarPrm start as Nothing, oldVar as 0 and
    ''' flgNewRowPrm as False.
    ''' </summary>
    Dim Flag As Boolean = False

    Dim oldVarPrm As String
    Dim oldVar As Double
    Dim flgNewRowPrm As Boolean

    ''' <summary>
    ''' oldN is Nothing until a node is stored in it.
    ''' </summary>
    Dim oldN As TreeNode

    ''' <summary>
    ''' Field initializers such as the New DataTable ones run after the implicit base constructor
    ''' and before InitializeComponent, so those tables already exist while the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if components.Dispose throws.
        Try
            ' When disposing is False, only the base Dispose runs; components is also skipped when
            ' it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
