' Shows the articles of one kind (the Tip property) from table Art in an editable grid, filtered
' by a group and a subgroup combo, and writes every edit straight back to the database through
' QueryEdit. Unit, currency, group and subgroup are not typed: a combo is laid over the cell on
' entry, and its change handler saves the new value. The two rate boxes turn a list price in
' dollars or euros into the stored _Price, per row or for all rows at once. Three fields carry the
' shared state. Flag mutes the combo handlers while the code itself rebinds or selects. FlagNewRow
' marks the blank last row, and oldVar holds the value a cell had on entry. Option Compare Text
' makes every string "=" here case-insensitive, so a value that differs from the cell only in
' letter case is treated as unchanged.
Option Compare Text

Imports System.Data.SqlServerCe

Public Class frmSetArt

#Region "Объявление переменных"

    ''' <summary>
    ''' Set by the caller before the form loads: every query on Art, ArtUnit and Grp filters on it,
    ''' and each new article is inserted with it.
    ''' </summary>
    Public Property Tip As String


    ''' <summary>
    ''' Holds the grid's rows, reloaded by FillDTArt, plus one trailing blank row for the next
    ''' article.
    ''' </summary>
    Private DT_Art As New DataTable 'таблица ART
    Private DT_Unit As New DataTable 'таблица материалов
    Private DT_Grp As New DataTable 'таблица групп
    Private DT_UnGrp As New DataTable 'таблица подгрупп
    ''' <summary>
    ''' The filter combos get their own copies of the group and subgroup tables because FillGrpFlt
    ''' and FillUnGrpFlt rename row 0 to "Все"; a shared table would show that label in the editing
    ''' combos too.
    ''' </summary>
    Private DTf_Grp As New DataTable 'таблица групп
    Private DTf_UnGrp As New DataTable 'таблица подгрупп

    ''' <summary>
    ''' False during Load and around each programmatic rebind or selection, so the
    ''' SelectedIndexChanged and SelectedValueChanged handlers neither write to the database nor
    ''' reload lists for changes the user did not make.
    ''' </summary>
    Private Flag As Boolean = False
    ''' <summary>
    ''' True while the current row has no ID_Art; it turns the end of an edit into an INSERT instead
    ''' of an UPDATE and blocks deletion.
    ''' </summary>
    Private FlagNewRow As Boolean = False
    Private newRowN As ULong
    ''' <summary>
    ''' Value of the current cell when it was entered; the end-edit handler compares against it to
    ''' skip unchanged edits, puts it back when a cell is cleared, and uses it as the old key when
    ''' the code itself is renamed.
    ''' </summary>
    Private oldVar As String

#End Region

#Region "frmSetMat"

    ''' <summary>
    ''' The order matters: FillUnGrpFlt reads cbGrpFlt.SelectedValue, FillDTArt reads both filter
    ''' texts, and SetdgvArt addresses columns that only exist once FillDTArt has bound the table.
    ''' Flag is raised last, so the change events raised by binding do nothing.
    ''' </summary>
    Private Sub frmSetArt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        FillUnit()

        FillGrp()
        FillGrpFlt()

        FillUnGrpFlt()

        FillDTArt()

        SetdgvArt()

        Flag = True

        ' The rates come from the settings and go back to them when each box loses focus.
        tbDollar.Text = My.Settings.KursDollar
        tbEvro.Text = My.Settings.KursEvro

        ' More than one row means there is at least one real article besides the blank row.
        If dgvArt.RowCount > 1 Then dgvArt.Focus()

        cbUnit.Visible = False
        cbValuta.Visible = False
        cbGrp.Visible = False
        cbUnGrp.Visible = False

    End Sub

    Private Sub frmSetArt_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Restores the widths saved on closing; index 0 to 7 relies on the SELECT column order.
        dgvArt.Columns(0).Width = My.Settings.SetArtCol0
        dgvArt.Columns(1).Width = My.Settings.SetArtCol1
        dgvArt.Columns(2).Width = My.Settings.SetArtCol2
        dgvArt.Columns(3).Width = My.Settings.SetArtCol3
        dgvArt.Columns(4).Width = My.Settings.SetArtCol4
        dgvArt.Columns(5).Width = My.Settings.SetArtCol5
        dgvArt.Columns(6).Width = My.Settings.SetArtCol6
        dgvArt.Columns(7).Width = My.Settings.SetArtCol7
    End Sub

    Private Sub frmSetArt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.SetArtCol0 = dgvArt.Columns(0).Width
        My.Settings.SetArtCol1 = dgvArt.Columns(1).Width
        My.Settings.SetArtCol2 = dgvArt.Columns(2).Width
        My.Settings.SetArtCol3 = dgvArt.Columns(3).Width
        My.Settings.SetArtCol4 = dgvArt.Columns(4).Width
        My.Settings.SetArtCol5 = dgvArt.Columns(5).Width
        My.Settings.SetArtCol6 = dgvArt.Columns(6).Width
        My.Settings.SetArtCol7 = dgvArt.Columns(7).Width
    End Sub

    Private Sub frmSetArt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' With Flag cleared, every handler guarded by it does nothing during teardown.
        Flag = False
        FlagNewRow = False

        DT_Art = Nothing
        DT_Grp = Nothing
        DT_UnGrp = Nothing
        DT_Unit = Nothing
        DTf_Grp = Nothing
        DTf_UnGrp = Nothing
    End Sub

    Private Sub frmSetArt_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The grid height follows the form height, less a fixed 140 pixels.
        dgvArt.Height = Me.Height - 140
    End Sub

#End Region

