Option Compare Text
Option Explicit On
Public Class frmSetUnitArt
    Private _Tip As String = ""
    Private DT_Unit As New DataTable
    Private oldVar As String
    Private FlagNewRow As Boolean = False

    Public Property Tip() As String
        Get
            Return Me._Tip
        End Get
        Set(ByVal value As String)
            Me._Tip = value
        End Set
    End Property

    Private Sub frmSetUnitArt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillDGVUnit()
    End Sub

    Private Sub frmSetUnitArt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DT_Unit = Nothing
        oldVar = Nothing
        FlagNewRow = False
    End Sub

    Private Sub frmSetUnitArt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' FillDGVUnit applies this width on the next opening. The grid has no columns if its query
        ' failed.
        If dgvUnit.Columns.Count > 2 Then My.Settings.SetUnitCol2 = CUInt(dgvUnit.Columns(2).Width)
    End Sub

    Private Sub FillDGVUnit()
        ' Quotes are doubled so Tip stays inside the SQL literal.
        If QueryDT("SELECT * FROM ArtUnit WHERE [_Tip]='" & Replace(Me.Tip, "'", "''") & "'", DT_Unit, True) Then
            ' Mono's grid loses or doubles the rows it adds to a bound table itself, so the row for a
            ' new unit is a blank row of the table, as in frmKit.
            DT_Unit.Rows.Add()
            dgvUnit.DataSource = DT_Unit
            dgvUnit.Columns(0).Visible = False
            dgvUnit.Columns(1).Visible = False
            dgvUnit.Columns(2).HeaderText = "Ед.изм."
            dgvUnit.Columns(2).Width = My.Settings.SetUnitCol2
        End If
    End Sub

    Private Sub dgvUnit_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUnit.CellEnter
        ' The new-row flag and the old value are kept here so CellEndEdit can choose between
        ' INSERT and UPDATE.
        ' The new row is the row without a key, the blank row FillDGVUnit adds.
        FlagNewRow = Convert.ToString(dgvUnit.CurrentRow.Cells("ID_Unit").Value) = ""
        If FlagNewRow Then
            oldVar = ""
        Else
            oldVar = CStr(sender.CurrentCell.Value)
        End If

    End Sub

    Private Sub dgvUnit_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUnit.CellEndEdit
        If FlagNewRow Then
            ' Nothing typed (Mono's grid leaves "" there): the blank row stays for the next unit,
            ' without any INSERT.
            If Convert.ToString(dgvUnit.CurrentCell.Value) = "" Then Exit Sub
            ' The new key is the largest ID_Unit in the whole table plus one, not per Tip; a
            ' maximum of 7 gives 8, and 0 gives 1.
            Dim ID_Unit As UInt16 = CUShort(QuerySclrVal("SELECT MAX([ID_Unit]) FROM ArtUnit", False))
            If ID_Unit = 0 Then
                ID_Unit = 1
            Else
                ID_Unit = CUShort(ID_Unit + 1)
            End If
            ' Str puts a leading space before a positive number, and Trim removes it.
            Dim ID_Unit_Str As String = Trim(Str(ID_Unit))

            If QueryEdit("INSERT INTO ArtUnit VALUES (" & ID_Unit_Str & ", '" & Replace(Me.Tip, "'", "''") & "', '" & Replace(Convert.ToString(dgvUnit.CurrentCell.Value), "'", "''") & "')", True) Then
                FlagNewRow = False
                ' The row keeps its key for a rename or a delete, and a new blank row takes the
                ' next unit.
                dgvUnit.CurrentRow.Cells("ID_Unit").Value = ID_Unit
                DT_Unit.Rows.Add()
            End If
        Else
            ' A cleared cell (DBNull, or "" under Mono) in an existing row gets its old name back
            ' instead of being written.
            If Convert.ToString(dgvUnit.CurrentCell.Value) = "" Then
                dgvUnit.CurrentCell.Value = oldVar
                Exit Sub
            End If

            ' Compared ordinally, not by Option Compare Text, so changing only letter case is saved.
            If String.Equals(dgvUnit.CurrentCell.Value, oldVar) Then Exit Sub
            Dim ID_Unit_Str As String = dgvUnit.CurrentRow.Cells("ID_Unit").Value.ToString
            QueryEdit("UPDATE ArtUnit SET [_Unit]='" & Replace(Convert.ToString(dgvUnit.CurrentCell.Value), "'", "''") & "' WHERE [ID_Unit]=" & ID_Unit_Str, True)
        End If
    End Sub

    Private Sub dgvUnit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvUnit.KeyUp
        ' A new row has no record yet, so Delete does nothing there, nor without a current row
        ' (Mono leaves none after the last unit is deleted).
        If FlagNewRow OrElse IsNothing(dgvUnit.CurrentRow) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Delete
                If MsgBox("Удалить строку '" & dgvUnit.CurrentRow.Cells("_Unit").Value.ToString & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim ID_Unit_Str As String = CStr(dgvUnit.CurrentRow.Cells("ID_Unit").Value)
                    If QueryEdit("DELETE FROM ArtUnit WHERE [ID_Unit]=" & ID_Unit_Str, True) Then
                        FillDGVUnit()
                    End If
                End If
        End Select
    End Sub

    Private Sub cntmDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntmDel.Click
        If FlagNewRow OrElse IsNothing(dgvUnit.CurrentRow) Then Exit Sub
        ' Mono's grid begins an edit on a click into the current cell, and breaks if its rows are
        ' reloaded under that edit.
        dgvUnit.EndEdit()
        Dim ID_Unit_Str As String = CStr(dgvUnit.CurrentRow.Cells("ID_Unit").Value)
        If QueryEdit("DELETE FROM ArtUnit WHERE [ID_Unit]=" & ID_Unit_Str, True) Then
            FillDGVUnit()
        End If
    End Sub

End Class
