' Справочники → Наборы (frmKit): kits, their groups, their items from the catalogue list, the
' items' calculation settings and parameter conditions, each read back from the base.
<Collection("forms")>
Public Class KitTests
    Implements IDisposable

    ' Articles of every type, a kit calculated by parameters (KA) and a plain one (KB).
    Private Shared ReadOnly Catalogue As String() = {
        "INSERT INTO Art VALUES ('M1','m','Лист','м2',100,'₽',100,'False','False',0,0)",
        "INSERT INTO Art VALUES ('W1','w','Распил','п.м',20,'₽',20,'False','False',0,0)",
        "INSERT INTO Art VALUES ('E1','e','Доставка','шт',500,'₽',500,'False','False',0,0)",
        "INSERT INTO Art VALUES ('C1','c','Петля','шт',50,'₽',50,'False','False',0,0)",
        "INSERT INTO Kit VALUES ('KA','Набор А','True',0,0)",
        "INSERT INTO Kit VALUES ('KB','Набор Б','False',0,0)"}

    Private Shared ReadOnly Groups As String() = {
        "INSERT INTO Grp VALUES (2,'k','Шкафы')", "INSERT INTO UnGrp VALUES (2,0,'-')", "INSERT INTO UnGrp VALUES (2,1,'Верх')",
        "INSERT INTO Grp VALUES (3,'k','Столы')", "INSERT INTO UnGrp VALUES (3,0,'-')"}

    Private Shared Function Item(kit As String, art As String, id As Integer, tip As String) As String
        Return "INSERT INTO KitList VALUES ('" & kit & "','" & art & "'," & id & ",'" & tip & "',1,1,'',''," & String.Join(",", Enumerable.Repeat("0", 18)) & ")"
    End Function

    ' The program's main window on a new base holding seed, then Справочники → Наборы.
    Private Shared Function Kits(ParamArray seed()() As String) As frmKit
        MainOn(seed.SelectMany(Function(x) x).ToArray())
        ' A new base has no saved settings. (Mono's grid fails when the kit list is too low to show
        ' a row.)
        Global.AlmeLia.My.MySettings.Default.Reload()
        Return Reopen()
    End Function

    ' Each test leaves the main window without a kit form.
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each k In Global.AlmeLia.My.MyProject.Forms.frmMain.MdiChildren.OfType(Of frmKit)().ToList() : k.Close() : Next
    End Sub

    Private Shared Function Reopen() As frmKit
        Dim m = Global.AlmeLia.My.MyProject.Forms.frmMain
        m.m2Catalog_Kit.PerformClick()
        Application.DoEvents()
        Dim f = m.MdiChildren.OfType(Of frmKit)().Single()
        f.dgvKit.Focus()
        Application.DoEvents()
        Return f
    End Function

    Private Shared Function Idx(g As DataGridView, key As String) As Integer
        Return g.Rows.Cast(Of DataGridViewRow)().First(Function(r) key.Equals(r.Cells(0).Value) OrElse key.Equals(r.Cells(1).Value)).Index
    End Function

    ' Enters a cell as a click does. A click on the current cell enters nothing, so a user leaves
    ' it first.
    Private Shared Sub Enter(g As DataGridView, r As Integer, c As Integer)
        g.Focus()
        If g.CurrentCellAddress = New Drawing.Point(c, r) Then g.CurrentCell = g.Rows(r).Cells(If(c = 0, 1, 0))
        g.CurrentCell = g.Rows(r).Cells(c)
        Application.DoEvents()
    End Sub

    ' Types into a cell (ticks a check box cell) and ends the edit, as leaving the cell does.
    Private Shared Sub Type(g As DataGridView, r As Integer, c As Integer, value As Object)
        Enter(g, r, c)
        g.BeginEdit(True)
        If TypeOf g.CurrentCell Is DataGridViewCheckBoxCell Then
            CType(g.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = value
        Else
            g.EditingControl.Text = value
        End If
        g.EndEdit()
        Application.DoEvents()
    End Sub

    ' A double-click on the catalogue list adds its chosen row to the current kit.
    Private Shared Sub AddFromList(f As frmKit, list As ToolStripButton, code As String)
        list.PerformClick()
        f.dgvWorkMat.CurrentCell = f.dgvWorkMat.Rows(Idx(f.dgvWorkMat, code)).Cells(1)
        Raise(f.dgvWorkMat, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ' What a double-click, a key or leaving a box raises on a control.
    Private Shared Sub Raise(c As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {e})
        Application.DoEvents()
    End Sub

    Private Shared Function Row(sql As String) As String
        Return String.Join("|", Rows(sql).Rows.Cast(Of DataRow)().Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    <Fact>
    Public Sub KitIsCreatedInTheNewRowNamedAndSetToCalculate()
        Dim f = Kits(Catalogue.Take(4).ToArray())
        Dim g = f.dgvKit
        Type(g, 0, 0, "K1")
        Type(g, 0, 1, "Шкаф")
        ' A cleared name gets its old one back.
        Type(g, 0, 1, "")
        Type(g, 0, 4, True)
        Assert.Equal("K1,Шкаф,True,0,0", Row("SELECT * FROM Kit"))
        Assert.True(f.TabControl.Visible)
        Type(g, 1, 0, "K2")
        Assert.Equal("K1|K2", Row("SELECT ID_Kit FROM Kit ORDER BY ID_Kit"))
        Assert.Equal(3, g.Rows.Count)
    End Sub

    <Fact>
    Public Sub CodeOfAKitOrAnArticleIsRefused()
        Dim f = Kits(Catalogue)
        Using dlg As New Dialogs()
            Type(f.dgvKit, 2, 0, "ka")
            Type(f.dgvKit, 2, 0, "M1")
            Assert.Equal("Такой артикул уже есть!|Такой артикул уже есть!", String.Join("|", dlg.Messages))
        End Using
        Assert.Equal("KA|KB", Row("SELECT ID_Kit FROM Kit ORDER BY ID_Kit"))
        Assert.IsType(Of DBNull)(f.dgvKit.Rows(2).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub GroupAndSubgroupAreSetAndStayWhenAnotherKitIsEntered()
        Dim f = Kits(Catalogue, Groups)
        Dim g = f.dgvKit
        Enter(g, Idx(g, "KB"), 2)
        f.cbGrpKit.SelectedValue = 2
        Enter(g, Idx(g, "KB"), 3)
        f.cbUnGrpKit.SelectedValue = 1
        Enter(g, Idx(g, "KA"), 1)
        Enter(g, Idx(g, "KB"), 1)
        Assert.Equal("0,0|2,1", Row("SELECT ID_Grp, ID_UnGrp FROM Kit ORDER BY ID_Kit"))
    End Sub

    <Fact>
    Public Sub FilterShowsTheKitsOfAGroupAndAllAgain()
        Dim f = Kits(Catalogue, Groups, {"UPDATE Kit SET ID_Grp=2, ID_UnGrp=1 WHERE ID_Kit='KB'"})
        Dim shown = Function() String.Join("|", f.dgvKit.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(0).Value.ToString()))
        f.cbGrpKitFltr.SelectedValue = 2
        f.cbUnGrpKitFltr.SelectedValue = 1
        Assert.Equal("KB|", shown())
        f.cbGrpKitFltr.SelectedValue = 3
        Assert.Equal("", shown())
        f.cbGrpKitFltr.SelectedValue = 0
        Assert.Equal("KA|KB|", shown())
    End Sub

    <Fact>
    Public Sub GroupsAndSubgroupsAreAddedRenamedAndDeleted()
        Dim f = Kits(Catalogue)
        Using dlg As New Dialogs("Шкафы", "Верх", "Низ", "Корпус")
            f.btnAddGrpKit.PerformClick()
            f.cbGrpKitFltr.SelectedValue = 1
            f.btnAddUnGrpKit.PerformClick()
            QueryEdit("UPDATE Kit SET ID_Grp=1, ID_UnGrp=1 WHERE ID_Kit='KB'", True)
            f.cbUnGrpKitFltr.SelectedValue = 1
            f.btnRenUnGrpKit.PerformClick()
            f.btnRenGrpKit.PerformClick()
        End Using
        Assert.Equal("0,,-|1,k,Корпус", Row("SELECT * FROM Grp ORDER BY ID_Grp"))
        Assert.Equal("0,0,-|1,0,-|1,1,Низ", Row("SELECT * FROM UnGrp ORDER BY ID_Grp, ID_UnGrp"))
        Assert.Equal(1, CInt(f.cbGrpKitFltr.SelectedValue))
        f.cbUnGrpKitFltr.SelectedValue = 1
        f.btnDelUnGrpKit.PerformClick()
        Assert.Equal("1,0", Row("SELECT ID_Grp, ID_UnGrp FROM Kit WHERE ID_Kit='KB'"))
        f.btnDelGrpKit.PerformClick()
        Assert.Equal("0,,-", Row("SELECT * FROM Grp"))
        Assert.Equal("0,0", Row("SELECT ID_Grp, ID_UnGrp FROM Kit WHERE ID_Kit='KB'"))
    End Sub

    ' The renamed subgroup is chosen in the filter, not in the current kit's cell; a cancelled
    ' name leaves the form loading as before.
    <Fact>
    Public Sub RenameMovesNoKitAndCancelLeavesTheFormWorking()
        Dim f = Kits(Catalogue, Groups, {"UPDATE Kit SET ID_Grp=2, ID_UnGrp=1 WHERE ID_Kit='KB'"})
        Enter(f.dgvKit, Idx(f.dgvKit, "KA"), 1)
        f.cbGrpKitFltr.SelectedValue = 2
        f.cbUnGrpKitFltr.SelectedValue = 1
        Using dlg As New Dialogs("Низ", Nothing)
            f.btnRenUnGrpKit.PerformClick()
            Assert.Equal(1, CInt(f.cbUnGrpKitFltr.SelectedValue))
            f.btnRenGrpKit.PerformClick()
        End Using
        Assert.Equal("0,0|2,1", Row("SELECT ID_Grp, ID_UnGrp FROM Kit ORDER BY ID_Kit"))
        f.cbGrpKitFltr.SelectedValue = 0
        Assert.Equal(3, f.dgvKit.Rows.Count)
    End Sub

    <Fact>
    Public Sub KitIsCopiedWithItsItemsAndConditionsAndDeleted()
        Dim f = Kits(Catalogue, {Item("KA", "M1", 1, "m"), "INSERT INTO KitParam VALUES ('KA','M1',1,1,0)"})
        Dim g = f.dgvKit
        Enter(g, Idx(g, "KA"), 1)
        f.cntMenuCopyKit.PerformClick()
        Assert.Equal("копия KA,копия Набор А,True,0,0", Row("SELECT * FROM Kit WHERE ID_Kit='копия KA'"))
        Assert.Equal("M1|M1", Row("SELECT ID_Art FROM KitList WHERE ID_Kit='копия KA' UNION ALL SELECT ID_Art FROM KitParam WHERE ID_Kit='копия KA'"))
        Enter(g, Idx(g, "копия KA"), 1)
        Using dlg As New Dialogs("Yes", "Yes")
            f.cntMenuDelKit.PerformClick()
            Enter(g, Idx(g, "KB"), 1)
            Raise(g, "OnKeyUp", New KeyEventArgs(Keys.Delete))
        End Using
        Assert.Equal("KA", Row("SELECT ID_Kit FROM Kit"))
        Assert.Equal("KA", Row("SELECT ID_Kit FROM KitList UNION SELECT ID_Kit FROM KitParam"))
    End Sub

    <Fact>
    Public Sub ArticlesAndASubKitAreAddedFromTheCatalogueList()
        Dim f = Kits(Catalogue)
        Enter(f.dgvKit, Idx(f.dgvKit, "KB"), 1)
        AddFromList(f, f.btnMat, "M1")
        AddFromList(f, f.btnWork, "W1")
        AddFromList(f, f.btnSubKit, "KA")
        Assert.Equal("KB,M1,1,m,1,1|KB,W1,2,w,1,1|KB,KA,3,k,1,1", Row("SELECT ID_Kit, ID_Art, ID_Item, _Tip, _Qnt, _Kf FROM KitList ORDER BY ID_Item"))
        Assert.Equal(Drawing.Color.Yellow, f.dgvKitItem.Rows(Idx(f.dgvKitItem, "KA")).DefaultCellStyle.BackColor)
    End Sub

    ' CalcKit expands sub-kits by calling itself, so a kit goes neither into itself nor into a
    ' kit it contains.
    <Fact>
    Public Sub KitGoesNeitherIntoItselfNorIntoAKitItHolds()
        Dim f = Kits(Catalogue, {Item("KB", "KA", 1, "k")})
        Enter(f.dgvKit, Idx(f.dgvKit, "KA"), 1)
        Using dlg As New Dialogs()
            AddFromList(f, f.btnSubKit, "KA")
            AddFromList(f, f.btnSubKit, "KB")
            Assert.Equal(2, dlg.Messages.Count)
        End Using
        Assert.Equal("KB,KA", Row("SELECT ID_Kit, ID_Art FROM KitList"))
    End Sub

    ' After a message box a click on another kit's group cell loads its items and shows the combo
    ' (under Mono no form had the focus back, and a click gave it to none).
    <Fact>
    Public Sub AfterAMessageBoxAClickedKitLoadsItsItemsAndShowsTheCombo()
        Dim f = Kits(Catalogue, {Item("KA", "M1", 1, "m"), Item("KB", "W1", 1, "w")})
        Enter(f.dgvKit, Idx(f.dgvKit, "KA"), 1)
        Using dlg As New Dialogs()
            AddFromList(f, f.btnSubKit, "KA")
        End Using
        ' A click selects the grid, as Mono's mouse-down does, then makes the cell current.
        f.dgvKit.Select()
        f.dgvKit.CurrentCell = f.dgvKit.Rows(Idx(f.dgvKit, "KB")).Cells(2)
        Application.DoEvents()
        Assert.Equal("W1", f.dgvKitItem.Rows(0).Cells("ID_Art").Value)
        Assert.True(f.cbGrpKit.Visible)
    End Sub

    <Fact>
    Public Sub QuantityAndFactorAreSavedAndAnItemIsDeleted()
        Dim f = Kits(Catalogue, {Item("KB", "M1", 1, "m"), Item("KB", "W1", 2, "w"), "INSERT INTO KitParam VALUES ('KB','W1',2,1,0)"})
        Enter(f.dgvKit, Idx(f.dgvKit, "KB"), 1)
        Dim g = f.dgvKitItem
        Enter(g, Idx(g, "M1"), 6)
        g.BeginEdit(True)
        Dim k As New KeyPressEventArgs("x"c)
        Raise(g.EditingControl, "OnKeyPress", k)
        Assert.Equal(ChrW(0), k.KeyChar)
        Type(g, Idx(g, "M1"), 6, "2,5")
        Type(g, Idx(g, "M1"), 7, "1,2")
        Assert.Equal("M1,25,12|W1,10,10", Row("SELECT ID_Art, _Qnt*10, _Kf*10 FROM KitList ORDER BY ID_Item"))
        Enter(g, Idx(g, "W1"), 4)
        Using dlg As New Dialogs("Yes")
            f.cntMenuDelKitItem.PerformClick()
        End Using
        Assert.Equal("M1", Row("SELECT ID_Art FROM KitList"))
        Assert.Equal("", Row("SELECT * FROM KitParam"))
    End Sub

    ' Text pasted past a box's key filter, or a cleared box, is saved as its number (0 when cleared)
    ' and shown so in the box and the item's row.
    <Fact>
    Public Sub PastedOrClearedBoxIsSavedAsItsNumber()
        Dim f = Kits(Catalogue, {Item("KA", "M1", 1, "m")})
        Enter(f.dgvKit, Idx(f.dgvKit, "KA"), 1)
        Using dlg As New Dialogs()
            f.tbStep.Text = "300 mm" : Raise(f.tbStep, "OnLeave", EventArgs.Empty)
            f.tbCut.Text = "5" : Raise(f.tbCut, "OnLeave", EventArgs.Empty)
            f.tbCut.Text = "" : Raise(f.tbCut, "OnLeave", EventArgs.Empty)
            Assert.Empty(dlg.Messages)
        End Using
        Assert.Equal("300,0", Row("SELECT _Step, _Cut FROM KitList"))
        Assert.Equal("300|0|300|0", String.Join("|", f.tbStep.Text, f.tbCut.Text, f.dgvKitItem.CurrentRow.Cells("_Step").Value, f.dgvKitItem.CurrentRow.Cells("_Cut").Value))
    End Sub

    ' The tabs set the current item: a kit calculated by parameters has them off until its first item.
    <Fact>
    Public Sub SettingsTabsWaitForTheKitsFirstItem()
        Dim f = Kits(Catalogue)
        Enter(f.dgvKit, Idx(f.dgvKit, "KA"), 1)
        Assert.False(f.TabControl.Enabled)
        AddFromList(f, f.btnMat, "M1")
        Assert.True(f.TabControl.Enabled)
    End Sub

    <Fact>
    Public Sub CalculationSettingsAndConditionComeBackAfterReopening()
        Dim f = Kits(Catalogue, {Item("KA", "M1", 1, "m"), "INSERT INTO Param VALUES (1,'Цвет','True')",
                                 "INSERT INTO ParamVal VALUES (1,1,'Белый')", "INSERT INTO ParamVal VALUES (1,2,'Черный')"})
        Enter(f.dgvKit, Idx(f.dgvKit, "KA"), 1)
        f.cbCalcAs.SelectedItem = "Необрезной п/м"
        f.cbCalcBy.SelectedItem = "площади B*L"
        f.tbStep.Text = "300" : Raise(f.tbStep, "OnLeave", EventArgs.Empty)
        f.tbCut.Text = "5" : Raise(f.tbCut, "OnLeave", EventArgs.Empty)
        f.rbGlu2.Checked = True
        Enter(f.dgvPrm, 0, 5)
        f.cbParam.SelectedValue = 1
        Enter(f.dgvPrm, 0, 6)
        f.cbPrmVal.SelectedValue = 2
        ' The panels come back where they were left.
        Dim splits = Function() String.Join(",", {f.SplitContainer1, f.SplitContainer2, f.SplitContainer3, f.SplitContainer4, f.SplitContainer5}.Select(Function(s) s.SplitterDistance))
        Dim left = splits()
        f.Close()
        Assert.Equal("Необрезной п/м,площади B*L,300,5,2", Row("SELECT _CalcAs, _CalcBy, _Step, _Cut, _Glu FROM KitList"))
        Assert.Equal("KA,M1,1,1,2", Row("SELECT * FROM KitParam"))
        f = Reopen()
        Assert.Equal(left, splits())
        Enter(f.dgvKit, Idx(f.dgvKit, "KA"), 1)
        Assert.Equal("Необрезной п/м|площади B*L|300|5", String.Join("|", f.cbCalcAs.Text, f.cbCalcBy.Text, f.tbStep.Text, f.tbCut.Text))
        Assert.True(f.rbGlu2.Checked)
        Assert.Equal("Черный", f.dgvPrm.Rows(0).Cells("_Value").Value)
    End Sub

End Class
