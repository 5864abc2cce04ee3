' Edits the composition and sizes of the selected estimate, product and part. The composition grid
' dgvDefKit and a set of text boxes (coefficients, quantities, dimensions) all follow the same
' cycle. Enter saves the current value in the shared field oldVar, and KeyPress filters
' keystrokes. Return moves focus to tvProduct so that Leave fires, and Leave either restores
' oldVar or calls an _Edit routine. That routine writes with QueryEdit, first to a master table
' (Customer, Prod or Part) and then to DefList, and only after success recomputes totals with
' SumSmeta, SumDef, SumProd and SumPart. Every SQL string is built from the selection keys sDf,
' sYr, sI and sD. Option Compare Text makes string tests such as = "k" and InStr ignore letter
' case.
Option Compare Text
Imports System.Windows.Forms.DataGridViewContentAlignment
Imports System.Windows.Forms.DataGridViewColumnSortMode
Imports System.Drawing.Color

Partial Public Class frmProd
    Inherits System.Windows.Forms.Form

#Region " МИНИ Материалы, Работы, Расходы "
    ''' <summary>
    ''' Row colours are per-row styles set by DGVSetColorDefKit, so they are reapplied after every
    ''' sort; this keeps each row's colour matched to its own _Tip value.
    ''' </summary>
    Private Sub dgvDefKit_Sorted(sender As Object, e As EventArgs) Handles dgvDefKit.Sorted
        ' Устанавливаем цвета строк таблицы Состав по типу объекта
        DGVSetColorDefKit()
    End Sub

    ''' <summary>
    ''' Index 5 is the Кол-во column only because DGVFillDefKit selects d._Qnt as the sixth field.
    ''' Reordering that SELECT would make a different column editable.
    ''' </summary>
    Private Sub dgvDefKit_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDefKit.CellEnter
        ' В таблице Состав изменяем (станавливаем свойство ReadOnly) только ячейки в столбце Кол-во
        If dgvDefKit.CurrentCell.ColumnIndex = 5 Then dgvDefKit.ReadOnly = False Else dgvDefKit.ReadOnly() = True
    End Sub

    ''' <summary>
    ''' oldVar is a single form-level field that the text boxes below also overwrite, so it is only
    ''' valid between this event and CellEndEdit of the same edit. A null cell is saved as 0 so the
    ''' later comparison has a number to compare against.
    ''' </summary>
    Private Sub dgvDefKit_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvDefKit.CellBeginEdit
        ' В таблице Состав запоминаем значение ячейки до редактирования
        If Not IsDBNull(dgvDefKit.CurrentCell.Value) Then oldVar = dgvDefKit.CurrentCell.Value Else oldVar = 0
    End Sub

    ''' <summary>
    ''' Even when the value is restored or left unchanged, control reaches the total recalculation.
    ''' Only a failed write jumps to A and skips the totals.
    ''' </summary>
    Private Sub dgvDefKit_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDefKit.CellEndEdit
        ' В таблице Состав записываем в соответствующие таблицы Материалы, Работы, Расходы при условии
        ' Старое значение ячейки и новое значение ячейки не равны и новое значение ячейки не пустое
        If Convert.ToString(dgvDefKit.CurrentCell.Value) = "" Then
            ' An emptied cell (DBNull, or "" under Mono) gets back the value saved in CellBeginEdit,
            ' and nothing is written.
            dgvDefKit.CurrentCell.Value = oldVar
        ElseIf dgvDefKit.CurrentCell.Value <> oldVar And Not IsDBNull(dgvDefKit.CurrentCell.Value) Then
            ' Str always uses "." as the decimal point and puts a leading space before a positive
            ' number, and Trim removes that space. For example, 2.5 becomes " 2.5" and then "2.5"
            ' in the SQL.
            Dim Qnt As Double = dgvDefKit.CurrentRow.Cells("_Qnt").Value
            ' ID_Art is a text key, so single quotes are doubled to keep the SQL literal intact;
            ' for example A'1 becomes A''1. ID_Item is spliced in unquoted as a number.
            Dim IA As String = Replace(CStr(dgvDefKit.CurrentRow.Cells("ID_Art").Value), "'", "''")
            Dim II As String = dgvDefKit.CurrentRow.Cells("ID_Item").Value
            ' DefKit is written first. DefList is touched only if this update succeeds, so a
            ' failure leaves both tables as they were.
            If QueryEdit("UPDATE DefKit SET [_Qnt]=" & Trim(Str(Qnt)) &
                        " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                        " AND [ID_Art]='" & IA & "' AND [ID_Item]=" & II, False) Then
                ' Kit rows carry the literal 'k' produced by the second half of the UNION in
                ' DGVFillDefKit. Only non-kit rows have a matching DefList row with an empty
                ' ID_Kit, so only those rows get their DefList quantity updated.
                If dgvDefKit.CurrentRow.Cells("_Tip").Value <> "k" Then
                    If Not QueryEdit("UPDATE DefList SET [_Qnt]=" & Trim(Str(Qnt)) &
                            " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                            " AND [ID_Kit]='' AND [ID_Art]='" & IA & "' AND [ID_Item]=" & II, True) Then GoTo A
                End If
            Else
                GoTo A
            End If
        End If
        ' Runs the four total recalculations in a fixed order.
        SumSmeta() : SumDef() : SumProd() : SumPart()
A:
    End Sub

    ''' <summary>
    ''' For a kit row, the first statement removes every DefList row whose ID_Kit is the kit's
    ''' ID_Art; for any other row it removes the one loose DefList row with an empty ID_Kit. In both
    ''' cases the DefKit row is then deleted, and the grid and totals are rebuilt. A failed step
    ''' ends the handler before the next one runs.
    ''' </summary>
    Private Sub cntMenuDefKit_Click(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cntMenuDefKit.Click
        ' Удаляем материалы, работы, расходы из таблиц Смета и DefKit
        If Not IsNothing(dgvDefKit.CurrentRow) Then
            Dim IA As String = Replace(CStr(dgvDefKit.CurrentRow.Cells("ID_Art").Value), "'", "''")
            Dim II As String = dgvDefKit.CurrentRow.Cells("ID_Item").Value.ToString
            Dim s As String
            If dgvDefKit.CurrentRow.Cells("_Tip").Value = "k" Then
                s = "DELETE FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                    " AND [ID_Kit]='" & IA & "'"
            Else
                s = "DELETE FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                    " AND [ID_Kit]='' AND [ID_Art]='" & IA & "' AND [ID_Item]=" & II
            End If
            ' If the DefList delete fails, the DefKit row is kept, so the two tables stay
            ' consistent.
            If Not QueryEdit(s, False) Then Exit Sub
            s = "DELETE FROM DefKit WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                " AND [ID_Art]='" & IA & "' AND [ID_Item]=" & II
            If Not QueryEdit(s, True) Then Exit Sub
            ' The grid is reloaded from the database because the deleted row is still in
            ' DT_DefKit.
            DGVFillDefKit() : SumSmeta() : SumDef() : SumProd() : SumPart()
        End If
    End Sub

    ''' <summary>
    ''' The first SELECT lists articles from Art with their own type, unit and price. The second
    ''' lists kits from Kit with type 'k', an empty unit and price 0. Both yield the columns ID_Art,
    ''' ID_Item, _Tip, _Name, _Unit, _Qnt and _Price in that order, and DGVSetDefKit and the
    ''' CellEnter handler address columns by those positions. UNION also drops fully identical rows.
    ''' The DataSource is replaced only when QueryDT reports success; otherwise the grid keeps its
    ''' previous contents.
    ''' </summary>
    Public Sub DGVFillDefKit()
        ' Заполняем таблицу Состав выбранной смет изделия и детали
        If QueryDT("SELECT d.ID_Art,d.ID_Item,a._Tip,a._Name,a._Unit,d._Qnt,a._Price FROM DefKit AS d INNER JOIN " &
                   "Art as a ON d.ID_Art=a.ID_Art WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & " AND d.ID_Prod=" & sI & " AND d.ID_Part=" & sD &
                   " UNION SELECT d.ID_Art,d.ID_Item,'k',k._Name,'',d._Qnt,0 FROM DefKit AS d INNER JOIN " &
                   "Kit as k ON d.ID_Art=k.ID_Kit WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & " AND d.ID_Prod=" & sI & " AND d.ID_Part=" & sD &
                   " ORDER BY d.ID_Art ", DT_DefKit, True) = True Then
            dgvDefKit.DataSource = DT_DefKit
        End If
    End Sub

    ''' <summary>
    ''' Hides the three key and type columns (ID_Art, ID_Item, _Tip). Only the name column can be
    ''' sorted by the user, and such a sort raises Sorted, which recolours the rows.
    ''' </summary>
    Public Sub DGVSetDefKit()
        ' Настраиваем таблицу Состав
        dgvDefKit.Columns(0).Visible = False
        dgvDefKit.Columns(1).Visible = False
        dgvDefKit.Columns(2).Visible = False
        dgvDefKit.Columns(3).HeaderText = "Наименование"
        dgvDefKit.Columns(3).SortMode = Automatic
        dgvDefKit.Columns(4).HeaderText = "Ед.изм"
        dgvDefKit.Columns(4).SortMode = NotSortable
        dgvDefKit.Columns(5).HeaderText = "Кол-во"
        dgvDefKit.Columns(5).DefaultCellStyle.Alignment = MiddleRight
        dgvDefKit.Columns(5).SortMode = NotSortable
        dgvDefKit.Columns(6).HeaderText = "Цена"
        dgvDefKit.Columns(6).DefaultCellStyle.Alignment = MiddleRight
        dgvDefKit.Columns(6).SortMode = NotSortable
        DGVSetColorDefKit()
    End Sub

    ''' <summary>
    ''' Colours each row by its _Tip: m, w, e and k each get their own colour. Any other value gets
    ''' Empty, which resets the row to the grid's default background.
    ''' </summary>
    Public Sub DGVSetColorDefKit()
        ' Устанавливаем цвета строк таблицы Состав по типу объекта
        If dgvDefKit.RowCount = 0 Then Exit Sub
        For i As UInteger = 0 To dgvDefKit.RowCount - 1
            ' Under Option Compare Text an uppercase type code matches as well.
            If dgvDefKit.Rows(i).Cells("_Tip").Value = "m" Then
                dgvDefKit.Rows(i).DefaultCellStyle.BackColor = PeachPuff
            ElseIf dgvDefKit.Rows(i).Cells("_Tip").Value = "w" Then
                dgvDefKit.Rows(i).DefaultCellStyle.BackColor = Khaki
            ElseIf dgvDefKit.Rows(i).Cells("_Tip").Value = "e" Then
                dgvDefKit.Rows(i).DefaultCellStyle.BackColor = LightBlue
            ElseIf dgvDefKit.Rows(i).Cells("_Tip").Value = "k" Then
                dgvDefKit.Rows(i).DefaultCellStyle.BackColor = Yellow
            Else
                dgvDefKit.Rows(i).DefaultCellStyle.BackColor = Empty
            End If
        Next
    End Sub
#End Region

#Region " Изделия и Детали "
    Private Sub tbH_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbH.KeyPress
        ' Lets through digits 0–9 and the codes 8 and 127. Any other character is replaced by
        ' ChrW(0), which the TextBox does not insert, so the box accepts only whole numbers.
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    Private Sub tbB_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbB.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    Private Sub tbL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbL.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    Private Sub tbQntProd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbQntProd.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    Private Sub tbQntPart_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbQntPart.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    ''' <summary>
    ''' Either decimal separator key is converted to a comma. The comma is refused if the box text
    ''' already holds one, so at most one separator can be typed.
    ''' </summary>
    Private Sub tbKMat_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbKMat.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case 44, 46 ' ",", "."
                e.KeyChar = ","c
                If InStr(1, sender.Text, ",") <> 0 Then e.KeyChar = ChrW(0)
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    Private Sub tbKWork_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbKWork.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case 44, 46 ' ",", "."
                e.KeyChar = ","c
                If InStr(1, sender.Text, ",") <> 0 Then e.KeyChar = ChrW(0)
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    Private Sub tbKExp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles tbKExp.KeyPress
        Select Case Asc(e.KeyChar)
            Case 48 To 57, 8, 127 ' 0-9, Backspace, Delete
            Case 44, 46 ' ",", "."
                e.KeyChar = ","c
                If InStr(1, sender.Text, ",") <> 0 Then e.KeyChar = ChrW(0)
            Case Else
                e.KeyChar = ChrW(0)
        End Select
    End Sub

    ''' <summary>
    ''' Writes to the database only while Flag is set, so changes to Checked made while Flag is off
    ''' are not saved. Concatenating the Boolean puts the text True or False into the quoted SQL
    ''' value.
    ''' </summary>
    Private Sub chbByPart_CheckedChanged(sender As Object, e As EventArgs) Handles chbByPart.CheckedChanged
        ' Редактируем расчет сметы по деталям
        If Flag Then
            QueryEdit("UPDATE Prod SET [_ByPart]='" & chbByPart.Checked & "' WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr &
                      " AND [ID_Prod]=" & sI, True)
        End If
    End Sub
