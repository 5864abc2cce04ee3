' The jobs of the main window and of the catalogue windows, run from the program's own start on a
' new base and read back from the base.
<Collection("forms")>
Public Class CatalogTests

    ''' <summary>The program started on a base as a user starts it; closing it runs Файл → Выход.</summary>
    Private NotInheritable Class Program
        Implements IDisposable
        ''' <summary>
        ''' Holds the settings file's text from before the start, or Nothing if there was no file,
        ''' so Dispose can put it back after Файл → Выход has rewritten it.
        ''' </summary>
        Private ReadOnly Keep As String = If(IO.File.Exists(Ini), IO.File.ReadAllText(Ini), Nothing)
        Public ReadOnly Main As frmMain

        Public Sub New(Optional base As String = Nothing)
            ' Windows other tests left open would follow this start onto the new base.
            For Each m In Application.OpenForms.OfType(Of frmMain)().ToList()
                ' Every MDI child of every main window still open is closed; the main windows
                ' themselves stay.
                For Each c In m.MdiChildren : c.Close() : Next
            Next
            ' With no base given, each Program runs on a fresh base from NewBase, so tests do not
            ' see each other's rows.
            Main = StartTests.Start(If(base, NewBase()), Nothing)
        End Sub

        ''' <summary>Clicks a menu item and returns the MDI child it opened or activated.</summary>
        Public Function Open(Of T As Form)(item As ToolStripMenuItem) As T
            ' DoEvents lets the click's handlers finish showing the window before the children are
            ' read.
            item.PerformClick()
            Application.DoEvents()
            ' Last takes the most recent child of type T; if the click opened none, Last throws
            ' InvalidOperationException, so the test fails at this point.
            Return Main.MdiChildren.OfType(Of T)().Last()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            ' The exit goes through the menu rather than Close, so the program's own exit code
            ' runs, including its write of the settings file.
            Main.m2File_Exit.PerformClick()
            Application.DoEvents()
            ' This restores the earlier text; where no file existed before the start, the file the
            ' exit wrote stays.
            If Keep IsNot Nothing Then IO.File.WriteAllText(Ini, Keep)
        End Sub
    End Class

    ''' <summary>Types a text into a cell as a user does: enters the cell, edits it, leaves it.</summary>
    Private Shared Sub Type(g As DataGridView, row As Integer, column As String, text As String)
        g.Focus()
        ' A user who is already in the cell leaves it and comes back, as the form's own SendKeys do.
        If g.CurrentCellAddress = New Drawing.Point(g.Columns(column).Index, row) Then g.CurrentCell = g.Rows(If(row = 0, 1, row - 1)).Cells(column)
        ' The cell becomes current before the edit begins, so the grid's cell-change handlers run
        ' as they would for a user.
        g.CurrentCell = g.Rows(row).Cells(column)
        Application.DoEvents()
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
        ' DoEvents after the commit lets handlers posted by the edit run before the test reads the
        ' base.
        Application.DoEvents()
    End Sub

    Private Shared Function Row(g As DataGridView, column As String, value As String) As Integer
        ' Gives the index of the first row whose cell, read as text, equals the value exactly; if
        ' no row matches, First throws, so a missing entry fails the test here.
        Return g.Rows.Cast(Of DataGridViewRow)().First(Function(r) Convert.ToString(r.Cells(column).Value) = value).Index
    End Function

    Private Shared Function Shown(g As DataGridView, column As String) As String
        ' Joins the entries as the grid shows them with ";", leaving out the new-row placeholder
        ' and rows whose first cell is DBNull; a grid holding A-100, B-200 and the new row gives
        ' "A-100;B-200", and an empty grid gives "".
        Return String.Join(";", g.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow AndAlso Not IsDBNull(r.Cells(0).Value)).Select(Function(r) Convert.ToString(r.Cells(column).Value)))
    End Function

    Private Shared Function Stored(sql As String) As String
        ' Joins the first column of each row, in query order, with ";"; no rows give "", and a
        ' NULL turns into "" through Convert.ToString.
        Return String.Join(";", Rows(sql).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(0))))
    End Function

    ''' <summary>Three materials ($, €, ₽), a work, units, and a kit whose code no article may take.</summary>
    Private Shared Sub Materials()
        ' A-100 costs $10, B-200 €5, C-300 ₽2, and W-1 is a work (type w) at $3; only C-300 starts
        ' with a stored price of 2, and every other price starts at 0.
        Assert.True(QueryEdit("INSERT INTO Art VALUES ('A-100','m','Board','pcs',10,'$',0,0,0,0,0), ('B-200','m','Glue','kg',5,'€',0,0,0,0,0), ('C-300','m','Nail','pcs',2,'₽',2,0,0,0,0), ('W-1','w','Cut','h',3,'$',0,0,0,0,0)", True))
        ' KIT-1 exists so that typing kit-1 as an article code can be refused.
        Assert.True(QueryEdit("INSERT INTO Kit ([ID_Kit], [_Name]) VALUES ('KIT-1', 'Shelf')", True))
        ' Units 1 and 2 (pcs, kg) belong to materials and unit 3 (h) to works, so units added
        ' later take IDs after 3.
        Assert.True(QueryEdit("INSERT INTO ArtUnit VALUES (1, 'm', 'pcs'), (2, 'm', 'kg'), (3, 'w', 'h')", True))
    End Sub

    ''' <summary>
    ''' A base picked through the select-base item becomes the program's base; picking a file that
    ''' is not a base reports Ошибка подключения! and keeps the base picked before.
    ''' </summary>
    <Fact>
    Public Sub SelectBaseTakesABaseAndKeepsTheOldOneForAFileThatIsNot()
        Dim other = NewBase()
        ' A temporary file holding plain text, which must fail to open as a base.
        Dim bad = IO.Path.GetTempFileName()
        IO.File.WriteAllText(bad, "not a base")
        Using p As New Program()
            Using dlg As New Dialogs(other)
                p.Main.mFile_SelectBase.PerformClick()
                Application.DoEvents()
                Assert.DoesNotContain("Ошибка подключения!", dlg.Messages)
            End Using
            Assert.Equal(other, p.Main.StatusLabelBase.Text)
            ' Both article menu items are enabled once the switch has succeeded.
            Assert.True(p.Main.m2File_ExportArtExcel.Enabled)
            Assert.True(p.Main.m2File_ImportArt.Enabled)
            Using dlg As New Dialogs(bad)
                p.Main.mFile_SelectBase.PerformClick()
                Application.DoEvents()
                Assert.Contains("Ошибка подключения!", dlg.Messages)
            End Using
            ' After the failed switch, BaseName and the connection string still point at the
            ' earlier base, and queries still reach it: a new base holds 12 companies.
            Assert.Equal(other, BaseName)
            Assert.Contains(other, strConnect)
            Assert.Equal(12.0, QuerySclrVal("SELECT COUNT(*) FROM Company", True))
            p.Main.m2File_Exit.PerformClick()
            Application.DoEvents()
            ' Файл → Выход keeps the chosen base for the next start.
            Assert.Equal(other, IO.File.ReadAllLines(Ini)(0))
        End Using
    End Sub

    ''' <summary>
    ''' A query on a table that does not exist returns False, reports exactly one message and leaves
    ''' the 12 rows already filled into the table.
    ''' </summary>
    <Fact>
    Public Sub AFailedQueryIsReportedAndLeavesTheTableAsItWas()
        Using dlg As New Dialogs()
            UseNewBase()
            Dim dt = Rows("SELECT * FROM Company")
            Assert.False(QueryDT("SELECT * FROM NoTable", dt, True))
            Assert.Equal(12, dt.Rows.Count)
            Assert.Single(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ArticlesAreEditedPricedAndDeleted()
        Using p As New Program(), dlg As New Dialogs("OK", "Yes")
            Materials()
            Dim f = p.Open(Of frmSetArt)(p.Main.m2Catalog_Mat)
            Assert.Equal("A-100;B-200;C-300", Shown(f.dgvArt, "ID_Art"))
            ' Rates are typed with comma decimals: a dollar rate of 92.5.
            f.tbDollar.Text = "92,5"
            Type(f.dgvArt, Row(f.dgvArt, "ID_Art", "A-100"), "_Name", "Oak board")
            ' A price of 12.5 at 92.5 to the dollar is stored as _Price 12.5 × 92.5 = 1156.25.
            Type(f.dgvArt, Row(f.dgvArt, "ID_Art", "A-100"), "_PriceV", "12,5")
            Assert.Equal("Oak board", Scalar("SELECT [_Name] FROM Art WHERE [ID_Art]='A-100'"))
            Assert.Equal(1156.25, QuerySclrVal("SELECT [_Price] FROM Art WHERE [ID_Art]='A-100'", True))
            ' The overlay combos: unit and currency of C-300, each picked again as it was on entry.
            f.dgvArt.CurrentCell = f.dgvArt.Rows(Row(f.dgvArt, "ID_Art", "C-300")).Cells("_Unit")
            Application.DoEvents()
            Assert.True(f.cbUnit.Visible)
            f.cbUnit.SelectedIndex = f.cbUnit.FindStringExact("kg")
            f.cbUnit.SelectedIndex = f.cbUnit.FindStringExact("pcs")
            f.dgvArt.CurrentCell = f.dgvArt.Rows(Row(f.dgvArt, "ID_Art", "C-300")).Cells("_Valut")
            Application.DoEvents()
            f.tbEvro.Text = "100"
            ' When C-300 moves to € at a rate of 100, its foreign price 2 becomes _Price 2 × 100 =
            ' 200.
            f.cbValuta.SelectedIndex = f.cbValuta.FindStringExact("€")
            Assert.Equal(200.0, QuerySclrVal("SELECT [_Price] FROM Art WHERE [ID_Art]='C-300'", True))
            ' Back in ₽, the stored price is the foreign price itself, 2.
            f.cbValuta.SelectedIndex = f.cbValuta.FindStringExact("₽")
            Assert.Equal("pcs|₽", Scalar("SELECT [_Unit] || '|' || [_Valut] FROM Art WHERE [ID_Art]='C-300'"))
            Assert.Equal(2.0, QuerySclrVal("SELECT [_Price] FROM Art WHERE [ID_Art]='C-300'", True))
            ' With no dollar rate the currency is saved and the price is left, after a message.
            f.tbDollar.Text = ""
            f.cbValuta.SelectedIndex = f.cbValuta.FindStringExact("$")
            Assert.Equal("$", Scalar("SELECT [_Valut] FROM Art WHERE [ID_Art]='C-300'"))
            Assert.Equal(2.0, QuerySclrVal("SELECT [_Price] FROM Art WHERE [ID_Art]='C-300'", True))
            ' A recount refills the list, and the combo over the cell goes with it.
            f.btnEvro.PerformClick()
            Assert.False(f.cbValuta.Visible)
            ' Delete through the context menu, after the question; its kit lines go with it.
            Assert.True(QueryEdit("INSERT INTO KitList ([ID_Kit], [ID_Art]) VALUES ('KIT-1', 'B-200')", True))
            f.dgvArt.CurrentCell = f.dgvArt.Rows(Row(f.dgvArt, "ID_Art", "B-200")).Cells("_Name")
            f.cntMenuDelArt.PerformClick()
            Application.DoEvents()
            ' Two messages in order, the refused dollar rate and then the delete question; their
            ' number matches the two answers the Dialogs were given.
            Assert.Equal({"Неверный курс!", "Удалить строку 'Glue'"}, dlg.Messages)
            Assert.Equal("A-100;C-300;W-1", Stored("SELECT [ID_Art] FROM Art ORDER BY [ID_Art]"))
            Assert.Equal("", Stored("SELECT [ID_Art] FROM KitList"))
            ' W-1 is still stored, but the materials list never shows it because it is a work of
            ' type w.
            Assert.Equal("A-100;C-300", Shown(f.dgvArt, "ID_Art"))
        End Using
    End Sub

    ''' <summary>
    ''' New and changed article codes are checked against both articles and kits, without regard to
    ''' letter case.
    ''' </summary>
    <Fact>
    Public Sub ArticleIsAddedInTheNewRowAndACodeUsedByAnArticleOrAKitIsRefused()
        Using p As New Program(), dlg As New Dialogs()
            Materials()
            Dim f = p.Open(Of frmSetArt)(p.Main.m2Catalog_Mat)
            f.dgvArt.Focus()
            f.dgvArt.CurrentCell = f.dgvArt.Rows(1).Cells(0)
            ' Typed in the new row, b-200 matches B-200 and kit-1 matches KIT-1 despite the case;
            ' renaming A-100 to c-300 next is refused the same way.
            Type(f.dgvArt, f.dgvArt.Rows.Count - 1, "ID_Art", "b-200")
            Type(f.dgvArt, f.dgvArt.Rows.Count - 1, "ID_Art", "kit-1")
            Type(f.dgvArt, Row(f.dgvArt, "ID_Art", "A-100"), "ID_Art", "c-300")
            Assert.Equal({"Такой артикул уже есть!", "Такой артикул уже есть!", "Такой артикул уже есть!"}, dlg.Messages)
            Type(f.dgvArt, f.dgvArt.Rows.Count - 1, "ID_Art", "N-1")
            Type(f.dgvArt, Row(f.dgvArt, "ID_Art", "A-100"), "ID_Art", "A-101")
            ' A-100 is renamed to A-101 and N-1 is added; none of the three refused codes reached
            ' the base.
            Assert.Equal("A-101;B-200;C-300;N-1", Stored("SELECT [ID_Art] FROM Art WHERE [_Tip]='m' ORDER BY [ID_Art]"))
        End Using
    End Sub

    <Fact>
    Public Sub ArticlesAreAddedOneAfterTheOtherOnAnEmptyCatalogue()
        Using p As New Program(), dlg As New Dialogs()
            Dim f = p.Open(Of frmSetArt)(p.Main.m2Catalog_Mat)
            ' A click on the cell the binding made current enters nothing: the code is typed in it.
            f.dgvArt.Focus()
            f.dgvArt.BeginEdit(True)
            f.dgvArt.EditingControl.Text = "A-100"
            f.dgvArt.EndEdit()
            Type(f.dgvArt, 0, "_Name", "Board")
            ' The second article goes into row 1, the new row that now sits under A-100.
            Type(f.dgvArt, 1, "ID_Art", "B-200")
            Type(f.dgvArt, 1, "_Name", "Glue")
            Assert.Equal("A-100|Board;B-200|Glue", Stored("SELECT [ID_Art] || '|' || [_Name] FROM Art ORDER BY [ID_Art]"))
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' After an input box a click on a group cell shows the combo over it (under Mono no form had the
    ''' focus back, and a click, which selects the grid, gave it to none).
    ''' </summary>
    <Fact>
    Public Sub GroupComboShowsOverTheCellAfterAnInputBox()
        ' The two answers are the names for the group added in each of the two catalogues.
        Using p As New Program(), dlg As New Dialogs("Wood", "Doors")
            Materials()
            Assert.True(QueryEdit("INSERT INTO Tpl VALUES (1, 'Door', 1, 1, 1, 1, 'False', 0, 0)", True))
            Dim a = p.Open(Of frmSetArt)(p.Main.m2Catalog_Mat)
            a.btnAddGrp.PerformClick()
            Application.DoEvents()
            ' Select, rather than Focus as elsewhere, is what a mouse click on the grid does; the
            ' combo must still show after it.
            a.dgvArt.Select()
            a.dgvArt.CurrentCell = a.dgvArt.Rows(Row(a.dgvArt, "ID_Art", "A-100")).Cells("_Grp")
            Assert.True(a.cbGrp.Visible)
            Dim t = p.Open(Of frmSetTpl)(p.Main.m2Catalog_Tpl)
            t.btnAddGrpT.PerformClick()
            Application.DoEvents()
            t.dgvTpl.Select()
            t.dgvTpl.CurrentCell = t.dgvTpl.Rows(Row(t.dgvTpl, "_Name", "Door")).Cells("_Grp")
            Assert.True(t.cbGrp.Visible)
        End Using
    End Sub

    ''' <summary>Presses a key in a control, as the keyboard does.</summary>
    Private Shared Sub Press(c As Control, key As Keys)
        ' OnKeyUp is protected, so it is reached through reflection; it raises KeyUp only, with no
        ' KeyDown or KeyPress before it, so only KeyUp handlers see the key.
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {New KeyEventArgs(key)})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' An edit left empty in the blank row under the list, then two entries one after the other
    ''' there, the second renamed.
    ''' </summary>
    Private Shared Sub AddTwoAndRenameTheSecond(g As DataGridView, column As String, first As String, second As String, renamed As String)
        ' The empty edit comes first, so the callers' later asserts show that it added no row.
        Type(g, g.Rows.Count - 1, column, "")
        Type(g, g.Rows.Count - 1, column, first)
        Type(g, g.Rows.Count - 1, column, second)
        ' The second entry is found by its text, since its row index depends on the grid's order.
        Type(g, Row(g, column, second), column, renamed)
    End Sub

    ''' <summary>Delete and the context menu's delete on the blank row.</summary>
    Private Shared Sub DeleteOnTheBlankRow(g As DataGridView, column As String, delete As ToolStripMenuItem)
        ' Both deletions aim at the new row; the callers then assert that no row went and no
        ' question was asked.
        g.CurrentCell = g.Rows(g.Rows.Count - 1).Cells(column)
        Press(g, Keys.Delete)
        delete.PerformClick()
    End Sub

    ''' <summary>The context menu's delete on each entry, then Delete on the blank row left.</summary>
    Private Shared Sub DeleteEachThenOnTheBlankRow(g As DataGridView, column As String, delete As ToolStripMenuItem, ParamArray entries() As String)
        For Each x In entries
            g.CurrentCell = g.Rows(Row(g, column, x)).Cells(column)
            delete.PerformClick()
        Next
        ' No cell is made current before the key press: Delete acts wherever the grid is left
        ' after the last deletion.
        Press(g, Keys.Delete)
    End Sub

    ''' <summary>
    ''' The context menu's delete on a row whose cell is in edit: under Mono a click into the current
    ''' cell begins an edit, as before a right-click.
    ''' </summary>
    Private Shared Sub DeleteWhileEditing(g As DataGridView, column As String, value As String, delete As ToolStripMenuItem)
        g.CurrentCell = g.Rows(Row(g, column, value)).Cells(column)
        ' The cell is in edit when the menu's delete runs, as it is after a click into the current
        ' cell.
        g.BeginEdit(True)
        delete.PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub GroupsAndSubgroupsOfArticles()
        ' The first answer, Nothing, stands for an input box closed without a name, so the first
        ' of the two clicks adds no group, as the next assert shows.
        Using p As New Program(), dlg As New Dialogs(Nothing, "Wood", "Planks", "Timber", "Boards")
            Materials()
            Dim f = p.Open(Of frmSetArt)(p.Main.m2Catalog_Mat)
            f.btnAddGrp.PerformClick()
            f.btnAddGrp.PerformClick()
            Application.DoEvents()
            ' A new base holds group 0, named - and with an empty type; the one group added takes
            ' ID 1 and type m.
            Assert.Equal("0||-;1|m|Wood", Stored("SELECT [ID_Grp] || '|' || [_Tip] || '|' || [_Grp] FROM Grp ORDER BY [ID_Grp]"))
            ' Each group comes with a subgroup 0 named -, including the new group 1.
            Assert.Equal("0|0|-;1|0|-", Stored("SELECT [ID_Grp] || '|' || [ID_UnGrp] || '|' || [_UnGrp] FROM UnGrp ORDER BY [ID_Grp]"))
            f.cbGrpFlt.SelectedValue = 1
            Application.DoEvents()
            ' No article is in group 1 yet, so the filtered list is empty.
            Assert.Equal("", Shown(f.dgvArt, "ID_Art"))
            f.btnAddUnGrp.PerformClick()
            Application.DoEvents()
            ' The new subgroup belongs to the filtered group 1 and takes ID 1.
            Assert.Equal("1|1|Planks", Stored("SELECT [ID_Grp] || '|' || [ID_UnGrp] || '|' || [_UnGrp] FROM UnGrp WHERE [ID_UnGrp]>0"))
            ' A-100 goes into Wood, then into Planks, through the combos over its cells.
            f.cbGrpFlt.SelectedValue = 0
            Application.DoEvents()
            f.dgvArt.Focus()
            f.dgvArt.CurrentCell = f.dgvArt.Rows(Row(f.dgvArt, "ID_Art", "A-100")).Cells("_Grp")
            Application.DoEvents()
            Assert.True(f.cbGrp.Visible)
            f.cbGrp.SelectedIndex = f.cbGrp.FindStringExact("Wood")
            f.dgvArt.CurrentCell = f.dgvArt.Rows(Row(f.dgvArt, "ID_Art", "A-100")).Cells("_UnGrp")
            Application.DoEvents()
            f.cbUnGrp.SelectedIndex = f.cbUnGrp.FindStringExact("Planks")
            ' A-100 is now in group 1, subgroup 1, set by the two combo picks alone.
            Assert.Equal("1|1", Scalar("SELECT [ID_Grp] || '|' || [ID_UnGrp] FROM Art WHERE [ID_Art]='A-100'"))
            f.cbGrpFlt.SelectedValue = 1
            Application.DoEvents()
            f.cbUnGrpFlt.SelectedValue = 1
            Application.DoEvents()
            Assert.Equal("A-100", Shown(f.dgvArt, "ID_Art"))
            ' Renaming keeps the filters on the renamed group and subgroup, and A-100 where it is.
            f.btnRenGrp.PerformClick()
            f.btnRenUnGrp.PerformClick()
            Application.DoEvents()
            Assert.Equal("Timber", Scalar("SELECT [_Grp] FROM Grp WHERE [ID_Grp]=1"))
            Assert.Equal("Boards", Scalar("SELECT [_UnGrp] FROM UnGrp WHERE [ID_UnGrp]=1"))
            Assert.Equal(1, CInt(f.cbGrpFlt.SelectedValue))
            Assert.Equal(1, CInt(f.cbUnGrpFlt.SelectedValue))
            Assert.Equal("1|1", Scalar("SELECT [ID_Grp] || '|' || [ID_UnGrp] FROM Art WHERE [ID_Art]='A-100'"))
            Assert.Equal("A-100", Shown(f.dgvArt, "ID_Art"))
            ' Deleting the subgroup, then the group, moves A-100 back to subgroup 0 and group 0.
            f.btnDelUnGrp.PerformClick()
            Application.DoEvents()
            ' Deleting subgroup 1 keeps A-100 in group 1 but sets its subgroup to 0.
            Assert.Equal("1|0", Scalar("SELECT [ID_Grp] || '|' || [ID_UnGrp] FROM Art WHERE [ID_Art]='A-100'"))
            f.btnDelGrp.PerformClick()
            Application.DoEvents()
            Assert.Equal("0|0", Scalar("SELECT [ID_Grp] || '|' || [ID_UnGrp] FROM Art WHERE [ID_Art]='A-100'"))
            ' Group 1 and its subgroup 0 row are gone with it; only group 0's rows are left.
            Assert.Equal("0", Stored("SELECT [ID_Grp] FROM Grp"))
            Assert.Equal("0", Stored("SELECT [ID_Grp] FROM UnGrp"))
            Assert.Equal("A-100;B-200;C-300", Shown(f.dgvArt, "ID_Art"))
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RatesRecomputeTheDollarAndEuroPricesAndComeBackAtTheNextStart()
        Dim base = NewBase()
        Using p As New Program(base), dlg As New Dialogs()
            Materials()
            Dim f = p.Open(Of frmSetArt)(p.Main.m2Catalog_Mat)
            ' An empty dollar rate is refused with a message, and the prices stay at the 0 that
            ' Materials gave them.
            f.tbDollar.Text = ""
            f.btnDollar.PerformClick()
            Assert.Equal({"Значение курса не может быть пустым!"}, dlg.Messages)
            Assert.Equal(0.0, QuerySclrVal("SELECT SUM([_Price]) FROM Art WHERE [_Valut]<>'₽'", True))
            f.tbDollar.Focus()
            f.tbDollar.Text = "90"
            f.btnDollar.Focus()
            f.btnDollar.PerformClick()
            f.tbEvro.Focus()
            f.tbEvro.Text = "100,5"
            f.btnEvro.Focus()
            f.btnEvro.PerformClick()
            Application.DoEvents()
            ' Every $ article, works too; every € article.
            Assert.Equal("A-100=900;B-200=502.5;C-300=2;W-1=270", Stored("SELECT [ID_Art] || '=' || printf('%g', [_Price]) FROM Art ORDER BY [ID_Art]"))
            ' The grid shows the recomputed price too, not just the base.
            Assert.Equal("900", Convert.ToString(f.dgvArt.Rows(Row(f.dgvArt, "ID_Art", "A-100")).Cells("_Price").Value))
        End Using
        ' A new start on the same base brings both rates back as typed, including the comma.
        Using p As New Program(base)
            Dim f = p.Open(Of frmSetArt)(p.Main.m2Catalog_Mat)
            Assert.Equal("90", f.tbDollar.Text)
            Assert.Equal("100,5", f.tbEvro.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UnitsAreEditedDeletedAndAdded()
        Using p As New Program(), dlg As New Dialogs("Yes")
            Materials()
            Dim f = p.Open(Of frmSetUnitArt)(p.Main.m2Catalog_UnitMat)
            ' The unit window opens on the material type m and lists only pcs and kg, not the
            ' work's h.
            Assert.Equal("m", f.Tip)
            Assert.Equal("pcs;kg", Shown(f.dgvUnit, "_Unit"))
            Type(f.dgvUnit, Row(f.dgvUnit, "_Unit", "kg"), "_Unit", "kilo")
            f.dgvUnit.CurrentCell = f.dgvUnit.Rows(Row(f.dgvUnit, "_Unit", "pcs")).Cells("_Unit")
            Press(f.dgvUnit, Keys.Delete)
            ' The single question is answered by the one Yes that Dialogs holds.
            Assert.Equal({"Удалить строку 'pcs'"}, dlg.Messages)
            Assert.Equal("kilo", Stored("SELECT [_Unit] FROM ArtUnit WHERE [_Tip]='m'"))
            Assert.Equal("h", Stored("SELECT [_Unit] FROM ArtUnit WHERE [_Tip]='w'"))
            ' An edit left empty adds nothing. Then two units one after the other, each in the blank
            ' row under the list; the second renamed.
            AddTwoAndRenameTheSecond(f.dgvUnit, "_Unit", "m2", "m3", "l")
            ' A cleared name gets its old one back.
            Type(f.dgvUnit, Row(f.dgvUnit, "_Unit", "l"), "_Unit", "")
            Assert.Equal("kilo;m2;l", Shown(f.dgvUnit, "_Unit"))
            ' pcs's ID 1 is not reused: m2 gets 4 and m3 (renamed l) gets 5, after the work's unit
            ' 3; the empty edit took no ID.
            Assert.Equal("2|kilo;4|m2;5|l", Stored("SELECT [ID_Unit] || '|' || [_Unit] FROM ArtUnit WHERE [_Tip]='m' ORDER BY [ID_Unit]"))
            ' Deleting the blank row does nothing.
            DeleteOnTheBlankRow(f.dgvUnit, "_Unit", f.cntmDel)
            ' kilo is deleted while in edit; the message list below keeps only the pcs question,
            ' so this deletion added none.
            DeleteWhileEditing(f.dgvUnit, "_Unit", "kilo", f.cntmDel)
            Type(f.dgvUnit, f.dgvUnit.Rows.Count - 1, "_Unit", "kg")
            Assert.Equal({"Удалить строку 'pcs'"}, dlg.Messages)
            ' kilo is gone, and kg comes back as a new unit with the highest ID.
            Assert.Equal("m2;l;kg", Stored("SELECT [_Unit] FROM ArtUnit WHERE [_Tip]='m' ORDER BY [ID_Unit]"))
            Assert.Equal("m2;l;kg", Shown(f.dgvUnit, "_Unit"))
            ' With the last unit deleted only the blank row is left, where Delete does nothing.
            DeleteEachThenOnTheBlankRow(f.dgvUnit, "_Unit", f.cntmDel, "m2", "l", "kg")
            Assert.Equal({"Удалить строку 'pcs'"}, dlg.Messages)
            ' The work's unit h is not in this list and stays in the base.
            Assert.Equal("", Stored("SELECT [_Unit] FROM ArtUnit WHERE [_Tip]='m'"))
        End Using
    End Sub

    <Fact>
    Public Sub LimitsAreEditedDeletedAndAdded()
        Using p As New Program(), dlg As New Dialogs("Yes")
            Assert.True(QueryEdit("INSERT INTO Lim VALUES (1, 'Transport'), (2, 'Discount')", True))
            Dim f = p.Open(Of frmSetLim)(p.Main.m2Catalog_Limit)
            Assert.Equal("Transport;Discount", Shown(f.dgvLim, "_Lim"))
            Type(f.dgvLim, Row(f.dgvLim, "_Lim", "Discount"), "_Lim", "Rebate")
            f.dgvLim.CurrentCell = f.dgvLim.Rows(Row(f.dgvLim, "_Lim", "Transport")).Cells("_Lim")
            Press(f.dgvLim, Keys.Delete)
            Assert.Equal({"Удалить строку 'Transport'"}, dlg.Messages)
            Assert.Equal("2|Rebate", Stored("SELECT [ID_Lim] || '|' || [_Lim] FROM Lim"))
            ' An edit left empty adds nothing. Then two limits one after the other, each in the blank
            ' row under the list; the second renamed.
            AddTwoAndRenameTheSecond(f.dgvLim, "_Lim", "Packing", "Fee", "Fees")
            Assert.Equal("Rebate;Packing;Fees", Shown(f.dgvLim, "_Lim"))
            ' Packing takes ID 1, freed by Transport, while Fees gets 3.
            Assert.Equal("1|Packing;2|Rebate;3|Fees", Stored("SELECT [ID_Lim] || '|' || [_Lim] FROM Lim ORDER BY [ID_Lim]"))
            ' Deleting the blank row does nothing.
            DeleteOnTheBlankRow(f.dgvLim, "_Lim", f.cntMenuLimDel)
            DeleteWhileEditing(f.dgvLim, "_Lim", "Rebate", f.cntMenuLimDel)
            Type(f.dgvLim, f.dgvLim.Rows.Count - 1, "_Lim", "Tax")
            Assert.Equal({"Удалить строку 'Transport'"}, dlg.Messages)
            ' Tax takes ID 2, freed by Rebate.
            Assert.Equal("1|Packing;2|Tax;3|Fees", Stored("SELECT [ID_Lim] || '|' || [_Lim] FROM Lim ORDER BY [ID_Lim]"))
            ' The grid does not follow ID order: Tax, added last, shows last although its ID is 2.
            Assert.Equal("Packing;Fees;Tax", Shown(f.dgvLim, "_Lim"))
            ' With the last limit deleted only the blank row is left, where Delete does nothing.
            DeleteEachThenOnTheBlankRow(f.dgvLim, "_Lim", f.cntMenuLimDel, "Packing", "Fees", "Tax")
            Assert.Equal({"Удалить строку 'Transport'"}, dlg.Messages)
            Assert.Equal("", Stored("SELECT [_Lim] FROM Lim"))
        End Using
    End Sub

    <Fact>
    Public Sub ParametersTheirVisibilityAndValues()
        Using p As New Program(), dlg As New Dialogs("Yes", "Yes")
            ' Visibility is written as 'False' and 'True' in the insert.
            Assert.True(QueryEdit("INSERT INTO Param VALUES (1, 'Color', 'False'), (2, 'Size', 'True')", True))
            Assert.True(QueryEdit("INSERT INTO ParamVal VALUES (1, 1, 'Red'), (1, 2, 'Blue'), (2, 3, 'Large')", True))
            Dim f = p.Open(Of frmSetParam)(p.Main.m2Catalog_Param)
            Assert.Equal("Color;Size", Shown(f.dgvParam, "_Param"))
            ' Visibility is a check box.
            f.dgvParam.Focus()
            f.dgvParam.CurrentCell = f.dgvParam.Rows(Row(f.dgvParam, "_Param", "Color")).Cells("_Visible")
            f.dgvParam.BeginEdit(True)
            ' The check box's value is set through the editing cell, as a click on the box would
            ' set it, and EndEdit commits it.
            CType(f.dgvParam.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = True
            f.dgvParam.EndEdit()
            ' The bit reads back as a Boolean True.
            Assert.Equal(True, Rows("SELECT [_Visible] FROM Param WHERE [ID_Param]=1").Rows(0)(0))
            Type(f.dgvParam, Row(f.dgvParam, "_Param", "Size"), "_Param", "Width")
            Assert.Equal("Color;Width", Stored("SELECT [_Param] FROM Param ORDER BY [ID_Param]"))
            ' The values of the parameter entered last.
            f.dgvParam.Focus()
            f.dgvParam.CurrentCell = f.dgvParam.Rows(Row(f.dgvParam, "_Param", "Color")).Cells("_Param")
            Application.DoEvents()
            ' Color's values are listed by text, so Blue comes before Red although Red has ID 1.
            Assert.Equal("Blue;Red", Shown(f.dgvValParam, "_Value"))
            Type(f.dgvValParam, Row(f.dgvValParam, "_Value", "Red"), "_Value", "Dark red")
            DeleteWhileEditing(f.dgvValParam, "_Value", "Blue", f.cntMenuDelValParam)
            ' Blue (ID 2) is gone; Large, which belongs to the other parameter, is untouched.
            Assert.Equal("1|1|Dark red;2|3|Large", Stored("SELECT [ID_Param] || '|' || [ID_Val] || '|' || [_Value] FROM ParamVal ORDER BY [ID_Val]"))
            ' An edit left empty adds nothing, then two values one after the other in the blank row,
            ' the second renamed; Delete on the blank row does nothing.
            AddTwoAndRenameTheSecond(f.dgvValParam, "_Value", "Green", "Pink", "Rose")
            Assert.Equal("Dark red;Green;Rose", Shown(f.dgvValParam, "_Value"))
            ' Green takes the freed ID 2 and Rose gets 4; value IDs run across all parameters,
            ' with Large holding 3.
            Assert.Equal("1|1|Dark red;1|2|Green;2|3|Large;1|4|Rose", Stored("SELECT [ID_Param] || '|' || [ID_Val] || '|' || [_Value] FROM ParamVal ORDER BY [ID_Val]"))
            DeleteOnTheBlankRow(f.dgvValParam, "_Value", f.cntMenuDelValParam)
            ' Deleting a parameter deletes its values.
            DeleteWhileEditing(f.dgvParam, "_Param", "Width", f.cntMenuDelParam)
            ' Both questions were answered by the two Yes answers: one for the value and one for
            ' the parameter.
            Assert.Equal({"Удалить значение 'Blue'", "Удалить параметр 'Width'?"}, dlg.Messages)
            Assert.Equal("Color", Stored("SELECT [_Param] FROM Param"))
            ' Width's only value, Large, went with it.
            Assert.Equal("Dark red;Green;Rose", Stored("SELECT [_Value] FROM ParamVal ORDER BY [ID_Val]"))
            AddTwoAndRenameTheSecond(f.dgvParam, "_Param", "Depth", "Height", "Length")
            DeleteOnTheBlankRow(f.dgvParam, "_Param", f.cntMenuDelParam)
            ' Depth has no values: only the blank row, where Delete does nothing.
            f.dgvParam.CurrentCell = f.dgvParam.Rows(Row(f.dgvParam, "_Param", "Depth")).Cells("_Param")
            Application.DoEvents()
            Assert.Equal("", Shown(f.dgvValParam, "_Value"))
            Press(f.dgvValParam, Keys.Delete)
            f.cntMenuDelValParam.PerformClick()
            Assert.Equal("Color;Depth;Length", Shown(f.dgvParam, "_Param"))
            ' Depth takes Width's freed ID 2, and Length is Height renamed with ID 3; new
            ' parameters are stored as not visible (0).
            Assert.Equal("1|Color|1;2|Depth|0;3|Length|0", Stored("SELECT [ID_Param] || '|' || [_Param] || '|' || [_Visible] FROM Param ORDER BY [ID_Param]"))
        End Using
    End Sub

    ''' <summary>
    ''' The parameter window opens on a base with no parameters, closes by its X, opens again and
    ''' closes with Close All, with no message at any step.
    ''' </summary>
    <Fact>
    Public Sub ParametersOpenOnANewBaseAndCloseByTheirXOrCloseAll()
        Using p As New Program(), dlg As New Dialogs()
            Dim f = p.Open(Of frmSetParam)(p.Main.m2Catalog_Param)
            Assert.Equal("", Shown(f.dgvParam, "_Param"))
            f.Close()
            Application.DoEvents()
            p.Open(Of frmSetParam)(p.Main.m2Catalog_Param)
            p.Main.m2Win_CloseAll.PerformClick()
            Application.DoEvents()
            Assert.Empty(p.Main.MdiChildren)
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Each catalogue is given a name that differs only in letter case, and the base holds the new
    ''' case afterwards.
    ''' </summary>
    <Fact>
    Public Sub AChangeOfLetterCaseAloneIsSaved()
        Using p As New Program()
            Materials()
            Assert.True(QueryEdit("INSERT INTO Lim VALUES (1, 'Transport')", True))
            Assert.True(QueryEdit("INSERT INTO Param VALUES (1, 'Color', 'False')", True))
            Assert.True(QueryEdit("INSERT INTO ParamVal VALUES (1, 1, 'Red')", True))
            Dim u = p.Open(Of frmSetUnitArt)(p.Main.m2Catalog_UnitMat)
            Type(u.dgvUnit, Row(u.dgvUnit, "_Unit", "kg"), "_Unit", "KG")
            Dim l = p.Open(Of frmSetLim)(p.Main.m2Catalog_Limit)
            ' Row 0 is the only limit, Transport, since the list holds nothing else.
            Type(l.dgvLim, 0, "_Lim", "TRANSPORT")
            Dim f = p.Open(Of frmSetParam)(p.Main.m2Catalog_Param)
            Type(f.dgvParam, 0, "_Param", "COLOR")
            Type(f.dgvValParam, 0, "_Value", "RED")
            Assert.Equal("KG;TRANSPORT;COLOR;RED", Stored("SELECT [_Unit] FROM ArtUnit WHERE [ID_Unit]=2 UNION ALL SELECT [_Lim] FROM Lim UNION ALL SELECT [_Param] FROM Param UNION ALL SELECT [_Value] FROM ParamVal"))
        End Using
    End Sub

    <Fact>
    Public Sub TemplatesAreRenamedGroupedFilteredAndDeleted()
        Using p As New Program(), dlg As New Dialogs("Doors", "Inner", "Hall", "Yes")
            ' Two templates as Изделие → Сохранить как шаблон leaves them, the first with its parts.
            Assert.True(QueryEdit("INSERT INTO Tpl VALUES (1, 'Door', 1, 1, 1, 1, 'False', 0, 0), (2, 'Window', 1, 1, 1, 1, 'False', 0, 0)", True))
            Assert.True(QueryEdit("INSERT INTO TplPart ([ID_Tpl], [ID_Part], [_Name]) VALUES (1, 1, 'Leaf')", True))
            Assert.True(QueryEdit("INSERT INTO TplKit ([ID_Tpl], [ID_Part], [ID_Art]) VALUES (1, 1, 'A-100')", True))
            Assert.True(QueryEdit("INSERT INTO TplPrm VALUES (1, 1, 1)", True))
            Dim f = p.Open(Of frmSetTpl)(p.Main.m2Catalog_Tpl)
            Assert.Equal("Door;Window", Shown(f.dgvTpl, "_Name"))
            ' The subgroup combo lists the row's own group's subgroups, with no template group yet too.
            Dim subgroups = Function() String.Join(";", f.cbUnGrp.Items.Cast(Of Object).Select(AddressOf f.cbUnGrp.GetItemText))
            f.dgvTpl.Focus()
            f.dgvTpl.CurrentCell = f.dgvTpl.Rows(Row(f.dgvTpl, "_Name", "Door")).Cells("_UnGrp")
            Application.DoEvents()
            ' Door is in group 0, whose only subgroup is -.
            Assert.Equal("-", subgroups())
            Type(f.dgvTpl, Row(f.dgvTpl, "_Name", "Window"), "_Name", "Big window")
            Assert.Equal("Big window", Scalar("SELECT [_Name] FROM Tpl WHERE [ID_Tpl]=2"))
            f.btnAddGrpT.PerformClick()
            Application.DoEvents()
            ' A template group is stored with type t.
            Assert.Equal("1|t|Doors", Stored("SELECT [ID_Grp] || '|' || [_Tip] || '|' || [_Grp] FROM Grp WHERE [ID_Grp]>0"))
            f.dgvTpl.Focus()
            f.dgvTpl.CurrentCell = f.dgvTpl.Rows(Row(f.dgvTpl, "_Name", "Door")).Cells("_Grp")
            Application.DoEvents()
            Assert.True(f.cbGrp.Visible)
            f.cbGrp.SelectedIndex = f.cbGrp.FindStringExact("Doors")
            ' Picking the group leaves the subgroup at 0.
            Assert.Equal("1|0", Scalar("SELECT [ID_Grp] || '|' || [ID_UnGrp] FROM Tpl WHERE [ID_Tpl]=1"))
            f.cbGrpFlt.SelectedValue = 1
            Application.DoEvents()
            Assert.Equal("Door", Shown(f.dgvTpl, "_Name"))
            f.btnAddUnGrpT.PerformClick()
            Application.DoEvents()
            f.dgvTpl.Focus()
            f.dgvTpl.CurrentCell = f.dgvTpl.Rows(Row(f.dgvTpl, "_Name", "Door")).Cells("_UnGrp")
            Application.DoEvents()
            Assert.True(f.cbUnGrp.Visible)
            f.cbUnGrp.SelectedIndex = f.cbUnGrp.FindStringExact("Inner")
            Assert.Equal("1|1", Scalar("SELECT [ID_Grp] || '|' || [ID_UnGrp] FROM Tpl WHERE [ID_Tpl]=1"))
            f.cbUnGrpFlt.SelectedValue = 1
            Application.DoEvents()
            Assert.Equal("Door", Shown(f.dgvTpl, "_Name"))
            ' The rename takes the answer Hall.
            f.btnRenUnGrpT.PerformClick()
            Application.DoEvents()
            Assert.Equal("1|1|Hall", Stored("SELECT [ID_Grp] || '|' || [ID_UnGrp] || '|' || [_UnGrp] FROM UnGrp WHERE [ID_UnGrp]>0"))
            ' The subgroup filter stays on the renamed subgroup.
            Assert.Equal(1, CInt(f.cbUnGrpFlt.SelectedValue))
            f.cbGrpFlt.SelectedValue = 0
            f.dgvTpl.Focus()
            f.dgvTpl.CurrentCell = f.dgvTpl.Rows(Row(f.dgvTpl, "_Name", "Big window")).Cells("_UnGrp")
            Application.DoEvents()
            ' Big window, still in group 0, lists only -, although Doors now has a subgroup.
            Assert.Equal("-", subgroups())
            f.cbGrpFlt.SelectedValue = 1
            ' The group is deleted while the filter is on it; the remaining Yes is kept for the
            ' row deletion below.
            f.btnDelGrpT.PerformClick()
            Application.DoEvents()
            Assert.Equal("0", Stored("SELECT [ID_Grp] FROM Grp"))
            ' Door goes back to group 0, subgroup 0, and the list shows every template again,
            ' sorted by name.
            Assert.Equal("0|0", Scalar("SELECT [ID_Grp] || '|' || [ID_UnGrp] FROM Tpl WHERE [ID_Tpl]=1"))
            Assert.Equal("Big window;Door", Shown(f.dgvTpl, "_Name"))
            ' The combo over the deleted row's cell goes with the refill, so no pick lands on another row.
            f.dgvTpl.Focus()
            f.dgvTpl.CurrentCell = f.dgvTpl.Rows(Row(f.dgvTpl, "_Name", "Door")).Cells("_UnGrp")
            Application.DoEvents()
            f.cntMenuTplDel.PerformClick()
            Application.DoEvents()
            Assert.False(f.cbUnGrp.Visible)
            Assert.Equal({"Удалить строку 'Door'"}, dlg.Messages)
            Assert.Equal("2", Stored("SELECT [ID_Tpl] FROM Tpl"))
            ' Template 1's part, kit line and parameter row all went with it, so the three counts
            ' add up to 0.
            Assert.Equal(0.0, QuerySclrVal("SELECT (SELECT COUNT(*) FROM TplPart) + (SELECT COUNT(*) FROM TplKit) + (SELECT COUNT(*) FROM TplPrm)", True))
            Assert.Equal("Big window", Shown(f.dgvTpl, "_Name"))
        End Using
    End Sub

    <Fact>
    Public Sub WindowMenuViewAndAbout()
        Using p As New Program()
            p.Open(Of frmSetArt)(p.Main.m2Catalog_Work)
            p.Open(Of frmSetArt)(p.Main.m2Catalog_Exp)
            p.Open(Of frmSetLim)(p.Main.m2Catalog_Limit)
            ' One catalogue window at a time.
            Assert.Equal({"Справочник затрат", "Лимитированные расходы, дополнительные затраты, скидки"}, p.Main.MdiChildren.Select(Function(c) c.Text))
            ' The three arrangements run one after another, and Close All then has to close every
            ' child whatever the layout.
            p.Main.m2Win_Cascade.PerformClick()
            p.Main.m2Win_TileVertical.PerformClick()
            p.Main.m2Win_TileHorizontal.PerformClick()
            p.Main.m2Win_CloseAll.PerformClick()
            Application.DoEvents()
            Assert.Empty(p.Main.MdiChildren)
            p.Main.m2View_StatusBar.PerformClick()
            ' The View item toggles the status bar, off and then on again.
            Assert.False(p.Main.StatusStrip.Visible)
            p.Main.m2View_StatusBar.PerformClick()
            Assert.True(p.Main.StatusStrip.Visible)
            p.Main.m2Help_About.PerformClick()
            ' Single fails unless exactly one About box is open after the click.
            Dim about = Application.OpenForms.OfType(Of AboutBox)().Single()
            about.Close()
        End Using
    End Sub

End Class
