Option Compare Text
Imports System.Data
''' <summary>
''' Edits one estimate's Customer record and its list of limits, both keyed by sDf and sYr, which
''' must hold numeric text before the form loads because they are pasted unquoted into every WHERE
''' clause. Loading fills the limit-name list, copies the Customer row into the header controls,
''' then binds and styles the limit grid, with Flag held False so the change handlers skip writing
''' back values that came from the database. Each header field writes its own column when focus
''' leaves it. Limits are edited through two combo boxes laid over the current cell and through the
''' editable quantity cell; every change goes straight to DefLim, and inserts and deletes refill the
''' grid.
''' </summary>
Public Class frmSetSmeta
    ''' <summary>
    ''' Data source of dgvLim: the estimate's limits joined with their names, plus one blank row for
    ''' adding a limit.
    ''' </summary>
    Dim DT_DefLim As New DataTable
    ''' <summary>
    ''' All rows of Lim plus an appended (0, "") row; bound to cbNameL as its list of choices.
    ''' </summary>
    Dim DT_Limit As New DataTable
    Dim DT_Init As New DataTable
    Dim DT_DefInit As New DataTable

    ''' <summary>
    ''' Key of the estimate, used with sYr in each SELECT, UPDATE, INSERT and DELETE here and passed
    ''' on to frmProd.
    ''' </summary>
    Property sDf As String
    Property sYr As String

    ''' <summary>
    ''' Value of the grid cell when it was entered, or "" for the blank row or a DBNull cell;
    ''' CellEndEdit compares against it to skip writes when nothing changed.
    ''' </summary>
    Dim oldVar As String
    ''' <summary>
    ''' False while the form sets control values itself; the cbSetNDS and combo-box handlers write
    ''' only when it is True, and CellEnter places the overlays only when it is True.
    ''' </summary>
    Dim Flag As Boolean = False
    ''' <summary>
    ''' True when the current grid row is the blank row, so that a choice in cbNameL inserts a new
    ''' DefLim row instead of updating one.
    ''' </summary>
    Dim flgNewRow As Boolean
    
    ''' <summary>
    ''' Order matters: cbNameL gets its list before the grid exists, LoadInfoSmeta sets cbSetNDS
    ''' while Flag is False so no UPDATE fires, and DGVSetLimit indexes columns 0 to 5, which exist
    ''' only after DGVFillLimit binds the table.
    ''' </summary>
    Private Sub frmSetSmeta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text + " " + lblIDSmeta.Text + " / " + lblIDYear.Text
        Flag = False
        FillLimit()
        LoadInfoSmeta()
        DGVFillLimit()
        DGVSetLimit()
        Flag = True
        Me.cbNameL.Visible = False
        Me.cbUnitL.Visible = False
        ' Mono scales the controls to its font but not the fixed panel's width; the designed margin is 12.
        SplitContainer1.SplitterDistance = Math.Max(SplitContainer1.SplitterDistance, SplitContainer1.Panel1.Controls.Cast(Of Control)().Max(Function(c) c.Right) + 12)
    End Sub

    Private Sub frmSetSmeta_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Drops the grid and combo tables and clears both flags; the form only reaches this on a real
    ''' close, since the buttons hide it.
    ''' </summary>
    Private Sub frmSetSmeta_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Flag = False
        flgNewRow = False
        DT_DefLim = Nothing
        DT_Limit = Nothing

    End Sub

    ''' <summary>
    ''' Hides rather than closes, so the instance, its tables and its keys stay alive for the
    ''' caller.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Swaps this form for a frmProd MDI child under frmMain opened on the same estimate keys.
    ''' </summary>
    Private Sub btnEditSmeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSmeta.Click
        Me.Hide()
        Dim frmDef As New frmProd
        frmDef.MdiParent = frmMain
        frmDef.sDf = sDf
        frmDef.sYr = sYr
        frmDef.Show()

    End Sub

    ''' <summary>
    ''' The CheckState enum is concatenated as its underlying number, so the column receives quoted
    ''' text such as '0' or '1'.
    ''' </summary>
    Private Sub chbInWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbInWork.Leave
        QueryEdit("UPDATE Customer SET [_InWork]='" & chbInWork.CheckState & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub chbBlok_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbBlok.Leave
        QueryEdit("UPDATE Customer SET [_Lock]='" & chbBlok.CheckState & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    ''' <summary>
    ''' Writes the picker's displayed text, so the stored form follows the picker's format and the
    ''' current culture.
    ''' </summary>
    Private Sub tbDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDate.Leave
        QueryEdit("UPDATE Customer SET [_Date]='" & tbDate.Text & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub tbNumDog_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNumDog.Leave
        ' Doubling single quotes keeps text such as d'Or a single SQL literal, written as d''Or;
        ' the other free-text fields below do the same.
        QueryEdit("UPDATE Customer SET [_Number]='" & tbNumDog.Text.Replace("'", "''") & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub tbObject_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbObject.Leave
        QueryEdit("UPDATE Customer SET [_Object]='" & tbObject.Text.Replace("'", "''") & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub tbAdres_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbAdres.Leave
        QueryEdit("UPDATE Customer SET [_Adres]='" & tbAdres.Text.Replace("'", "''") & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub tbKlient_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKlient.Leave
        QueryEdit("UPDATE Customer SET [_Customer]='" & tbKlient.Text.Replace("'", "''") & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub tbTel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbTel.Leave
        QueryEdit("UPDATE Customer SET [_Telefon]='" & tbTel.Text.Replace("'", "''") & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub tbMail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbMail.Leave
        QueryEdit("UPDATE Customer SET [_Email]='" & tbMail.Text.Replace("'", "''") & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    Private Sub tbNote_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNote.Leave
        QueryEdit("UPDATE Customer SET [_Note]='" & tbNote.Text.Replace("'", "''") & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    ''' <summary>
    ''' The DefList row of type 'm' takes the same coefficient only when the text is numeric and the
    ''' Customer update succeeds. Str always uses a period: under a comma-decimal culture "1,25"
    ''' becomes 1.25 through CDbl, then " 1.25".
    ''' </summary>
    Private Sub tbKMat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKMat.Leave
        If IsNumeric(tbKMat.Text) AndAlso QueryEdit("UPDATE Customer SET [K_Mat]=" & Str(CDbl(tbKMat.Text)) & " WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True) Then
            QueryEdit("UPDATE DefList SET [K_Def]=" & Str(CDbl(tbKMat.Text)) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='m'", True)
        End If
    End Sub
    ''' <summary>
    ''' Same two-step write as tbKMat_Leave, for the labour coefficient and the DefList row of type
    ''' 'w'.
    ''' </summary>
    Private Sub tbKWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKWork.Leave
        If IsNumeric(tbKWork.Text) AndAlso QueryEdit("UPDATE Customer SET [K_Work]=" & Str(CDbl(tbKWork.Text)) & " WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True) Then
            QueryEdit("UPDATE DefList SET [K_Def]=" & Str(CDbl(tbKWork.Text)) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='w'", True)
        End If
    End Sub

    ''' <summary>
    ''' Same two-step write as tbKMat_Leave, for the expense coefficient and the DefList row of type
    ''' 'e'.
    ''' </summary>
    Private Sub tbKExp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKExp.Leave
        If IsNumeric(tbKExp.Text) AndAlso QueryEdit("UPDATE Customer SET [K_Exp]=" & Str(CDbl(tbKExp.Text)) & " WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True) Then
            QueryEdit("UPDATE DefList SET [K_Def]=" & Str(CDbl(tbKExp.Text)) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='e'", True)
        End If
    End Sub

    ''' <summary>
    ''' Text that does not parse under the current culture is left unsaved without a message; Str
    ''' then writes the parsed value with a period.
    ''' </summary>
    Private Sub tbNDS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbNDS.Leave
        Dim nds As Double
        If Double.TryParse(tbNDS.Text, nds) Then
            QueryEdit("UPDATE Customer SET [_NDS]=" & Str(nds) & " WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
        End If
    End Sub

    ''' <summary>
    ''' Index 0 stores True and any other index False, as the text 'True' or 'False'; LoadInfoSmeta
    ''' applies the reverse mapping.
    ''' </summary>
    Private Sub cbSetNDS_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSetNDS.SelectedValueChanged
        If Flag Then
            Dim d As Boolean
            If cbSetNDS.SelectedIndex = 0 Then
                d = True
            Else : d = False
            End If
            QueryEdit("UPDATE Customer SET [_VidItog]='" & d & "' WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the K_ coefficients, the three Kdf_ values go only to Customer; DefList is not
    ''' touched.
    ''' </summary>
    Private Sub tbKdfMat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKdfMat.Leave
        If IsNumeric(tbKdfMat.Text) Then QueryEdit("UPDATE Customer SET [Kdf_Mat]=" & Str(CDbl(tbKdfMat.Text)) & " WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub
    Private Sub tbKdfWork_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKdfWork.Leave
        If IsNumeric(tbKdfWork.Text) Then QueryEdit("UPDATE Customer SET [Kdf_Work]=" & Str(CDbl(tbKdfWork.Text)) & " WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub
    Private Sub tbKdfExp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbKdfExp.Leave
        If IsNumeric(tbKdfExp.Text) Then QueryEdit("UPDATE Customer SET [Kdf_Exp]=" & Str(CDbl(tbKdfExp.Text)) & " WHERE (ID_Def=" & sDf & " and ID_Year=" & sYr & ")", True)
    End Sub

    ''' <summary>
    ''' Only digits, Backspace and a single decimal mark get through: a comma or period becomes a
    ''' comma, and it is dropped if the text already has one. Typing "." after "1" gives "1,", and a
    ''' second "." is ignored. CDbl in the Leave handlers then reads the comma under the current
    ''' culture.
    ''' </summary>
    Private Sub tbKMat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbKMat.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, Keys.Back                         '48-57 = 0-9  
            Case 44, 46                                         '44 - "," 46 = "."  
                e.KeyChar = ","
                If InStr(1, sender.Text, ",") = 0 Then
                Else
                    e.KeyChar = ""
                End If
            Case Else : e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Same digit-and-single-comma filter as tbKMat_KeyPress.
    ''' </summary>
    Private Sub tbKWork_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbKWork.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, Keys.Back                         '48-57 = 0-9  
            Case 44, 46                                         '44 - "," 46 = "."  
                e.KeyChar = ","
                If InStr(1, sender.Text, ",") = 0 Then
                Else
                    e.KeyChar = ""
                End If
            Case Else : e.KeyChar = ""
        End Select
    End Sub
    ''' <summary>
    ''' Same digit-and-single-comma filter as tbKMat_KeyPress.
    ''' </summary>
    Private Sub tbKExp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbKExp.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, Keys.Back                         '48-57 = 0-9  
            Case 44, 46                                         '44 - "," 46 = "."  
                e.KeyChar = ","
                If InStr(1, sender.Text, ",") = 0 Then
                Else
                    e.KeyChar = ""
                End If
            Case Else : e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Same digit-and-single-comma filter as tbKMat_KeyPress.
    ''' </summary>
    Private Sub tbKdfMat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbKdfMat.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, Keys.Back                    '48-57 = 0-9  
            Case 44, 46                                         '44 - "," 46 = "."  
                e.KeyChar = ","
                If InStr(1, sender.Text, ",") = 0 Then
                Else
                    e.KeyChar = ""
                End If
            Case Else : e.KeyChar = ""
        End Select
    End Sub
    ''' <summary>
    ''' Same digit-and-single-comma filter as tbKMat_KeyPress.
    ''' </summary>
    Private Sub tbKdfWork_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbKdfWork.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, Keys.Back                         '48-57 = 0-9  
            Case 44, 46                                         '44 - "," 46 = "."  
                e.KeyChar = ","
                If InStr(1, sender.Text, ",") = 0 Then
                Else
                    e.KeyChar = ""
                End If
            Case Else : e.KeyChar = ""
        End Select
    End Sub
    ''' <summary>
    ''' Same digit-and-single-comma filter as tbKMat_KeyPress.
    ''' </summary>
    Private Sub tbKdfExp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbKdfExp.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, Keys.Back             '48-57 = 0-9  
            Case 44, 46                          '44 - "," 46 = "."  
                e.KeyChar = ","
                If InStr(1, sender.Text, ",") = 0 Then
                Else
                    e.KeyChar = ""
                End If
            Case Else : e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Copies the first Customer row for the estimate into the header controls. It expects the
    ''' query to return a row when it succeeds; with none, Rows(0) throws. Field text is assigned
    ''' straight from the row, so each column read here must hold a value.
    ''' </summary>
    Public Sub LoadInfoSmeta()
        Dim dt As New DataTable
        If QueryDT("SELECT * FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, dt, True) Then
            tbDate.Value = CDate(dt.Rows(0)("_Date"))
            chbInWork.Checked = CBool(dt.Rows(0)("_InWork"))
            chbBlok.Checked = CBool(dt.Rows(0)("_Lock"))
            tbNumDog.Text = dt.Rows(0)("_Number")
            tbObject.Text = dt.Rows(0)("_Object")
            tbAdres.Text = dt.Rows(0)("_Adres")
            tbKlient.Text = dt.Rows(0)("_Customer")
            tbTel.Text = dt.Rows(0)("_Telefon")
            tbMail.Text = dt.Rows(0)("_Email")
            tbNote.Text = dt.Rows(0)("_Note")
            tbNDS.Text = dt.Rows(0)("_NDS")
            tbKMat.Text = dt.Rows(0)("K_Mat")
            tbKWork.Text = dt.Rows(0)("K_Work")
            tbKExp.Text = dt.Rows(0)("K_Exp")
            tbKdfMat.Text = dt.Rows(0)("Kdf_Mat")
            tbKdfWork.Text = dt.Rows(0)("Kdf_Work")
            tbKdfExp.Text = dt.Rows(0)("Kdf_Exp")
            ' A true _VidItog selects item 0, matching the mapping that
            ' cbSetNDS_SelectedValueChanged writes back.
            If CBool(dt.Rows(0)("_VidItog")) Then
                cbSetNDS.SelectedIndex = 0
            Else
                cbSetNDS.SelectedIndex = 1
            End If
        End If
    End Sub

    'Лимиты
    Private Sub dgvLim_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvLim.EditingControlShowing
        ' The grid reuses one editing control for many cells, so removing the handler before
        ' adding it keeps exactly one KeyPress subscription. The cast expects a text-box editing
        ' control in every editable column.
        Dim tbx As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)
        RemoveHandler tbx.KeyPress, AddressOf TextCell_KeyPress
        AddHandler tbx.KeyPress, AddressOf TextCell_KeyPress
    End Sub
    ''' <summary>
    ''' Filters typing only in column 4 (_Qnt): digits, Backspace and one comma as in the header
    ''' boxes, plus one minus sign. The minus is refused only when the text already has one, so its
    ''' position is not checked.
    ''' </summary>
    Private Sub TextCell_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If dgvLim.CurrentCell.ColumnIndex = 4 Then
            Select Case Asc(e.KeyChar)
                Case 48 To 57, Keys.Back               ' 48-57 = 0-9  
                Case 44, 46                                         '44 - "," 46 = "."  
                    e.KeyChar = ","
                    If InStr(1, sender.Text, ",") = 0 Then
                    Else
                        e.KeyChar = ""
                    End If
                Case 45
                    If InStr(1, sender.Text, "-") > 0 Then
                        e.KeyChar = ""
                    End If
                Case Else : e.KeyChar = ""
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Swallowing Enter stops the grid from moving to the next row when an edit is committed.
    ''' </summary>
    Private Sub dgvLim_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLim.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Records oldVar for CellEndEdit, then, when the user is in the grid, makes the grid read-only
    ''' and shows the overlay that fits the cell: the name combo for column 3 or any cell of the
    ''' blank row, the unit combo for column 5, and direct editing for column 4.
    ''' </summary>
    Private Sub dgvLim_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLim.CellEnter
        If Not sender.CurrentRow.IsNewRow AndAlso Not IsDBNull(sender.CurrentCell.Value) Then
            oldVar = sender.CurrentCell.Value
        Else : oldVar = ""
        End If

        If Flag Then
            If Me.ContainsFocus AndAlso dgvLim.ContainsFocus Then
                ' The new row is the blank row DGVFillLimit adds, the one without a limit.
                flgNewRow = Convert.ToString(dgvLim.CurrentRow.Cells("ID_Lim").Value) = ""
                dgvLim.ReadOnly = True
                ' Flag is dropped while cbNameL.Text is set, so cbNameL_SelectedValueChanged does
                ' not take the row's own name for a user choice and write it.
                Flag = False
                If flgNewRow Then
                    cbNameL.Text = ""
                Else : cbNameL.Text = dgvLim.CurrentRow.Cells("_Lim").Value
                End If
                Flag = True

                Dim yTop, xLeft As UInteger
                If dgvLim.CurrentCell.ColumnIndex = 3 Or flgNewRow Then
                    cbNameL.Width = dgvLim.Columns("_Lim").Width - 1
                    xLeft = dgvLim.Left + dgvLim.RowHeadersWidth + 1
                    ' Offset assumes all rows share the current row's height. With row 5 current,
                    ' row 2 first displayed, 22-pixel rows, a 25-pixel header and the grid at top
                    ' 10, yTop is 3*22+25+10+1 = 102.
                    yTop = (dgvLim.CurrentCellAddress.Y - dgvLim.FirstDisplayedScrollingRowIndex) * dgvLim.CurrentRow.Height + dgvLim.ColumnHeadersHeight + dgvLim.Top + 1
                    cbNameL.Top = yTop
                    cbNameL.Left = xLeft
                    cbNameL.Visible = True
                    cbUnitL.Visible = False
                ElseIf dgvLim.CurrentCell.ColumnIndex = 5 And Not flgNewRow Then
                    cbUnitL.Width = dgvLim.Columns("_Tip").Width - 1
                    ' Columns 0 to 2 are hidden, so adding the widths of columns 3 and 4 to the
                    ' row header puts the combo over column 5 (_Tip).
                    xLeft = dgvLim.Left + dgvLim.Columns(3).Width + dgvLim.Columns(4).Width + dgvLim.RowHeadersWidth + 1
                    yTop = (dgvLim.CurrentCellAddress.Y - dgvLim.FirstDisplayedScrollingRowIndex) * dgvLim.CurrentRow.Height + dgvLim.ColumnHeadersHeight + dgvLim.Top + 1
                    cbUnitL.Top = yTop
                    cbUnitL.Left = xLeft
                    cbNameL.Visible = False
                    cbUnitL.Visible = True
                    cbUnitL.Text = dgvLim.CurrentRow.Cells("_Tip").Value
                ElseIf dgvLim.CurrentCell.ColumnIndex = 4 Then
                    ' Only the quantity column is ever made editable; every other cell keeps the
                    ' grid read-only.
                    dgvLim.ReadOnly = False
                    cbNameL.Visible = False
                    cbUnitL.Visible = False
                Else : dgvLim.ReadOnly = True
                    cbNameL.Visible = False
                    cbUnitL.Visible = False
                End If
            End If
        End If
    End Sub
    Private Sub dgvLim_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLim.CellEndEdit
        ' Name and unit changes are written by the combo handlers, and an unchanged value compared
        ' with oldVar needs no write.
        If dgvLim.CurrentCell.ColumnIndex = 3 Or dgvLim.CurrentCell.ColumnIndex = 5 Then Exit Sub
        If dgvLim.CurrentCell.Value = oldVar Then Exit Sub

        Dim str_lim As String = dgvLim.CurrentRow.Cells("ID_Lim").Value.ToString
        Dim val As String = dgvLim.CurrentCell.Value
        If dgvLim.CurrentCell.ColumnIndex = 4 Then
            ' val is converted to Double under the current culture, then Str writes it with a
            ' period: "-2,5" is stored as -2.5.
            QueryEdit("UPDATE DefLim SET [_Qnt]=" & Str(val) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Lim]=" & str_lim, True)
        End If
    End Sub
    ''' <summary>
    ''' Scrolling would leave an overlay floating over the wrong row, so both are hidden until
    ''' CellEnter places them again.
    ''' </summary>
    Private Sub dgvLim_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvLim.MouseWheel
        cbNameL.Visible = False
        cbUnitL.Visible = False
    End Sub
    ''' <summary>
    ''' Delete removes the current row's limit from DefLim and refills the grid only when QueryEdit
    ''' reports success.
    ''' </summary>
    Private Sub dgvLim_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLim.KeyUp
        If IsNothing(dgvLim.CurrentRow) Then Exit Sub

        If e.KeyCode = Keys.Delete Then
            Dim str_lim As String = dgvLim.CurrentRow.Cells("ID_Lim").Value.ToString
            If QueryEdit("DELETE FROM DefLim WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Lim]=" & str_lim, True) Then
                DGVFillLimit()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Context-menu variant of the Delete key in dgvLim_KeyUp.
    ''' </summary>
    Private Sub cntMenuDelLim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuDelLim.Click
        If IsNothing(dgvLim.CurrentRow) Then Exit Sub
        Dim str_lim As String = dgvLim.CurrentRow.Cells("ID_Lim").Value.ToString
        If QueryEdit("DELETE FROM DefLim WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Lim]=" & str_lim, True) Then
            DGVFillLimit()
        End If

    End Sub

    ''' <summary>
    ''' The appended row gives cbNameL an empty entry with value 0, and it relies on Lim's first two
    ''' columns being the ID and the name.
    ''' </summary>
    Private Sub FillLimit()
        If QueryDT("SELECT * FROM Lim", DT_Limit, True) Then
            DT_Limit.Rows.Add(0, "")
            cbNameL.DataSource = DT_Limit
            cbNameL.DisplayMember = "_Lim"
            cbNameL.ValueMember = "ID_Lim"
        End If
    End Sub

    ''' <summary>
    ''' The column order of this SELECT fixes the column indexes used in DGVSetLimit, CellEnter,
    ''' TextCell_KeyPress and CellEndEdit.
    ''' </summary>
    Private Sub DGVFillLimit()
        If QueryDT("SELECT d.ID_Def,d.ID_Year,d.ID_Lim,l._Lim,d._Qnt,d._Tip FROM DefLim AS d INNER JOIN Lim AS l ON l.ID_Lim=d.ID_Lim WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, DT_DefLim, True) Then
            ' Mono's grid loses or doubles the rows it adds to a bound table itself, so the row for a
            ' new limit is a blank row of the table, as in frmKit.
            DT_DefLim.Rows.Add()
            dgvLim.DataSource = DT_DefLim
        End If
    End Sub
    ''' <summary>
    ''' Column indexes follow the SELECT in DGVFillLimit: ID_Def, ID_Year and ID_Lim hidden, then
    ''' name, quantity and unit. Programmatic sort mode means header clicks do not reorder rows.
    ''' </summary>
    Sub DGVSetLimit()
        dgvLim.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dgvLim.Columns(0).Visible = False 'ID_Def
        dgvLim.Columns(1).Visible = False 'ID_Year
        dgvLim.Columns(2).Visible = False 'ID_Lim

        dgvLim.Columns(3).HeaderText = "Наименование"
        dgvLim.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvLim.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvLim.Columns(3).SortMode = DataGridViewColumnSortMode.Programmatic

        dgvLim.Columns(4).HeaderText = "Кол-во"
        dgvLim.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        dgvLim.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvLim.Columns(4).SortMode = DataGridViewColumnSortMode.Programmatic

        dgvLim.Columns(5).HeaderText = "% или ₽"
        dgvLim.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        dgvLim.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgvLim.Columns(5).SortMode = DataGridViewColumnSortMode.Programmatic

    End Sub
    ''' <summary>
    ''' A choice on the blank row inserts the limit with quantity 0 and an empty unit, then refills
    ''' the grid and moves to the new row's quantity. On an existing row a different name swaps the
    ''' limit in place.
    ''' </summary>
    Private Sub cbNameL_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNameL.SelectedValueChanged
        If Flag Then
            If flgNewRow Then
                Dim id_l As String = cbNameL.SelectedValue.ToString
                Dim lim As String = cbNameL.Text
                ' Values are listed positionally, so DefLim's columns must be ID_Def, ID_Year,
                ' ID_Lim, name, quantity and unit in that order.
                If QueryEdit("INSERT INTO DefLim VALUES (" & sDf & ", " & sYr & ", " & id_l & ", '" & lim.Replace("'", "''") & "', 0, '')", True) Then
                    DGVFillLimit()
                    flgNewRow = False
                    cbNameL.Visible = False
                    ' The refilled grid is back on its first row: the new limit's quantity is entered with the
                    ' grid focused, so that CellEnter opens it for typing (Mono raises none when the grid gets the focus).
                    dgvLim.Focus()
                    ' First throws if no row carries id_l; the insert that just succeeded puts
                    ' that row into the refilled table.
                    dgvLim.CurrentCell = dgvLim.Rows.Cast(Of DataGridViewRow)().First(Function(r) Convert.ToString(r.Cells("ID_Lim").Value) = id_l).Cells("_Qnt")
                    dgvLim.CurrentCell.Selected = True
                End If
            ElseIf cbNameL.Text <> dgvLim.CurrentRow.Cells("_Lim").Value.ToString Then
                Dim id_l As String = cbNameL.SelectedValue
                Dim str_lim As String = dgvLim.CurrentRow.Cells("ID_Lim").Value
                Dim lim As String = cbNameL.Text
                ' Changing a row's limit also resets its quantity to 0 and its unit to empty, and
                ' the cells are updated in place so the current row and overlay position stay as
                ' they were.
                If QueryEdit("UPDATE DefLim SET [ID_Lim]=" & id_l & ", [_Name]='" & lim.Replace("'", "''") & "', [_Qnt]=0, [_Tip]='' WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Lim]=" & str_lim, True) Then
                    dgvLim.CurrentRow.Cells("ID_Lim").Value = id_l
                    dgvLim.CurrentRow.Cells("_Lim").Value = lim
                    dgvLim.CurrentRow.Cells("_Qnt").Value = 0
                    dgvLim.CurrentRow.Cells("_Tip").Value = ""
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes the chosen unit only when it differs from the cell, then mirrors it into the cell and
    ''' hides the combo; a failed write leaves both unchanged.
    ''' </summary>
    Private Sub cbUnitL_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnitL.SelectedValueChanged
        If Flag Then
            If cbUnitL.Text <> dgvLim.CurrentRow.Cells("_Tip").Value Then
                Dim str_lim As String = dgvLim.CurrentRow.Cells("ID_Lim").Value
                If QueryEdit("UPDATE DefLim SET [_Tip]='" & cbUnitL.Text & "' WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Lim]=" & str_lim, True) Then
                    dgvLim.CurrentRow.Cells("_Tip").Value = cbUnitL.Text
                    cbUnitL.Visible = False
                End If
            End If
        End If
    End Sub

End Class
