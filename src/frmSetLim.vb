Option Compare Text

Public Class frmSetLim
    Private DT_Lim As New DataTable
    Private oldVar As String
    Dim FlagNewRow As Boolean = False

    Private Sub frmSetLim_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillDGVLim()
        SetDGVLim()
    End Sub

    Private Sub FillDGVLim()
        ' Mono's grid begins rows of its own when the table under its new row is emptied and
        ' refilled, and then shows rows that are not in it; the new row is offered again after.
        dgvLim.AllowUserToAddRows = False
        If QueryDT("SELECT * FROM Lim", DT_Lim, True) Then
            dgvLim.DataSource = DT_Lim
        End If
        dgvLim.AllowUserToAddRows = True
    End Sub

    Private Sub SetDGVLim()
        dgvLim.Columns(0).Visible = False
        dgvLim.Columns(1).HeaderText = "Наименование"
        dgvLim.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
    End Sub

    Private Sub dgvLim_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLim.CellEndEdit
        Dim DT_ As New DataTable
        Dim ID As String
        If FlagNewRow Then
            If IsNothing(dgvLim.CurrentCell.Value) Then
                Exit Sub
            End If
            If Not QueryDT("SELECT [ID_Lim] FROM Lim", DT_, False) Then
                Exit Sub
            End If
            ' Str puts a leading space before positive numbers, e.g. Str(5) gives " 5", hence
            ' Trim. CUShort throws OverflowException above 65535.
            ID = Trim(Str(CUShort(NewID(DT_, "ID_Lim"))))
            ' Doubling quotes keeps the name inside the SQL string literal.
            If QueryEdit("INSERT INTO Lim VALUES (" & ID & ", '" & Replace(Convert.ToString(dgvLim.CurrentCell.Value), "'", "''") & "')", True) Then
                FlagNewRow = False
            Else
                Exit Sub
            End If
        Else
            ' A cleared cell holds DBNull; the old name is put back instead of storing an empty
            ' one.
            If IsDBNull(dgvLim.CurrentCell.Value) Then
                dgvLim.CurrentCell.Value = oldVar
                Exit Sub
            End If
            ' Option Compare Text makes this comparison ignore case, so an edit that only changes
            ' letter case counts as unchanged and is not saved.
            If dgvLim.CurrentCell.Value = oldVar Then
                Exit Sub
            End If
            ID = dgvLim.CurrentRow.Cells("ID_Lim").Value
            If Not QueryEdit("UPDATE Lim SET [_Lim]='" & Replace(Convert.ToString(dgvLim.CurrentCell.Value), "'", "''") & "' WHERE [ID_Lim]=" & ID, True) Then
                Exit Sub
            End If
        End If
        ' The list is reloaded once the grid has left the cell (Mono's grid fails when its rows are
        ' rebuilt in the middle of a move).
        BeginInvoke(New MethodInvoker(AddressOf FillDGVLim))
    End Sub

    Private Sub dgvLimitExp_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLim.CellEnter
        ' CellEndEdit relies on this flag and on oldVar to choose between INSERT and UPDATE.
        ' The new row is the row without a key: Mono's grid adds the bound row as soon as its new
        ' row is entered, and may leave a saved row last, where IsNewRow holds.
        FlagNewRow = Convert.ToString(dgvLim.CurrentRow.Cells("ID_Lim").Value) = ""
        If FlagNewRow Then
            oldVar = ""
            Exit Sub
        End If
        oldVar = sender.CurrentCell.Value
    End Sub

    Private Sub dgvLim_KeyUp(sender As Object, e As KeyEventArgs) Handles dgvLim.KeyUp
        Dim ID As String
        ' A new row has no stored ID to delete.
        If FlagNewRow Then
            Exit Sub
        End If
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Удалить строку '" + dgvLim.CurrentRow.Cells("_Lim").Value.ToString + "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ID = dgvLim.CurrentRow.Cells("ID_Lim").Value
                If Not QueryEdit("DELETE FROM Lim WHERE [ID_Lim]=" + ID, True) Then
                    Exit Sub
                End If
                FillDGVLim()
            End If
        End If
    End Sub

    Private Sub cntmDel_Click(sender As Object, e As EventArgs) Handles cntMenuLimDel.Click
        Dim ID As String
        ID = dgvLim.CurrentRow.Cells("ID_Lim").Value
        If Not QueryEdit("DELETE FROM Lim WHERE [ID_Lim]=" + ID, True) Then
            Exit Sub
        End If
        FillDGVLim()
    End Sub
End Class
