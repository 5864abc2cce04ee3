Option Compare Text

''' <summary>
''' Settings form. The upper grid lists parameters, and the lower grid shows the values of the
''' parameter selected in the upper grid.
''' </summary>
Public Class frmSetParam
    Private DT_Param As New DataTable
    Private DT_ValParam As New DataTable
    ''' <summary>
    ''' While False, the CellEnter handlers ignore cell entries. This keeps data binding during load
    ''' from recording old values or reloading the values grid.
    ''' </summary>
    Private Flag As Boolean = False
    Dim flNewRowParam As Boolean = False
    Dim flNewRowVal As Boolean = False
    Dim oldVarParam, oldVarVal As String
    Dim newRowParam, newRowVal As ULong

    Private Sub frmSetParam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.WindowState = FormWindowState.Maximized
        ' Binding below raises CellEnter. Flag stays False until the grid is set up.
        Flag = False
        ParamFillDT()
        ' A failed query leaves the grid without columns and the form empty.
        If dgvParam.Columns.Count > 2 Then SetDGVParam()

        Flag = True
        If dgvParam.RowCount > 1 Then dgvParam.Focus()
    End Sub
    Private Sub frmSetParam_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Under Mono the grid enters its first cell while Flag is still off, so the values of the
        ' current parameter are loaded here, unless the parameters' query failed.
        If dgvParam.Columns.Count = 0 Then Exit Sub
        ValParamFillDT()
        ' Runs after Load has bound the grids, so the columns indexed here exist unless the
        ' values' query failed.
        dgvParam.Columns(1).Width = My.Settings.ParamCol1
        dgvParam.Columns(2).Width = My.Settings.ParamCol2

        If dgvValParam.Columns.Count > 2 Then dgvValParam.Columns(2).Width = My.Settings.ParamValCol2
    End Sub
    Private Sub frmSetParam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Read while closing, as frmSetUnitArt does: by FormClosed Mono has emptied the grids. A grid
        ' left without columns by a failed query keeps its setting.
        If dgvParam.Columns.Count > 2 Then
            My.Settings.ParamCol1 = dgvParam.Columns(1).Width
            My.Settings.ParamCol2 = dgvParam.Columns(2).Width
        End If

        If dgvValParam.Columns.Count > 2 Then My.Settings.ParamValCol2 = dgvValParam.Columns(2).Width
    End Sub

    Private Sub frmSetParam_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Flag = Nothing : flNewRowParam = Nothing : flNewRowVal = Nothing
        oldVarParam = Nothing : oldVarVal = Nothing : newRowParam = Nothing : newRowVal = Nothing
        DT_Param = Nothing
    End Sub