#End Region

#Region " K_Mat "
    Private Sub tbKMat_Enter(sender As Object, e As EventArgs) Handles tbKMat.Enter
        ' Запоминаем значение в ячейке до редактирования
        oldVar = tbKMat.Text
    End Sub

    Private Sub tbKMat_Leave(sender As Object, e As EventArgs) Handles tbKMat.Leave
        ' Empty or zero input is refused: the value saved on Enter is put back and nothing is
        ' written. Only a changed value reaches tbKMat_Edit. Val reads only "." as the decimal
        ' point, so the comma the box types is turned into one first.
        If tbKMat.Text = "" Or Val(Replace(tbKMat.Text, ",", ".")) = 0 Then
            tbKMat.Text = oldVar
        ElseIf oldVar <> tbKMat.Text Then
            tbKMat_Edit()
        End If
    End Sub

    ''' <summary>
    ''' Suppressing Return stops it from reaching the box. Moving focus to tvProduct raises Leave,
    ''' which is where the value is validated and saved.
    ''' </summary>
    Private Sub tbKMat_KeyDown(sender As Object, e As KeyEventArgs) Handles tbKMat.KeyDown
        If e.KeyCode = Keys.Return Then ' KeyValue=13
            e.SuppressKeyPress = True
            tvProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The level is chosen from sI and sD. When both are "0", the estimate-wide Customer row and
    ''' K_Def on every material row of the estimate are updated. When only sI is set, the Prod row
    ''' and K_Prod are updated, and when both are set, the Part row and K_Part are updated. The
    ''' combination sI = "0" with sD not "0" matches no branch and goes straight to the totals. CDbl
    ''' parses the text under the current culture, and Str then writes it with a "." decimal point.
    ''' </summary>
    Private Sub tbKMat_Edit()
        ' Редактируем поле TextBox
        If sI = "0" And sD = "0" Then
            If QueryEdit("UPDATE Customer SET [K_Mat]=" & Str(CDbl(tbKMat.Text)) &
                                " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, True) Then
                If Not QueryEdit("UPDATE DefList SET [K_Def]=" & Str(CDbl(tbKMat.Text)) &
                                " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='m'", True) Then Exit Sub
            Else
                Exit Sub
            End If
        ElseIf sI <> "0" And sD = "0" Then
            If QueryEdit("UPDATE Prod SET [K_Mat]=" & Str(CDbl(tbKMat.Text)) &
                            " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                If Not QueryEdit("UPDATE DefList SET [K_Prod]=" & Str(CDbl(tbKMat.Text)) &
                                " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI &
                                " AND [_Tip]='m'", True) Then Exit Sub
            Else
                Exit Sub
            End If
        ElseIf sI <> "0" And sD <> "0" Then
            ' AndAlso runs the DefList update only after the Part update succeeds. The empty Then
            ' branch lets success fall through to the totals.
            If QueryEdit("UPDATE Part SET [K_Mat]=" & Str(CDbl(tbKMat.Text)) &
                                 " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) _
                AndAlso QueryEdit("UPDATE DefList SET [K_Part]=" & Str(CDbl(tbKMat.Text)) &
                            " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                            " AND [_Tip]='m'", True) Then
            Else
                Exit Sub
            End If
        End If
        SumSmeta() : SumDef() : SumProd() : SumPart()
    End Sub
#End Region

#Region " K_Work "
    Private Sub tbKWork_Enter(sender As Object, e As EventArgs) Handles tbKWork.Enter
        ' Запоминаем значение в ячейке до редактирования
        oldVar = tbKWork.Text
    End Sub

    ''' <summary>
    ''' Same rule as tbKMat_Leave: empty or zero text restores oldVar, and only a changed value is
    ''' saved.
    ''' </summary>
    Private Sub tbKWork_Leave(sender As Object, e As EventArgs) Handles tbKWork.Leave
        If tbKWork.Text = "" Or Val(Replace(tbKWork.Text, ",", ".")) = 0 Then
            tbKWork.Text = oldVar
        ElseIf oldVar <> tbKWork.Text Then
            tbKWork_Edit()
        End If
    End Sub

    Private Sub tbKWork_KeyDown(sender As Object, e As KeyEventArgs) Handles tbKWork.KeyDown
        If e.KeyCode = Keys.Return Then ' KeyValue=13
            e.SuppressKeyPress = True
            tvProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same three-level scheme as tbKMat_Edit, applied to K_Work and to the rows whose _Tip is 'w'.
    ''' </summary>
    Private Sub tbKWork_Edit()
        ' Редактируем поле TextBox
        If sI = "0" And sD = "0" Then
            If QueryEdit("UPDATE Customer SET [K_Work]=" & Str(CDbl(tbKWork.Text)) &
                                     " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, True) Then
                If Not QueryEdit("UPDATE DefList SET [K_Def]=" & Str(CDbl(tbKWork.Text)) &
                                     " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='w'", True) Then Exit Sub
            Else
                Exit Sub
            End If
        ElseIf sI <> "0" And sD = "0" Then
            If QueryEdit("UPDATE Prod SET [K_Work]=" & Str(CDbl(tbKWork.Text)) &
                                " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                If Not QueryEdit("UPDATE DefList SET [K_Prod]=" & Str(CDbl(tbKWork.Text)) &
                                " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [_Tip]='w'", True) Then Exit Sub
            Else
                Exit Sub
            End If
        ElseIf sI <> "0" And sD <> "0" Then
            If QueryEdit("UPDATE Part SET [K_Work]=" & Str(CDbl(tbKWork.Text)) &
                         " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) _
                    AndAlso QueryEdit("UPDATE DefList SET [K_Part]=" & Str(CDbl(tbKWork.Text)) &
                        " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                            " AND [_Tip]='w'", True) Then
            Else
                Exit Sub
            End If
        End If
        SumSmeta() : SumDef() : SumProd() : SumPart()
    End Sub
#End Region

#Region " K_Exp "
    Private Sub tbKExp_Enter(sender As Object, e As EventArgs) Handles tbKExp.Enter
        ' Запоминаем значение в ячейке до редактирования
        oldVar = tbKExp.Text
    End Sub

    Private Sub tbKExp_Leave(sender As Object, e As EventArgs) Handles tbKExp.Leave
        If tbKExp.Text = "" Or Val(Replace(tbKExp.Text, ",", ".")) = 0 Then
            tbKExp.Text = oldVar
        ElseIf oldVar <> tbKExp.Text Then
            tbKExp_Edit()
        End If
    End Sub

    Private Sub tbKExp_KeyDown(sender As Object, e As KeyEventArgs) Handles tbKExp.KeyDown
        If e.KeyCode = Keys.Return Then ' KeyValue=13
            e.SuppressKeyPress = True
            tvProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same three-level scheme as tbKMat_Edit, applied to K_Exp and to the rows whose _Tip is 'e'.
    ''' </summary>
    Private Sub tbKExp_Edit()
        ' Редактируем поле TextBox
        If sI = "0" And sD = "0" Then
            If QueryEdit("UPDATE Customer SET [K_Exp]=" & Str(CDbl(tbKExp.Text)) &
                                 " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, True) Then
                If Not QueryEdit("UPDATE DefList SET [K_Def]=" & Str(CDbl(tbKExp.Text)) &
                                 " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='e'", True) Then Exit Sub
            Else
                Exit Sub
            End If
        ElseIf sI <> "0" And sD = "0" Then
            If QueryEdit("UPDATE Prod SET [K_Exp]=" & Str(CDbl(tbKExp.Text)) &
                                " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                If Not QueryEdit("UPDATE DefList SET [K_Prod]=" & Str(CDbl(tbKExp.Text)) &
                                 " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI &
                                " AND [_Tip]='e'", True) Then Exit Sub
            Else
                Exit Sub
            End If
        ElseIf sI <> "0" And sD <> "0" Then
            If QueryEdit("UPDATE Part SET [K_Exp]=" & Str(CDbl(tbKExp.Text)) &
                         " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) _
                AndAlso QueryEdit("UPDATE DefList SET [K_Part]=" & Str(CDbl(tbKExp.Text)) &
                        " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD &
                        " AND [_Tip]='e'", True) Then
            Else
                Exit Sub
            End If
        End If
        SumSmeta() : SumDef() : SumProd() : SumPart()
    End Sub
#End Region

#Region " QntProd "
    Private Sub tbQntProd_Enter(sender As Object, e As EventArgs) Handles tbQntProd.Enter
        ' Запоминаем значение в ячейке до редактирования
        oldVar = tbQntProd.Text
    End Sub

    Private Sub tbQntProd_Leave(sender As Object, e As EventArgs) Handles tbQntProd.Leave
        ' The comma replacement is not needed here because this box accepts digits only. The
        ' comparison with oldVar is textual, so changing "7" to "07" counts as a change.
        If tbQntProd.Text = "" Or Val(tbQntProd.Text) = 0 Then
            tbQntProd.Text = oldVar
        ElseIf oldVar <> tbQntProd.Text Then
            tbQntProd_Edit()
        End If
    End Sub

    Private Sub tbQntProd_KeyDown(sender As Object, e As KeyEventArgs) Handles tbQntProd.KeyDown
        If e.KeyCode = Keys.Return Then ' KeyValue=13
            e.SuppressKeyPress = True
            tvProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets the product quantity in Prod, then copies it to _QntProd on every DefList row of that
    ''' product. The totals are recomputed only when both writes succeed.
    ''' </summary>
    Private Sub tbQntProd_Edit()
        ' Редактируем поле TextBox
        If QueryEdit("UPDATE Prod SET [_Qnt]=" & Trim(Str(CDbl(tbQntProd.Text))) &
                            " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
            If QueryEdit("UPDATE DefList SET [_QntProd]=" & Trim(Str(CDbl(tbQntProd.Text))) &
                            " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True) Then
                SumSmeta() : SumDef() : SumProd() : SumPart()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub
#End Region

#Region " QntPart "
    Private Sub tbQntPart_Enter(sender As Object, e As EventArgs) Handles tbQntPart.Enter
        ' Запоминаем значение в ячейке до редактирования
        oldVar = tbQntPart.Text
    End Sub

    Private Sub tbQntPart_Leave(sender As Object, e As EventArgs) Handles tbQntPart.Leave
        If tbQntPart.Text = "" Or Val(tbQntPart.Text) = 0 Then
            tbQntPart.Text = oldVar
        ElseIf oldVar <> tbQntPart.Text Then
            tbQntPart_Edit()
        End If
    End Sub

    Private Sub tbQntPart_KeyDown(sender As Object, e As KeyEventArgs) Handles tbQntPart.KeyDown
        If e.KeyCode = Keys.Return Then ' KeyValue=13
            e.SuppressKeyPress = True
            tvProduct.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Sets the part quantity in Part, then copies it to _QntPart on every DefList row of that
    ''' part. The totals are recomputed only when both writes succeed.
    ''' </summary>
    Private Sub tbQntPart_Edit()
        ' Редактируем поле TextBox
        If QueryEdit("UPDATE Part SET [_Qnt]=" & Trim(Str(CDbl(tbQntPart.Text))) &
                 " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) Then
            If QueryEdit("UPDATE DefList SET [_QntPart]=" & Trim(Str(CDbl(tbQntPart.Text))) &
                 " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True) Then
                SumSmeta() : SumDef() : SumProd() : SumPart()
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub
#End Region

#Region " H,B,L "
    ''' <summary>
    ''' Unlike the other boxes, oldVar here stores the numeric value rather than the text.
    ''' </summary>
    Private Sub tbH_Enter(sender As Object, e As EventArgs) Handles tbH.Enter
        ' Запоминаем значение в ячейке до редактирования
        oldVar = Val(tbH.Text)
    End Sub

    ''' <summary>
    ''' Because the comparison is numeric, retyping 50 as 050 is not treated as a change. Empty or
    ''' zero input puts the saved number back as text.
    ''' </summary>
    Private Sub tbH_Leave(sender As Object, e As EventArgs) Handles tbH.Leave
        If tbH.Text = "" Or Val(tbH.Text) = 0 Then
            tbH.Text = oldVar
        ElseIf oldVar <> Val(tbH.Text) Then
            tbH_Edit()
        End If
    End Sub

    Private Sub tbH_KeyDown(sender As Object, e As KeyEventArgs) Handles tbH.KeyDown
        If e.KeyCode = Keys.Return Then ' KeyValue=13
            e.SuppressKeyPress = True
            tvProduct.Focus()
        End If
    End Sub
#End Region

End Class