#Region "dgvMat"

    Private Sub dgvArt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvArt.KeyDown
        ' Keeps Enter from moving the current cell down a row.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub

    Private Sub dgvArt_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvArt.EditingControlShowing
        ' One editing control is reused from cell to cell, so the handler is removed before it is
        ' added; otherwise each edit would attach one more copy.
        Dim tb As DataGridViewTextBoxEditingControl = e.Control
        RemoveHandler tb.KeyPress, AddressOf TextCell_KeyPress
        AddHandler tb.KeyPress, AddressOf TextCell_KeyPress
    End Sub

    ''' <summary>
    ''' Filters typing only in column 3, the list price: digits, backspace, period and comma pass,
    ''' and any other key becomes Chr(0), which drops it. For "12.5" the period arrives as a comma,
    ''' giving "12,5"; a second period or comma is then refused. Other keys jump past the duplicate
    ''' check.
    ''' </summary>
    Private Sub TextCell_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If dgvArt.CurrentCell.ColumnIndex = 3 Then

            Dim CharCode As Integer = Asc(e.KeyChar)
            If (CharCode < 48 OrElse CharCode > 57) AndAlso CharCode <> 8 _
                AndAlso CharCode <> 44 AndAlso CharCode <> 46 Then
                e.KeyChar = Chr(0)
            End If

            ' Замена точки запятой
            If CharCode = 46 Or CharCode = 44 Then
                e.KeyChar = ","
            Else
                GoTo end1
            End If

            ' InStr returns the 1-based position of the first comma, or 0 when the text has none.
            If InStr(1, sender.Text, ",") <> 0 Then
                e.KeyChar = Chr(0)
                Exit Sub
            End If