#Region "Параметры"
    Private Sub dgvParam_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvParam.KeyDown
        ' Swallowing Enter keeps the grid from moving to the next row.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub
    Private Sub dgvParam_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvParam.CellEnter
        If Flag Then
            ' The new row is the row without a key, the blank row ParamFillDT adds.
            flNewRowParam = Convert.ToString(dgvParam.CurrentRow.Cells("ID_Param").Value) = ""
            ' On the new row, the visibility column stays read-only until a name is saved. A
            ' record with an ID must exist before _Visible can be updated.
            If flNewRowParam And dgvParam.CurrentCell.ColumnIndex = 2 Then dgvParam.ReadOnly = True Else dgvParam.ReadOnly = False
            If Not flNewRowParam Then        'Запоминаем начальное значение
                ' Kept so the cell can be restored when the edit is empty or the UPDATE fails.
                oldVarParam = sender.CurrentCell.Value
            Else
                oldVarParam = ""
            End If

            ' The values grid is reloaded only when the user moves within the grid, not on
            ' programmatic cell changes.
            If Me.ContainsFocus AndAlso dgvParam.ContainsFocus Then ValParamFillDT()
        End If
    End Sub
    Private Sub dgvParam_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvParam.CellEndEdit
        If dgvParam.CurrentCell.ColumnIndex = 1 Then
            dgvParam.ReadOnly = False
            If flNewRowParam Then '  NewElement
                ' Nothing typed (Mono's grid leaves "" there): the blank row stays for the next one.
                If Convert.ToString(dgvParam.CurrentCell.Value) <> "" Then
                    ' The INSERT writes an empty name and 'False' visibility. The UPDATE below
                    ' then stores the typed name under the new ID, 0 if no record was made.
                    AddNewParam()
                    flNewRowParam = False
                    ' Str puts a leading space before non-negative numbers, and Trim removes it:
                    ' Str(12) gives " 12". Doubling quotes keeps the SQL literal intact: it's
                    ' becomes it''s.
                    If newRowParam > 0 AndAlso QueryEdit("UPDATE Param SET [_Param]='" & Replace(CStr(dgvParam.CurrentCell.Value), "'", "''") & "' WHERE [ID_Param]=" & Trim(Str(newRowParam)), True) Then
                        ' The ID is written back into the bound row, so later edits and deletes of
                        ' this row address the new record.
                        dgvParam.CurrentRow.Cells("ID_Param").Value = newRowParam
                        dgvParam.CurrentRow.Cells("_Visible").Value = False
                        ' A new blank row takes the next parameter.
                        DT_Param.Rows.Add()
                    Else : dgvParam.CurrentCell.Value = oldVarParam
                    End If
                End If
            Else
                ' A cleared name or an empty name restores the old value. An unchanged value sends
                ' no query; a change of letter case alone is a change.
                If IsDBNull(dgvParam.CurrentCell.Value) Then dgvParam.CurrentCell.Value = oldVarParam : Exit Sub
                If String.Equals(dgvParam.CurrentCell.Value, oldVarParam) Then Exit Sub
                If dgvParam.CurrentCell.Value = "" Then dgvParam.CurrentCell.Value = oldVarParam : Exit Sub
                If Not QueryEdit("UPDATE Param SET [_Param]='" & Replace(CStr(dgvParam.CurrentCell.Value), "'", "''") & "' WHERE [ID_Param]=" & dgvParam.CurrentRow.Cells("ID_Param").Value.ToString, True) Then _
                     dgvParam.CurrentCell.Value = oldVarParam
            End If
        Else
            If flNewRowParam Then dgvParam.ReadOnly = True : Exit Sub
            dgvParam.ReadOnly = False
            Dim sIdParam As String = dgvParam.CurrentRow.Cells("ID_Param").Value
            QueryEdit("UPDATE Param SET [_Visible]='" & Str(dgvParam.CurrentCell.Value) & "' WHERE [ID_Param]=" & sIdParam, True)
        End If

    End Sub
    Private Sub dgvParam_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvParam.KeyUp
        If e.KeyCode = Keys.Delete Then
            If flNewRowParam Then Exit Sub
            If IsNothing(dgvParam.CurrentRow) Then Exit Sub
            If MsgBox("Удалить параметр '" & dgvParam.CurrentRow.Cells(1).Value.ToString & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim sIdParam As String = dgvParam.CurrentRow.Cells("ID_Param").Value.ToString
                ' Values are deleted before their parameter. If that step fails, the parameter
                ' stays.
                If Not QueryEdit("DELETE FROM ParamVal WHERE [ID_Param]=" & sIdParam, False) Then Exit Sub
                If Not QueryEdit("DELETE FROM Param WHERE [ID_Param]=" & sIdParam, True) Then Exit Sub
            End If
            ParamFillDT()
            SetDGVParam()
        End If
    End Sub
    Private Sub cntMenuDelParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuDelParam.Click
        If flNewRowParam Then Exit Sub
        If IsNothing(dgvParam.CurrentRow) Then Exit Sub
        ' Mono's grid begins an edit on a click into the current cell, and breaks if its rows are
        ' reloaded under that edit.
        dgvParam.EndEdit()
        If MsgBox("Удалить параметр '" & dgvParam.CurrentRow.Cells("_Param").Value & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Column 0 holds ID_Param, as the INSERT column order in AddNewParam shows.
            Dim sIdParam As String = dgvParam.CurrentRow.Cells(0).Value.ToString
            If Not QueryEdit("DELETE FROM ParamVal WHERE [ID_Param]=" & sIdParam, False) Then Exit Sub
            If Not QueryEdit("DELETE FROM Param WHERE [ID_Param]=" & sIdParam, True) Then Exit Sub
        End If
        ParamFillDT()
        SetDGVParam()
    End Sub
    Public Sub ParamFillDT()
        ' The grid is rebound only when the query succeeds. Otherwise it keeps the previous data.
        ' Mono's grid loses or doubles the rows it adds to a bound table itself, so the row for a
        ' new parameter is a blank row of the table, as in frmKit.
        If QueryDT("SELECT * FROM Param ORDER BY [_Param] ASC", DT_Param, True) Then DT_Param.Rows.Add() : dgvParam.DataSource = DT_Param
    End Sub
    Public Sub SetDGVParam()
        ' Indexes follow the table order ID_Param, _Param, _Visible. The width settings rely on
        ' the same indexes.
        dgvParam.Columns(0).Visible = False
        dgvParam.Columns(1).HeaderText = "Наименование"
        dgvParam.Columns(2).HeaderText = "Видимость"
    End Sub
    Private Sub AddNewParam()
        Dim DT As New DataTable
        ' Stays 0 unless the record is made.
        newRowParam = 0
        If QueryDT("SELECT [ID_Param] FROM Param", DT, False) Then
            Dim idrow As UInteger = NewID(DT, "ID_Param")
            If QueryEdit("INSERT INTO Param VALUES (" & idrow & ", '','False')", True) Then newRowParam = idrow
        End If
    End Sub
#End Region
#Region "Значения параметров"
    Private Sub dgvValParam_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvValParam.KeyDown
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub
    Private Sub dgvValParam_CellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvValParam.CellEnter
        If Flag Then
            flNewRowVal = Convert.ToString(dgvValParam.CurrentRow.Cells("ID_Val").Value) = ""
            ' A new row has no stored value to restore.
            If flNewRowVal Then oldVarVal = "" : Exit Sub
            oldVarVal = sender.CurrentCell.Value        'Запоминаем начальное значение
        End If
    End Sub
    Private Sub dgvValParam_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvValParam.CellEndEdit
        If flNewRowVal Then 'NewElement
            ' Nothing typed (Mono's grid leaves "" there): the blank row stays for the next value.
            If Convert.ToString(dgvValParam.CurrentCell.Value) <> "" Then
                AddNewValParam()
                flNewRowVal = False
                ' The new value is bound to the parameter selected in the upper grid.
                Dim sIdParam = dgvParam.CurrentRow.Cells("ID_Param").Value
                Dim sText As String = dgvValParam.CurrentCell.Value.ToString
                If newRowVal > 0 AndAlso QueryEdit("UPDATE ParamVal SET [_Value]='" & Replace(sText, "'", "''") & "' WHERE [ID_Param]=" & sIdParam & " AND [ID_Val]=" & Trim(Str(newRowVal)), True) Then
                    dgvValParam.CurrentRow.Cells("ID_Val").Value = newRowVal
                    dgvValParam.CurrentRow.Cells("ID_Param").Value = sIdParam
                    ' A new blank row takes the next value.
                    DT_ValParam.Rows.Add()
                Else : dgvValParam.CurrentCell.Value = oldVarVal
                End If
            End If
        Else
            ' A cleared value (DBNull, or "" under Mono) gets its old text back.
            If Convert.ToString(dgvValParam.CurrentCell.Value) = "" Then dgvValParam.CurrentCell.Value = oldVarVal : Exit Sub
            If String.Equals(dgvValParam.CurrentCell.Value, oldVarVal) Then Exit Sub
            Dim sIdParam As String = dgvValParam.CurrentRow.Cells("ID_Param").Value.ToString
            Dim sIdVal As String = dgvValParam.CurrentRow.Cells("ID_Val").Value.ToString
            Dim sText As String = dgvValParam.CurrentCell.Value
            If Not QueryEdit("UPDATE ParamVal SET [_Value]='" & Replace(sText, "'", "''") & "' WHERE [ID_Param]=" & sIdParam & " AND [ID_Val]=" & sIdVal, True) Then dgvValParam.CurrentCell.Value = oldVarVal
        End If
    End Sub
    Private Sub dgvValParam_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvValParam.KeyUp
        If e.KeyCode = Keys.Delete Then
            If flNewRowVal OrElse IsNothing(dgvValParam.CurrentRow) Then Exit Sub
            If MsgBox("Удалить значение '" & dgvValParam.CurrentRow.Cells("_Value").Value.ToString & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim sIdVal As String = dgvValParam.CurrentRow.Cells("ID_Val").Value.ToString
                ' Deletes by ID_Val alone.
                If QueryEdit("DELETE FROM ParamVal WHERE [ID_Val]=" & sIdVal, True) Then ValParamFillDT()
            End If
        End If
    End Sub
    Private Sub cntMenuDelValParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuDelValParam.Click
        If flNewRowVal OrElse IsNothing(dgvValParam.CurrentRow) Then Exit Sub
        dgvValParam.EndEdit()   ' as in cntMenuDelParam_Click
        If MsgBox("Удалить значение '" & dgvValParam.CurrentRow.Cells("_Value").Value & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim sIdVal As String = dgvValParam.CurrentRow.Cells("ID_Val").Value.ToString
            If QueryEdit("DELETE FROM ParamVal WHERE [ID_Val]=" & sIdVal, True) Then ValParamFillDT()
        End If
    End Sub

    Private Sub AddNewValParam()
        Dim DT As New DataTable
        Dim sIdParam As String = dgvParam.CurrentRow.Cells("ID_Param").Value.ToString
        ' Stays 0 unless the record is made, e.g. for a parameter not saved yet.
        newRowVal = 0
        ' NewID receives every ParamVal row, not only those of this parameter.
        If QueryDT("SELECT * FROM ParamVal", DT, False) Then
            Dim idrow As UInteger = NewID(DT, "ID_Val")
            If QueryEdit("INSERT INTO ParamVal VALUES (" & sIdParam & ", " & idrow & ", '')", True) Then newRowVal = idrow
        End If
    End Sub
    Public Sub ValParamFillDT()
        Dim sIdParam As String
        ' A parameter row not yet saved has no ID, so "0" is used.
        If Not IsDBNull(dgvParam.CurrentRow.Cells("ID_Param").Value) Then sIdParam = dgvParam.CurrentRow.Cells("ID_Param").Value.ToString Else sIdParam = "0"
        If QueryDT("SELECT * FROM ParamVal WHERE [ID_Param]=" & sIdParam & " ORDER BY [_Value] ASC", DT_ValParam, True) Then
            ' The row for a new value is a blank row of the table, as for the parameters.
            DT_ValParam.Rows.Add()
            dgvValParam.DataSource = DT_ValParam
            ' Hides ID_Param and ID_Val. The INSERT order shows these are columns 0 and 1.
            dgvValParam.Columns(0).Visible = False
            dgvValParam.Columns(1).Visible = False
            dgvValParam.Columns(2).HeaderText = "Значения параметра"
        End If
    End Sub
#End Region
End Class
