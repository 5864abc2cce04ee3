' Смета → Список смет and the windows it opens: the list with its filters, create, copy, delete,
' the input data (frmSetSmeta) and the view (frmViewtSmeta).
<Collection("forms")>
Public Class EstimateListTests

    Private Shared ReadOnly YY As String = CStr(Today.Year - 2000)

    ' The program's main window (the default instance its forms take as MdiParent), its children
    ' closed, on a new base holding estimate 3/25 with two products, a part, lines, a parameter and a
    ' limit, the blocked 1/YY and 2/YY of another user.
    Private Shared Function Main() As frmMain
        Dim td = Today.ToString("yyyy-MM-dd")
        Dim m = MainOn("INSERT INTO Lim VALUES (1,'Доставка')", "INSERT INTO Lim VALUES (2,'Скидка')",
                "INSERT INTO Customer VALUES (3,25,'2025-03-05',1,0,'Д-7','Дом','ул. Лесная','Иванов','','','','Admin',1.1,1.2,1.3,20,1,1,1,1)",
                "INSERT INTO Prod VALUES (3,25,1,'Шкаф',1,1,1,2,0)", "INSERT INTO Prod VALUES (3,25,2,'Стол',1,1,1,1,1)",
                "INSERT INTO Part VALUES (3,25,2,1,'Столешница',1,1,1,1,20,600,1200)", "INSERT INTO ProdPrm VALUES (3,25,1,1,1)",
                "INSERT INTO DefKit VALUES (3,25,1,0,'M1',1,'m',2)", "INSERT INTO DefKit VALUES (3,25,2,1,'W1',1,'w',1)",
                "INSERT INTO DefList VALUES (3,25,1,0,'','M1',1,'m','Доска','м',2,100,1,1,1.1,1,2)",
                "INSERT INTO DefList VALUES (3,25,2,1,'','W1',1,'w','Сборка','шт',1,50,1,1,1.2,1,1)",
                "INSERT INTO DefLim VALUES (3,25,1,'Доставка',5,'%')",
                "INSERT INTO Customer VALUES (1," & YY & ",'" & td & "',0,1,'Б-1','Склад','ул. Речная','Петров','','','','Admin',1,1,1,20,0,1,1,1)",
                "INSERT INTO Customer VALUES (2," & YY & ",'" & td & "',0,0,'Б-2','Офис','пр. Мира','Сидоров','','','','Other',1,1,1,20,0,1,1,1)")
        ' After the windows of the last test have closed and saved their filters.
        Dim s = Global.AlmeLia.My.MySettings.Default
        s.FilterListSmetThisYear = False : s.FilterListSmetInWork = False : s.FilterListSmetMy = False : s.FilterListSmetBlok = False
        Return m
    End Function

    ' Смета → Список смет of the main menu.
    Private Shared Function OpenList(m As frmMain) As frmListSmet
        ' The list is opened through its menu item, so the same handler runs as for a user; Single
        ' fails the test if the click opened no list or a second one.
        m.m2Smeta_List.PerformClick()
        Pump()
        Return m.MdiChildren.OfType(Of frmListSmet).Single()
    End Function

    ' The estimates the list shows, as "number/year".
    Private Shared Function Shown(l As frmListSmet) As String
        ' Rows are joined in grid order with spaces, so an empty grid gives "", which later tests
        ' compare against.
        Return String.Join(" ", l.dgvListSmet.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ID_Def").Value & "/" & r.Cells("ID_Year").Value))
    End Function

    Private Shared Sub Pick(l As frmListSmet, def As String, yr As String)
        ' Single throws when no row or several rows match, so picking a hidden estimate fails the
        ' test rather than choosing another row; setting CurrentCell makes that row the target of
        ' the menu commands.
        l.dgvListSmet.CurrentCell = l.dgvListSmet.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("ID_Def").Value & "/" & r.Cells("ID_Year").Value = def & "/" & yr).Cells(0)
    End Sub

    Private Shared Function Count(table As String, def As String, yr As String) As Integer
        ' The values are joined straight into the SQL; every caller passes digits written in the
        ' tests themselves.
        Return CInt(Scalar("SELECT COUNT(*) FROM " & table & " WHERE ID_Def=" & def & " AND ID_Year=" & yr))
    End Function

    <Fact>
    Public Sub ListShowsEstimatesAndKeepsWidths()
        Using dlg As New Dialogs()
            Dim m = Main()
            Dim l = OpenList(m)
            ' The expected order is 3/25 first, then 1/YY and 2/YY.
            Assert.Equal("3/25 1/" & YY & " 2/" & YY, Shown(l))
            Assert.Equal("Объект", l.dgvListSmet.Columns(6).HeaderText)
            ' Column 6 is the one titled Объект; its new width must be written to ListSmetCol6
            ' when the list closes and applied again when it reopens.
            l.dgvListSmet.Columns(6).Width = 173
            l.Close()
            Assert.Equal(173, Global.AlmeLia.My.MySettings.Default.ListSmetCol6)
            l = OpenList(m)
            Assert.Equal(173, l.dgvListSmet.Columns(6).Width)
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FiltersByTextFlagsAndDates()
        Using dlg As New Dialogs()
            Dim m = Main()
            Dim l = OpenList(m)
            ' Each filter is switched on, checked and switched off again, so every assertion sees
            ' one filter alone; this year keeps only the YY rows.
            l.chbThisYear.Checked = True : Assert.Equal("1/" & YY & " 2/" & YY, Shown(l)) : l.chbThisYear.Checked = False
            l.chbInWork.Checked = True : Assert.Equal("3/25", Shown(l)) : l.chbInWork.Checked = False
            l.chbOnlyMy.Checked = True : Assert.Equal("3/25 1/" & YY, Shown(l)) : l.chbOnlyMy.Checked = False
            ' The lowercase "б-" still matches Б-1 and Б-2, so the number search ignores case;
            ' "ОФ" and "иван" show the same for object and name.
            l.tbNumSmeta.Text = "б-" : Assert.Equal("1/" & YY & " 2/" & YY, Shown(l)) : l.tbNumSmeta.Text = ""
            l.tbObjectText.Text = "ОФ" : Assert.Equal("2/" & YY, Shown(l)) : l.tbObjectText.Text = ""
            l.tbFIOText.Text = "иван" : Assert.Equal("3/25", Shown(l)) : l.tbFIOText.Text = ""
            l.tbAdresText.Text = "речн" : Assert.Equal("1/" & YY, Shown(l)) : l.tbAdresText.Text = ""
            ' A start of today keeps the two estimates dated today and drops 3/25; the reset moves
            ' the start well before any row.
            l.tbDateOt.Value = Today : Assert.Equal("1/" & YY & " 2/" & YY, Shown(l)) : l.tbDateOt.Value = #1/1/2000#
            ' An end of yesterday keeps only 3/25, the one row dated before today.
            l.tbDateDo.Value = Today.AddDays(-1) : Assert.Equal("3/25", Shown(l)) : l.tbDateDo.Value = Today
            ' With every filter back at its default all three rows return, which proves each reset
            ' restored the full list.
            Assert.Equal("3/25 1/" & YY & " 2/" & YY, Shown(l))
            ' The filters and the choice of boxes are kept for the next time the list opens.
            l.chbInWork.Checked = True
            l.Close()
            ' The reopened list starts with the in-work box kept, so only 3/25, the one estimate
            ' in work, shows.
            Assert.Equal("3/25", Shown(OpenList(m)))
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ActivatingTheListKeepsItsFilters()
        Using dlg As New Dialogs()
            Dim m = Main()
            Dim l = OpenList(m)
            l.chbInWork.Checked = True
            l.m2SmetaView.PerformClick()
            Pump()
            ' The base is changed behind the open list, putting 2/YY in work.
            QueryEdit("UPDATE Customer SET [_InWork]=1 WHERE ID_Def=2", True)
            l.Activate()
            Pump()
            ' After activation the list has reread the base but kept its in-work filter: 2/YY
            ' joins 3/25, and 1/YY stays hidden.
            Assert.Equal("3/25 2/" & YY, Shown(l))
        End Using
    End Sub

    <Fact>
    Public Sub CreateAddsTheNextNumberAndOpensInputData()
        Using dlg As New Dialogs()
            Dim m = Main()
            Dim l = OpenList(m)
            l.m2SmetaCreate.PerformClick()
            Pump()
            ' The new number is 3 because this year already holds 1/YY and 2/YY; 3/25 lies in
            ' another year. It is dated today and owned by the current user.
            Dim r = Rows("SELECT * FROM Customer WHERE ID_Def=3 AND ID_Year=" & YY).Rows(0)
            Assert.Equal(Today, CDate(r("_Date")))
            Assert.Equal("Admin", r("_User"))
            Dim s = m.MdiChildren.OfType(Of frmSetSmeta).Single()
            Assert.True(s.Visible)
            Assert.Equal("3", s.lblIDSmeta.Text)
            ' A new estimate starts with the 20 of VAT that tbNDS shows.
            Assert.Equal("20", s.tbNDS.Text)
            ' Every control shows whole, the number too.
            Assert.All(s.SplitContainer1.Panel1.Controls.Cast(Of Control), Sub(c) Assert.InRange(c.Right, 0, s.SplitContainer1.Panel1.Width))
            Assert.InRange(s.lblIDSmeta.Font.Height, 0, s.lblIDSmeta.Height)
            ' Выход hides the input data; the list behind shows the new estimate.
            s.btnExit.PerformClick()
            Pump()
            ' Contains is used, not Equal, since the list keeps its other rows beside the new one.
            Assert.Contains("3/" & YY, Shown(l))
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub CopyGoesIntoTheCurrentYearWithEverything()
        Using dlg As New Dialogs()
            Dim l = OpenList(Main())
            Pick(l, "3", "25")
            l.m2SmetaCopy.PerformClick()
            Pump()
            ' The copy also takes the next free number of the current year, 3/YY, whatever the
            ' year of the source.
            Dim r = Rows("SELECT * FROM Customer WHERE ID_Def=3 AND ID_Year=" & YY).Rows(0)
            ' The number text becomes Копия; the object and the material coefficient are carried
            ' over, but the copy is not in work though the source was.
            Assert.Equal("Копия", r("_Number"))
            Assert.Equal("Дом", r("_Object"))
            Assert.Equal(1.1, r("K_Mat"))
            Assert.False(CBool(r("_InWork")))
            ' Every child table must hold as many rows for the copy as for the source.
            For Each t In {"Prod", "Part", "ProdPrm", "DefKit", "DefList", "DefLim"}
                Assert.Equal(Count(t, "3", "25"), Count(t, "3", YY))
            Next
            ' The explicit 2 keeps the loop above from passing when both counts are zero.
            Assert.Equal(2, Count("Prod", "3", YY))
            Assert.Contains("3/" & YY, Shown(l))
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesAllOfAnEstimateButNotABlockedOne()
        ' The queued answers line up with the prompts below: OK twice for the two blocked
        ' messages, then No, then Yes for the two deletes of 3/25.
        Using dlg As New Dialogs("OK", "OK", "No", "Yes")
            Dim l = OpenList(Main())
            Pick(l, "1", YY)
            l.m2SmetaDel.PerformClick()
            ' The context menu's delete reaches the same block check as the main menu's, so both
            ' show the message.
            l.cntSmetaDel.PerformClick()
            Assert.Equal({"Смета заблокирована!", "Смета заблокирована!"}, dlg.Messages)
            Pick(l, "3", "25")
            l.m2SmetaDel.PerformClick()
            ' Answered No, the estimate is still there.
            Assert.Equal(1, Count("Customer", "3", "25"))
            l.m2SmetaDel.PerformClick()
            For Each t In {"Customer", "Prod", "Part", "ProdPrm", "DefKit", "DefList", "DefLim"}
                Assert.Equal(0, Count(t, "3", "25"))
            Next
            ' Only the estimates of the current year remain.
            Assert.Equal("1/" & YY & " 2/" & YY, Shown(l))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteAllEmptiesTheBaseAndNumberingRestarts()
        Using dlg As New Dialogs("No", "Yes")
            Dim l = OpenList(Main())
            ' Answered No, the list stays as its filters show it.
            l.chbInWork.Checked = True
            ' Delete all from the context menu is answered No, and the list keeps showing what its
            ' filter allows.
            l.cntDelAllSmeta.PerformClick()
            Assert.Equal("3/25", Shown(l))
            l.chbInWork.Checked = False
            ' With the filter off, Delete all from the main menu is answered Yes and every table
            ' below must be empty.
            l.m2SmetaDelAll.PerformClick()
            For Each t In {"Customer", "Prod", "Part", "ProdPrm", "DefKit", "DefList", "DefLim"}
                Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM " & t)))
            Next
            Assert.Equal("", Shown(l))
            l.m2SmetaCreate.PerformClick()
            ' With no rows left, the numbering of the current year starts again at 1.
            Assert.Equal(1, Count("Customer", "1", YY))
        End Using
    End Sub

    <Fact>
    Public Sub CopyAndPrintDoNothingWhenTheFiltersHideEveryEstimate()
        Using dlg As New Dialogs()
            Dim l = OpenList(Main())
            ' A number text that no estimate contains hides every row, so there is no current row.
            l.tbNumSmeta.Text = "none"
            Assert.Equal("", Shown(l))
            ' Copy and both print commands are clicked from the main menu and from the context
            ' menu.
            For Each item In {l.m2SmetaCopy, l.cntSmetaCopy, l.m2Print_KP, l.cntmKPInExcel, l.m2Print_Spec, l.cntmPrint_Spec}
                item.PerformClick()
            Next
            ' Still three estimates and no messages: with no row, these commands do nothing, and
            ' do it quietly.
            Assert.Equal(3, CInt(Scalar("SELECT COUNT(*) FROM Customer")))
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    ' Смета → Вводные данные сметы on the selected estimate.
    Private Shared Function OpenInputData(l As frmListSmet) As frmSetSmeta
        Pick(l, "3", "25")
        l.m2SmetaSet.PerformClick()
        Pump()
        ' The input window is found among the main window's children because it opens as a sibling
        ' of the list, not inside it.
        Return l.MdiParent.MdiChildren.OfType(Of frmSetSmeta).Single()
    End Function

    ' Types into a box and leaves it, as the user does.
    Private Shared Sub Enter(box As Control, text As String, next_ As Control)
        ' The box is focused before the text changes and left afterwards, so the focus events run
        ' as when a user tabs away; the tests read the base right after.
        box.Focus()
        box.Text = text
        next_.Focus()
        Pump()
    End Sub

    <Fact>
    Public Sub InputDataIsSavedAndOpensTheEditor()
        Using dlg As New Dialogs()
            Dim m = Main()
            Dim s = OpenInputData(OpenList(m))
            Assert.Equal("Дом", s.tbObject.Text)
            Assert.True(s.chbInWork.Checked)
            Assert.Equal(0, s.cbSetNDS.SelectedIndex)
            Enter(s.tbObject, "Дача", s.tbAdres)
            ' A decimal comma is typed; the base must hold 1.5, which is read back below as
            ' invariant text.
            Enter(s.tbKMat, "1,5", s.tbKWork)
            Enter(s.tbNDS, "10", s.tbKdfMat)
            Enter(s.tbKdfMat, "2,25", s.tbNote)
            ' A coefficient box left empty keeps the saved value.
            Enter(s.tbKMat, "", s.tbKWork) : Enter(s.tbKdfMat, "", s.tbNote)
            ' Each box is focused before its change and focus moves on after it, so their handlers
            ' run as for a user.
            s.chbInWork.Focus() : s.chbInWork.Checked = False : s.chbBlok.Focus() : s.chbBlok.Checked = True : s.tbDate.Focus()
            s.tbDate.Value = #4/7/2025# : s.tbNote.Focus()
            s.cbSetNDS.SelectedIndex = 1
            Pump()
            Dim r = Rows("SELECT * FROM Customer WHERE ID_Def=3 AND ID_Year=25").Rows(0)
            ' The values are compared as invariant text so the check does not depend on culture:
            ' the empty entries kept K_Mat 1.5 and Kdf_Mat 2.25.
            Assert.Equal({"Дача", "1.5", "10", "2.25", "False", "True", "07.04.2025", "False"},
                         {r("_Object"), r("K_Mat"), r("_NDS"), r("Kdf_Mat"), r("_InWork"), r("_Lock"), CDate(r("_Date")).ToString("dd.MM.yyyy"), r("_VidItog")}.Select(Function(x) Convert.ToString(x, Globalization.CultureInfo.InvariantCulture)))
            ' The estimate's material coefficient also goes into its material lines, and only those.
            Assert.Equal(1.5, CDbl(Scalar("SELECT K_Def FROM DefList WHERE ID_Def=3 AND [_Tip]='m'")))
            ' The work line keeps its own 1.2.
            Assert.Equal(1.2, CDbl(Scalar("SELECT K_Def FROM DefList WHERE ID_Def=3 AND [_Tip]='w'")))
            s.btnEditSmeta.PerformClick()
            Pump()
            Dim p = m.MdiChildren.OfType(Of frmProd).Single()
            Assert.True(p.Visible)
            ' The editor's sDf and sYr name the estimate it opened.
            Assert.Equal("3/25", p.sDf & "/" & p.sYr)
            Assert.False(s.Visible)
            ' Closing the editor brings the list back, showing the changes.
            p.Close()
            Pump()
            ' The row is looked up again because the list reloads when it comes back.
            Dim row = m.MdiChildren.OfType(Of frmListSmet).Single().dgvListSmet.Rows.Cast(Of DataGridViewRow).Single(Function(x) x.Cells("ID_Def").Value & "/" & x.Cells("ID_Year").Value = "3/25")
            Assert.Equal("Дача True", row.Cells("_Object").Value & " " & row.Cells("_Lock").Value)
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub TheWindowMenuBringsTheListForwardReloaded()
        Using dlg As New Dialogs()
            Dim m = Main()
            Dim s = OpenInputData(OpenList(m))
            Enter(s.tbObject, "Дача", s.tbAdres)
            ' Окна → Список смет, the input data staying open.
            m.m1Win.ShowDropDown()
            m.m1Win.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text.EndsWith("Список смет")).PerformClick()
            Pump()
            Dim l = m.MdiChildren.OfType(Of frmListSmet).Single()
            ' The list becomes the active child while the input window stays visible, and it shows
            ' the object typed before, so it was reread.
            Assert.Same(l, m.ActiveMdiChild)
            Assert.True(s.Visible)
            Assert.Equal("Дача", l.dgvListSmet.Rows.Cast(Of DataGridViewRow).Single(Function(x) x.Cells("ID_Def").Value & "/" & x.Cells("ID_Year").Value = "3/25").Cells("_Object").Value)
        End Using
    End Sub

    Private Shared Function LimRow(s As frmSetSmeta, id As Integer) As DataGridViewRow
        ' The blank new row and rows with a null ID are skipped, so only saved limits can match.
        Return s.dgvLim.Rows.Cast(Of DataGridViewRow).Single(Function(r) Not r.IsNewRow AndAlso Not IsDBNull(r.Cells("ID_Lim").Value) AndAlso CInt(r.Cells("ID_Lim").Value) = id)
    End Function

    <Fact>
    Public Sub LimitsAreAddedSetAndDeleted()
        Using dlg As New Dialogs()
            Dim l = OpenList(Main())
            Dim s = OpenInputData(l)
            s.dgvLim.Focus()
            ' The blank last row, for a new limit, shows the combo of limits over its name.
            s.dgvLim.CurrentCell = s.dgvLim.Rows(s.dgvLim.Rows.Count - 1).Cells("_Lim")
            Pump()
            Assert.True(s.cbNameL.Visible)
            ' Choosing limit 2 in the combo must insert it into DefLim under its name.
            s.cbNameL.SelectedValue = 2
            Pump()
            Assert.Equal("Скидка", Scalar("SELECT [_Name] FROM DefLim WHERE ID_Lim=2 AND ID_Def=3 AND ID_Year=25"))
            ' The trailing empty entry is the blank new row.
            Assert.Equal("Доставка;Скидка;", String.Join(";", s.dgvLim.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells("_Lim").Value))))
            ' The new limit's quantity is current and open for typing.
            Assert.Same(LimRow(s, 2).Cells("_Qnt"), s.dgvLim.CurrentCell)
            Assert.False(s.dgvLim.ReadOnly)
            s.dgvLim.Focus()
            s.dgvLim.CurrentCell = LimRow(s, 2).Cells("_Qnt")
            s.dgvLim.BeginEdit(True)
            ' The value is typed through the editing control with a decimal comma and must be
            ' saved as -3.5.
            s.dgvLim.EditingControl.Text = "-3,5"
            s.dgvLim.EndEdit()
            Assert.Equal(-3.5, CDbl(Scalar("SELECT [_Qnt] FROM DefLim WHERE ID_Lim=2")))
            s.dgvLim.CurrentCell = LimRow(s, 2).Cells("_Tip")
            Pump()
            Assert.True(s.cbUnitL.Visible)
            ' Choosing item 1 of the units combo writes its text straight into the base.
            s.cbUnitL.SelectedIndex = 1
            Assert.Equal("р", Scalar("SELECT [_Tip] FROM DefLim WHERE ID_Lim=2"))
            ' Delete by the key, then, in the window opened again, by the grid's context menu.
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(s.dgvLim, {New KeyEventArgs(Keys.Delete)})
            ' GROUP_CONCAT lists the remaining IDs, so only limit 1 is left.
            Assert.Equal("1", Scalar("SELECT GROUP_CONCAT(ID_Lim) FROM DefLim"))
            s.Close()
            s = OpenInputData(l)
            s.dgvLim.CurrentCell = LimRow(s, 1).Cells("_Qnt")
            ' The grid must carry the limits menu as its context menu.
            Assert.Same(s.cntMenuLim, s.dgvLim.ContextMenuStrip)
            s.cntMenuDelLim.PerformClick()
            Assert.Equal(0, Count("DefLim", "3", "25"))
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub ViewShowsTheEstimateAProductAndAPart()
        Using dlg As New Dialogs()
            Dim l = OpenList(Main())
            Pick(l, "3", "25")
            l.m2SmetaView.PerformClick()
            Pump()
            Dim v = l.MdiParent.MdiChildren.OfType(Of frmViewtSmeta).Single()
            ' arts is a lambda so each call reads the grid as it stands after the node changes;
            ' the blank new row is skipped.
            Dim arts = Function() String.Join(" ", v.dgvDef.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("ID_Art").Value))
            Assert.Equal("Смета 3/25", v.tvProd.Nodes(0).Text)
            Assert.Equal("M1 W1", arts())
            ' A product node shows only its own line, here M1.
            v.tvProd.SelectedNode = v.tvProd.Nodes(0).Nodes("1- 0")
            Assert.Equal("M1", arts())
            ' Selecting the part of product 2 shows that product's W1 line.
            v.tvProd.SelectedNode = v.tvProd.Nodes(0).Nodes("2- 0").Nodes("2-1")
            Assert.Equal("Столешница", v.tvProd.SelectedNode.Text)
            Assert.Equal("W1", arts())
            ' Going back to the root shows every line of the estimate again.
            v.tvProd.SelectedNode = v.tvProd.Nodes(0)
            Assert.Equal("M1 W1", arts())
            Assert.Empty(dlg.Messages)
        End Using
    End Sub

End Class
