' Drives the product and part editor of one estimate, identified by sDf and sYr. A tree with a
' root, product nodes and part nodes is built from the Prod and Part tables. Selecting a node sets
' sI (product ID) and sD (part ID, "0" above part level), which every later query uses. Selection
' then loads the coefficients for that level and refreshes the parameter grid, the kit grid and
' the totals. Add, delete, copy and save-as-template actions, reached from the main and context
' menus, write to the database through chained SQL statements, each run only if the one before
' succeeded. The Flag field gates handlers so that programmatic changes to the tree and text boxes
' are not handled as user actions.
Option Compare Text
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Partial Public Class frmProd
    Inherits System.Windows.Forms.Form

#Region "Form events"
    ''' <summary>
    ''' Stores the splitter positions and the widths of kit-grid columns 3 to 6 in user settings;
    ''' the grid needs at least seven columns or the indexing throws.
    ''' </summary>
    Private Sub frmProd_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Save form params
        My.Settings.ProdSplitCont1 = SplitContainer1.SplitterDistance
        My.Settings.ProdSplitCont2 = SplitContainer2.SplitterDistance
        My.Settings.ProdSplitCont3 = SplitContainer3.SplitterDistance
        My.Settings.ProdSplitCont4 = SplitContainer4.SplitterDistance
        My.Settings.ProdSplitCont5 = SplitContainer5.SplitterDistance
        My.Settings.DefKitCol3 = dgvDefKit.Columns(3).Width
        My.Settings.DefKitCol4 = dgvDefKit.Columns(4).Width
        My.Settings.DefKitCol5 = dgvDefKit.Columns(5).Width
        My.Settings.DefKitCol6 = dgvDefKit.Columns(6).Width
        'SetKit size col
        If dgvPrm.Rows.Count > 0 And dgvPrm.Visible = True Then
            ' Parameter-grid widths are stored only when that grid is shown and has rows, so
            ' closing while the root is selected, where AfterSelect hides it, keeps the widths
            ' saved earlier.
            My.Settings.SetKitPrmCol5 = dgvPrm.Columns(2).Width
            My.Settings.SetKitPrmCol6 = dgvPrm.Columns(3).Width
        End If
    End Sub

    ''' <summary>
    ''' Clears Flag so guarded handlers do nothing during teardown, and drops the form's references
    ''' to every data table it filled.
    ''' </summary>
    Private Sub frmProd_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Flag = False
        flgNewRowPrm = False
        DT_WM = Nothing
        DT_Cust = Nothing
        DT_Kit = Nothing
        DT_Tpl = Nothing
        DT_Grp = Nothing
        DT_UnGrp = Nothing
        DT_Prm = Nothing
        DT_ValPrm = Nothing
        DT_Prod = Nothing
        DT_Part = Nothing
        DT_PrmProd = Nothing
        DT_DefKit = Nothing
    End Sub

    Private Sub frmProd_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    ''' <summary>
    ''' While Flag is set, moving the first splitter hides the parameter and value combo boxes;
    ''' during loads, with Flag False, they are left as they are.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If Flag Then
            cbParam.Visible = False
            cbPrmVal.Visible = False
        End If
    End Sub

#End Region


#Region "Menu item click"
    Private Sub m2Prod_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Prod_Add.Click
        ProdAdd()
    End Sub

    Private Sub m2Prod_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Prod_Del.Click
        ProdDel()
    End Sub

    Private Sub m2Prod_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Prod_Copy.Click
        ProdCopy()
    End Sub

    Private Sub m2Prod_AsTpl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Prod_AsTpl.Click
        ProdInTpl()
    End Sub

    Private Sub m2Prod_LoadPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Prod_LoadPart.Click
        ' Import needs a product or part node, so that sI is a real product ID; the tree is then
        ' rebuilt with Flag cleared, so node changes during the rebuild are not handled as
        ' selections.
        If Not IsNothing(Me.tvProduct.SelectedNode) AndAlso Not Me.tvProduct.SelectedNode.Level = 0 Then
            ModuleExcel.sDf = sDf
            ModuleExcel.sYr = sYr
            LoadPartFromExcel(sI)
            Flag = False
            tvProdFill()
            Flag = True
        End If
    End Sub

    Private Sub m2Part_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Part_Add.Click
        PartAdd()
    End Sub

    Private Sub m2Part_Del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Part_Del.Click
        PartDel()
    End Sub

    Private Sub m2Part_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Part_Copy.Click
        PartCopy()
    End Sub

    Private Sub m2Print_KP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Print_KP.Click
        ' The estimate keys are copied into ModuleExcel before each export, since these calls pass
        ' no arguments.
        ModuleExcel.sDf = sDf
        ModuleExcel.sYr = sYr
        KPInExcel()
    End Sub

    Private Sub m2Print_Spec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Print_Spec.Click
        ModuleExcel.sDf = sDf
        ModuleExcel.sYr = sYr
        SpecInExcel()
    End Sub
#End Region

#Region "Tree view event"
    ''' <summary>
    ''' Together with AfterSelect and LostFocus this keeps only the current node highlighted: the
    ''' old node turns white here, and the new one turns light green after selection.
    ''' </summary>
    Private Sub tvProduct_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvProduct.BeforeSelect
        If Not IsNothing(Me.tvProduct.SelectedNode) Then
            Me.tvProduct.SelectedNode.BackColor = Color.White
        End If
    End Sub

    Private Sub tvProduct_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProduct.AfterSelect
        If Flag Then
            Flag = False
            ' Level 0 is the estimate root: both IDs become "0", product and part fields are
            ' cleared and disabled, the parameter grid is hidden and the estimate's own
            ' coefficients are loaded.
            If Me.tvProduct.SelectedNode.Level = 0 Then        'Main
                sI = "0" : sD = "0"
                Me.chbByPart.Checked = False : Me.chbByPart.Enabled = False
                Me.tbQntProd.Text = "" : Me.tbQntProd.Enabled = False
                Me.tbB.Text = "" : Me.tbH.Text = "" : Me.tbL.Text = "" : Me.tbQntProd.Text = "" : Me.tbQntProd.Enabled = False
                Me.tbQntPart.Text = ""
                Me.lblPartMat.Text = "" : Me.lblPartWork.Text = "" : Me.lblPartExp.Text = ""
                Me.lblProdMat.Text = "" : Me.lblProdWork.Text = "" : Me.lblProdExp.Text = ""
                Me.gbSize.Enabled = False
                Me.dgvPrm.Visible = False
                ' DT_Cust is read before LoadDataDef below runs, so an earlier load must have left
                ' it with a row; an estimate in work locks the coefficient group, otherwise the
                ' group keeps its current state.
                If CBool(DT_Cust.Rows(0).Item("_InWork")) Then
                    Me.gbK.Enabled = False
                End If
                If Not IsNothing(Me.tvProduct.ContextMenuStrip) Then
                    Me.cntMenuTVcopyPart.Visible = False : Me.cntMenuTVcopyProd.Visible = False
                    Me.cntMenuTVdelPart.Visible = False : Me.cntMenuTVdelProd.Visible = False
                    Me.cntMenuLoadPartExcel.Visible = False
                    Me.StripSeparator1.Visible = False
                End If
                ' The totals are computed last, after the coefficients, parameter grid, kit grid
                ' and, when btnKit is checked, the fillDTWM table are loaded for the new node.
                LoadDataDef()
                fillDTPrm()
                SetDGVParam()
                DGVFillDefKit()
                DGVSetDefKit()
                If btnKit.Checked = True Then fillDTWM()
                SumSmeta()
                SumDef()
                SumProd()
                SumPart()
            ElseIf Me.tvProduct.SelectedNode.Level = 1 Then    'Prod
                ' Level 1 is a product: a key such as "7- 0" gives sI = "7" and sD = "0", so later
                ' edits and deletes act on the whole product.
                sI = selProd(e.Node.Name)
                sD = "0"
                Me.chbByPart.Enabled = True
                Me.tbB.Text = "" : Me.tbH.Text = "" : Me.tbL.Text = "" : Me.tbQntPart.Text = ""
                Me.lblProdMat.Text = "" : Me.lblProdWork.Text = "" : Me.lblProdExp.Text = ""
                Me.gbSize.Enabled = False
                Me.dgvPrm.Visible = True
                ' Whether the estimate is in work decides if coefficients and product quantity can
                ' be edited.
                If CBool(DT_Cust.Rows(0).Item("_InWork")) Then
                    Me.gbK.Enabled = False : Me.tbQntProd.Enabled = False
                Else
                    Me.gbK.Enabled = True : Me.tbQntProd.Enabled = True
                End If
                If Not IsNothing(Me.tvProduct.ContextMenuStrip) Then
                    Me.cntMenuTVcopyPart.Visible = False : Me.cntMenuTVdelPart.Visible = False
                    Me.cntMenuLoadPartExcel.Visible = True
                    Me.cntMenuTVcopyProd.Visible = True : Me.cntMenuTVdelProd.Visible = True
                    Me.StripSeparator1.Visible = True
                End If
                LoadDataProd()
                fillDTPrm()
                SetDGVParam()
                DGVFillDefKit()
                DGVSetDefKit()
                If btnKit.Checked = True Then fillDTWM()
                SumSmeta()
                SumDef()
                SumProd()
                SumPart()
            Else                                            'Part
                ' Level 2 is a part: a key such as "7-3" gives sI = "7" and sD = "3".
                sI = selProd(e.Node.Name)
                sD = selPart(e.Node.Name)
                Me.chbByPart.Checked = False : Me.chbByPart.Enabled = False
                Me.dgvPrm.Visible = True
                ' Size, coefficients and product quantity are unlocked only when the estimate is
                ' not in work; otherwise they keep their current state.
                If Not DT_Cust.Rows(0).Item("_InWork") Then
                    Me.gbSize.Enabled = True : Me.gbK.Enabled = True
                    Me.dgvPrm.Visible = True : Me.tbQntProd.Enabled = True
                End If
                If Not IsNothing(Me.tvProduct.ContextMenuStrip) Then
                    Me.cntMenuTVcopyPart.Visible = True : Me.cntMenuTVdelPart.Visible = True
                    Me.cntMenuLoadPartExcel.Visible = True
                    Me.cntMenuTVcopyProd.Visible = False : Me.cntMenuTVdelProd.Visible = False
                    Me.StripSeparator1.Visible = True
                End If
                ' Unlike the other two branches, this one fills the kit grid before the parameter
                ' grid.
                LoadDataPart()
                DGVFillDefKit()
                DGVSetDefKit()
                fillDTPrm()
                SetDGVParam()
                If btnKit.Checked = True Then fillDTWM()
                SumSmeta()
                SumDef()
                SumProd()
                SumPart()
            End If
            ' Flag is restored after all loads; the LoadData routines have already set it True
            ' once their own text boxes were filled.
            Me.tvProduct.SelectedNode.BackColor = Color.LightGreen
            Flag = True
        End If
    End Sub

    Private Sub tvProduct_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvProduct.AfterLabelEdit
        If Flag Then
            ' A cancelled edit reports a Nothing label, which compares equal to "" in VB, so an
            ' empty label on a named node writes nothing; single quotes are doubled to keep the
            ' name one SQL literal.
            If Not (e.Label = "" And Not (e.Node.Text = "")) Then
                ' sD picks the table: "0" renames the product row in Prod, any other value the
                ' part row in Part; both rely on AfterSelect having set sI and sD for the node
                ' being edited.
                If sD = "0" Then QueryEdit("UPDATE Prod SET [_Name]='" & Replace(e.Label, "'", "''") & "' WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, 1) Else QueryEdit("UPDATE Part SET [_Name]='" & Replace(e.Label, "'", "''") & "' WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, 1)
            End If
        End If
    End Sub

    Private Sub tvProduct_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProduct.LostFocus
        ' Keeps the selected node marked green after focus moves to another control.
        If Not IsNothing(Me.tvProduct.SelectedNode) Then Me.tvProduct.SelectedNode.BackColor = Color.LightGreen
    End Sub

#End Region

#Region "ContextMenuItem click"
    Private Sub cntMenuTVdelProd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuTVdelProd.Click
        ProdDel()
    End Sub

    Private Sub cntMenuTVcopyProd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuTVcopyProd.Click
        ProdCopy()
    End Sub

    Private Sub cntMenuTVdelPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuTVdelPart.Click
        PartDel()
    End Sub

    Private Sub cntMenuTVcopyPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuTVcopyPart.Click
        PartCopy()
    End Sub

    Private Sub cntMenuLoadPartExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuLoadPartExcel.Click
        If Not IsNothing(Me.tvProduct.SelectedNode) AndAlso Not Me.tvProduct.SelectedNode.Level = 0 Then
            ModuleExcel.sDf = sDf
            ModuleExcel.sYr = sYr
            LoadPartFromExcel(sI)
            Flag = False
            tvProdFill()
            Flag = True
        End If
    End Sub

#End Region

#Region "Tree view proc/func"
    ''' <summary>
    ''' Rebuilds the tree from the database with key "Main" for the root, "&lt;ID_Prod&gt;- 0" for
    ''' products and "&lt;ID_Prod&gt;-&lt;ID_Part&gt;" for parts, the formats selProd and selPart
    ''' parse. DT_Prod and DT_Part are overwritten and afterwards hold the product list and the last
    ''' product's parts.
    ''' </summary>
    Private Sub tvProdFill()
        Dim strRoot, strNext As String
        Dim intCtr As UShort
        Dim intCtr2 As UShort
        Dim nR As TreeNode = Nothing

        tvProduct.Nodes.Clear()

        strRoot = "Main"
        tvProduct.Nodes.Add(strRoot, "Смета " & sDf & "/" & sYr)
        If QueryDT("SELECT * FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " ORDER BY [ID_Prod] ASC", DT_Prod, True) Then
            ' With no products the method returns before the loop, which also keeps the end bound
            ' Count - 1 from being -1, a value the UShort counter cannot hold; the tree then shows
            ' only the root, unexpanded.
            If DT_Prod.Rows.Count = 0 Then Exit Sub
            For intCtr = 0 To DT_Prod.Rows.Count - 1
                strNext = DT_Prod.Rows(intCtr).Item("ID_Prod") & "- 0"
                'Create node for  type
                nR = Me.tvProduct.Nodes(strRoot).Nodes.Add(strNext, CStr(DT_Prod.Rows(intCtr).Item("_Name")))
                'Add node for sub-Group
                If QueryDT("SELECT * FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & DT_Prod.Rows(intCtr).Item("ID_Prod"), DT_Part, True) Then
                    ' The same guard keeps the inner UShort loop bound from going negative when a
                    ' product has no parts.
                    If DT_Part.Rows.Count > 0 Then
                        For intCtr2 = 0 To DT_Part.Rows.Count - 1
                            ' A part whose node cannot be added is reported in a message box and
                            ' skipped; the remaining parts still load.
                            Try
                                strNext = DT_Part.Rows(intCtr2).Item("ID_Prod") & "-" & DT_Part.Rows(intCtr2).Item("ID_Part")
                                nR.Nodes.Add(strNext, CStr(DT_Part.Rows(intCtr2).Item("_Name"))).ForeColor = Color.DimGray
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        Next
                    End If
                Else
                    ' A failed part query ends the rebuild, so later products are not added and
                    ' the tree stays collapsed.
                    Exit Sub
                End If
            Next
            tvProduct.ExpandAll()
        End If
    End Sub
    Private Sub ProdAdd()
        Dim _DT As New DataTable
        Dim sMax, sRt As String

        'Get max ID_Prod
        If QueryDT("SELECT * FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, _DT, False) Then
            ' sMax comes from NewID over this estimate's products and becomes the new ID_Prod.
            sMax = NewID(_DT, "ID_Prod")
            ' _DT is reused for the estimate's Customer row, whose default coefficients seed the
            ' new product; without such a row Rows(0) throws.
            If QueryDT("SELECT * FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, _DT, False) Then
                ' Str always writes a period as decimal separator, so a coefficient such as 1.15
                ' stays one SQL number whatever the regional settings; its leading space for
                ' positive values does not affect the SQL.
                Dim _K_Mat As String = Str(_DT.Rows(0).Item("Kdf_Mat"))
                Dim _K_Work As String = Str(_DT.Rows(0).Item("Kdf_Work"))
                Dim _K_Exp As String = Str(_DT.Rows(0).Item("Kdf_Exp"))

                ' Values are positional: keys, name, the three coefficients, quantity 1 and
                ' _ByPart false, the same column order ProdCopy reads.
                If QueryEdit("INSERT INTO Prod VALUES (" & sDf & ", " & sYr & ", " & sMax & ", 'Новое изделие', " & _K_Mat & ", " & _K_Work & ", " & _K_Exp & ", 1, 'False')", True) Then
                    sRt = sMax & "- 0"
                    ' The key uses tvProdFill's format, so the AfterSelect this selection triggers
                    ' resolves sI to the new ID (sMax "7" gives key "7- 0" and sI "7") before
                    ' BeginEdit lets AfterLabelEdit store the name.
                    Me.tvProduct.SelectedNode = Me.tvProduct.Nodes("Main").Nodes.Add(sRt, "Новое изделие")
                    Me.tvProduct.SelectedNode.BeginEdit()
                End If
            End If
        End If
    End Sub
    Private Sub ProdDel()
        If Not IsNothing(Me.tvProduct.SelectedNode) Then
            Dim s As String
            s = ""
            If Not Me.tvProduct.SelectedNode.Level = 0 Then
                ' From a part node the parent's name is shown, because sI still holds the product
                ' ID and the whole product is removed.
                If Me.tvProduct.SelectedNode.Level = 1 Then
                    s = Me.tvProduct.SelectedNode.Text
                ElseIf Me.tvProduct.SelectedNode.Level = 2 Then
                    s = Me.tvProduct.SelectedNode.Parent.Text
                End If

                If MsgBox("Удалить изделие '" & s & "'", vbYesNo) = vbNo Then
                    Exit Sub
                Else
                    ' Dependent rows are removed first, list, parameters, kit and parts, then the
                    ' product; each delete runs only if the one before succeeded, so a failure
                    ' stops the chain and the Prod row stays.
                    If QueryEdit("DELETE FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False) Then
                        If QueryEdit("DELETE FROM ProdPrm WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False) Then
                            If QueryEdit("DELETE FROM DefKit WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False) Then
                                If QueryEdit("DELETE FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False) Then
                                    If QueryEdit("DELETE FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False) Then
                                        tvProdFill()
                                        ' Selecting the root afterwards runs the level-0 branch of
                                        ' AfterSelect when Flag is set, resetting sI and sD to
                                        ' "0".
                                        Me.tvProduct.SelectedNode = Me.tvProduct.Nodes("Main")
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Duplicates the product held in sI under a new ID_Prod, copying its Prod row and all Part,
    ''' DefKit, DefList and ProdPrm rows, then rebuilds the tree.
    ''' </summary>
    Private Sub ProdCopy()
        Dim _DT As New DataTable
        Dim sMax As String = ""

        If QueryDT("SELECT * FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, _DT, False) Then
            sMax = NewID(_DT, "ID_Prod")
            'Insert into Prod
            If QueryEdit("INSERT INTO Prod SELECT [ID_Def],[ID_Year]," & sMax & ",[_Name],[K_Mat],[K_Work],[K_Exp],[_Qnt],[_ByPart] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                If QueryEdit("INSERT INTO Part SELECT [ID_Def],[ID_Year]," & sMax & ",[ID_Part],[_Name],[K_Mat],[K_Work],[K_Exp],[_Qnt],[_H],[_B],[_L] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                    If QueryEdit("INSERT INTO DefKit SELECT [ID_Def],[ID_Year]," & sMax & ",[ID_Part],[ID_Art],[ID_Item],[_Tip],[_Qnt] FROM DefKit WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                        ' List rows keep their ID_Part and ID_Kit, so they still match the copied
                        ' parts and kit rows; copying product 3 with parts 1 and 2 as product 8
                        ' yields part keys (8,1) and (8,2) in every table.
                        If QueryEdit("INSERT INTO DefList SELECT [ID_Def],[ID_Year]," & sMax & ",[ID_Part],[ID_Kit],[ID_Art],[ID_Item],[_Tip],[_Name],[_Unit],[_Qnt],[_Price],[K_Part],[K_Prod],[K_Def],[_QntPart],[_QntProd] FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                            If QueryEdit("INSERT INTO ProdPrm SELECT [ID_Def],[ID_Year]," & sMax & ",[ID_Param],[ID_PrmVal] FROM ProdPrm WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                                ' The tree is rebuilt only after all five inserts succeed; rows
                                ' inserted before a failed step stay in the database.
                                tvProdFill()
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the selected product into the template tables: Tpl gets a new ID_Tpl from NewID over
    ''' all templates, and the product's parts, kit and parameters go into TplPart, TplKit and
    ''' TplPrm under that ID. List rows are not copied. The two trailing zeros fill Tpl columns that
    ''' have no counterpart in Prod.
    ''' </summary>
    Private Sub ProdInTpl()
        Dim _DT As New DataTable
        Dim sMax As String = ""

        If QueryDT("SELECT * FROM Tpl ", _DT, False) Then
            sMax = NewID(_DT, "ID_Tpl")
            If QueryEdit("INSERT INTO Tpl SELECT " & sMax & ",[_Name],[K_Mat],[K_Work],[K_Exp],[_Qnt],[_ByPart],0,0 FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                If QueryEdit("INSERT INTO TplPart SELECT " & sMax & ",[ID_Part],[_Name],[K_Mat],[K_Work],[K_Exp],[_Qnt],[_H],[_B],[_L] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                    If QueryEdit("INSERT INTO TplKit SELECT " & sMax & ",[ID_Part],[ID_Art],[ID_Item],[_Tip],[_Qnt] FROM DefKit WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                        If QueryEdit("INSERT INTO TplPrm SELECT " & sMax & ",[ID_Param],[ID_PrmVal] FROM ProdPrm WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                            tvProdFill()
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub PartAdd()
        ' Parts can only be added under a product node, so sI is that product; NewID runs over
        ' that product's parts only, so part IDs are unique within a product.
        If Not IsNothing(tvProduct.SelectedNode) AndAlso tvProduct.SelectedNode.Level = 1 Then
            Dim _DT As New DataTable
            Dim sMax, sRt As String
            sMax = "" : sRt = ""

            'Get max ID_Part
            If QueryDT("SELECT * FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, _DT, False) Then
                sMax = NewID(_DT, "ID_Part")
                ' The new part gets a numbered name, coefficients and quantity 1 and sizes H, B
                ' and L of 0, in the Part column order PartCopy reads.
                If QueryEdit("INSERT INTO Part VALUES (" & sDf & ", " & sYr & ", " & sI & ", " & sMax & ", 'Деталь" & sMax & "', 1, 1, 1, 1, 0, 0, 0)", True) Then
                    sRt = sI & "-" & sMax
                    ' The parent is found by key sI & "- 0"; with sI "3" and sMax "4" the new key
                    ' is "3-4", which selProd and selPart split back into 3 and 4 when AfterSelect
                    ' runs.
                    Me.tvProduct.SelectedNode = Me.tvProduct.Nodes("Main").Nodes(sI & "- 0").Nodes.Add(sRt, "Новая деталь " & sMax)
                    Me.tvProduct.SelectedNode.ForeColor = Color.DimGray
                    Me.tvProduct.SelectedNode.BeginEdit()
                End If
            End If
        End If
    End Sub
    Private Sub PartDel()
        If Not IsNothing(Me.tvProduct.SelectedNode) Then
            Dim s As String
            s = ""
            ' Only level-2 nodes qualify, so sD is a real part ID.
            If Not (Me.tvProduct.SelectedNode.Level = 0 Or Me.tvProduct.SelectedNode.Level = 1) Then
                If Me.tvProduct.SelectedNode.Level = 2 Then s = Me.tvProduct.SelectedNode.Text
                If MsgBox("Удалить деталь '" & s & "'", vbYesNo) = vbNo Then
                    Exit Sub
                Else
                    ' The part's list and kit rows are removed before the part row; product
                    ' parameters stay, as they belong to the product.
                    If QueryEdit("DELETE FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, False) Then
                        If QueryEdit("DELETE FROM DefKit WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, False) Then
                            If QueryEdit("DELETE FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) Then
                                tvProdFill()
                                Me.tvProduct.SelectedNode = Me.tvProduct.Nodes("Main")
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Duplicates the part in sD within the same product under a new ID_Part, copying its kit and
    ''' list rows, then adds a node for it and starts renaming it.
    ''' </summary>
    Private Sub PartCopy()
        Dim _DT As New DataTable
        Dim sMax As String = ""
        Dim sNd As String

        If QueryDT("SELECT * FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, _DT, False) Then
            sMax = NewID(_DT, "ID_Part")
            If QueryEdit("INSERT INTO Part SELECT [ID_Def],[ID_Year],[ID_Prod]," & sMax & ",[_Name],[K_Mat],[K_Work],[K_Exp],[_Qnt],[_H],[_B],[_L] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) Then
                If QueryEdit("INSERT INTO DefKit SELECT [ID_Def],[ID_Year],[ID_Prod]," & sMax & ",[ID_Art],[ID_Item],[_Tip],[_Qnt] FROM DefKit WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) Then
                    If QueryEdit("INSERT INTO DefList SELECT [ID_Def],[ID_Year],[ID_Prod]," & sMax & ",[ID_Kit],[ID_Art],[ID_Item],[_Tip],[_Name],[_Unit],[_Qnt],[_Price],[K_Part],[K_Prod],[K_Def],[_QntPart],[_QntProd] FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) Then
                        sNd = sI & "-" & sMax
                        ' The node is added without a rebuild; selecting it makes AfterSelect set
                        ' sD to sMax, so the rename in AfterLabelEdit updates the copy and not its
                        ' source.
                        Me.tvProduct.SelectedNode = Me.tvProduct.Nodes("Main").Nodes(sI & "- 0").Nodes.Add(sNd, "Копия")
                        Me.tvProduct.SelectedNode.ForeColor = Color.DimGray
                        Me.tvProduct.SelectedNode.BeginEdit()
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region "Data loading, fill"
    ''' <summary>
    ''' Reads the estimate's Customer row into DT_Cust and shows its coefficients.
    ''' </summary>
    Private Sub LoadDataDef()
        If QueryDT("SELECT * FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, DT_Cust, True) Then
            ' Flag is cleared while the text boxes are set, so handlers guarded by it ignore these
            ' changes; it ends True even when the caller had cleared it, so the caller's remaining
            ' steps run with those handlers active.
            Flag = False
            Me.tbKMat.Text = DT_Cust.Rows(0).Item("K_Mat")
            Me.tbKWork.Text = DT_Cust.Rows(0).Item("K_Work")
            Me.tbKExp.Text = DT_Cust.Rows(0).Item("K_Exp")
            Flag = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the product's coefficients, quantity and by-part flag; DT_Prod now holds just this
    ''' product's row instead of the list tvProdFill left there.
    ''' </summary>
    Private Sub LoadDataProd()
        If QueryDT("SELECT * FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, DT_Prod, True) Then
            Flag = False
            Me.tbKMat.Text = DT_Prod.Rows(0).Item("K_Mat")
            Me.tbKWork.Text = DT_Prod.Rows(0).Item("K_Work")
            Me.tbKExp.Text = DT_Prod.Rows(0).Item("K_Exp")
            Me.tbQntProd.Text = DT_Prod.Rows(0).Item("_Qnt")
            Me.chbByPart.Checked = CBool(DT_Prod.Rows(0).Item("_ByPart"))
            Flag = True
        End If
    End Sub

    Private Sub LoadDataPart()
        Dim _Qnt As UShort
        If QueryDT("SELECT * FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, DT_Part, True) Then
            ' The product quantity is read separately because a Part row carries only the part's
            ' own quantity; it is kept in a UShort, so it must lie between 0 and 65535.
            _Qnt = QuerySclrVal("SELECT [_Qnt] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True)
            Flag = False
            Me.tbKMat.Text = DT_Part.Rows(0).Item("K_Mat")
            Me.tbKWork.Text = DT_Part.Rows(0).Item("K_Work")
            Me.tbKExp.Text = DT_Part.Rows(0).Item("K_Exp")
            Me.tbQntPart.Text = DT_Part.Rows(0).Item("_Qnt")
            Me.tbH.Text = DT_Part.Rows(0).Item("_H")
            Me.tbB.Text = DT_Part.Rows(0).Item("_B")
            Me.tbL.Text = DT_Part.Rows(0).Item("_L")
            Me.tbQntProd.Text = _Qnt
            Flag = True
        End If
    End Sub

#End Region

#Region "Other functions"
    ''' <summary>
    ''' Product ID from a node key: the text before the first hyphen, trimmed, so "12- 0" gives
    ''' "12", and "Main" gives "0"; a key without a hyphen makes j - 1 negative and Left throws.
    ''' </summary>
    Function selProd(ByVal nR As String) As String
        If nR = "Main" Then
            selProd = "0"
        Else
            Dim j As UShort
            j = InStr(nR, "-", CompareMethod.Text)
            selProd = Trim(Strings.Left(nR, j - 1))
        End If
    End Function
    ''' <summary>
    ''' Part ID from a node key: the text after the first hyphen, trimmed, so "12- 0" gives "0" and
    ''' "12-3" gives "3".
    ''' </summary>
    Function selPart(ByVal nR As String) As String
        If nR = "Main" Then
            selPart = "0"
        Else
            Dim j As UShort
            j = InStr(nR, "-", CompareMethod.Text)
            selPart = Trim(Strings.Right(nR, Len(nR) - j))
        End If
    End Function
#End Region

#Region "ValueParam check"
    ''' <summary>
    ''' The cast assumes the editing control is a text box. The key filter is attached each time
    ''' editing starts, after the one attached before is taken off: the grid reuses its control.
    ''' </summary>
    Private Sub dgvDefKit_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvDefKit.EditingControlShowing
        Dim tb As DataGridViewTextBoxEditingControl = e.Control

        ' Add an event handler to the control.
        RemoveHandler tb.KeyPress, AddressOf TextCell_KeyPress
        AddHandler tb.KeyPress, AddressOf TextCell_KeyPress
    End Sub
    ''' <summary>
    ''' Lets only digits, backspace and one decimal comma into a kit cell: a period or comma is
    ''' entered as a comma, so typing 12.5 shows 12,5. A second separator is cleared, and so is any
    ''' other key, including control characters such as Ctrl+V, so it is not entered.
    ''' </summary>
    Private Sub TextCell_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim num = Asc(e.KeyChar)
        Select Case num
            Case 46, 44
                e.KeyChar = ","
                ' Looks for a comma already in the cell's text to decide whether this separator
                ' may be added.
                If InStr(1, sender.Text, ",") = 0 Then
                    Exit Select
                Else
                    e.KeyChar = ""
                    Exit Sub
                End If

            Case 48, 49, 50, 51, 52, 53, 54, 55, 56, 57
                Exit Select
            Case 8
                Exit Select
            Case Else
                e.KeyChar = ""
                Exit Select
        End Select
    End Sub

#End Region


End Class