end1:


        End If
    End Sub

    Private Sub dgvArt_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvArt.CellEnter

        ' The new row is the row without a code, the blank row FillDTArt adds. It is told before
        ' the guard below: Mono raises no CellEnter when the grid takes the focus (Windows does),
        ' so a first edit of the cell made current by binding finds the flag of that cell.
        FlagNewRow = Convert.ToString(dgvArt.CurrentRow.Cells("ID_Art").Value) = ""

        ' Only cell entries made while the user's focus is in the grid, after loading, move the
        ' overlays and set the read-only state; entries caused by binding or refills stop here.
        If Not (Me.ContainsFocus AndAlso dgvArt.ContainsFocus AndAlso Flag) Then
            Exit Sub
        End If

        ' In the blank row only the code column can be typed into; the other cells stay read-only
        ' until the INSERT has given the row a code.
        If FlagNewRow Then
            If dgvArt.CurrentCell.ColumnIndex <> 0 Then
                dgvArt.ReadOnly = True
            Else
                dgvArt.ReadOnly = False
            End If

            oldVar = ""
            cbUnit.Visible = False
            cbValuta.Visible = False
            cbGrp.Visible = False
            cbUnGrp.Visible = False

            Exit Sub
        End If

        ' Taken before any overlay work, so it is the value that the end of the edit compares
        ' against.
        oldVar = dgvArt.CurrentCell.Value

        ' Selecting the row's group in cbGrp gives cbGrp.SelectedValue the row's group ID, which
        ' FillUnGrp needs for column 7. With Flag raised, this can also fire cbGrp's handlers; the
        ' index handler finds the same text as the cell and writes nothing.
        cbGrp.Text = dgvArt.CurrentRow.Cells("_Grp").Value

        ' An overlay's left edge is the sum of the widths of the columns before it, plus the row
        ' header and 1. Its top is the number of rows from the first displayed row times the
        ' current row's height, plus the header height, the grid's Top and 1. Example: row 5 with
        ' row 2 first shown, rows 22 high, header 23, Top 40 gives 3*22+23+40+1 = 130.
        Dim yTop As UInteger
        Dim xLeft As UInteger

        If dgvArt.CurrentCell.ColumnIndex = 2 Then
            ' One pixel narrower than the column, so the combo sits inside the cell's borders.
            cbUnit.Width = dgvArt.Columns("_Unit").Width - 1
            xLeft = dgvArt.Columns(0).Width + dgvArt.Columns(1).Width + dgvArt.RowHeadersWidth + 1
            yTop = (dgvArt.CurrentCellAddress.Y - dgvArt.FirstDisplayedScrollingRowIndex) * dgvArt.CurrentRow.Height + dgvArt.ColumnHeadersHeight + dgvArt.Top + 1

            cbUnit.Top = yTop
            cbUnit.Left = xLeft

            ' Flag is raised here, so this can fire cbUnit's index handler; that handler finds the
            ' same text as the cell and writes nothing.
            cbUnit.Text = dgvArt.CurrentRow.Cells("_Unit").Value.ToString

            cbUnit.Visible = True
            cbValuta.Visible = False
            cbGrp.Visible = False
            cbUnGrp.Visible = False

        ElseIf dgvArt.CurrentCell.ColumnIndex = 4 Then

            cbValuta.Width = dgvArt.Columns("_Valut").Width - 1
            xLeft = dgvArt.Columns(0).Width + dgvArt.Columns(1).Width + dgvArt.Columns(2).Width + dgvArt.Columns(3).Width + dgvArt.RowHeadersWidth + 1
            yTop = (dgvArt.CurrentCellAddress.Y - dgvArt.FirstDisplayedScrollingRowIndex) * dgvArt.CurrentRow.Height + dgvArt.ColumnHeadersHeight + dgvArt.Top + 1

            cbValuta.Top = yTop
            cbValuta.Left = xLeft

            ' As for the unit, cbValuta's handler compares with the cell and makes no write for
            ' this programmatic selection.
            cbValuta.Text = dgvArt.CurrentRow.Cells("_Valut").Value.ToString

            cbUnit.Visible = False
            cbValuta.Visible = True
            cbGrp.Visible = False
            cbUnGrp.Visible = False

        ElseIf dgvArt.CurrentCell.ColumnIndex = 6 Then
            cbGrp.Width = dgvArt.Columns("_Grp").Width - 1
            xLeft = dgvArt.Columns(0).Width + dgvArt.Columns(1).Width + dgvArt.Columns(2).Width + dgvArt.Columns(3).Width + dgvArt.Columns(4).Width + dgvArt.Columns(5).Width + dgvArt.RowHeadersWidth + 1
            yTop = (dgvArt.CurrentCellAddress.Y - dgvArt.FirstDisplayedScrollingRowIndex) * dgvArt.CurrentRow.Height + dgvArt.ColumnHeadersHeight + dgvArt.Top + 1

            cbGrp.Top = yTop
            cbGrp.Left = xLeft

            cbUnit.Visible = False
            cbValuta.Visible = False
            cbUnGrp.Visible = False

            ' Flag is lowered so putting the row's own group into the combo neither saves it nor
            ' reloads the subgroup list.
            Flag = False
            cbGrp.Text = dgvArt.CurrentRow.Cells("_Grp").Value
            Flag = True

            cbGrp.Visible = True

        ElseIf dgvArt.CurrentCell.ColumnIndex = 7 Then

            cbUnGrp.Width = dgvArt.Columns("_UnGrp").Width - 1
            xLeft = dgvArt.Columns(0).Width + dgvArt.Columns(1).Width + dgvArt.Columns(2).Width + dgvArt.Columns(3).Width + dgvArt.Columns(4).Width + dgvArt.Columns(5).Width + dgvArt.Columns(6).Width + dgvArt.RowHeadersWidth + 1
            yTop = (dgvArt.CurrentCellAddress.Y - dgvArt.FirstDisplayedScrollingRowIndex) * dgvArt.CurrentRow.Height + dgvArt.ColumnHeadersHeight + dgvArt.Top + 1

            cbUnGrp.Top = yTop
            cbUnGrp.Left = xLeft

            cbUnit.Visible = False
            cbValuta.Visible = False
            cbGrp.Visible = False

            ' Loads the subgroups of cbGrp.SelectedValue, set above to this row's group, so the
            ' list offers only that group's subgroups.
            FillUnGrp()

            Flag = False
            cbUnGrp.Text = dgvArt.CurrentRow.Cells("_UnGrp").Value
            Flag = True

            cbUnGrp.Visible = True

        ElseIf dgvArt.CurrentCell.ColumnIndex = 0 Or dgvArt.CurrentCell.ColumnIndex = 1 Or dgvArt.CurrentCell.ColumnIndex = 3 Or dgvArt.CurrentCell.ColumnIndex = 8 Or dgvArt.CurrentCell.ColumnIndex = 9 Then
            dgvArt.ReadOnly = False
            cbUnit.Visible = False
            cbValuta.Visible = False
            cbGrp.Visible = False
            cbUnGrp.Visible = False
        Else
            dgvArt.ReadOnly = True
            cbUnit.Visible = False
            cbValuta.Visible = False
            cbGrp.Visible = False
            cbUnGrp.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Columns 2, 4, 6 and 7 are saved by their combos, so this handler ignores them.
    ''' </summary>
    Private Sub dgvArt_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvArt.CellEndEdit

        If Not (dgvArt.CurrentCell.ColumnIndex = 2 Or dgvArt.CurrentCell.ColumnIndex = 4 _
                Or dgvArt.CurrentCell.ColumnIndex = 6 Or dgvArt.CurrentCell.ColumnIndex = 7) Then

            ' In the blank row only column 0 can be edited, so the value here is always a new
            ' article code.
            If FlagNewRow Then
                If Not IsNothing(dgvArt.CurrentCell.Value) Then
                    If Convert.ToString(dgvArt.CurrentCell.Value) = "" Then
                        ' Nothing typed (DBNull, or "" under Mono): the blank row stays for the
                        ' next article, without any INSERT.

                    ElseIf ExistArt(dgvArt.CurrentCell.Value) Then
                        MsgBox("Такой артикул уже есть!", MsgBoxStyle.Information)
                        ' Clearing the cell keeps the row blank, and read-only stops further
                        ' typing until the cell is entered again.
                        dgvArt.CurrentCell.Value = DBNull.Value
                        dgvArt.ReadOnly = True
                        ' Moving the current cell away and back makes CellEnter run again.
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{DOWN}")
                    Else
                        ' Inserts the row with eleven positional values: the typed code, the Tip,
                        ' then the same defaults that the cells below receive, so the grid shows
                        ' the saved row without a reload. The grid shows the group and subgroup as
                        ' "-".
                        If QueryEdit("INSERT INTO Art VALUES ('" & SqlText(dgvArt.CurrentCell.Value) & "', '" & SqlText(Tip) & "', '', '', 0, '₽', 0, 'False', 'False', 0, 0)", True) Then
                            ' From now on this row is an existing article, so its later edits go
                            ' to the UPDATE branch.
                            FlagNewRow = False

                            dgvArt.CurrentRow.Cells("_Name").Value = ""
                            dgvArt.CurrentRow.Cells("_Unit").Value = ""
                            dgvArt.CurrentRow.Cells("_PriceV").Value = 0
                            dgvArt.CurrentRow.Cells("_Valut").Value = "₽"
                            dgvArt.CurrentRow.Cells("_Price").Value = 0
                            dgvArt.CurrentRow.Cells("_Grp").Value = "-"
                            dgvArt.CurrentRow.Cells("_UnGrp").Value = "-"
                            dgvArt.CurrentRow.Cells("_Ctrl").Value = False
                            dgvArt.CurrentRow.Cells("_Round").Value = False
                            ' A new blank row takes the next article.
                            DT_Art.Rows.Add()

                        End If
                    End If
                End If
            Else
                If Convert.ToString(dgvArt.CurrentCell.Value) = "" Then
                    ' Clearing a cell (DBNull, or "" under Mono) puts the entry value back.
                    dgvArt.CurrentCell.Value = oldVar
                ElseIf dgvArt.CurrentCell.Value.ToString <> oldVar Then
                    If Not IsNothing(dgvArt.CurrentCell.Value) Then
                        Dim Id As String
                        ' The row's ID_Art cell already holds the newly typed code when column 0
                        ' is edited, so the old code in oldVar is what identifies the row in the
                        ' database.
                        If Not dgvArt.CurrentCell.ColumnIndex = 0 Then
                            Id = CStr(dgvArt.CurrentRow.Cells("ID_Art").Value)
                        Else
                            Id = oldVar
                        End If


                        Select Case dgvArt.CurrentCell.ColumnIndex
                            Case 0
                                ' A code already in use is refused and the cell gets its old code
                                ' back, so no two rows share a key.
                                If ExistArt(dgvArt.CurrentCell.Value) Then
                                    MsgBox("Такой артикул уже есть!", MsgBoxStyle.Information)
                                    dgvArt.CurrentCell.Value = oldVar
                                    Exit Sub
                                Else
                                    QueryEdit("UPDATE Art SET [ID_Art]='" & SqlText(dgvArt.CurrentCell.Value) & "' WHERE [ID_Art]='" & SqlText(oldVar) & "'", True)
                                End If
                            Case 1
                                QueryEdit("UPDATE Art SET [_Name]='" & SqlText(dgvArt.CurrentCell.Value.ToString) & "' WHERE [ID_Art]='" & SqlText(Id) & "'", True)
                            Case 3
                                Dim Price As Double
                                ' Str always writes a period as the decimal separator, so the SQL
                                ' number does not depend on the culture: Str(12.5) gives " 12.5".
                                ' The list price is saved first, and the converted price is then
                                ' derived from the currency in the row.
                                If QueryEdit("UPDATE Art SET [_PriceV]=" & Str(dgvArt.CurrentCell.Value) & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then

                                    ' For dollars or euros the stored price is the list price
                                    ' times the rate in the matching box; CDbl reads that rate
                                    ' with the current culture. Example: list price 10 and rate
                                    ' "92,5" give 925.
                                    If dgvArt.CurrentRow.Cells("_Valut").Value = "$" Then
                                        If tbDollar.Text = "" Then
                                            MsgBox("Неверный курс!", MsgBoxStyle.Critical)
                                            ' With an empty rate the list price is already saved,
                                            ' but _Price and the grid's price cell are left as
                                            ' they were.
                                            Exit Sub
                                        End If

                                        Price = dgvArt.CurrentRow.Cells("_PriceV").Value * CDbl(tbDollar.Text)

                                        If Not QueryEdit("UPDATE Art SET [_Price]=" & Str(Price) & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                            Exit Sub
                                        End If
                                    ElseIf dgvArt.CurrentRow.Cells("_Valut").Value = "€" Then
                                        If tbEvro.Text = "" Then
                                            MsgBox("Неверный курс!", MsgBoxStyle.Critical)
                                            Exit Sub
                                        End If

                                        Price = dgvArt.CurrentRow.Cells("_PriceV").Value * CDbl(tbEvro.Text)

                                        If Not QueryEdit("UPDATE Art SET [_Price]=" & Str(Price) & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                            Exit Sub
                                        End If
                                    Else
                                        ' Any other currency, such as the default "₽", stores the
                                        ' list price unchanged.
                                        Price = CDbl(dgvArt.CurrentRow.Cells("_PriceV").Value)

                                        If Not QueryEdit("UPDATE Art SET [_Price]=" & Str(Price) & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                            Exit Sub
                                        End If
                                    End If

                                    ' The grid's price cell is updated only after both database
                                    ' writes have succeeded.
                                    dgvArt.CurrentRow.Cells("_Price").Value = Price
                                End If
                            Case 8
                                ' The flag columns are hidden, but an edit that reaches them is
                                ' saved as quoted text, like the 'False' defaults of the INSERT.
                                QueryEdit("UPDATE Art SET [_Ctrl]='" & Str(dgvArt.CurrentCell.Value) & "' WHERE [ID_Art]='" & SqlText(Id) & "'", True)
                            Case 9
                                QueryEdit("UPDATE Art SET [_Round]='" & Str(dgvArt.CurrentCell.Value) & "' WHERE [ID_Art]='" & SqlText(Id) & "'", True)
                        End Select

                    End If
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' The overlay positions are computed from the column widths, so after a resize they are hidden
    ''' until a cell is entered again.
    ''' </summary>
    Private Sub dgvArt_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvArt.ColumnWidthChanged
        If Flag Then
            cbUnit.Visible = False
            cbValuta.Visible = False
            cbGrp.Visible = False
            cbUnGrp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The overlay's top depends on the first displayed row, so any scroll would leave it over the
    ''' wrong cell; it is hidden instead.
    ''' </summary>
    Private Sub dgvArt_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvArt.Scroll
        cbUnit.Visible = False
        cbValuta.Visible = False
        cbGrp.Visible = False
        cbUnGrp.Visible = False
    End Sub

    Private Sub dgvArt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvArt.KeyUp

        ' The blank row has no code to delete, so Delete does nothing there.
        If Not FlagNewRow Then
            If e.KeyCode = Keys.Delete Then

                If MsgBox("Удалить строку '" & dgvArt.CurrentRow.Cells("_Name").Value.ToString & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    Dim Id As String = dgvArt.CurrentRow.Cells("ID_Art").Value.ToString


                    ' Removes the rows in TplKit, KitList and DefKit that refer to the article
                    ' before the article itself. Each step runs only if the one before succeeded;
                    ' a failure stops the chain, and the deletions already made stay.
                    If QueryEdit("DELETE FROM TplKit WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                        If QueryEdit("DELETE FROM KitList WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                            If QueryEdit("DELETE FROM DefKit WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then

                                If QueryEdit("DELETE FROM Art WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                    ' The reload rebuilds the grid, including a fresh blank row.
                                    FillDTArt()
                                End If

                            End If
                        End If
                    End If

                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' The same guarded delete chain as the Delete key, but it also checks for a current row, since
    ''' the menu can be opened when there is none.
    ''' </summary>
    Private Sub cntMenuDelArt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuDelArt.Click

        If Not FlagNewRow Then

            If Not IsNothing(dgvArt.CurrentRow) Then

                If MsgBox("Удалить строку '" & dgvArt.CurrentRow.Cells("_Name").Value.ToString & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    Dim Id As String = dgvArt.CurrentRow.Cells("ID_Art").Value.ToString

                    If QueryEdit("DELETE FROM TplKit WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                        If QueryEdit("DELETE FROM KitList WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                            If QueryEdit("DELETE FROM DefKit WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then

                                If QueryEdit("DELETE FROM Art WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                    FillDTArt()
                                End If

                            End If
                        End If
                    End If

                End If
            End If
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Turns Nothing or DBNull into "" and doubles each apostrophe so the value fits in a quoted
    ''' SQL literal: it's becomes it''s. Numeric IDs are concatenated without it.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    ''' <summary>
    ''' Chooses one of three SELECTs. A group filter showing "-" or "Все" means no filter; otherwise
    ''' the group, and then the subgroup unless its filter shows "-" or "Все", is added to the
    ''' WHERE. The inner joins list only articles whose group and subgroup IDs have rows in Grp and
    ''' UnGrp.
    ''' </summary>
    Private Sub FillDTArt()

        Dim SQL_str As String

        If cbGrpFlt.Text = "-" Or cbGrpFlt.Text = "Все" Then

            ' btnAddGrp_Click gives each group its own subgroup 0 named "-", and the join matches
            ' on ID_UnGrp alone, so an article in subgroup 0 matches one UnGrp row per group.
            ' GROUP BY over every selected column folds those identical rows into one.
            SQL_str = "SELECT a.ID_Art, a._Name, a._Unit, a._PriceV, a._Valut, a._Price, g._Grp, ug._UnGrp, a._Ctrl, a._Round " & _
                  "FROM Art AS a " & _
                  "INNER JOIN Grp AS g ON g.ID_Grp=a.ID_Grp " & _
                  "INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=a.ID_UnGrp " & _
                  "WHERE a._Tip='" & SqlText(Tip) & "' " & _
                  "GROUP BY a.ID_Art,a._Name,a._Unit,a._PriceV,a._Valut,a._Price,g._Grp,ug._UnGrp,a._Ctrl,a._Round " & _
                  "ORDER BY a.ID_Art ASC"

        Else
            ' Str puts a leading space before a non-negative number, so Str(5) is " 5"; Trim makes
            ' it "5".
            Dim GrpId As String = Trim(Str(cbGrpFlt.SelectedValue))

            If cbUnGrpFlt.Text = "-" Or cbUnGrpFlt.Text = "Все" Then

                SQL_str = "SELECT a.ID_Art, a._Name, a._Unit, a._PriceV, a._Valut, a._Price, g._Grp, ug._UnGrp, a._Ctrl, a._Round " & _
                      "FROM Art AS a " & _
                      "INNER JOIN Grp AS g ON g.ID_Grp=a.ID_Grp " & _
                      "INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=a.ID_UnGrp " & _
                      "WHERE a._Tip='" & SqlText(Tip) & "' " & _
                      "AND a.ID_Grp=" & GrpId & " " & _
                      "GROUP BY a.ID_Art,a._Name,a._Unit,a._PriceV,a._Valut,a._Price,g._Grp,ug._UnGrp,a._Ctrl,a._Round " & _
                      "ORDER BY a.ID_Art ASC"
            Else
                Dim UnGrpId As String = Trim(Str(cbUnGrpFlt.SelectedValue))

                SQL_str = "SELECT a.ID_Art, a._Name, a._Unit, a._PriceV, a._Valut, a._Price, g._Grp, ug._UnGrp, a._Ctrl, a._Round " & _
                      "FROM Art AS a " & _
                      "INNER JOIN Grp AS g ON g.ID_Grp=a.ID_Grp " & _
                      "INNER JOIN UnGrp AS ug ON ug.ID_UnGrp=a.ID_UnGrp " & _
                      "WHERE a._Tip='" & SqlText(Tip) & "' " & _
                      "AND a.ID_Grp=" & GrpId & " " & _
                      "AND a.ID_UnGrp=" & UnGrpId & " " & _
                      "GROUP BY a.ID_Art,a._Name,a._Unit,a._PriceV,a._Valut,a._Price,g._Grp,ug._UnGrp,a._Ctrl,a._Round " & _
                      "ORDER BY a.ID_Art ASC"
            End If
        End If

        ' The grid columns are generated from this SELECT. SetdgvArt, the overlay positions and
        ' the width settings all rely on its column order 0 to 9.
        ' Mono's grid loses or doubles the rows it adds to a bound table itself, so the row for a
        ' new article is a blank row of the table, as in frmKit.
        If QueryDT(SQL_str, DT_Art, True) Then DT_Art.Rows.Add() : dgvArt.DataSource = DT_Art
        ' The combos laid over a cell belong to the row they were opened on, which a refill may
        ' remove or move; they are shown again when a cell is entered.
        cbUnit.Visible = False : cbValuta.Visible = False : cbGrp.Visible = False : cbUnGrp.Visible = False

    End Sub

    ''' <summary>
    ''' Sets headers and formats on the columns that binding generated; the indexes follow the
    ''' SELECT order.
    ''' </summary>
    Private Sub SetdgvArt()

        dgvArt.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dgvArt.Columns(0).HeaderText = "Артикул"
        dgvArt.Columns(1).HeaderText = "Наименование"
        dgvArt.Columns(2).HeaderText = "Ед.изм."
        dgvArt.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvArt.Columns(3).HeaderText = "По прайсу"
        dgvArt.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvArt.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvArt.Columns(4).HeaderText = "Вал."
        dgvArt.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvArt.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvArt.Columns(5).HeaderText = "Цена"
        dgvArt.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' "C" formats the converted price as currency in the current culture.
        dgvArt.Columns(5).DefaultCellStyle.Format = "C"
        dgvArt.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvArt.Columns(6).HeaderText = "Группа"
        dgvArt.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvArt.Columns(7).HeaderText = "Подгруппа"
        dgvArt.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable

        ' The two flag columns stay in the table but are not shown.
        dgvArt.Columns(8).Visible = False
        dgvArt.Columns(9).Visible = False


        ' The minimum form width is the sum of the widths of every column except the name column,
        ' plus the row header and 40. These are the widths in effect when this runs during Load,
        ' before Shown restores the saved ones.
        Dim ColWidth As Short = dgvArt.Columns(0).Width + dgvArt.Columns(2).Width + dgvArt.Columns(3).Width + dgvArt.Columns(4).Width + dgvArt.Columns(5).Width + dgvArt.Columns(6).Width + dgvArt.Columns(7).Width + dgvArt.Columns(8).Width + dgvArt.Columns(9).Width + dgvArt.RowHeadersWidth + 40
        Me.MinimumSize = New System.Drawing.Size(ColWidth, 200)

    End Sub

    ''' <summary>
    ''' Saves a unit chosen in the overlay. The comparison with the cell skips the event raised when
    ''' the cell is entered and the combo gets the row's own unit. The cell is changed only after
    ''' the UPDATE succeeds.
    ''' </summary>
    Private Sub cbUnit_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.SelectedIndexChanged

        If Flag Then
            If Not IsNothing(dgvArt.CurrentCell) Then

                Dim Id As String = dgvArt.CurrentRow.Cells("ID_Art").Value.ToString

                If Not (cbUnit.Text = dgvArt.CurrentRow.Cells("_Unit").Value.ToString) Then
                    If QueryEdit("UPDATE Art SET [_Unit]='" & SqlText(cbUnit.Text) & "' WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then dgvArt.CurrentRow.Cells("_Unit").Value = cbUnit.Text
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Saves the chosen currency, then recomputes _Price exactly as an edit of the list price does.
    ''' Example: switching to "$" with list price 10 and rate "90" stores 900.
    ''' </summary>
    Private Sub cbValuta_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbValuta.SelectedIndexChanged

        If Flag Then
            If Not IsNothing(dgvArt.CurrentCell) Then

                If Not (cbValuta.Text = dgvArt.CurrentRow.Cells("_Valut").Value.ToString) Then

                    Dim Price As Double
                    Dim Id As String = dgvArt.CurrentRow.Cells("ID_Art").Value.ToString

                    If QueryEdit("UPDATE Art SET [_Valut]='" & SqlText(cbValuta.Text) & "' WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then

                        dgvArt.CurrentRow.Cells("_Valut").Value = cbValuta.Text

                        If dgvArt.CurrentRow.Cells("_Valut").Value = "$" Then
                            ' The currency is already saved, so an empty rate only skips the _Price
                            ' update, as for a price typed in the cell.
                            If tbDollar.Text = "" Then
                                MsgBox("Неверный курс!", MsgBoxStyle.Critical)
                                Exit Sub
                            End If

                            Price = dgvArt.CurrentRow.Cells("_PriceV").Value * CDbl(tbDollar.Text)

                            If Not QueryEdit("UPDATE Art SET [_Price]=" & Str(Price) & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                Exit Sub
                            End If
                        ElseIf dgvArt.CurrentRow.Cells("_Valut").Value = "€" Then
                            If tbEvro.Text = "" Then
                                MsgBox("Неверный курс!", MsgBoxStyle.Critical)
                                Exit Sub
                            End If

                            Price = dgvArt.CurrentRow.Cells("_PriceV").Value * CDbl(tbEvro.Text)

                            If Not QueryEdit("UPDATE Art SET [_Price]=" & Str(Price) & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                Exit Sub
                            End If
                        Else
                            Price = CDbl(dgvArt.CurrentRow.Cells("_PriceV").Value)

                            If Not QueryEdit("UPDATE Art SET [_Price]=" & Str(Price) & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                                Exit Sub
                            End If
                        End If

                        dgvArt.CurrentRow.Cells("_Price").Value = Price

                    End If

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Changing the group also resets the subgroup to 0, because the old subgroup belongs to the
    ''' old group. The grid then shows "-", the name given to subgroup 0 of every new group. The
    ''' combo's text and value are captured before the write.
    ''' </summary>
    Private Sub cbGrp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGrp.SelectedIndexChanged

        If Flag Then
            If Not (cbGrp.Text = dgvArt.CurrentRow.Cells("_Grp").Value) Then

                Dim Id As String = dgvArt.CurrentRow.Cells("ID_Art").Value
                Dim cbGrpNewValue As String
                Dim cbGrpNewText As String

                cbGrpNewText = cbGrp.Text
                cbGrpNewValue = cbGrp.SelectedValue.ToString

                If Not QueryEdit("UPDATE Art SET [ID_Grp]=" & cbGrpNewValue & ", [ID_UnGrp]=0 WHERE [ID_Art]='" & SqlText(Id) & "'", False) Then
                    Exit Sub
                End If

                dgvArt.CurrentRow.Cells("_Grp").Value = cbGrpNewText
                dgvArt.CurrentRow.Cells("_UnGrp").Value = "-"

            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads cbUnGrp with the subgroups of the group just chosen. Flag is lowered during the
    ''' rebind so the first entry of the new list is not saved to the current article as its
    ''' subgroup.
    ''' </summary>
    Private Sub cbGrp_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGrp.SelectedValueChanged

        If Flag Then

            Dim GrpId As String = CStr(cbGrp.SelectedValue)

            Flag = False

            If Not QueryDT("SELECT * FROM UnGrp WHERE [ID_Grp]=" & GrpId & " ORDER BY [_UnGrp] ASC", DT_UnGrp, True) Then Exit Sub

            cbUnGrp.DataSource = DT_UnGrp
            cbUnGrp.DisplayMember = "_UnGrp"
            cbUnGrp.ValueMember = "ID_UnGrp"

            Flag = True

        End If

    End Sub

    ''' <summary>
    ''' Saves a subgroup chosen in the overlay; the comparison with the cell skips the selection
    ''' made when the cell was entered.
    ''' </summary>
    Private Sub cbUnGrp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnGrp.SelectedIndexChanged

        If Flag Then
            If Not (cbUnGrp.Text = dgvArt.CurrentRow.Cells("_UnGrp").Value) Then
                Dim Id As String = dgvArt.CurrentRow.Cells("ID_Art").Value
                Dim UnGrpId As String = cbUnGrp.SelectedValue.ToString

                If Not QueryEdit("UPDATE Art SET [ID_UnGrp]=" & UnGrpId & " WHERE [ID_Art]='" & SqlText(Id) & "'", True) Then
                    Exit Sub
                End If

                dgvArt.CurrentRow.Cells("_UnGrp").Value = cbUnGrp.Text
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the units of this Tip are offered.
    ''' </summary>
    Private Sub FillUnit()
        If QueryDT("SELECT * FROM ArtUnit WHERE [_Tip]='" & SqlText(Tip) & "'", DT_Unit, True) Then
            cbUnit.DataSource = DT_Unit
            cbUnit.DisplayMember = "_Unit"
            cbUnit.ValueMember = "ID_Unit"
        End If
    End Sub

    ''' <summary>
    ''' Groups of this Tip and groups with an empty _Tip are both offered, sorted by name.
    ''' </summary>
    Private Sub FillGrp()
        If QueryDT("SELECT * FROM Grp WHERE [_Tip]='" & SqlText(Tip) & "' OR [_Tip]='' ORDER BY [_Grp] ASC", DT_Grp, True) Then
            cbGrp.DataSource = DT_Grp
            cbGrp.DisplayMember = "_Grp"
            cbGrp.ValueMember = "ID_Grp"
        End If
    End Sub

    ''' <summary>
    ''' The same reload as cbGrp's value-changed handler, for use on cell entry; called while Flag
    ''' is False, it does nothing.
    ''' </summary>
    Private Sub FillUnGrp()
        If Flag Then

            Dim GrpId As String = CStr(cbGrp.SelectedValue)

            Flag = False

            If Not QueryDT("SELECT * FROM UnGrp WHERE [ID_Grp]=" & GrpId & " ORDER BY [_UnGrp] ASC", DT_UnGrp, True) Then Exit Sub

            cbUnGrp.DataSource = DT_UnGrp
            cbUnGrp.DisplayMember = "_UnGrp"
            cbUnGrp.ValueMember = "ID_UnGrp"

            Flag = True

        End If
    End Sub

    ''' <summary>
    ''' A new group filter reloads the subgroup filter and selects ID 0, then reloads the grid once.
    ''' Flag stays down throughout, so the subgroup filter's own change event does not reload the
    ''' grid a second time.
    ''' </summary>
    Private Sub cbGrpFlt_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGrpFlt.SelectedValueChanged
        If Flag Then
            Flag = False

            FillUnGrpFlt()
            cbUnGrpFlt.SelectedValue = 0

            FillDTArt()

            cbUnit.Visible = False
            cbValuta.Visible = False
            cbGrp.Visible = False
            cbUnGrp.Visible = False

            Flag = True
        End If

    End Sub

    Private Sub cbUnGrpFlt_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnGrpFlt.SelectedValueChanged
        If Flag Then
            FillDTArt()
            cbUnit.Visible = False
            cbValuta.Visible = False
            cbGrp.Visible = False
            cbUnGrp.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole Grp table, every Tip included, so that NewID works against every group ID.
    ''' The group is inserted first, then its subgroup 0 named "-", which articles moved to subgroup
    ''' 0 will show. Both group lists are refilled with Flag down, and the filter is then set to
    ''' "Все".
    ''' </summary>
    Private Sub btnAddGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGrp.Click

        Dim newGrp As String
        Dim IdNew As String

        newGrp = InputBox("Введите название:", "Группа материалов")
        If Not newGrp = "" Then
            If QueryDT("SELECT * FROM Grp", DT_Grp, False) = False Then Exit Sub

            IdNew = NewID(DT_Grp, "ID_Grp")

            If QueryEdit("INSERT INTO Grp VALUES (" & IdNew & ", '" & SqlText(Tip) & "', '" & SqlText(newGrp) & "')", True) Then

                If QueryEdit("INSERT INTO UnGrp VALUES (" & IdNew & ", 0, '-')", True) Then
                    Flag = False
                    FillGrp()
                    FillGrpFlt()
                    Flag = True

                    cbGrpFlt.Text = "Все"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Needs a real group selected in the filter. New IDs come from NewID over the whole UnGrp
    ''' table, so they do not repeat between groups; the VALUES order (group, ID, name) matches the
    ''' INSERT in btnAddGrp_Click.
    ''' </summary>
    Private Sub btnAddUnGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUnGrp.Click
        Dim newUnGrp As String
        Dim DT As New DataTable
        Dim GrpId As String
        Dim IdNew As String

        If cbGrpFlt.Text = "-" Or cbGrpFlt.Text = "Все" Then
            MsgBox("Для подгруппы сначала нужно выбрать группу!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        newUnGrp = InputBox("Введите название:", "Подгруппа материалов")
        If Not newUnGrp = "" Then

            GrpId = CStr(cbGrpFlt.SelectedValue)

            If QueryDT("SELECT * FROM UnGrp", DT, False) = False Then Exit Sub

            IdNew = NewID(DT, "ID_UnGrp")


            If QueryEdit("INSERT INTO UnGrp VALUES (" & GrpId & ", " & IdNew & ", '" & SqlText(newUnGrp) & "')", True) Then
                Flag = False
                FillUnGrpFlt()
                Flag = True

                cbUnGrpFlt.Text = "Все"
            End If
        End If
    End Sub

    ''' <summary>
    ''' ID 0 is the group that articles are moved to, so it cannot be deleted. Articles are moved to
    ''' group 0 and subgroup 0 before the subgroups and the group are deleted, so no article points
    ''' at a deleted group and drops out of the inner-join listing.
    ''' </summary>
    Private Sub btnDelGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelGrp.Click
        Dim GrpId As String

        If cbGrpFlt.SelectedValue = 0 Then
            Exit Sub
        End If

        GrpId = CStr(cbGrpFlt.SelectedValue)

        If Not QueryEdit("UPDATE Art SET [ID_Grp]=0, [ID_UnGrp]=0 WHERE [ID_Grp]=" & GrpId, False) Then Exit Sub


        If Not QueryEdit("DELETE FROM UnGrp WHERE [ID_Grp]=" & GrpId, False) Then Exit Sub

        If QueryEdit("DELETE FROM Grp WHERE [ID_Grp]=" & GrpId, True) Then
            ' Lists and filters are rebuilt with Flag down, so the grid is reloaded once,
            ' explicitly, at the end.
            Flag = False
            FillGrp()
            FillGrpFlt()
            cbGrpFlt.SelectedValue = 0

            FillUnGrpFlt()
            cbUnGrpFlt.SelectedValue = 0
            FillDTArt()
            Flag = True
        End If

    End Sub

    ''' <summary>
    ''' Both filters must name a real group and a real subgroup. The subgroup's articles move to
    ''' subgroup 0 of the same group before the subgroup row is deleted.
    ''' </summary>
    Private Sub btnDelUnGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelUnGrp.Click
        If Not cbGrpFlt.SelectedValue = 0 Then
            If Not cbUnGrpFlt.SelectedValue = 0 Then

                Dim GrpId As String = CStr(cbGrpFlt.SelectedValue)
                Dim UnGrpId As String = CStr(cbUnGrpFlt.SelectedValue)

                If Not QueryEdit("UPDATE Art SET [ID_UnGrp]=0 WHERE ([ID_Grp]=" & GrpId & " AND [ID_UnGrp]=" & UnGrpId & ")", False) Then Exit Sub

                If QueryEdit("DELETE FROM UnGrp WHERE ([ID_Grp]=" & GrpId & " AND [ID_UnGrp]=" & UnGrpId & ")", True) Then
                    Flag = False
                    FillUnGrp()
                    FillUnGrpFlt()
                    cbUnGrpFlt.Text = "Все"
                    FillDTArt()
                    Flag = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Group 0 cannot be renamed; the filter's first row shows "Все" anyway.
    ''' </summary>
    Private Sub btnRenGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenGrp.Click

        If Not cbGrpFlt.SelectedValue = 0 Then

            Dim newName As String
            Dim ID As String

            newName = InputBox("Введите новое название группы:", "Переименование группы")
            If Not newName = "" Then

                ID = CStr(cbGrpFlt.SelectedValue)
                If QueryEdit("UPDATE Grp SET [_Grp]='" & SqlText(newName) & "' WHERE [ID_Grp]=" & ID, False) Then
                    Flag = False
                    FillGrp()
                    FillGrpFlt()
                    ' The selection is restored by ID, because rebinding moves it to the first
                    ' row. The ID is given as the number the list holds (Mono compares it as is).
                    cbGrpFlt.SelectedValue = CInt(ID)
                    Flag = True
                    FillDTArt()

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Subgroup ID 0 exists once in every group, and this WHERE names only ID_UnGrp, so the guard
    ''' keeps the rename from touching every group's "-" subgroup at once.
    ''' </summary>
    Private Sub btnRenUnGrp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenUnGrp.Click
        If Not cbUnGrpFlt.SelectedValue = 0 Then

            Dim newName As String
            Dim ID As String

            newName = InputBox("Введите новое название подгруппы:", "Переименование подгруппы")
            If Not newName = "" Then
                ID = CStr(cbUnGrpFlt.SelectedValue)
                If QueryEdit("UPDATE UnGrp SET [_UnGrp]='" & SqlText(newName) & "' WHERE [ID_UnGrp]=" & ID, False) Then
                    Flag = False
                    FillUnGrp()
                    FillUnGrpFlt()
                    ' The renamed subgroup is selected before the list is reloaded: Mono leaves a
                    ' refilled combo with no selection, and the ID is given as the number it holds.
                    cbUnGrpFlt.SelectedValue = CInt(ID)
                    FillDTArt()
                    Flag = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Row 0, the first group by name, is relabeled "Все" in this filter copy only, and FillDTArt
    ''' and the buttons treat that text as "no group filter".
    ''' </summary>
    Private Sub FillGrpFlt()

        If QueryDT("SELECT * FROM Grp WHERE [_Tip]='" & SqlText(Tip) & "' OR [_Tip]='' ORDER BY [_Grp] ASC", DTf_Grp, True) Then
            DTf_Grp.Rows(0)("_Grp") = "Все"

            cbGrpFlt.DataSource = DTf_Grp
            cbGrpFlt.DisplayMember = "_Grp"
            cbGrpFlt.ValueMember = "ID_Grp"
        End If

    End Sub

    ''' <summary>
    ''' Lists the subgroups of the group selected in the filter, with the first one relabeled "Все",
    ''' so the group filter must be bound before this runs.
    ''' </summary>
    Private Sub FillUnGrpFlt()

        Dim GrpId As String = CStr(cbGrpFlt.SelectedValue)


        If QueryDT("SELECT * FROM UnGrp WHERE [ID_Grp]=" & GrpId & " ORDER BY [_UnGrp] ASC", DTf_UnGrp, True) Then

            DTf_UnGrp.Rows(0)("_UnGrp") = "Все"

            cbUnGrpFlt.DataSource = DTf_UnGrp
            cbUnGrpFlt.DisplayMember = "_UnGrp"
            cbUnGrpFlt.ValueMember = "ID_UnGrp"
        End If
    End Sub

    ''' <summary>
    ''' Recomputes _Price for every dollar article in one statement, with no _Tip condition. CDbl
    ''' reads the rate in the current culture, and Str writes it with a period: "92,5" becomes "
    ''' 92.5". The grid is then reloaded with Flag down.
    ''' </summary>
    Private Sub btnDollar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDollar.Click
        If tbDollar.Text = "" Then
            MsgBox("Значение курса не может быть пустым!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If QueryEdit("UPDATE Art SET [_Price]=[_PriceV]*" & Str(CDbl(tbDollar.Text)) & " WHERE [_Valut]='$'", True) Then
            Flag = False
            FillDTArt()
            Flag = True
        End If
    End Sub

    ''' <summary>
    ''' Same character filter as the price cell, applied only after loading. The period becomes a
    ''' comma, and a second separator is refused.
    ''' </summary>
    Private Sub tbDollar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbDollar.KeyPress
        If Flag Then
            Dim CharCode As Integer = Asc(e.KeyChar)
            If (CharCode < 48 OrElse CharCode > 57) AndAlso CharCode <> 8 _
                AndAlso CharCode <> 44 AndAlso CharCode <> 46 Then
                e.KeyChar = Chr(0)
            End If

            ' Замена точки запятой
            If CharCode = 46 Or CharCode = 44 Then
                e.KeyChar = ","
            Else
                Exit Sub
            End If

            If InStr(1, sender.Text, ",") <> 0 Then
                e.KeyChar = Chr(0)
                Exit Sub
            End If

        End If
    End Sub

    ''' <summary>
    ''' The rate is saved to the settings when the box loses focus, whether or not it was applied to
    ''' the prices.
    ''' </summary>
    Private Sub tbDollar_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDollar.Leave
        If Flag Then My.Settings.KursDollar = tbDollar.Text
    End Sub

    ''' <summary>
    ''' The euro counterpart of the dollar button: every "€" article gets _PriceV times this rate.
    ''' </summary>
    Private Sub btnEvro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvro.Click
        If tbEvro.Text = "" Then
            MsgBox("Значение курса не может быть пустым!", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If QueryEdit("UPDATE Art SET [_Price]=[_PriceV]*" & Str(CDbl(tbEvro.Text)) & " WHERE [_Valut]='€'", True) Then
            Flag = False
            FillDTArt()
            Flag = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the dollar rate box.
    ''' </summary>
    Private Sub tbEvro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbEvro.KeyPress
        If Flag Then
            Dim CharCode As Integer = Asc(e.KeyChar)
            If (CharCode < 48 OrElse CharCode > 57) AndAlso CharCode <> 8 _
                AndAlso CharCode <> 44 AndAlso CharCode <> 46 Then
                e.KeyChar = Chr(0)
            End If

            ' Замена точки запятой
            If CharCode = 46 Or CharCode = 44 Then
                e.KeyChar = ","
            Else
                Exit Sub
            End If

            If InStr(1, sender.Text, ",") <> 0 Then
                e.KeyChar = Chr(0)
                Exit Sub
            End If

        End If
    End Sub

    ''' <summary>
    ''' Saved to the settings on leaving the box, as for the dollar rate.
    ''' </summary>
    Private Sub tbEvro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbEvro.Leave
        If Flag Then My.Settings.KursEvro = tbEvro.Text
    End Sub
End Class
