Option Compare Text

Public Class frmSetLim
    Private DT_Lim As New DataTable
    Private oldVar As String
    Dim FlagNewRow As Boolean = False

    Private Sub frmSetLim_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillDGVLim()
        ' A failed query leaves the grid without columns and the form empty.
        If dgvLim.Columns.Count > 1 Then SetDGVLim()
    End Sub

    Private Sub FillDGVLim()
        If QueryDT("SELECT * FROM Lim", DT_Lim, True) Then
            ' Mono's grid loses or doubles the rows it adds to a bound table itself, so the row for a
            ' new limit is a blank row of the table, as in frmKit.
            DT_Lim.Rows.Add()
            dgvLim.DataSource = DT_Lim
        End If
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
            ' Nothing typed (Mono's grid leaves "" there): the blank row stays for the next limit.
            If Convert.ToString(dgvLim.CurrentCell.Value) = "" Then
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
                ' The row keeps its key for a rename or a delete, and a new blank row takes the
                ' next limit.
                dgvLim.CurrentRow.Cells("ID_Lim").Value = ID
                DT_Lim.Rows.Add()
            End If
        Else
            ' A cleared cell holds DBNull, or "" under Mono; the old name is put back instead of
            ' storing an empty one.
            If Convert.ToString(dgvLim.CurrentCell.Value) = "" Then
                dgvLim.CurrentCell.Value = oldVar
                Exit Sub
            End If
            ' Compared ordinally, not by Option Compare Text, so an edit that only changes letter
            ' case is saved.
            If String.Equals(dgvLim.CurrentCell.Value, oldVar) Then
                Exit Sub
            End If
            ID = dgvLim.CurrentRow.Cells("ID_Lim").Value
            QueryEdit("UPDATE Lim SET [_Lim]='" & Replace(Convert.ToString(dgvLim.CurrentCell.Value), "'", "''") & "' WHERE [ID_Lim]=" & ID, True)
        End If
    End Sub

    Private Sub dgvLim_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLim.CellEnter
        ' CellEndEdit relies on this flag and on oldVar to choose between INSERT and UPDATE.
        ' The new row is the row without a key, the blank row FillDGVLim adds.
        FlagNewRow = Convert.ToString(dgvLim.CurrentRow.Cells("ID_Lim").Value) = ""
        If FlagNewRow Then
            oldVar = ""
            Exit Sub
        End If
        oldVar = sender.CurrentCell.Value
    End Sub

    Private Sub dgvLim_KeyUp(sender As Object, e As KeyEventArgs) Handles dgvLim.KeyUp
        Dim ID As String
        ' A new row has no stored ID to delete; Mono leaves no current row after the last one is.
        If FlagNewRow OrElse IsNothing(dgvLim.CurrentRow) Then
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

    Private Sub cntMenuLimDel_Click(sender As Object, e As EventArgs) Handles cntMenuLimDel.Click
        Dim ID As String
        If FlagNewRow OrElse IsNothing(dgvLim.CurrentRow) Then Exit Sub
        dgvLim.EndEdit()    ' as in frmSetUnitArt's cntmDel_Click
        ID = dgvLim.CurrentRow.Cells("ID_Lim").Value
        If Not QueryEdit("DELETE FROM Lim WHERE [ID_Lim]=" + ID, True) Then
            Exit Sub
        End If
        FillDGVLim()
    End Sub
End Class
