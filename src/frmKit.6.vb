Option Compare Text

Imports System.Data.SqlServerCe

Partial Public Class frmKit
    Inherits System.Windows.Forms.Form


    Private Sub fillDTPrm()
        ' Needs a current kit row. ID_Item is numeric and goes into the SQL unquoted, while text
        ' keys have quotes doubled.
        Dim ID_Kit As String = dgvKitItem.CurrentRow.Cells("ID_Kit").Value
        Dim ID_Art As String = dgvKitItem.CurrentRow.Cells("ID_Art").Value
        Dim ID_Item As String = dgvKitItem.CurrentRow.Cells("ID_Item").Value.ToString

        ' LEFT JOIN keeps parameters whose ID_PrmVal is 0 (no value chosen), with a NULL _Value.
        ' GROUP BY merges duplicate KitParam rows into one grid row.
        If QueryDT("SELECT k.ID_Kit,k.ID_Art,k.ID_Item,k.ID_Param,k.ID_PrmVal,p._Param,v._Value " & _
                   "FROM KitParam AS k INNER JOIN Param AS p ON k.ID_Param=p.ID_Param " & _
                   "LEFT JOIN ParamVal AS v ON k.ID_PrmVal=v.ID_Val " & _
                   "WHERE k.ID_Kit='" & Replace(ID_Kit, "'", "''") & _
                   "' AND k.ID_Art='" & Replace(ID_Art, "'", "''") & _
                   "' AND k.ID_Item=" & ID_Item & _
                   " GROUP BY k.ID_Kit , k.ID_Art, k.ID_Item, k.ID_Param, k.ID_PrmVal, p._Param, v._Value ", DT_PrmItem, True) Then
            dgvPrm.DataSource = DT_PrmItem
            cbParam.Visible = False
            cbPrmVal.Visible = False
        End If
    End Sub

    Private Sub SetDGVParam()
        dgvPrm.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Indexes 0-4 are the key columns of the SELECT in fillDTPrm, and 5 and 6 are _Param and
        ' _Value, so reordering that SELECT breaks this layout.
        dgvPrm.Columns(0).Visible = False
        dgvPrm.Columns(1).Visible = False
        dgvPrm.Columns(2).Visible = False
        dgvPrm.Columns(3).Visible = False
        dgvPrm.Columns(4).Visible = False
        dgvPrm.Columns(5).HeaderText = "Параметр"
        dgvPrm.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvPrm.Columns(6).HeaderText = "Значение"
        dgvPrm.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable
        cbParam.Visible = False
        cbPrmVal.Visible = False
    End Sub

    Private Sub cbParam_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbParam.SelectedValueChanged
        If Flag = True Then
            Dim ID_Kit As String
            Dim ID_Art As String
            Dim ID_Item As String
            Dim ID_PrmOLD, ID_PrmNEW, _Prm As String

            If flgNewRowPrm = True Then
                ID_Kit = dgvKitItem.CurrentRow.Cells("ID_Kit").Value
                ID_Art = dgvKitItem.CurrentRow.Cells("ID_Art").Value
                ID_Item = dgvKitItem.CurrentRow.Cells("ID_Item").Value.ToString
                ID_PrmNEW = cbParam.SelectedValue.ToString : _Prm = cbParam.Text

                ' New rows start with ID_PrmVal 0, meaning no value yet. The VALUES list is
                ' positional, so it follows the column order of KitParam.
                If QueryEdit("INSERT INTO KitParam VALUES ('" & Replace(ID_Kit, "'", "''") & "', '" & Replace(ID_Art, "'", "''") & "', " & ID_Item & ", " & ID_PrmNEW & ", 0)", True) Then
                    fillDTPrm()
                    ' The flag is cleared only after a successful insert, so a failed insert
                    ' leaves the new row pending.
                    flgNewRowPrm = False
                Else : Exit Sub
                End If
            Else
                ' Picking the same parameter again does nothing. Option Compare Text makes this
                ' check ignore case.
                If cbParam.Text = dgvPrm.CurrentRow.Cells("_Param").Value Then Exit Sub
                ID_Kit = dgvKitItem.CurrentRow.Cells("ID_Kit").Value
                ID_Art = dgvKitItem.CurrentRow.Cells("ID_Art").Value
                ID_Item = dgvKitItem.CurrentRow.Cells("ID_Item").Value.ToString
                ID_PrmOLD = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
                ID_PrmNEW = cbParam.SelectedValue.ToString : _Prm = cbParam.Text

                ' ID_PrmOLD identifies the row being replaced. The value resets to 0 because the
                ' old value belongs to the old parameter.
                If Not QueryEdit("UPDATE KitParam SET [ID_Param]=" & ID_PrmNEW & ", [ID_PrmVal]=0 WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item & " AND [ID_Param]=" & ID_PrmOLD, True) Then Exit Sub

                ' The grid row is updated in place rather than reloaded, keeping the current row.
                dgvPrm.CurrentRow.Cells("_Param").Value = _Prm
                dgvPrm.CurrentRow.Cells("ID_Param").Value = ID_PrmNEW
                dgvPrm.CurrentRow.Cells("_Value").Value = ""
            End If

            ' Setting the combo's data source and text raises SelectedValueChanged again, so Flag
            ' stays False until both are done; otherwise those assignments would run more updates.
            Flag = False
            FillcbPrmVal()
            cbPrmVal.Text = ""
            Flag = True

        End If
    End Sub

    Private Sub cbPrmVal_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPrmVal.SelectedValueChanged
        If Flag = True Then
            ' A row without a parameter has no values to store.
            If dgvPrm.CurrentRow.Cells("_Param").Value = "" Then Exit Sub
            ' Test for DBNull first; OrElse keeps the text comparison from running on a NULL
            ' value.
            If IsDBNull(dgvPrm.CurrentRow.Cells("_Value").Value) = True OrElse cbPrmVal.Text <> dgvPrm.CurrentRow.Cells("_Value").Value Then
                Dim ID_Kit As String = dgvKitItem.CurrentRow.Cells("ID_Kit").Value
                Dim ID_Art As String = dgvKitItem.CurrentRow.Cells("ID_Art").Value
                Dim ID_Item As String = dgvKitItem.CurrentRow.Cells("ID_Item").Value.ToString
                Dim ID_Prm As String = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
                Dim ID_Val As String = cbPrmVal.SelectedValue
                Dim _Val As String = cbPrmVal.Text

                If QueryEdit("UPDATE KitParam SET [ID_PrmVal]=" & ID_Val & " WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item & " AND [ID_Param]=" & ID_Prm, True) Then
                    dgvPrm.CurrentRow.Cells("ID_PrmVal").Value = cbPrmVal.SelectedValue
                    dgvPrm.CurrentRow.Cells("_Value").Value = cbPrmVal.Text
                End If
            End If
        End If
    End Sub

    Private Sub FillcbPrm()
        If QueryDT("SELECT * FROM Param ORDER BY [_Param] ASC", DT_Prm, True) Then
            ' Adds a blank choice with ID 0 to the bound table only. This assumes Param has
            ' exactly two columns, the ID first.
            DT_Prm.Rows.Add(0, "")
            cbParam.DataSource = DT_Prm
            cbParam.DisplayMember = "_Param"
            cbParam.ValueMember = "ID_Param"
        End If
    End Sub

    Private Sub FillcbPrmVal()
        If Flag = True Then
            Dim ID_Prm As String = cbParam.SelectedValue.ToString
            Flag = False
            If QueryDT("SELECT * FROM ParamVal WHERE [ID_Param]=" & ID_Prm & " ORDER BY [_Value] ASC", DT_ValPrm, True) Then
                ' Adds a blank choice with ID_Val 0, which matches the "no value" 0 written by the
                ' insert and by a parameter change.
                DT_ValPrm.Rows.Add(0, 0, "")
                cbPrmVal.DataSource = DT_ValPrm
                cbPrmVal.DisplayMember = "_Value"
                cbPrmVal.ValueMember = "ID_Val"
                Flag = True
            End If
        End If
    End Sub

    Private Sub TabControl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.Enter
        cbParam.Visible = False : cbPrmVal.Visible = False
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
        cbParam.Visible = False : cbPrmVal.Visible = False
    End Sub

    Private Sub dgvWorkMat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvWorkMat.Enter
        cbParam.Visible = False : cbPrmVal.Visible = False
    End Sub

    Private Sub tvGrpWM_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvGrpWM.Enter
        cbParam.Visible = False : cbPrmVal.Visible = False
    End Sub

    Private Sub cntMenuDelPrm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntMenuDelPrm.Click
        ' No deletion while a new parameter row is still pending.
        If Not flgNewRowPrm AndAlso Not IsNothing(dgvPrm.CurrentRow) Then
            If MsgBox("Удалить параметр '" & dgvPrm.CurrentRow.Cells("_Param").Value.ToString() & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim ID_Kit As String = dgvPrm.CurrentRow.Cells("ID_Kit").Value
                Dim ID_Art As String = dgvPrm.CurrentRow.Cells("ID_Art").Value
                Dim ID_Item As String = dgvPrm.CurrentRow.Cells("ID_Item").Value.ToString
                Dim ID_Prm As String = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString

                If QueryEdit("DELETE FROM KitParam WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item & " AND [ID_Param]=" & ID_Prm, True) Then
                    fillDTPrm()
                End If

            End If
        End If
    End Sub

    Private Sub cntMenuDelKitItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntMenuDelKitItem.Click
        If Not IsNothing(dgvKitItem.CurrentRow) Then
            If MsgBox("Удалить строку '" & dgvKitItem.CurrentRow.Cells("_Name").Value.ToString() & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim ID_Kit As String = dgvKitItem.CurrentRow.Cells("ID_Kit").Value
                Dim ID_Art As String = dgvKitItem.CurrentRow.Cells("ID_Art").Value
                Dim ID_Item As String = dgvKitItem.CurrentRow.Cells("ID_Item").Value.ToString
                ' Parameter rows of the item are deleted before the KitList row. If this delete
                ' fails, the item stays.
                If QueryEdit("DELETE FROM KitParam WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item, False) Then
                    If QueryEdit("DELETE FROM KitList WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item, True) Then
                        FillDTKitItem()
                        ' The reload rebinds the grid, so the highlighting has to be applied
                        ' again.
                        For i As Integer = 0 To dgvKitItem.RowCount - 1
                            ' Option Compare Text makes this case-insensitive, so "K" rows are
                            ' highlighted too.
                            If dgvKitItem.Rows(i).Cells("_Tip").Value = "k" Then
                                dgvKitItem.Rows(i).DefaultCellStyle.BackColor = Color.Yellow
                            End If
                        Next
                    End If
                End If

            End If
        End If
    End Sub

End Class
