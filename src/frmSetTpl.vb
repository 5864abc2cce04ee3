' Lets the user browse, filter and edit templates (Tpl rows) in a grid, and manage their groups
' (Grp, type 't') and subgroups (UnGrp). Two filter combos (cbGrpFlt, cbUnGrpFlt) choose which SQL
' TplFillDT runs to fill dgvTpl, and cbUnGrpFlt's list depends on cbGrpFlt's value. Group and
' subgroup cells are edited through combos (cbGrp, cbUnGrp) laid over the current cell; each
' choice is written at once with QueryEdit and echoed into the grid. The shared Flag gates every
' selection handler, and it is lowered around programmatic list reloads and selections so they
' don't write or refill. Option Compare Text makes the string comparisons case-insensitive.
Option Compare Text

Public Class frmSetTpl

    ''' <summary>
    ''' Grid source; it is reassigned by TplFillDT on each refill.
    ''' </summary>
    Dim DT_Tpl As New DataTable
    ''' <summary>
    ''' Lists for the overlay combos; DT_Grp is also reused by btnAddGrpT to read every Grp row for
    ''' NewID.
    ''' </summary>
    Dim DT_Grp As New DataTable, DT_UnGrp As New DataTable
    ''' <summary>
    ''' Lists for the filter combos; their first row is relabelled "Все" in memory only.
    ''' </summary>
    Dim DTf_Grp As New DataTable, DTf_UnGrp As New DataTable

    ''' <summary>
    ''' False until Load has filled everything, and lowered while code changes a combo so its
    ''' handlers skip writing.
    ''' </summary>
    Dim Flag As Boolean = False
    Dim oldVar As String

    Private Sub frmSetTpl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Order matters: FillUnGrpFlt reads cbGrpFlt.SelectedValue, TplFillDT reads both filter
        ' texts, and SetDGVTpl needs the columns the grid gets from DT_Tpl.
        FillGrp()
        FillGrpFlt()
        FillUnGrpFlt()
        TplFillDT()
        SetDGVTpl()

        Flag = True
        ' Flag is already True, so if these change the selection, the filter handlers run and
        ' refill the lists and grid.
        cbGrpFlt.SelectedValue = 0
        cbUnGrpFlt.SelectedValue = 0
        Me.WindowState = FormWindowState.Maximized
        If dgvTpl.RowCount > 1 Then dgvTpl.Focus()
        cbGrp.Visible = False : cbUnGrp.Visible = False

    End Sub

    Private Sub frmSetTpl_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Restores the widths saved in FormClosing; column 0 is the hidden ID, so only columns 1
        ' to 3 are kept.
        Me.dgvTpl.Columns(1).Width = My.Settings.SetTplWidthCol1
        Me.dgvTpl.Columns(2).Width = My.Settings.SetTplWidthCol2
        Me.dgvTpl.Columns(3).Width = My.Settings.SetTplWidthCol3
    End Sub

    Private Sub frmSetTpl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.SetTplWidthCol1 = Me.dgvTpl.Columns(1).Width
        My.Settings.SetTplWidthCol2 = Me.dgvTpl.Columns(2).Width
        My.Settings.SetTplWidthCol3 = Me.dgvTpl.Columns(3).Width
    End Sub

    Private Sub frmSetTpl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Flag = False
        DT_Tpl = Nothing : DT_Grp = Nothing : DT_UnGrp = Nothing
        DTf_Grp = Nothing : DTf_UnGrp = Nothing
    End Sub

    Private Sub frmSetTpl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The grid height follows the form, leaving 140 px for the controls around it.
        dgvTpl.Height = Me.Height - 140
    End Sub
    Private Sub dgvTpl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvTpl.KeyDown
        ' Enter is swallowed so it does not move the current cell to the next row.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub

    Private Sub dgvTpl_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTpl.CellEnter

        ' Runs only while the user works in the grid; cell changes made by refills or code before
        ' Load completes don't place the combos.
        If Me.ContainsFocus AndAlso Me.dgvTpl.ContainsFocus AndAlso Flag Then

            Dim locY, locX As UInteger

            If Me.dgvTpl.CurrentCell.ColumnIndex = 2 Then

                ' The combo is placed from the column widths, which works because column 0 is
                ' hidden and is not counted in locX.
                Me.cbGrp.Width = Me.dgvTpl.Columns("_Grp").Width - 1

                locX = Me.dgvTpl.Columns(1).Width + Me.dgvTpl.RowHeadersWidth + 1

                ' Row offset on screen times row height, below the headers; e.g. row 5 with first
                ' shown row 2, height 22, header 23 and grid top 40 gives 3*22+23+40+1 = 130. This
                ' assumes all rows share one height.
                locY = (Me.dgvTpl.CurrentCellAddress.Y - dgvTpl.FirstDisplayedScrollingRowIndex) _
                       * Me.dgvTpl.CurrentRow.Height + Me.dgvTpl.ColumnHeadersHeight + Me.dgvTpl.Top + 1

                Me.cbGrp.Top = locY
                Me.cbGrp.Left = locX

                Me.cbUnGrp.Visible = False

                ' Flag is lowered so that setting the text does not trigger
                ' cbGrp_SelectedIndexChanged, which would write to Tpl.
                ' A group that is not in the list ("-") leaves none selected (Mono's Text keeps the
                ' selection), so any group can then be chosen.
                Flag = False
                Me.cbGrp.SelectedIndex = Me.cbGrp.FindStringExact(Me.dgvTpl.CurrentRow.Cells("_Grp").Value.ToString)
                Flag = True
                Me.cbGrp.Visible = True

            ElseIf Me.dgvTpl.CurrentCell.ColumnIndex = 3 Then

                ' Same placement as the group combo, one column further right.
                Me.cbUnGrp.Width = Me.dgvTpl.Columns("_UnGrp").Width - 1

                locX = Me.dgvTpl.Columns(1).Width + Me.dgvTpl.Columns(2).Width + Me.dgvTpl.RowHeadersWidth + 1

                locY = (Me.dgvTpl.CurrentCellAddress.Y - Me.dgvTpl.FirstDisplayedScrollingRowIndex) _
                       * Me.dgvTpl.CurrentRow.Height + Me.dgvTpl.ColumnHeadersHeight + Me.dgvTpl.Top + 1

                Me.cbUnGrp.Top = locY
                Me.cbUnGrp.Left = locX

                Me.cbGrp.Visible = False

                ' The subgroup list is loaded for the row's own group.
                FillUnGrp()

                Flag = False
                Me.cbUnGrp.Text = Me.dgvTpl.CurrentRow.Cells("_UnGrp").Value
                Flag = True
                Me.cbUnGrp.Visible = True

            ElseIf Me.dgvTpl.CurrentCell.ColumnIndex = 1 Then 'Обычные колонки

                ' Only the name column is typed into; edits end in dgvTpl_CellEndEdit.
                Me.dgvTpl.ReadOnly = False : Me.cbGrp.Visible = False : Me.cbUnGrp.Visible = False

            Else

                Me.dgvTpl.ReadOnly = True : Me.cbGrp.Visible = False : Me.cbUnGrp.Visible = False

            End If

        End If

    End Sub

    Private Sub dgvTpl_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTpl.CellEndEdit

        ' Group and subgroup are written by the combo handlers, so only other columns are saved
        ' here.
        If Not (dgvTpl.CurrentCell.ColumnIndex = 2 Or dgvTpl.CurrentCell.ColumnIndex = 3) Then

            If (Me.dgvTpl.CurrentCell.Value.ToString <> oldVar) Then

                If Not (IsNothing(Me.dgvTpl.CurrentCell.Value)) Then


                    Dim ID_Tpl As String = Me.dgvTpl.CurrentRow.Cells("ID_Tpl").Value

                    'Наименование
                    If Me.dgvTpl.CurrentCell.ColumnIndex = 1 Then
                        ' Quotes in the name are doubled so the name stays one SQL string literal;
                        ' only column 1 is saved.
                        QueryEdit("UPDATE Tpl SET [_Name]='" + Replace(Me.dgvTpl.CurrentCell.Value.ToString, "'", "''") + "' WHERE [ID_Tpl]='" + ID_Tpl + "'", True)

                    End If

                End If

            End If

        End If

    End Sub

    Private Sub dgvTpl_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvTpl.ColumnWidthChanged
        If Flag Then

            ' The overlay combos would no longer match the resized cells, so they are hidden until
            ' a cell is entered again.
            cbGrp.Visible = False : cbUnGrp.Visible = False

            ' Minimum form width is the visible columns plus row headers and 40 px, e.g.
            ' 200+150+150+41+40 = 581.
            Dim ColWidth As Short = dgvTpl.Columns(1).Width + _
                                    dgvTpl.Columns(2).Width + _
                                    dgvTpl.Columns(3).Width + _
                                    dgvTpl.RowHeadersWidth

            ColWidth = ColWidth + 40

            Me.MinimumSize = New Size(ColWidth, 200)

        End If
    End Sub

    Private Sub dgvTpl_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvTpl.MouseWheel
        ' Scrolling would leave a combo over the wrong row, so focus moves to the name cell of the
        ' same row and both combos are hidden.
        If Not IsNothing(Me.dgvTpl.CurrentCell) AndAlso _
               (Me.dgvTpl.CurrentCell.ColumnIndex = 2 Or Me.dgvTpl.CurrentCell.ColumnIndex = 3) Then

            Me.dgvTpl.CurrentCell = Me.dgvTpl.CurrentRow.Cells("_Name") : Me.dgvTpl.CurrentCell.Selected = True
            Me.cbGrp.Visible = False : Me.cbUnGrp.Visible = False

        End If
    End Sub

    Private Sub dgvTpl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvTpl.KeyUp
        If e.KeyCode = Keys.Delete Then

            If IsNothing(dgvTpl.CurrentRow) Then Exit Sub
            If MsgBox("Удалить строку '" + Me.dgvTpl.CurrentRow.Cells("_Name").Value.ToString + "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim ID_Tpl As String = Me.dgvTpl.CurrentRow.Cells("ID_Tpl").Value.ToString

                ' Child rows in TplPrm, TplPart and TplKit are deleted before the Tpl row; the
                ' chain stops at the first failed delete, keeping the deletes already done.
                If QueryEdit("DELETE FROM TplPrm WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then
                If QueryEdit("DELETE FROM TplPart WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then
                If QueryEdit("DELETE FROM TplKit WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then
                If QueryEdit("DELETE FROM Tpl WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then
                Else : Exit Sub : End If : Else : Exit Sub : End If : Else : Exit Sub : End If : Else : Exit Sub : End If

            End If

            ' Reached after a "No" answer as well as after all four deletes succeed; it is skipped
            ' only when a delete fails.
            TplFillDT()

        End If
    End Sub

    Private Sub cntMenuTplDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuTplDel.Click
        If IsNothing(dgvTpl.CurrentRow) Then Exit Sub
        If MsgBox("Удалить строку '" + Me.dgvTpl.CurrentRow.Cells("_Name").Value.ToString + "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim ID_Tpl As String = Me.dgvTpl.CurrentRow.Cells("ID_Tpl").Value.ToString

            If QueryEdit("DELETE FROM TplPrm WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then
            If QueryEdit("DELETE FROM TplPart WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then
            If QueryEdit("DELETE FROM TplKit WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then
            ' Unlike the Delete key, the grid is refilled only when all four deletes succeed.
            If QueryEdit("DELETE FROM Tpl WHERE [ID_Tpl]=" + ID_Tpl, True) = True Then

                TplFillDT()

            Else : Exit Sub : End If : Else : Exit Sub : End If : Else : Exit Sub : End If : Else : Exit Sub : End If

        End If
    End Sub

    Private Sub TplFillDT()

        Dim SQL As String

        ' "-" or "Все" in a filter means no filter on that level; a subgroup filter applies only
        ' when a concrete group is chosen.
        If cbGrpFlt.Text = "-" Or cbGrpFlt.Text = "Все" Then
            ' Each new group gets its own subgroup row with ID 0, so joining on ID_UnGrp alone can
            ' match several UnGrp rows; GROUP BY over all columns merges those copies when their
            ' names match.
            SQL = "SELECT t.ID_Tpl, t._Name, g._Grp, ug._UnGrp " & _
                         "FROM Tpl AS t " & _
                         "INNER JOIN Grp AS g ON g.ID_Grp=t.ID_Grp " & _
                         "INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=t.ID_UnGrp " & _
                         "GROUP BY t.ID_Tpl, t._Name, g._Grp, ug._UnGrp " & _
                         "ORDER BY t._Name ASC"
        Else
            ' Str puts a leading space before a positive number; Trim strips it before the ID goes
            ' into the SQL.
            Dim ID_Grp As String = Trim(Str(cbGrpFlt.SelectedValue))

            If cbUnGrpFlt.Text = "-" Or cbUnGrpFlt.Text = "Все" Then

                SQL = "SELECT t.ID_Tpl, t._Name, g._Grp, ug._UnGrp " & _
                             "FROM Tpl AS t " & _
                             "INNER JOIN Grp AS g ON g.ID_Grp=t.ID_Grp " & _
                             "INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=t.ID_UnGrp " & _
                             "WHERE t.ID_Grp=" + ID_Grp + _
                             " GROUP BY t.ID_Tpl, t._Name, g._Grp, ug._UnGrp " & _
                             "ORDER BY t._Name ASC"
            Else
                Dim ID_UnGrp As String = Trim(Str(cbUnGrpFlt.SelectedValue))

                SQL = "SELECT t.ID_Tpl, t._Name, g._Grp, ug._UnGrp " & _
                             "FROM Tpl AS t " & _
                             "INNER JOIN Grp AS g ON g.ID_Grp=t.ID_Grp " & _
                             "INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=t.ID_UnGrp " & _
                             "WHERE t.ID_Grp=" + ID_Grp + " AND t.ID_UnGrp=" + ID_UnGrp + _
                             " GROUP BY t.ID_Tpl, t._Name, g._Grp, ug._UnGrp " & _
                             "ORDER BY t._Name ASC"
            End If

        End If

        ' If the query fails, the grid keeps its previous source.
        If QueryDT(SQL, DT_Tpl, True) Then Me.dgvTpl.DataSource = DT_Tpl
        ' The combos laid over a cell belong to the row they were opened on, which a refill may
        ' remove or move; they are shown again when a cell is entered.
        Me.cbGrp.Visible = False : Me.cbUnGrp.Visible = False

    End Sub

    Private Sub SetDGVTpl()

        Me.dgvTpl.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        Me.dgvTpl.Columns(0).Visible = False 'ID

        Me.dgvTpl.Columns(1).HeaderText = "Наименование"
        Me.dgvTpl.Columns(2).HeaderText = "Группа"
        Me.dgvTpl.Columns(3).HeaderText = "Подгруппа"

        ' Same minimum-width rule as in dgvTpl_ColumnWidthChanged, applied to the initial widths.
        Dim ColWidth As Short = dgvTpl.Columns(1).Width + _
                                dgvTpl.Columns(2).Width + _
                                dgvTpl.Columns(3).Width + _
                                dgvTpl.RowHeadersWidth

        ColWidth = ColWidth + 40

        Me.MinimumSize = New Size(ColWidth, 200)

    End Sub

    Private Sub cbGrp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGrp.SelectedIndexChanged
        If Flag Then
            ' Writes only when the chosen group differs from the cell, so reselecting the shown
            ' group does nothing.
            If Not Me.cbGrp.Text = Me.dgvTpl.CurrentRow.Cells("_Grp").Value Then


                Dim ID_Tpl As String = Me.dgvTpl.CurrentRow.Cells("ID_Tpl").Value
                Dim ID_Grp As String

                Dim newVar As String = cbGrp.Text
                ID_Grp = cbGrp.SelectedValue.ToString

                ' A new group resets the template's subgroup to 0, the '-' subgroup that
                ' btnAddGrpT creates for each group; the cells are updated by hand instead of
                ' refilling the grid.
                If QueryEdit("UPDATE Tpl SET [ID_Grp]=" + ID_Grp + ", [ID_UnGrp]=0 WHERE [ID_Tpl]='" + ID_Tpl + "'", False) Then

                    Me.dgvTpl.CurrentRow.Cells("_Grp").Value = newVar
                    Me.dgvTpl.CurrentRow.Cells("_UnGrp").Value = "-"

                End If

            End If
        End If

    End Sub

    Private Sub cbGrp_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGrp.SelectedValueChanged
        If Flag Then

            ' Reloads cbUnGrp's list for the newly chosen group, with Flag lowered so the
            ' rebinding doesn't write a subgroup.
            Dim ID_Grp As String = Me.cbGrp.SelectedValue.ToString

            Flag = False

            If QueryDT("SELECT * FROM UnGrp WHERE [ID_Grp]=" + ID_Grp + " ORDER BY [_UnGrp] ASC", DT_UnGrp, True) Then

                cbUnGrp.DataSource = DT_UnGrp
                cbUnGrp.DisplayMember = "_UnGrp"
                cbUnGrp.ValueMember = "ID_UnGrp"

                ' Flag is raised again only on success; if the query fails it stays False and the
                ' gated handlers skip their work until another routine sets it.
                Flag = True

            End If

        End If
    End Sub

    Private Sub cbUnGrp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUnGrp.SelectedIndexChanged
        If Flag Then
            ' Same no-op check as for groups: only a subgroup that differs from the cell is
            ' written.
            If Not Me.cbUnGrp.Text = Me.dgvTpl.CurrentRow.Cells("_UnGrp").Value Then

                Dim ID_Tpl As String = Me.dgvTpl.CurrentRow.Cells("ID_Tpl").Value
                Dim ID_UnGrp As String = Me.cbUnGrp.SelectedValue.ToString

                If QueryEdit("UPDATE Tpl SET [ID_UnGrp]=" + ID_UnGrp + " WHERE [ID_Tpl]='" + ID_Tpl + "'", True) Then
                    Me.dgvTpl.CurrentRow.Cells("_UnGrp").Value = Me.cbUnGrp.Text
                End If

            End If
        End If
    End Sub

    Private Sub FillGrp()
        ' The edit combo lists only template groups (type 't').
        If QueryDT("SELECT * FROM Grp WHERE [_Tip]='t' ORDER BY [_Grp] ASC", DT_Grp, True) Then
            cbGrp.DataSource = DT_Grp
            cbGrp.DisplayMember = "_Grp"
            cbGrp.ValueMember = "ID_Grp"
        End If
    End Sub

    Private Sub FillUnGrp()

        ' Does nothing while Flag is down, so calls made between Flag = False and Flag = True
        ' leave the list as it was.
        If Flag Then

            ' The row's own group, from the base: cbGrp may hold another group's, or none for "-".
            Dim ID_Tpl As String = Me.dgvTpl.CurrentRow.Cells("ID_Tpl").Value.ToString
            Flag = False

            ' The subquery takes the group stored in Tpl for this row, so the list matches the
            ' saved group and not the combo's current state.
            If QueryDT("SELECT * FROM UnGrp WHERE ID_Grp=(SELECT ID_Grp FROM Tpl WHERE ID_Tpl=" + ID_Tpl + ") ORDER BY _UnGrp ASC", DT_UnGrp, True) Then

                cbUnGrp.DataSource = DT_UnGrp
                cbUnGrp.DisplayMember = "_UnGrp"
                cbUnGrp.ValueMember = "ID_UnGrp"

                Flag = True
            End If

        End If

    End Sub

    Private Sub cbGrpFlt_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGrpFlt.SelectedValueChanged

        If Flag Then

            ' Flag stays down while the subgroup filter is rebuilt and reset, so cbUnGrpFlt's
            ' handler doesn't refill too; TplFillDT runs once here.
            Flag = False
            FillUnGrpFlt() : cbUnGrpFlt.SelectedValue = 0
            TplFillDT()
            Me.cbGrp.Visible = False : Me.cbUnGrp.Visible = False

            Flag = True

        End If

    End Sub

    Private Sub cbUnGrpFlt_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUnGrpFlt.SelectedValueChanged
        If Flag Then

            TplFillDT()
            Me.cbGrp.Visible = False : Me.cbUnGrp.Visible = False

        End If
    End Sub

    Private Sub btnAddGrpT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGrpT.Click

        Dim NewGrp As String = InputBox("Введите название:", "Группа шаблонов", "")
        ' An empty name, which Cancel also returns, adds nothing.
        If Not NewGrp = "" Then

            If QueryDT("SELECT * FROM Grp", DT_Grp, False) Then
                ' The ID comes from NewID over every Grp row, not only the type 't' rows in the
                ' lists.
                Dim ID_Grp As String = NewID(DT_Grp, "ID_Grp")
                If QueryEdit("INSERT INTO Grp VALUES (" + ID_Grp + ", 't', '" + Replace(NewGrp, "'", "''") + "')", True) Then
                ' Each new group gets subgroup 0 '-'. Templates moved into the group point at this
                ' row. If this insert fails, the group stays in the table.
                If QueryEdit("INSERT INTO UnGrp VALUES (" + ID_Grp + ", 0, '-')", True) Then
                    ' The lists reload with Flag down; Flag is raised before the last line so
                    ' setting "Все" runs cbGrpFlt's handler, which rebuilds the subgroup filter
                    ' and refills the grid.
                    Flag = False
                    FillGrp() : FillGrpFlt()
                    Flag = True  'перед последним!!!
                    cbGrpFlt.Text = "Все"
                Else : Exit Sub : End If : Else : Exit Sub : End If
            End If

        End If

    End Sub

    Private Sub btnAddUnGrpT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUnGrpT.Click

        Dim DT As New DataTable
        ' A subgroup needs a concrete group, so the "all" and "-" filter entries are refused.
        If cbGrpFlt.Text = "-" Or cbGrpFlt.Text = "Все" Then
            MsgBox("Для подгруппы сначала нужно выбрать группу!", _
                   MsgBoxStyle.Critical) : Exit Sub
        End If

        Dim NewUnGrp As String = InputBox("Введите название:", "Подгруппа шаблонов", "")
        If Not NewUnGrp = "" Then

            Dim ID_Grp As String = cbGrpFlt.SelectedValue

            If QueryDT("SELECT * FROM UnGrp", DT, False) Then
                ' The ID comes from NewID over every UnGrp row, across all groups.
                Dim ID_UnGrp As String = NewID(DT, "ID_UnGrp")

                If QueryEdit("INSERT INTO UnGrp VALUES (" + ID_Grp + ", " + ID_UnGrp + ", '" + Replace(NewUnGrp, "'", "''") + "')", True) Then

                    Flag = False
                    FillUnGrpFlt()
                    Flag = True
                    ' Set with Flag up, so cbUnGrpFlt's handler refills the grid.
                    cbUnGrpFlt.Text = "Все"

                Else : Exit Sub : End If
            End If
        End If

    End Sub

    Private Sub btnDelGrpT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelGrpT.Click

        ' Value 0 is the "all" entry, which cannot be deleted.
        If Not cbGrpFlt.SelectedValue = 0 Then

            Dim ID_Grp As String = cbGrpFlt.SelectedValue

            ' Templates are moved to group 0, subgroup 0 first so that no Tpl row refers to the
            ' deleted group, then its subgroups and the group itself are removed; a failure stops
            ' the chain.
            If QueryEdit("UPDATE Tpl SET [ID_Grp]=0, [ID_UnGrp]=0 WHERE [ID_Grp]=" + ID_Grp, False) Then

                If QueryEdit("DELETE FROM UnGrp WHERE [ID_Grp]=" + ID_Grp, False) Then

                    If QueryEdit("DELETE FROM Grp WHERE [ID_Grp]=" + ID_Grp, True) Then

                        ' All lists and both filters are reset with Flag down, and the grid is
                        ' refilled once at the end.
                        Flag = False
                        FillGrp() : FillGrpFlt()
                        cbGrpFlt.SelectedValue = 0
                        FillUnGrpFlt() : cbUnGrpFlt.SelectedValue = 0
                        TplFillDT()
                        Flag = True

                    Else : Exit Sub : End If
                Else : Exit Sub : End If
            Else : Exit Sub : End If
        End If

    End Sub

    Private Sub btnDelUnGrpT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelUnGrpT.Click

        If Not cbGrpFlt.SelectedValue = 0 AndAlso Not cbUnGrpFlt.SelectedValue = 0 Then

            Dim ID_Grp As String = cbGrpFlt.SelectedValue
            Dim ID_UnGrp As String = cbUnGrpFlt.SelectedValue

            ' The group's templates drop to its subgroup 0 ('-') before the subgroup row is
            ' deleted.
            If QueryEdit("UPDATE Tpl SET [ID_UnGrp]=0 WHERE ([ID_Grp]=" + ID_Grp + " AND [ID_UnGrp]=" + ID_UnGrp + ")", False) Then

                If QueryEdit("DELETE FROM UnGrp WHERE ([ID_Grp]=" + ID_Grp + " AND [ID_UnGrp]=" + ID_UnGrp + ")", True) Then

                    Flag = False
                    FillUnGrp()
                    FillUnGrpFlt()
                    cbUnGrpFlt.Text = "Все"
                    TplFillDT()
                    Flag = True

                Else : Exit Sub : End If
            Else : Exit Sub : End If


        End If
    End Sub

    Private Sub btnRenGrpT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenGrpT.Click

        If Not cbGrpFlt.SelectedValue = 0 Then

            Dim NewNameGrp As String = InputBox("Введите новое название группы:", "Переименование группы")
            If Not NewNameGrp = "" Then

                Dim ID_Grp As String = cbGrpFlt.SelectedValue

                If QueryEdit("UPDATE Grp SET [_Grp]='" + Replace(NewNameGrp, "'", "''") + "' WHERE [ID_Grp]=" + ID_Grp, False) Then

                    Flag = False
                    ' The ValueMember column holds numbers, so the ID string is converted back to
                    ' reselect the renamed group.
                    FillGrp() : FillGrpFlt() : Me.cbGrpFlt.SelectedValue = CInt(ID_Grp)
                    ' Refilled after Flag is up so the grid shows the new name.
                    Flag = True : TplFillDT()

                Else : Exit Sub : End If

            End If

        End If

    End Sub

    Private Sub btnRenUnGrpT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenUnGrpT.Click

        ' Subgroup 0 is the "all" entry, so it cannot be renamed.
        If Not cbUnGrpFlt.SelectedValue = 0 Then

            Dim NewNameUnGrp As String = InputBox("Введите новое название подгруппы:", "Переименование подгруппы")

            If Not NewNameUnGrp = "" Then

                Dim ID_UnGrp As String = cbUnGrpFlt.SelectedValue

                If QueryEdit("UPDATE UnGrp SET [_UnGrp]='" + Replace(NewNameUnGrp, "'", "''") + "' WHERE [ID_UnGrp]=" + ID_UnGrp, False) Then

                    ' The renamed subgroup is selected before the list is reloaded: Mono leaves a
                    ' refilled combo with no selection, and the ID is given as the number it holds.
                    Flag = False
                    FillUnGrp() : FillUnGrpFlt()
                    Me.cbUnGrpFlt.SelectedValue = CInt(ID_UnGrp)
                    TplFillDT() : Flag = True

                Else : Exit Sub : End If

            End If
        End If
    End Sub

    Private Sub FillGrpFlt()
        ' Groups with an empty type are listed besides template groups.
        If QueryDT("SELECT * FROM Grp WHERE [_Tip]='t' OR [_Tip]='' ORDER BY [_Grp] ASC", DTf_Grp, True) Then

            ' The row that sorts first is relabelled in the in-memory table only; Rows(0) throws
            ' if the query returns no rows.
            DTf_Grp.Rows(0).Item("_Grp") = "Все"
            cbGrpFlt.DataSource = DTf_Grp
            cbGrpFlt.DisplayMember = "_Grp"
            cbGrpFlt.ValueMember = "ID_Grp"

        End If
    End Sub

    Private Sub FillUnGrpFlt()
        ' Subgroups follow the group filter's current value, so cbGrpFlt must be filled first.
        Dim ID_Grp As String = cbGrpFlt.SelectedValue
        If QueryDT("SELECT * FROM UnGrp WHERE [ID_Grp]=" + ID_Grp + " ORDER BY [_UnGrp] ASC", DTf_UnGrp, True) Then

            ' As in FillGrpFlt, the first row becomes the "Все" entry, and an empty result throws
            ' here.
            DTf_UnGrp.Rows(0).Item("_UnGrp") = "Все"
            cbUnGrpFlt.DataSource = DTf_UnGrp
            cbUnGrpFlt.DisplayMember = "_UnGrp"
            cbUnGrpFlt.ValueMember = "ID_UnGrp"

        End If
    End Sub

End Class
