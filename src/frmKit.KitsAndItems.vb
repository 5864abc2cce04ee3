' Manages the kit list (dgvKit) and the items of the selected kit (dgvKitItem), saving each edit
' straight to the database through SQL built as text. Load fills the lookup lists and the kit
' table and then turns Flag on. Shown defers the restore of splitters and widths, and FormClosing
' saves them again. Entering a kit row either prepares the blank row for a new article, or lays
' the group or subgroup combo over the cell and reloads that kit's items. Selecting the first item
' fills the settings tabs with Flag off and then loads its conditions. Option Compare Text makes
' every string "=" and "<>" here ignore case, so "k" and "K" match alike.
Option Compare Text

Partial Public Class frmKit
    Inherits System.Windows.Forms.Form

    'Таблицы DataTable

#Region "Форма"

    ''' <summary>
    ''' The filter combos are filled before FillDTKit, which reads cbGrpKitFltr and cbUnGrpKitFltr
    ''' to choose its query.
    ''' </summary>
    Private Sub frmKit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GrpArtFillTree("m")
        FillcbGrpKit()
        FillcbGrpKitFltr()
        FillcbUnGrpKitFltr()
        FillcbPrm()
        FillDTKit()
        SetDGVKit()
        ' Flag is turned on only once the tables and grid are ready, so handlers that test it skip
        ' the loading steps above.
        Flag = True
        ' Value 0 is the "no filter" case that FillDTKit checks first.
        cbGrpKitFltr.SelectedValue = 0
        cbUnGrpKitFltr.SelectedValue = 0
        dgvKit.ReadOnly = True
        ' The blank new-kit row is always present, so a count above 1 means there is at least one
        ' real kit; with only that row, focus is left alone.
        If dgvKit.RowCount > 1 Then dgvKit.Focus()
        cbGrpKit.Visible = False
        cbUnGrpKit.Visible = False
        TabControl.Visible = False
    End Sub

    Private Sub frmKit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Mono raises Shown inside Show(), before frmMain maximises the form, and the maximise would
        ' rescale the restored splitters. They are restored after it, where Windows raises Shown.
        BeginInvoke(New MethodInvoker(AddressOf RestoreLayout))
    End Sub

    Private Sub RestoreLayout()
        SplitContainer1.SplitterDistance = My.Settings.SetKitSplit1
        SplitContainer2.SplitterDistance = My.Settings.SetKitSplit2
        SplitContainer3.SplitterDistance = My.Settings.SetKitSplit3
        SplitContainer4.SplitterDistance = My.Settings.SetKitSplit4
        SplitContainer5.SplitterDistance = My.Settings.SetKitSplit5


        ' Column widths are set here as well as in SetDGVKit, since they are applied after the
        ' maximise, as the Shown comment explains.
        dgvKit.Columns(0).Width = My.Settings.SetKitCol0
        dgvKit.Columns(1).Width = My.Settings.SetKitCol1
        dgvKit.Columns(2).Width = My.Settings.SetKitCol2
        dgvKit.Columns(3).Width = My.Settings.SetKitCol3
        dgvKit.Columns(4).Width = My.Settings.SetKitCol4

        ' The description column fills the panel minus 104 pixels; a panel 500 wide gives a column
        ' 396 wide.
        dgvWorkMat.Columns(1).Width = SplitContainer3.Width - 104

        ' Repeats the yellow marking of sub-kits from SetDGVKitItem.
        If dgvKitItem.Rows.Count > 0 Then
            For r As Integer = 0 To dgvKitItem.Rows.Count - 1
                If dgvKitItem.Rows(r).Cells("_Tip").Value = "k" Then
                    dgvKitItem.Rows(r).DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next
        End If

        ' Item widths are applied only when the grid has rows, which here implies its columns were
        ' generated by FillDTKitItem.
        If dgvKitItem.Rows.Count > 0 Then
            dgvKitItem.Columns(1).Width = My.Settings.SetKitItemCol1
            dgvKitItem.Columns(4).Width = My.Settings.SetKitItemCol4
            dgvKitItem.Columns(5).Width = My.Settings.SetKitItemCol5
            dgvKitItem.Columns(6).Width = My.Settings.SetKitItemCol6
            dgvKitItem.Columns(7).Width = My.Settings.SetKitItemCol7
        End If
    End Sub

    ''' <summary>
    ''' Saves layout in a fixed order: splitters and kit widths always, item widths only if the item
    ''' grid has its 8 columns, and condition widths only after that.
    ''' </summary>
    Private Sub frmKit_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.SetKitSplit1 = SplitContainer1.SplitterDistance
        My.Settings.SetKitSplit2 = SplitContainer2.SplitterDistance
        My.Settings.SetKitSplit3 = SplitContainer3.SplitterDistance
        My.Settings.SetKitSplit4 = SplitContainer4.SplitterDistance
        My.Settings.SetKitSplit5 = SplitContainer5.SplitterDistance

        My.Settings.SetKitCol0 = dgvKit.Columns(0).Width
        My.Settings.SetKitCol1 = dgvKit.Columns(1).Width
        My.Settings.SetKitCol2 = dgvKit.Columns(2).Width
        My.Settings.SetKitCol3 = dgvKit.Columns(3).Width
        My.Settings.SetKitCol4 = dgvKit.Columns(4).Width

        ' dgvKitItem has columns once a kit's items have been loaded (FillDTKitItem), even with none.
        If dgvKitItem.ColumnCount < 8 Then Exit Sub

        My.Settings.SetKitItemCol1 = dgvKitItem.Columns(1).Width
        My.Settings.SetKitItemCol4 = dgvKitItem.Columns(4).Width
        My.Settings.SetKitItemCol5 = dgvKitItem.Columns(5).Width
        My.Settings.SetKitItemCol6 = dgvKitItem.Columns(6).Width
        My.Settings.SetKitItemCol7 = dgvKitItem.Columns(7).Width

        ' dgvPrm has columns only once an item's conditions have been loaded (fillDTPrm).
        If dgvPrm.ColumnCount < 7 Then Exit Sub
        ' Reached only when both column checks passed, so an item grid with fewer than 8 columns
        ' also leaves these widths unsaved.
        My.Settings.SetKitPrmCol5 = dgvPrm.Columns(5).Width
        My.Settings.SetKitPrmCol6 = dgvPrm.Columns(6).Width
    End Sub

    ''' <summary>
    ''' Resets the three flags to False and drops the references to every table the form used.
    ''' </summary>
    Private Sub frmKit_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Flag = False
        flgNewRowKit = False
        flgNewRowPrm = False

        DT_Art = Nothing
        DT_Unit = Nothing
        DT_Grp = Nothing
        DT_UnGrp = Nothing

        DT_Kit = Nothing
        DT_KitGrp = Nothing
        DT_KitUnGrp = Nothing
        DT_KitItem = Nothing

        DT_Prm = Nothing
        DT_PrmItem = Nothing
        DT_ValPrm = Nothing

        DTf_KitGrp = Nothing
        DTf_KitUnGrp = Nothing

        DT_SubKit = Nothing
        DT_SubKitGrp = Nothing
        DT_SubKitUnGrp = Nothing

    End Sub

    ''' <summary>
    ''' The kit grid keeps 100 pixels free below it in panel 1; a panel 400 high gives a grid 300
    ''' high. The parameter combos float over cells and would be misplaced, so they are hidden.
    ''' </summary>
    Private Sub SplitContainer5_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainer5.SplitterMoved
        If Flag Then
            dgvKit.Height = SplitContainer5.Panel1.Height - 100
            cbParam.Visible = False
            cbPrmVal.Visible = False
        End If
    End Sub

#End Region

#Region "dgvKit"

    ''' <summary>
    ''' Cancelling the edit puts the cell back to its previous value instead of letting the grid
    ''' raise its default error dialog.
    ''' </summary>
    Private Sub dgvKit_DataError(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvKit.DataError
        dgvKit.CancelEdit()
    End Sub

    Private Sub dgvKit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvKit.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every cell change in the kit grid, including those caused by rebinding. The
    ''' parameter combos are hidden first because they belong to the previous position.
    ''' </summary>
    Private Sub dgvKit_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKit.CellEnter
        cbParam.Visible = False
        cbPrmVal.Visible = False

        ' On the new row only the article column can be edited, so a kit is always created from
        ' its article. The new row is the blank row FillDTKit adds, the one without an article
        ' (DBNull, or "" once Mono has left a cleared cell there).
        flgNewRowKit = Convert.ToString(dgvKit.CurrentRow.Cells("ID_Kit").Value) = ""
        If flgNewRowKit Then
            If dgvKit.CurrentCell.ColumnIndex <> 0 Then
                dgvKit.ReadOnly = True
            Else
                dgvKit.ReadOnly = False
            End If
            oldVarKit = ""
            cbGrpKit.Visible = False
            cbUnGrpKit.Visible = False

            DT_KitItem.Clear()
            DT_PrmItem.Clear()
        Else
            dgvKit.ReadOnly = True
            ' Holds the value before editing; CellEndEdit compares against it, and for column 0 it
            ' is the old article used as the key of the rename.
            oldVarKit = dgvKit.CurrentCell.Value

            ' Cell changes made by code while the form lacks focus or while Flag is off skip the
            ' overlay and the item reload below.
            If ContainsFocus AndAlso Flag Then


                ' Flag is off while the combo's text is set from the row, the same pattern
                ' dgvKitItem_CellEnter uses for the tabs.
                Flag = False
                cbGrpKit.Text = dgvKit.CurrentRow.Cells("_Grp").Value
                Flag = True
                If dgvKit.CurrentCell.ColumnIndex = 2 Then
                    cbGrpKit.Width = dgvKit.Columns("_Grp").Width - 1

                    ' The combo's left edge is the right edge of columns 0 and 1 plus the row
                    ' headers; widths 100 and 200 with a header of 20 put it at x = 320.
                    Dim x As UInteger = CUInt(dgvKit.Columns(0).Width + dgvKit.Columns(1).Width + dgvKit.RowHeadersWidth)

                    ' Row offset from the first visible row times the row height, plus the header
                    ' and the grid's top; row 7, first visible 3, height 22, header 25, top 10
                    ' gives y = 123.
                    Dim y As UInteger = CUInt((dgvKit.CurrentCellAddress.Y - dgvKit.FirstDisplayedScrollingRowIndex) * dgvKit.CurrentRow.Height + dgvKit.ColumnHeadersHeight + dgvKit.Top)
                    cbGrpKit.Top = y
                    cbGrpKit.Left = x

                    cbUnGrpKit.Visible = False

                    Flag = False
                    cbGrpKit.Text = dgvKit.CurrentRow.Cells("_Grp").Value
                    Flag = True

                    cbGrpKit.Visible = True
                ElseIf dgvKit.CurrentCell.ColumnIndex = 3 Then
                    cbUnGrpKit.Width = dgvKit.Columns("_UnGrp").Width - 1

                    Dim x As UInteger = CUInt(dgvKit.Columns(0).Width + dgvKit.Columns(1).Width + dgvKit.Columns(2).Width + dgvKit.RowHeadersWidth)

                    Dim y As UInteger = CUInt((dgvKit.CurrentCellAddress.Y - dgvKit.FirstDisplayedScrollingRowIndex) * dgvKit.CurrentRow.Height + dgvKit.ColumnHeadersHeight + dgvKit.Top)
                    cbUnGrpKit.Top = y
                    cbUnGrpKit.Left = x

                    cbGrpKit.Visible = False

                    ' The subgroup list is refilled each time, before its text is set from the
                    ' row.
                    FillcbUnGrpKit()

                    Flag = False
                    cbUnGrpKit.Text = dgvKit.CurrentRow.Cells("_UnGrp").Value
                    Flag = True

                    cbUnGrpKit.Visible = True
                ElseIf dgvKit.CurrentCell.ColumnIndex = 0 Or dgvKit.CurrentCell.ColumnIndex = 1 Or dgvKit.CurrentCell.ColumnIndex = 4 Then
                    dgvKit.ReadOnly = False
                    cbGrpKit.Visible = False
                    cbUnGrpKit.Visible = False
                Else
                    dgvKit.ReadOnly = True
                    cbGrpKit.Visible = False
                    cbUnGrpKit.Visible = False
                End If

                ' nRowKit records the row last entered (-1 before any). Every branch reloads the
                ' items, so re-entering the same row also refreshes them.
                If nRowKit = -1 Then
                    nRowKit = dgvKit.CurrentRow.Index

                    FillDTKitItem()
                    SetDGVKitItem()
                ElseIf nRowKit <> dgvKit.CurrentRow.Index Then
                    nRowKit = dgvKit.CurrentRow.Index

                    FillDTKitItem()
                    SetDGVKitItem()
                Else
                    FillDTKitItem()
                    SetDGVKitItem()
                End If

                ' A kit marked for calculation shows the settings tabs; otherwise they are hidden.
                If dgvKit.CurrentRow.Cells("_CalcBy").Value Then
                    TabControl.Visible = True
                Else
                    TabControl.Visible = False
                End If

                ' Making the first item current raises dgvKitItem_CellEnter, which fills the tabs
                ' and the conditions. With no items, the old conditions are cleared instead.
                If dgvKitItem.Rows.Count > 0 Then
                    dgvKitItem.CurrentCell = dgvKitItem.Rows(0).Cells("_Name")
                Else
                    DT_PrmItem.Clear()
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Group and subgroup are saved by their combos, so their cells are skipped here.
    ''' </summary>
    Private Sub dgvKit_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKit.CellEndEdit
        If dgvKit.CurrentCell.ColumnIndex = 2 Or dgvKit.CurrentCell.ColumnIndex = 3 Then Exit Sub
        If flgNewRowKit Then
            If Not IsNothing(dgvKit.CurrentCell.Value) Then
                If Convert.ToString(dgvKit.CurrentCell.Value) = "" Then
                    ' Nothing typed (DBNull, or "" under Mono): the blank row stays for the next
                    ' kit.
                Else
                    ' An article already in use is cleared from the blank row, so no second kit
                    ' with that article is inserted.
                    If ExistArt(dgvKit.CurrentCell.Value) Then
                        MsgBox("Такой артикул уже есть!", vbInformation)
                        dgvKit.CurrentCell.Value = DBNull.Value
                        dgvKit.ReadOnly = True
                        ' After the duplicate article is cleared from the blank row, moving up then
                        ' down re-enters it so CellEnter runs again.
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{DOWN}")
                    Else
                        ' Doubling quotes keeps the text inside the SQL literal; an article 12'A
                        ' is sent as '12''A'.
                        If QueryEdit("INSERT INTO Kit VALUES ('" & Replace(dgvKit.CurrentCell.Value, "'", "''") & "', '', 'False', 0, 0)", True) Then
                            ' After the insert succeeds, the row's other cells are filled locally
                            ' with the same defaults, so the kit table is not reloaded.
                            flgNewRowKit = False
                            dgvKit.CurrentRow.Cells("_Name").Value = ""
                            dgvKit.CurrentRow.Cells("_Grp").Value = "-"
                            dgvKit.CurrentRow.Cells("_UnGrp").Value = "-"
                            dgvKit.CurrentRow.Cells("_CalcBy").Value = False
                            ' A new blank row takes the next kit.
                            DT_Kit.Rows.Add()
                        End If
                    End If
                End If
            End If
        Else
            ' A cleared cell (DBNull, or "" under Mono) is not saved. The previous value is put
            ' back instead.
            If Convert.ToString(dgvKit.CurrentCell.Value) = "" Then
                dgvKit.CurrentCell.Value = oldVarKit
            Else
                ' Under Option Compare Text, a change of case only, such as "ab" to "AB", counts
                ' as no change and is not saved.
                If dgvKit.CurrentCell.Value.ToString <> oldVarKit Then
                    If Not IsNothing(dgvKit.CurrentCell.Value) Then
                        Dim ID_Kit As String
                        ' For column 0 the ID_Kit cell already holds the new text, so the key for
                        ' the update comes from oldVarKit.
                        If dgvKit.CurrentCell.ColumnIndex <> 0 Then
                            ID_Kit = dgvKit.CurrentRow.Cells("ID_Kit").Value
                        Else
                            ID_Kit = oldVarKit
                        End If
                        Select Case dgvKit.CurrentCell.ColumnIndex
                            Case 0
                                ' Renaming to an article that already exists puts the old article
                                ' back without touching the database.
                                If ExistArt(dgvKit.CurrentCell.Value) Then
                                    MsgBox("Такой артикул уже есть!", vbInformation)
                                    dgvKit.CurrentCell.Value = oldVarKit

                                Else
                                    If QueryEdit("UPDATE Kit SET [ID_Kit]='" & Replace(dgvKit.CurrentCell.Value, "'", "''") & _
                                                 "' WHERE [ID_Kit]='" & Replace(oldVarKit, "'", "''") & "'", True) Then

                                    Else
                                        ' If the rename fails the cell goes back to ID_Kit, which
                                        ' here is the old article.
                                        dgvKit.CurrentCell.Value = ID_Kit
                                    End If
                                End If
                            Case 1
                                QueryEdit("UPDATE Kit SET [_Name]='" & Replace(dgvKit.CurrentCell.Value, "'", "''") & "' WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "'", True)
                            Case 4
                                ' The Boolean cell is concatenated as its text, True or False,
                                ' matching the 'False' written by the insert.
                                If QueryEdit("UPDATE Kit SET [_CalcBy]='" & dgvKit.CurrentCell.Value & "' WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "'", True) Then
                                    If dgvKit.CurrentRow.Cells("_CalcBy").Value Then
                                        TabControl.Visible = True
                                    Else
                                        TabControl.Visible = False
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub dgvKit_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvKit.ColumnWidthChanged
        cbGrpKit.Visible = False
        cbUnGrpKit.Visible = False
    End Sub

    Private Sub dgvKit_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvKit.Scroll
        cbGrpKit.Visible = False
        cbUnGrpKit.Visible = False
    End Sub

    ''' <summary>
    ''' Ignored on the blank row, which has no kit to delete.
    ''' </summary>
    Private Sub dgvKit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvKit.KeyUp
        If flgNewRowKit Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            ' Deletes the kit's DefKit rows, then its parameters and its item list, and the kit
            ' itself last; the first failing step stops the chain.
            If MsgBox("Удалить набор '" & dgvKit.CurrentRow.Cells(1).Value.ToString & "'", vbYesNo) = vbYes Then
                Dim artKit As String
                artKit = dgvKit.CurrentRow.Cells("ID_Kit").Value
                artKit = Replace(artKit, "'", "''")

                If Not QueryEdit("DELETE FROM DefKit WHERE [ID_Art]='" & artKit & "'", True) Then Exit Sub

                If Not QueryEdit("DELETE FROM KitParam WHERE [ID_Kit]='" & artKit & "'", False) Then Exit Sub
                If Not QueryEdit("DELETE FROM KitList WHERE [ID_Kit]='" & artKit & "'", False) Then Exit Sub


                If Not QueryEdit("DELETE FROM Kit WHERE [ID_Kit]='" & artKit & "'", True) Then Exit Sub
            End If
            ' The list is reloaded even when the answer is No.
            FillDTKit()
        End If
    End Sub

    ''' <summary>
    ''' Chooses one of three queries: group 0 lists every kit; a group with subgroup 0 filters by
    ''' group; both set filter by both.
    ''' </summary>
    Private Sub FillDTKit()
        Dim strSQL As String

        If cbGrpKitFltr.SelectedValue = 0 Then
            strSQL = "SELECT DISTINCT k.ID_Kit, k._Name, g._Grp, ug._UnGrp, k._CalcBy" & _
                     " FROM Kit AS k INNER JOIN Grp AS g ON g.ID_Grp=k.ID_Grp INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=k.ID_UnGrp "
        Else

            ' Str puts a leading space before a positive number, which Trim removes; 5 becomes "
            ' 5" and then "5".
            Dim strGrp As String = Trim(Str(cbGrpKitFltr.SelectedValue))

            If cbUnGrpKitFltr.SelectedValue = 0 Then
                strSQL = "SELECT DISTINCT k.ID_Kit, k._Name, g._Grp, ug._UnGrp, k._CalcBy" & _
                         " FROM Kit AS k INNER JOIN Grp AS g ON g.ID_Grp=k.ID_Grp INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=k.ID_UnGrp WHERE k.ID_Grp=" & strGrp
            Else
                Dim strUnGrp As String = Trim(Str(cbUnGrpKitFltr.SelectedValue))

                strSQL = "SELECT DISTINCT k.ID_Kit, k._Name, g._Grp, ug._UnGrp, k._CalcBy" & _
                         " FROM Kit AS k INNER JOIN Grp AS g ON g.ID_Grp=k.ID_Grp INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=k.ID_UnGrp WHERE k.ID_Grp=" & strGrp & " AND k.ID_UnGrp=" & strUnGrp
            End If
        End If
        ' The table is rebound only when the query succeeds; otherwise the grid keeps its previous
        ' rows.
        If QueryDT(strSQL, DT_Kit, True) Then
            ' Mono's grid loses or doubles the rows it adds to a bound table itself, so the row for
            ' a new kit is a blank row of the table, as FillcbPrm adds its blank choice.
            DT_Kit.Rows.Add()
            dgvKit.DataSource = DT_Kit
            cbGrpKit.Visible = False
            cbUnGrpKit.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Needs the five columns from FillDTKit's binding, in its SELECT order: article, name, group,
    ''' subgroup, calculation.
    ''' </summary>
    Private Sub SetDGVKit()
        dgvKit.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        With dgvKit

            .Columns(0).HeaderText = "Артикул"
            .Columns(0).Width = My.Settings.SetKitCol0

            .Columns(1).HeaderText = "Наименование"
            .Columns(1).Width = My.Settings.SetKitCol1

            .Columns(2).HeaderText = "Группа"
            .Columns(2).Width = My.Settings.SetKitCol2
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

            .Columns(3).HeaderText = "Подгруппа"
            .Columns(3).Width = My.Settings.SetKitCol3
            .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable

            .Columns(4).HeaderText = "Расчет"
            .Columns(4).Width = My.Settings.SetKitCol4
            .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable

        End With
        cbGrpKit.Visible = False
        cbUnGrpKit.Visible = False
    End Sub

    ''' <summary>
    ''' Context-menu form of the Delete key, with the same chain of deletes. Here the list is
    ''' reloaded only if the kit row itself was deleted.
    ''' </summary>
    Private Sub cntMenuDelKit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuDelKit.Click
        If flgNewRowKit OrElse IsNothing(dgvKit.CurrentRow) Then Exit Sub
        If MsgBox("Удалить набор '" & dgvKit.CurrentRow.Cells("_Name").Value.ToString & "'", vbYesNo) = vbYes Then
            Dim artKit As String
            artKit = dgvKit.CurrentRow.Cells("ID_Kit").Value
            artKit = Replace(artKit, "'", "''")

            If Not QueryEdit("DELETE FROM DefKit WHERE [ID_Art]='" & artKit & "'", True) Then Exit Sub

            If Not QueryEdit("DELETE FROM KitParam WHERE [ID_Kit]='" & artKit & "'", False) Then Exit Sub
            If Not QueryEdit("DELETE FROM KitList WHERE [ID_Kit]='" & artKit & "'", False) Then Exit Sub


            If QueryEdit("DELETE FROM Kit WHERE [ID_Kit]='" & artKit & "'", True) Then
                FillDTKit()
            End If
        End If
    End Sub

#End Region

#Region "dgvKitItem"

    ''' <summary>
    ''' The items of the current kit, in the column order CalcKit reads (frmProd.ParametersAndKits.vb): articles
    ''' take name and unit from Art, sub-kits their name from Kit and an empty unit.
    ''' </summary>
    Private Sub FillDTKitItem()
        ' Column order is fixed by the SELECT. Index 3 is _Tip, index 4 the name, index 5 the
        ' unit, and indexes 6 and 7 quantity and factor, which SetDGVKitItem relies on.
        Dim ID_Kit As String = SqlStr(dgvKit.CurrentRow.Cells("ID_Kit").Value)
        ' The first SELECT takes items joined to Art, and the second items whose ID_Art is a kit.
        ' UNION without ALL also drops identical rows.
        If QueryDT("SELECT k.ID_Kit,k.ID_Art,k.ID_Item,k._Tip,a._Name,a._Unit,k._Qnt,k._Kf,k._CalcAs,k._CalcBy,k._Step,k._Cut," & _
                   "k._Bm,k._minH,k._maxH,k._minB,k._maxB,k._minL,k._maxL,k._Glu,k._StepH,k._StepB,k._StepL,k._PlusB,k._LKM,k._Curve,k._P,k._S " & _
                   "FROM KitList as k INNER JOIN Art as a ON a.ID_Art=k.ID_Art WHERE k.ID_Kit='" & ID_Kit & "' " & _
                   "UNION SELECT k.ID_Kit,k.ID_Art,k.ID_Item,k._Tip,a._Name,'',k._Qnt,k._Kf,k._CalcAs,k._CalcBy,k._Step,k._Cut,k._Bm,k._minH,k._maxH,k._minB,k._maxB," & _
                   "k._minL,k._maxL,k._Glu,k._StepH,k._StepB,k._StepL,k._PlusB,k._LKM,k._Curve,k._P,k._S FROM KitList as k INNER JOIN Kit as a ON a.ID_Kit=k.ID_Art WHERE k.ID_Kit='" & ID_Kit & "'", DT_KitItem, True) Then
            dgvKitItem.DataSource = DT_KitItem
            ' The tabs set the current item, so they are off while the kit has none.
            TabControl.Enabled = DT_KitItem.Rows.Count > 0
        End If
    End Sub

    ''' <summary>
    ''' Shows article (1), name (4), unit (5), quantity (6) and factor (7); only the last two can be
    ''' edited. The keys, the type and the calculation settings (8-27, edited on the tabs) are hidden.
    ''' </summary>
    Private Sub SetDGVKitItem()
        dgvKitItem.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        With dgvKitItem
            ' The saved widths go on once, to the columns just generated by the first binding (column
            ' 0 still visible); later reloads keep the widths the user has set since.
            If .Columns(0).Visible Then .Columns(1).Width = My.Settings.SetKitItemCol1 : .Columns(4).Width = My.Settings.SetKitItemCol4 : .Columns(5).Width = My.Settings.SetKitItemCol5 : .Columns(6).Width = My.Settings.SetKitItemCol6 : .Columns(7).Width = My.Settings.SetKitItemCol7
            For i As Integer = 0 To .ColumnCount - 1
                ' Column 1 and columns 4 to 7 are shown, so i = 5 is visible and i = 8 hidden.
                ' Hiding column 0 here is what the width check above uses to detect later reloads.
                .Columns(i).Visible = (i = 1 Or (i >= 4 And i <= 7))
                ' Every column except 6 and 7 is read-only.
                .Columns(i).ReadOnly = (i <> 6 And i <> 7)
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            .Columns(1).HeaderText = "Артикул"
            .Columns(4).HeaderText = "Наименование"
            .Columns(5).HeaderText = "Ед.изм."
            .Columns(6).HeaderText = "Кол-во"
            .Columns(7).HeaderText = "Коэф."
            ' Sub-kits are drawn on a yellow background.
            For Each r As DataGridViewRow In .Rows
                If r.Cells("_Tip").Value = "k" Then r.DefaultCellStyle.BackColor = Color.Yellow
            Next
        End With
    End Sub

    Private Sub dgvKitItem_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKitItem.CellEnter
        cbParam.Visible = False
        cbPrmVal.Visible = False
        ' Value.ToString turns DBNull into "", the same form CellEndEdit tests for a cleared cell.
        oldVarItem = dgvKitItem.CurrentCell.Value.ToString
        ' The item's settings are put on the tabs with Flag off, so the savers in frmKit.ItemSettings.vb do not
        ' write them back; Flag then returns to what it was.
        Dim r As DataGridViewRow = dgvKitItem.CurrentRow, oldFlag As Boolean = Flag
        ' The stored _Glu and _LKM numbers are used as indexes into these arrays, so the button
        ' order must follow the stored codes; _LKM 7 checks rbLkmС.
        Dim rbGlu() As RadioButton = {rbGlu0, rbGlu1, rbGlu2, rbGlu3, rbGlu4}
        Dim rbLkm() As RadioButton = {rbLkmNo, rbLkm1, rbLkm2, rbLkm3, rbLkm4, rbLkm5, rbLkm6, rbLkmС, rbLkmP, rbLkmS}
        Flag = False
        cbCalcAs.Text = r.Cells("_CalcAs").Value.ToString : cbCalcBy.Text = r.Cells("_CalcBy").Value.ToString
        ' The radio buttons go first, since their handlers zero the boxes they disable.
        rbGlu(r.Cells("_Glu").Value).Checked = True : rbLkm(r.Cells("_LKM").Value).Checked = True
        tbStep.Text = r.Cells("_Step").Value.ToString : tbCut.Text = r.Cells("_Cut").Value.ToString : tbBm.Text = r.Cells("_Bm").Value.ToString
        tbHmin.Text = r.Cells("_minH").Value.ToString : tbHmax.Text = r.Cells("_maxH").Value.ToString
        tbBmin.Text = r.Cells("_minB").Value.ToString : tbBmax.Text = r.Cells("_maxB").Value.ToString
        tbLmin.Text = r.Cells("_minL").Value.ToString : tbLmax.Text = r.Cells("_maxL").Value.ToString
        tbStepH.Text = r.Cells("_StepH").Value.ToString : tbStepB.Text = r.Cells("_StepB").Value.ToString : tbStepL.Text = r.Cells("_StepL").Value.ToString
        tbPlusB.Text = r.Cells("_PlusB").Value.ToString : tbCurve.Text = r.Cells("_Curve").Value.ToString
        tbP.Text = r.Cells("_P").Value.ToString : tbS.Text = r.Cells("_S").Value.ToString
        Flag = oldFlag
        ' The conditions are loaded after Flag is restored, for the item just made current.
        fillDTPrm()
        SetDGVParam()
    End Sub

    ''' <summary>
    ''' Only _Qnt and _Kf can be edited (SetDGVKitItem). A cleared cell gets its old value back.
    ''' </summary>
    Private Sub dgvKitItem_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKitItem.CellEndEdit
        ' Both sides are compared as strings, so 1,5 typed over 1,5 saves nothing. The column name
        ' tells SaveInBaseNumberKitList which field to write.
        If Convert.ToString(dgvKitItem.CurrentCell.Value) = "" Then
            dgvKitItem.CurrentCell.Value = oldVarItem
        ElseIf dgvKitItem.CurrentCell.Value.ToString <> oldVarItem Then
            ' Str writes "." whatever the culture, so 1,5 typed in the cell goes into the SQL as 1.5.
            SaveInBaseNumberKitList(dgvKitItem.Columns(e.ColumnIndex).Name, Trim(Str(CDbl(dgvKitItem.CurrentCell.Value))))
        End If
    End Sub

    ''' <summary>
    ''' The quantity and factor cells take digits and one comma, through the filter of tbS. The grid
    ''' reuses its editing box, so the filter is attached once.
    ''' </summary>
    Private Sub dgvKitItem_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvKitItem.EditingControlShowing
        ' Removing first prevents a second attachment when the box is reused; removing a handler
        ' that is not attached does nothing. Only columns 6 and 7 open an editor, so only they get
        ' the filter.
        RemoveHandler e.Control.KeyPress, AddressOf tbS_KeyPress
        AddHandler e.Control.KeyPress, AddressOf tbS_KeyPress
    End Sub

#End Region

End Class
