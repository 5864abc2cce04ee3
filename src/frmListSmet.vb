' Shows the estimates stored in the Customer table in a grid, narrows them with text, date and
' check-box filters, and starts the forms and routines that open, view, set up, copy, delete or
' export the selected estimate. FillDGVDef does the loading: every filter change, every activation
' and every copy or bulk delete re-reads the whole table, then marks rows that fail a filter as
' deleted so the grid stops showing them. Filter states and column widths are restored from
' My.Settings on load and show, and saved back on closing. The export handlers put the selected
' row's ID_Def and ID_Year into sDf and sYr just before calling KPInExcel or SpecInExcel. Option
' Compare Text makes the form's = and Like string comparisons case-insensitive.
Option Compare Text

Public Class frmListSmet

    ''' <summary>
    ''' One table is reused by every reload and is the grid's DataSource. Rows that fail a filter
    ''' get Delete() instead of being removed, and the bound view does not show rows in the Deleted
    ''' state.
    ''' </summary>
    Dim DT_Cust As New DataTable
    ''' <summary>
    ''' Stays False until loading has finished, and is set back to False on close. The RowEnter and
    ''' start-date handlers check it so they do nothing during setup.
    ''' </summary>
    Dim flgLoaded As Boolean = False

    Private Sub frmListSmet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restoring a value that differs from the designer state raises CheckedChanged. That
        ' handler writes the same value back to the setting and reloads the grid, so loading can
        ' reload more than once.
        chbThisYear.Checked = My.Settings.FilterListSmetThisYear
        chbInWork.Checked = My.Settings.FilterListSmetInWork
        chbBlock.Checked = My.Settings.FilterListSmetBlok
        chbOnlyMy.Checked = My.Settings.FilterListSmetMy
        ' FillDGVDef must come first, because SetDGVDef addresses Columns(0) to Columns(20), which
        ' exist only once DT_Cust is bound.
        FillDGVDef()
        SetDGVDef()
        flgLoaded = True 'событие rowEnter для заполнения переменной GlobalVariables.InWork
        m2Print_KP.Enabled = True
        ' Type.GetType("Mono.Runtime") returns a type only when running under Mono. There,
        ' idle-time polling replaces the Activated handler. FormClosed removes the Idle handler,
        ' because Application.Idle is a static event that would otherwise keep calling this closed
        ' form.
        If Not IsNothing(Type.GetType("Mono.Runtime")) Then RemoveHandler Activated, AddressOf frmListSmet_Activated : AddHandler Application.Idle, AddressOf ReloadWhenActive
    End Sub

    'Заполнение датагрида с расчетами
    Private Sub frmListSmet_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Runs on every activation, so changes made in forms opened from here are reloaded, with
        ' the filters, when the user returns.
        FillDGVDef()
    End Sub

    ' Mono raises Activated only when the list is shown or activated in code, not when the Окна list
    ' or a click brings it forward or the window in front is hidden or closed. So under Mono the list
    ' looks whenever the program goes idle whether it has become the active child, and reloads then.
    Dim WasActive As Boolean
    Private Sub ReloadWhenActive(ByVal sender As Object, ByVal e As System.EventArgs)
        ' WasActive holds the state seen on the previous idle tick, so only a change passes this
        ' line. For example, the first tick after the list becomes the active child flips
        ' WasActive to True and reloads once. Later ticks exit here. When another child takes
        ' focus, WasActive flips to False without a reload.
        If (MdiParent.ActiveMdiChild Is Me) = WasActive Then Exit Sub
        WasActive = Not WasActive
        If WasActive Then FillDGVDef()
    End Sub

    Private Sub frmListSmet_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Widths are restored here rather than in Load, after the grid has been bound. Column 1
        ' and columns 13 to 20 are hidden by SetDGVDef, so they have no saved width. This list
        ' must stay in step with the one in FormClosing.
        Me.dgvListSmet.Columns(0).Width = My.Settings.ListSmetCol0
        Me.dgvListSmet.Columns(2).Width = My.Settings.ListSmetCol2
        Me.dgvListSmet.Columns(3).Width = My.Settings.ListSmetCol3
        Me.dgvListSmet.Columns(4).Width = My.Settings.ListSmetCol4
        Me.dgvListSmet.Columns(5).Width = My.Settings.ListSmetCol5
        Me.dgvListSmet.Columns(6).Width = My.Settings.ListSmetCol6
        Me.dgvListSmet.Columns(7).Width = My.Settings.ListSmetCol7
        Me.dgvListSmet.Columns(8).Width = My.Settings.ListSmetCol8
        Me.dgvListSmet.Columns(9).Width = My.Settings.ListSmetCol9
        Me.dgvListSmet.Columns(10).Width = My.Settings.ListSmetCol10
        Me.dgvListSmet.Columns(11).Width = My.Settings.ListSmetCol11
        Me.dgvListSmet.Columns(12).Width = My.Settings.ListSmetCol12
    End Sub

    Private Sub frmListSmet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the same twelve visible columns that Shown restores, using the same setting names.
        My.Settings.ListSmetCol0 = Me.dgvListSmet.Columns(0).Width
        My.Settings.ListSmetCol2 = Me.dgvListSmet.Columns(2).Width
        My.Settings.ListSmetCol3 = Me.dgvListSmet.Columns(3).Width
        My.Settings.ListSmetCol4 = Me.dgvListSmet.Columns(4).Width
        My.Settings.ListSmetCol5 = Me.dgvListSmet.Columns(5).Width
        My.Settings.ListSmetCol6 = Me.dgvListSmet.Columns(6).Width
        My.Settings.ListSmetCol7 = Me.dgvListSmet.Columns(7).Width
        My.Settings.ListSmetCol8 = Me.dgvListSmet.Columns(8).Width
        My.Settings.ListSmetCol9 = Me.dgvListSmet.Columns(9).Width
        My.Settings.ListSmetCol10 = Me.dgvListSmet.Columns(10).Width
        My.Settings.ListSmetCol11 = Me.dgvListSmet.Columns(11).Width
        My.Settings.ListSmetCol12 = Me.dgvListSmet.Columns(12).Width

        ' CheckedChanged already saves each filter as it changes, so these lines repeat the final
        ' state.
        My.Settings.FilterListSmetThisYear = chbThisYear.Checked
        My.Settings.FilterListSmetInWork = chbInWork.Checked
        My.Settings.FilterListSmetBlok = chbBlock.Checked
        My.Settings.FilterListSmetMy = chbOnlyMy.Checked
    End Sub

    Private Sub frmListSmet_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        flgLoaded = False
        ' Detaches the Mono idle polling. RemoveHandler does nothing if the handler was never
        ' added.
        RemoveHandler Application.Idle, AddressOf ReloadWhenActive
    End Sub

    Private Sub m2SmetaOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2SmetaOpen.Click
        ' CurrentCell is Nothing when the grid has no rows or no selection, and then CurrentRow
        ' cannot be read.
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        If dgvListSmet.CurrentRow.Cells("_Lock").Value Then
            MsgBox("Смета заблокирована!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The cell values are converted implicitly to String before they are handed to the new
        ' form.
        Dim sDf As String = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        Dim sYr As String = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        ' Sets the global InWork from the chosen row before frmProd opens. RowEnter keeps the same
        ' global in step as the selection moves.
        InWork = dgvListSmet.CurrentRow.Cells("_InWork").Value
        Dim DocNew As New frmProd
        ' frmMain is used through its default instance as the MDI container for every form this
        ' list opens.
        DocNew.MdiParent = frmMain
        DocNew.sDf = sDf
        DocNew.sYr = sYr
        DocNew.Show()
    End Sub

    Private Sub m2SmetaCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2SmetaCreate.Click
        AddNewSmeta()
    End Sub

    Private Sub m2SmetaDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2SmetaDel.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        If dgvListSmet.CurrentRow.Cells("_Lock").Value Then
            MsgBox("Смета заблокирована!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' DelSmeta reloads the grid itself after a successful delete, so no FillDGVDef call
        ' follows here.
        DelSmeta()
    End Sub

    Private Sub cntSmetaCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntSmetaCopy.Click
        ' Reloads afterwards so that the copy, which has a new key, shows up under the current
        ' filters.
        CopyDef()
        FillDGVDef()
    End Sub

    Private Sub m2SmetaView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2SmetaView.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        Dim sDf As String = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        Dim sYr As String = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        Dim DocNew As New frmViewtSmeta
        DocNew.MdiParent = frmMain
        DocNew.sDf = sDf
        DocNew.sYr = sYr
        DocNew.Show()
    End Sub

    Private Sub m2SmetaSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2SmetaSet.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        Dim sDf As String = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        Dim sYr As String = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        Dim DocNew As New frmSetSmeta
        DocNew.MdiParent = frmMain
        DocNew.lblIDSmeta.Text = sDf
        DocNew.lblIDYear.Text = sYr
        DocNew.sDf = sDf
        DocNew.sYr = sYr
        DocNew.Show()
    End Sub

    Private Sub m2SmetaDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2SmetaDelAll.Click
        ' The reload runs even if the user answered No or a delete failed. It then simply shows
        ' the table as it stands.
        DelAllSmeta()
        FillDGVDef()
    End Sub

    Private Sub m2Print_KP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Print_KP.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        ' These are not local variables. KPInExcel takes no arguments, so the selected keys are
        ' set here just before the call.
        sDf = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        sYr = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        KPInExcel()
    End Sub

    Private Sub m2Print_Spec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Print_Spec.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        ' As with the KP export, the keys for SpecInExcel go into sDf and sYr immediately before
        ' the call.
        sDf = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        sYr = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        SpecInExcel()
    End Sub

    'Events from cmn.menu
    Private Sub cntSmetaOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntSmetaOpen.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        ' Same checks as m2SmetaOpen_Click. The menu item and the context-menu item must be
        ' changed together.
        If dgvListSmet.CurrentRow.Cells("_Lock").Value Then
            MsgBox("Смета заблокирована!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim sDf As String = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        Dim sYr As String = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        InWork = dgvListSmet.CurrentRow.Cells("_InWork").Value
        Dim DocNew As New frmProd
        DocNew.MdiParent = frmMain
        DocNew.sDf = sDf
        DocNew.sYr = sYr
        DocNew.Show()
    End Sub

    Private Sub cntSmetaCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntSmetaCreate.Click
        AddNewSmeta()
    End Sub

    Private Sub m2SmetaCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2SmetaCopy.Click
        CopyDef()
        FillDGVDef()
    End Sub

    Private Sub cntSmetaDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntSmetaDel.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        ' Reads the lock flag by index, not by the name "_Lock". Index 4 is the column SetDGVDef
        ' titles Блок, so this depends on the Customer column order.
        If dgvListSmet.CurrentRow.Cells(4).Value Then
            MsgBox("Смета заблокирована!", MsgBoxStyle.Critical)
            Exit Sub
        End If
        DelSmeta()
    End Sub

    Private Sub cntViewSmeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntViewSmeta.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        Dim sDf As String = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        Dim sYr As String = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        Dim DocNew As New frmViewtSmeta
        DocNew.MdiParent = frmMain
        DocNew.sDf = sDf
        DocNew.sYr = sYr
        DocNew.Show()
    End Sub

    Private Sub cntDelAllSmeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntDelAllSmeta.Click
        DelAllSmeta()
        FillDGVDef()
    End Sub

    Private Sub cntmKPInExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntmKPInExcel.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        sDf = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        sYr = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        KPInExcel()
    End Sub

    Private Sub cntmPrint_Spec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntmPrint_Spec.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        sDf = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        sYr = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        SpecInExcel()
    End Sub

    Private Sub cntSmetaSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntSmetaSet.Click
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        Dim sDf As String = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        Dim sYr As String = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        Dim DocNew As New frmSetSmeta
        DocNew.MdiParent = frmMain
        DocNew.lblIDSmeta.Text = sDf
        DocNew.lblIDYear.Text = sYr
        DocNew.sDf = sDf
        DocNew.sYr = sYr
        DocNew.Show()
    End Sub

    Private Sub dgvListSmet_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvListSmet.RowEnter
        If flgLoaded = False Then Exit Sub
        ' e.RowIndex is the row being entered, which can differ from CurrentRow while the event
        ' runs, so the value is read from that row.
        InWork = dgvListSmet.Rows(e.RowIndex).Cells("_InWork").Value
    End Sub

    'Изменение размеров формы
    Private Sub frmListSmet_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The grid height follows the form height, less a fixed 168 pixels. For example, a
        ' 700-pixel-high form gives a 532-pixel grid.
        dgvListSmet.Height = Me.Height - 168
    End Sub

    'Отбор по букажкам
    Private Sub chbThisYear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbThisYear.CheckedChanged
        ' The setting is saved at once and the grid is reloaded with the new filter combination.
        My.Settings.FilterListSmetThisYear = chbThisYear.Checked
        FillDGVDef()
    End Sub

    Private Sub chbInWork_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbInWork.CheckedChanged
        My.Settings.FilterListSmetInWork = chbInWork.Checked
        FillDGVDef()
    End Sub

    Private Sub chbBlock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbBlock.CheckedChanged
        My.Settings.FilterListSmetBlok = chbBlock.Checked
        FillDGVDef()
    End Sub

    Private Sub chbOnlyMy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbOnlyMy.CheckedChanged
        My.Settings.FilterListSmetMy = chbOnlyMy.Checked
        FillDGVDef()
    End Sub

    'События отбор по тексту
    Private Sub tbNumSmeta_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNumSmeta.TextChanged
        ' Every keystroke re-queries Customer and reapplies all filters. An empty box switches
        ' this filter off.
        FillDGVDef()
    End Sub

    Private Sub tbDateOt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDateOt.ValueChanged
        ' Skips the reload while the picker is being set up before loading has finished.
        If flgLoaded = False Then Exit Sub
        FillDGVDef()
    End Sub

    Private Sub tbDateDo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbDateDo.ValueChanged
        ' The end date only filters when it is before today (see FillDGVDef), so moving it back to
        ' today or later clears that filter.
        FillDGVDef()
    End Sub

    Private Sub tbObjectText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbObjectText.TextChanged
        FillDGVDef()
    End Sub

    Private Sub tbFIOText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFIOText.TextChanged
        FillDGVDef()
    End Sub

    Private Sub tbAdresText_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbAdresText.TextChanged
        FillDGVDef()
    End Sub

    'Заполнение DGV
    Public Sub FillDGVDef()
        ' Re-reads every Customer row, ordered by year and then number. If QueryDT returns False,
        ' the method leaves the grid as it was and applies no filters.
        If QueryDT("SELECT * FROM Customer ORDER BY [ID_Year] ASC, [ID_Def] ASC", DT_Cust, True) = False Then Exit Sub
        ' Rebinding comes before the filter passes. Their Delete() calls then show up in the
        ' grid's view without a further refresh.
        dgvListSmet.DataSource = DT_Cust
        Dim sStr As String
        Dim i As Long

        'Фильтр по номеру договора
        If Not tbNumSmeta.Text = "" Then
            ' Each filter is a separate pass over all rows, and rows deleted by an earlier pass
            ' are skipped. The filters therefore combine with AND.
            For i = 0 To DT_Cust.Rows.Count - 1
                ' Reading Item on a row already in the Deleted state throws, so every pass checks
                ' RowState first.
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                sStr = DT_Cust.Rows(i).Item("_Number").ToString
                ' A case-insensitive substring test: InStr returns 0 only when the text is absent.
                ' For example, the box text "ab" keeps the number "AB-3" and drops "X-3".
                If InStr(1, sStr, tbNumSmeta.Text, CompareMethod.Text) = 0 Then
                    DT_Cust.Rows(i).Delete()
                End If
            Next
        End If

        'Фильтр по объекту
        If Not tbObjectText.Text = "" Then
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                sStr = DT_Cust.Rows(i).Item("_Object").ToString
                If InStr(1, sStr, tbObjectText.Text, CompareMethod.Text) = 0 Then
                    DT_Cust.Rows(i).Delete()
                End If
            Next
        End If

        'Фильтр адрес текст
        If Not tbAdresText.Text = "" Then
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                sStr = DT_Cust.Rows(i).Item("_Adres").ToString
                If InStr(1, sStr, tbAdresText.Text, CompareMethod.Text) = 0 Then
                    DT_Cust.Rows(i).Delete()
                End If
            Next
        End If

        'Фильтр  фио текст
        If Not tbFIOText.Text = "" Then
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                sStr = DT_Cust.Rows(i).Item("_Customer").ToString
                If InStr(1, sStr, tbFIOText.Text, CompareMethod.Text) = 0 Then
                    DT_Cust.Rows(i).Delete()
                End If
            Next
        End If

        'Фильтр по дате (от)
        If (tbDateOt.Text <> "01.01.2000" And tbDateOt.Text <> "") Then
            ' The start bound applies unless the picker's text reads 01.01.2000 or is empty, which
            ' counts as no start bound. Comparing against Value.Date ignores the picker's time of
            ' day.
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                If CDate(DT_Cust.Rows(i).Item("_Date")) < tbDateOt.Value.Date Then DT_Cust.Rows(i).Delete()
            Next
        End If

        'Фильтр по дате (до)
        If tbDateDo.Value < Today Then
            ' Applies only when the end date is before today. A picker left on today has a Value
            ' no earlier than midnight today, so Value < Today is False and no rows are dropped.
            ' If the end date is three days back, rows dated after that day are deleted.
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                If CDate(DT_Cust.Rows(i).Item("_Date")) > tbDateDo.Value.Date Then DT_Cust.Rows(i).Delete()
            Next
        End If

        'Фильтры по букажкам:
        'Текущий год
        If chbThisYear.Checked Then
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                ' ID_Year holds the year minus 2000, as AddNewSmeta and CopyDef store it. In 2025,
                ' only rows with ID_Year 25 remain.
                If CShort(DT_Cust.Rows(i).Item("ID_Year")) <> Year(Today) - 2000 Then DT_Cust.Rows(i).Delete()
            Next
        End If

        'В работе
        If chbInWork.Checked Then
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                ' Only a value that converts to 0 drops the row. Any nonzero value, including -1
                ' from a Boolean True, keeps it.
                If CShort(DT_Cust.Rows(i).Item("_InWork")) = 0 Then DT_Cust.Rows(i).Delete()
            Next
        End If

        'Заблокированные
        If chbBlock.Checked Then
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                ' Same test as the in-work pass, applied to the lock flag.
                If CShort(DT_Cust.Rows(i).Item("_Lock")) = 0 Then DT_Cust.Rows(i).Delete()
            Next
        End If

        'Только мои
        If chbOnlyMy.Checked Then
            For i = 0 To DT_Cust.Rows.Count - 1
                If DT_Cust.Rows(i).RowState = DataRowState.Deleted Then Continue For
                sStr = CStr(DT_Cust.Rows(i).Item("_User"))
                ' sUser is the pattern on the right of Like. Under Option Compare Text the match
                ' ignores case, and any *, ?, # or [ in sUser act as wildcards.
                If Not sStr Like sUser Then DT_Cust.Rows(i).Delete()
            Next
        End If
    End Sub

    'Установка ширины столбцов в датагриде
    Public Sub SetDGVDef()
        ' The column indexes follow Customer's 21 columns in the order AddNewSmeta inserts values:
        ' ID_Def, ID_Year, date, in-work, lock, number, object, address, customer, phone, e-mail,
        ' notes and user. These are followed by the eight fields CopyDef copies, from K_Mat to
        ' Kdf_Exp, which stay hidden as columns 13 to 20.
        dgvListSmet.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvListSmet.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' Column 0 takes the estimate's ID_Def. Column 1, ID_Year, is hidden.
        dgvListSmet.Columns(0).HeaderText = "п/п"
        dgvListSmet.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvListSmet.Columns(1).Visible = False
        dgvListSmet.Columns(2).HeaderText = "Дата"
        dgvListSmet.Columns(3).HeaderText = "В работе"
        dgvListSmet.Columns(4).HeaderText = "Блок"
        dgvListSmet.Columns(5).HeaderText = "№ Договора"
        dgvListSmet.Columns(6).HeaderText = "Объект"
        dgvListSmet.Columns(7).HeaderText = "Адрес"
        dgvListSmet.Columns(8).HeaderText = "Заказчик"
        dgvListSmet.Columns(9).HeaderText = "Телефон"
        dgvListSmet.Columns(10).HeaderText = "E-mail"
        dgvListSmet.Columns(11).HeaderText = "Примечания"
        dgvListSmet.Columns(12).HeaderText = "Пользователь"
        dgvListSmet.Columns(13).Visible = False
        dgvListSmet.Columns(14).Visible = False
        dgvListSmet.Columns(15).Visible = False
        dgvListSmet.Columns(16).Visible = False
        dgvListSmet.Columns(17).Visible = False
        dgvListSmet.Columns(18).Visible = False
        dgvListSmet.Columns(19).Visible = False
        dgvListSmet.Columns(20).Visible = False
    End Sub

    'Удаление выбранного расчета
    Public Sub DelSmeta()
        ' Str puts a leading space before non-negative numbers. ID_Def 7 and ID_Year 24 therefore
        ' give " 7" and " 24", which read the same inside the SQL text but appear spaced out in
        ' the prompt.
        If dgvListSmet.Rows.Count = 0 Then Exit Sub
        Dim sDf As String = Str(dgvListSmet.CurrentRow.Cells("ID_Def").Value)
        Dim sYr As String = Str(dgvListSmet.CurrentRow.Cells("ID_Year").Value)

        ' After confirmation, rows for this ID_Def and ID_Year are removed from the dependent
        ' tables first and from Customer last. The first QueryEdit that returns False stops the
        ' sequence, so tables already cleared stay cleared while the Customer row, and so the list
        ' entry, remains.
        If MsgBox("Удалить смету " & sDf & "/" & sYr & "?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        'Удаление из таблицы DefList
        If QueryEdit("DELETE FROM DefList WHERE [ID_Def]=" & sDf _
                     & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        'Удаление из таблицы DefKit
        If QueryEdit("DELETE FROM DefKit WHERE [ID_Def]=" & sDf _
                    & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        'Удаление из таблицы DefLim
        If QueryEdit("DELETE FROM DefLim WHERE [ID_Def]=" & sDf _
                    & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        'Удаление из таблицы Part
        If QueryEdit("DELETE FROM Part WHERE [ID_Def]=" & sDf _
                    & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        'Удаление из таблицы ProdPrm
        If QueryEdit("DELETE FROM ProdPrm WHERE [ID_Def]=" & sDf _
                    & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        'Удаление из таблицы Prod
        If QueryEdit("DELETE FROM Prod WHERE [ID_Def]=" & sDf _
                    & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        'Удаление из таблицы Customer
        If QueryEdit("DELETE FROM Customer WHERE [ID_Def]=" & sDf _
                    & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        ' Reached only when all seven deletes succeed.
        FillDGVDef()
    End Sub

    'Удаление всех расчетов
    Public Sub DelAllSmeta()
        ' Empties all seven tables in the same order as DelSmeta, with Customer last. The Customer
        ' delete's result is not checked. The callers reload the grid afterwards.
        If MsgBox("Вы дествительно хотите удалить все расчеты?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        'Удаление из таблицы DefList
        If QueryEdit("DELETE FROM DefList", False) = False Then Exit Sub

        'Удаление из таблицы DefKit
        If QueryEdit("DELETE FROM DefKit", False) = False Then Exit Sub

        'Удаление из таблицы DefLim
        If QueryEdit("DELETE FROM DefLim", False) = False Then Exit Sub

        'Удаление из таблицы Part
        If QueryEdit("DELETE FROM Part", False) = False Then Exit Sub

        'Удаление из таблицы ProdPrm
        If QueryEdit("DELETE FROM ProdPrm", False) = False Then Exit Sub

        'Удаление из таблицы Prod
        If QueryEdit("DELETE FROM Prod", False) = False Then Exit Sub

        'Удаление из таблицы Customer
        QueryEdit("DELETE FROM Customer", False)
    End Sub

    'Добавление нового расчета
    Public Sub AddNewSmeta()
        ' UInteger receives the scalar through implicit conversion, and 0 stands for "no estimate
        ' yet this year".
        Dim iDef As UInteger
        ' Numbers restart each year: the key is the ID_Def together with the year minus 2000.
        Dim iYear As Short = Today.Year - 2000
        ' The next number is the current year's maximum plus one. For example, a maximum of 14
        ' gives 15, and a result of 0 gives 1.
        iDef = QuerySclrVal("SELECT MAX(ID_Def) FROM Customer" & " WHERE [ID_Year]=" & CStr(iYear), False)
        If iDef = 0 Then
            iDef = 1
        Else
            iDef += 1
        End If

        ' The values fill the columns in table order: today's date, in-work and lock set to 0,
        ' seven empty text fields and the current user, then defaults for the eight hidden fields.
        ' Single quotes in sUser are doubled so the SQL literal stays intact.
        If QueryEdit("INSERT INTO Customer VALUES (" & CStr(iDef) _
                     & ", " & CStr(iYear) _
                     & ", '" & DateSQL(Today) _
                     & "', 0, 0, '', '', '', '', '', '', '', '" & Replace(sUser, "'", "''") & "', 1, 1, 1, 20, 'False', 1, 1, 1)", True) Then

            ' Runs only when the insert succeeded, so the settings form never opens for a key that
            ' was not created.
            Dim DocNew As New frmSetSmeta
            DocNew.sDf = CStr(iDef)
            DocNew.sYr = CStr(iYear)
            DocNew.MdiParent = frmMain
            ' Unlike the other ways of opening frmSetSmeta in this form, a new estimate opens
            ' maximized. It gets the keys in both its labels and its sDf and sYr.
            DocNew.WindowState = FormWindowState.Maximized
            DocNew.lblIDSmeta.Text = CStr(iDef)
            DocNew.lblIDYear.Text = CStr(iYear)
            DocNew.Show()
        End If
    End Sub

    'Создание копии выделенного расчета
    Public Sub CopyDef()
        If IsNothing(dgvListSmet.CurrentCell) Then Exit Sub
        ' These write the shared sDf and sYr, so after a copy they still hold the source
        ' estimate's keys.
        sDf = dgvListSmet.CurrentRow.Cells("ID_Def").Value
        sYr = dgvListSmet.CurrentRow.Cells("ID_Year").Value
        Dim sNewDef As String
        Dim sNewYr As String
        ' The copy always lands in the current year, whatever year the source belongs to.
        sNewYr = CStr(Today.Year - 2000)
        ' The new number is one above the current year's maximum. For example, copying 5/23 when
        ' year 25's highest number is 14 creates 15/25. The Customer row is copied first, with
        ' today's date, not in work, unlocked, number Копия, the source object, cleared contact
        ' fields, the current user and the source's eight hidden fields. Prod, ProdPrm, Part,
        ' DefKit, DefLim and DefList follow under the new keys. The first failed insert stops the
        ' sequence, which leaves the copy partial.
        sNewDef = QuerySclrVal("SELECT MAX(ID_Def) FROM Customer WHERE ID_Year=" & sNewYr, False) + 1

        'Таблица Customer
        If QueryEdit("INSERT INTO Customer SELECT " & sNewDef & ", " & sNewYr _
                    & ",'" & DateSQL(Today) & "','False','False','Копия',[_Object],'','','','','','" & Replace(sUser, "'", "''") _
                    & "',[K_Mat],[K_Work],[K_Exp],[_NDS],[_VidItog],[Kdf_Mat],[Kdf_Work],[Kdf_Exp] " _
                    & "FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, False) = False Then Exit Sub

        'Таблица Prod
        If QueryEdit("INSERT INTO Prod SELECT " & sNewDef & ", " & sNewYr _
                    & ",[ID_Prod],[_Name],[K_Mat],[K_Work],[K_Exp],[_Qnt],[_ByPart] " _
                    & "FROM Prod WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr, False) = False Then Exit Sub

        'Таблица ProdPrm
        If QueryEdit("INSERT INTO ProdPrm SELECT " & sNewDef & ", " & sNewYr _
                    & ",[ID_Prod],[ID_Param],[ID_PrmVal] " _
                    & "FROM ProdPrm WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr, False) = False Then Exit Sub

        'Таблица Part
        If QueryEdit("INSERT INTO Part SELECT " & sNewDef & ", " & sNewYr _
                    & ",[ID_Prod],[ID_Part],[_Name],[K_Mat],[K_Work],[K_Exp],[_Qnt],[_H],[_B],[_L] " _
                    & "FROM Part WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr, False) = False Then Exit Sub

        'Таблица DefKit
        If QueryEdit("INSERT INTO DefKit SELECT " & sNewDef & ", " & sNewYr _
                    & ",[ID_Prod],[ID_Part],[ID_Art],[ID_Item],[_Tip],[_Qnt] " _
                    & "FROM DefKit WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr, False) = False Then Exit Sub

        'Таблица DefLim
        If QueryEdit("INSERT INTO DefLim SELECT " & sNewDef & ", " & sNewYr _
                    & ",[ID_Lim],[_Name],[_Qnt],[_Tip] " _
                    & "FROM DefLim WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr, False) = False Then Exit Sub

        'Таблица DefList
        QueryEdit("INSERT INTO DefList SELECT " & sNewDef & ", " & sNewYr _
                    & ",[ID_Prod],[ID_Part],[ID_Kit],[ID_Art],[ID_Item],[_Tip],[_Name],[_Unit],[_Qnt],[_Price],[K_Part],[K_Prod],[K_Def],[_QntPart],[_QntProd] " _
                    & "FROM DefList WHERE ID_Def=" & sDf & " AND ID_Year=" & sYr, False)
    End Sub

End Class
