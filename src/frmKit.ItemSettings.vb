' Edits the settings of the item selected in dgvKitItem: each text box, combo and radio group
' writes one KitList column for that row and mirrors the value into the matching grid cell. The
' form-level Flag gates every write, so the code can fill the controls from a row without saving
' them back. Numeric boxes filter keys while typing and are normalised with Val when focus leaves.
' Radio groups also lock, unlock and reset the boxes that depend on them. The parameter grid
' dgvPrm stays read-only; it is edited through two combo boxes laid over its cells, and Delete
' removes a KitParam row and reloads the grid.
Option Compare Text

Imports System.Data.SqlServerCe

Partial Public Class frmKit
    Inherits System.Windows.Forms.Form


#Region "Сохранение единичное в базу"
    ''' <summary>
    ''' Each field is saved to KitList and copied into the matching dgvKitItem cell when focus
    ''' leaves it, not on each keystroke. The box's text is read as a number first, so a cleared
    ''' box holds 0 and pasted text only the number it starts with.
    ''' </summary>
    Private Sub tbBm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBm.Leave
        ' While Flag is False the boxes are being filled from the selected row, so leaving one
        ' neither writes KitList nor touches the grid.
        If Flag Then
            ' The Val result is written back before saving, so the box, the base and the grid all
            ' get the same normalised text; "007" becomes "7".
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_Bm", sender.Text)
            ' The cell name equals the KitList column name, so each handler ties one base column
            ' to one dgvKitItem column.
            dgvKitItem.CurrentRow.Cells("_Bm").Value = sender.Text
        End If
    End Sub
    ''' <summary>
    ''' One filter shared by tbBm, tbStep and tbCut; the other numeric boxes below each carry an
    ''' identical copy.
    ''' </summary>
    Private Sub tbBm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbBm.KeyPress, tbStep.KeyPress, tbCut.KeyPress
        Select Case Asc(e.KeyChar)
            ' Backspace (8), the digits 0–9 (48–57) and 127 match this empty case and pass
            ' unchanged; every other character is overwritten, so no sign or separator can be
            ' typed. Pasted text is not filtered here.
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
    Private Sub tbStep_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbStep.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_Step", sender.Text)
            dgvKitItem.CurrentRow.Cells("_Step").Value = sender.Text
        End If
    End Sub
    Private Sub tbCut_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCut.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_Cut", sender.Text)
            dgvKitItem.CurrentRow.Cells("_Cut").Value = sender.Text
        End If
    End Sub
    ''' <summary>
    ''' The chosen texts are the ones CalcItem (frmProd.CalcItem.vb) tests.
    ''' </summary>
    Private Sub cbCalcAs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCalcAs.SelectedIndexChanged
        ' SelectedIndexChanged also fires when code changes the selection, so Flag must be False
        ' while a row is being loaded or the loaded text is written straight back.
        If Flag Then
            ' The combo text is stored as a quoted string, not through the numeric parameter path.
            SaveInBaseStringKitList("_CalcAs", cbCalcAs.Text)
            dgvKitItem.CurrentRow.Cells("_CalcAs").Value = cbCalcAs.Text
        End If
    End Sub
    Private Sub cbCalcBy_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCalcBy.SelectedIndexChanged
        If Flag Then
            SaveInBaseStringKitList("_CalcBy", cbCalcBy.Text)
            dgvKitItem.CurrentRow.Cells("_CalcBy").Value = cbCalcBy.Text
        End If
    End Sub
    Private Sub tbHmin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbHmin.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_minH", sender.Text)
            dgvKitItem.CurrentRow.Cells("_minH").Value = sender.Text
        End If
    End Sub
    ''' <summary>
    ''' tbHmin and the boxes after it each have their own copy of the digit-only filter.
    ''' </summary>
    Private Sub tbHmin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbHmin.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub


    ''' <summary>
    ''' The box name puts max last while the column name puts it first: tbHmax writes _maxH.
    ''' </summary>
    Private Sub tbHmax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbHmax.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_maxH", sender.Text)
            dgvKitItem.CurrentRow.Cells("_maxH").Value = sender.Text
        End If
    End Sub
    Private Sub tbHmax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbHmax.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
    Private Sub tbBmin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBmin.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_minB", sender.Text)
            dgvKitItem.CurrentRow.Cells("_minB").Value = sender.Text
        End If
    End Sub
    Private Sub tbBmin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbBmin.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    Private Sub tbBmax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbBmax.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_maxB", sender.Text)
            dgvKitItem.CurrentRow.Cells("_maxB").Value = sender.Text
        End If
    End Sub
    Private Sub tbBmax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbBmax.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    Private Sub tbLmin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLmin.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_minL", sender.Text)
            dgvKitItem.CurrentRow.Cells("_minL").Value = sender.Text
        End If
    End Sub
    Private Sub tbLmin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbLmin.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    Private Sub tbLmax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbLmax.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_maxL", sender.Text)
            dgvKitItem.CurrentRow.Cells("_maxL").Value = sender.Text
        End If
    End Sub
    Private Sub tbLmax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbLmax.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' The five rbGlu buttons store 0–4 in _Glu and choose which step boxes are usable: 0 none, 1 B
    ''' and L, 2 H and L, 3 all three, 4 L only. A box that gets locked is also reset to "0".
    ''' </summary>
    Private Sub rbGlu0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGlu0.CheckedChanged
        ' Locking runs before the Flag test, so loading a row with Flag False still leaves the
        ' boxes matching the stored mode.
        tbStepH.Enabled = False : lblStepH.Enabled = False : tbStepH.Text = "0"
        tbStepB.Enabled = False : lblStepB.Enabled = False : tbStepB.Text = "0"
        tbStepL.Enabled = False : lblStepL.Enabled = False : tbStepL.Text = "0"
        If Flag Then
            ' Only _Glu is written here; the step boxes reset to "0" above are not saved by this
            ' handler.
            SaveInBaseNumberKitList("_Glu", "0")
            dgvKitItem.CurrentRow.Cells("_Glu").Value = 0
        End If
    End Sub
    ''' <summary>
    ''' In mode 1, tbStepH is reset and locked while tbStepB and tbStepL keep whatever text they
    ''' already held, even from an earlier mode.
    ''' </summary>
    Private Sub rbGlu1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGlu1.CheckedChanged
        tbStepH.Enabled = False : lblStepH.Enabled = False : tbStepH.Text = "0"
        tbStepB.Enabled = True : lblStepB.Enabled = True
        tbStepL.Enabled = True : lblStepL.Enabled = True
        If Flag Then
            SaveInBaseNumberKitList("_Glu", "1")
            dgvKitItem.CurrentRow.Cells("_Glu").Value = 1
        End If
    End Sub
    Private Sub rbGlu2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGlu2.CheckedChanged
        tbStepH.Enabled = True : lblStepH.Enabled = True
        tbStepB.Enabled = False : lblStepB.Enabled = False : tbStepB.Text = "0"
        tbStepL.Enabled = True : lblStepL.Enabled = True
        If Flag Then
            SaveInBaseNumberKitList("_Glu", "2")
            dgvKitItem.CurrentRow.Cells("_Glu").Value = 2
        End If
    End Sub
    ''' <summary>
    ''' Mode 3 unlocks every step box and resets none.
    ''' </summary>
    Private Sub rbGlu3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGlu3.CheckedChanged
        tbStepH.Enabled = True : lblStepH.Enabled = True
        tbStepB.Enabled = True : lblStepB.Enabled = True
        tbStepL.Enabled = True : lblStepL.Enabled = True
        If Flag Then
            SaveInBaseNumberKitList("_Glu", "3")
            dgvKitItem.CurrentRow.Cells("_Glu").Value = 3
        End If
    End Sub
    ''' <summary>
    ''' Mode 4 keeps only tbStepL usable; H and B are both reset to "0".
    ''' </summary>
    Private Sub rbGlu4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGlu4.CheckedChanged
        tbStepH.Enabled = False : lblStepH.Enabled = False : tbStepH.Text = "0"
        tbStepB.Enabled = False : lblStepB.Enabled = False : tbStepB.Text = "0"
        tbStepL.Enabled = True : lblStepL.Enabled = True
        If Flag Then
            SaveInBaseNumberKitList("_Glu", "4")
            dgvKitItem.CurrentRow.Cells("_Glu").Value = 4
        End If
    End Sub
    ''' <summary>
    ''' A step box can only be left while it is enabled, so only the steps unlocked by the current
    ''' _Glu mode are saved from here.
    ''' </summary>
    Private Sub tbStepH_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbStepH.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_StepH", sender.Text)
            dgvKitItem.CurrentRow.Cells("_StepH").Value = sender.Text
        End If
    End Sub
    Private Sub tbStepH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbStepH.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
    Private Sub tbStepB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbStepB.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_StepB", sender.Text)
            dgvKitItem.CurrentRow.Cells("_StepB").Value = sender.Text
        End If
    End Sub
    Private Sub tbStepB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbStepB.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
    Private Sub tbStepL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbStepL.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_StepL", sender.Text)
            dgvKitItem.CurrentRow.Cells("_StepL").Value = sender.Text
        End If
    End Sub
    Private Sub tbStepL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbStepL.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
    ''' <summary>
    ''' tbPlusB follows the same pattern but is not touched by either radio group.
    ''' </summary>
    Private Sub tbPlusB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbPlusB.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_PlusB", sender.Text)
            dgvKitItem.CurrentRow.Cells("_PlusB").Value = sender.Text
        End If
    End Sub
    Private Sub tbPlusB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbPlusB.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' The rbLkm buttons store 0–9 in _LKM. Buttons for 0 to 6 lock all three of tbCurve, tbP and
    ''' tbS and reset them to "0"; 7 (rbLkmС) unlocks tbCurve, 8 (rbLkmP) tbP and 9 (rbLkmS) tbS.
    ''' </summary>
    Private Sub rbLkmNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkmNo.CheckedChanged
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        ' As in the rbGlu group, only _LKM is saved; the boxes reset above are not written to
        ' KitList here.
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "0")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 0
        End If
    End Sub
    Private Sub rbLkm1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkm1.CheckedChanged
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "1")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 1
        End If
    End Sub
    Private Sub rbLkm2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkm2.CheckedChanged
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "2")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 2
        End If
    End Sub
    Private Sub rbLkm3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkm3.CheckedChanged
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "3")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 3
        End If
    End Sub
    Private Sub rbLkm4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkm4.CheckedChanged
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "4")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 4
        End If
    End Sub
    Private Sub rbLkm5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkm5.CheckedChanged
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "5")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 5
        End If
    End Sub
    Private Sub rbLkm6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkm6.CheckedChanged
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "6")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 6
        End If
    End Sub
    ''' <summary>
    ''' rbLkmС resets tbCurve to "0" even as it unlocks it, so after switching to mode 7 the box
    ''' always starts from 0.
    ''' </summary>
    Private Sub rbLkmС_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkmС.CheckedChanged
        tbCurve.Enabled = True : tbP.Enabled = False : tbS.Enabled = False
        tbCurve.Text = "0" : tbP.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "7")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 7
        End If
    End Sub
    Private Sub rbLkmP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkmP.CheckedChanged
        ' tbP is unlocked and keeps its text, and only the other two are reset: going from mode 9
        ' with tbS at "2,5" to mode 8 leaves tbS showing 0 and tbP unchanged.
        tbCurve.Enabled = False : tbP.Enabled = True : tbS.Enabled = False
        tbCurve.Text = "0" : tbS.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "8")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 8
        End If
    End Sub
    Private Sub rbLkmS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbLkmS.CheckedChanged
        ' Mirror of mode 8: tbS keeps its text while tbCurve and tbP are reset.
        tbCurve.Enabled = False : tbP.Enabled = False : tbS.Enabled = True
        tbCurve.Text = "0" : tbP.Text = "0"
        If Flag Then
            SaveInBaseNumberKitList("_LKM", "9")
            dgvKitItem.CurrentRow.Cells("_LKM").Value = 9
        End If
    End Sub
    ''' <summary>
    ''' tbCurve can only be left while mode 7 has it unlocked.
    ''' </summary>
    Private Sub tbCurve_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCurve.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_Curve", sender.Text)
            dgvKitItem.CurrentRow.Cells("_Curve").Value = sender.Text
        End If
    End Sub
    Private Sub tbCurve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbCurve.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
    Private Sub tbP_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbP.Leave
        If Flag Then
            sender.Text = Val(sender.Text)
            SaveInBaseNumberKitList("_P", sender.Text)
            dgvKitItem.CurrentRow.Cells("_P").Value = sender.Text
        End If
    End Sub
    Private Sub tbP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbP.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
    Private Sub tbS_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbS.Leave
        If Flag Then
            ' The box uses a comma as separator, but the value goes to the base as a number, so the
            ' comma becomes a period here. "2,5" is shown as 2,5 and stored as 2.5.
            sender.Text = Val(Replace(sender.Text, ",", "."))
            SaveInBaseNumberKitList("_S", Replace(sender.Text, ",", "."))
            dgvKitItem.CurrentRow.Cells("_S").Value = sender.Text
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other boxes, tbS takes one decimal separator, and comma and period are both
    ''' turned into a comma, so typing "2.5" shows "2,5".
    ''' </summary>
    Private Sub tbS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tbS.KeyPress
        Select Case Asc(e.KeyChar)
            Case 8, 48 To 57, 127
            Case 44, 46
                e.KeyChar = ","
                ' InStr returns the comma's position, and any nonzero position counts as True, so
                ' a second separator in "2,5" is dropped.
                If InStr(1, sender.Text, ",") Then e.KeyChar = ""
            Case Else
                e.KeyChar = ""
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Writes text into column Pole of the KitList row behind the current dgvKitItem row. Pole is
    ''' put inside brackets as given, so callers pass fixed column names. The value and the two text
    ''' keys have each ' doubled, so a quote stays inside the literal.
    ''' </summary>
    Private Sub SaveInBaseStringKitList(ByVal Pole As String, ByVal tText As String)
        Dim ID_Kit As String, ID_Art As String, ID_Item As String
        ' Assigning a cell Value to a String converts it, and a DBNull cell raises an exception
        ' here, so the current row must have ID_Kit and ID_Art filled.
        ID_Kit = dgvKitItem.CurrentRow.Cells("ID_Kit").Value
        ID_Art = dgvKitItem.CurrentRow.Cells("ID_Art").Value
        ' ID_Item goes into the WHERE clause unquoted through ToString, so the cell must hold a
        ' number.
        ID_Item = dgvKitItem.CurrentRow.Cells("ID_Item").Value.ToString
        QueryEdit("UPDATE KitList SET [" & Pole & "]='" & Replace(tText, "'", "''") & "' WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item, True)
    End Sub
    ''' <summary>
    ''' tNum goes to the statement as its parameter, so callers pass only digits or a
    ''' period-separated number. The row is picked by ID_Kit and ID_Art as quoted text and by
    ''' ID_Item unquoted. dgvKitItem must have a current row.
    ''' </summary>
    Private Sub SaveInBaseNumberKitList(ByVal Pole As String, ByVal tNum As String)
        Dim ID_Kit As String, ID_Art As String, ID_Item As String
        ID_Kit = dgvKitItem.CurrentRow.Cells("ID_Kit").Value
        ID_Art = dgvKitItem.CurrentRow.Cells("ID_Art").Value
        ID_Item = dgvKitItem.CurrentRow.Cells("ID_Item").Value.ToString
        ' Only the value travels as the parameter; the column name and the three keys are still
        ' built into the statement text, as in the string version.
        QueryEdit("UPDATE KitList SET [" & Pole & "]=@p0 WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item, True, tNum)
    End Sub
    ''' <summary>
    ''' Index matters only when showing an absent page; a page that is already present is neither
    ''' moved nor inserted again.
    ''' </summary>
    Public Sub TabManager(ByVal Page As Control, ByVal ShowHide_True_False As Boolean, ByVal Index As Integer)
        If ShowHide_True_False Then
            ' Page must be a TabPage. Showing inserts it at Index (0 to the page count)
            ' only if it is absent; hiding removes it without disposing it, so it can be shown
            ' again.
            If Not TabControl.Contains(Page) Then TabControl.TabPages.Insert(Index, Page)
        ElseIf Not ShowHide_True_False Then
            ' Hiding a page that is not there does nothing, so repeated calls change nothing.
            If TabControl.Contains(Page) Then TabControl.TabPages.Remove(Page)
        End If
    End Sub


#Region "Обработка"
    ''' <summary>
    ''' Enter is marked handled, so the grid's own key handling does not move the current cell while
    ''' the overlay combos are in use.
    ''' </summary>
    Private Sub dgvPrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvPrm.KeyDown
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Places an editing combo over the entered cell: cbParam for the parameter column or the blank
    ''' row, cbPrmVal for the value column, and neither for other columns.
    ''' </summary>
    Private Sub dgvPrm_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPrm.CellEnter
        ' The focus test skips current-cell changes made while focus is elsewhere, such as during
        ' a reload, so the combos are not placed then.
        If Me.ContainsFocus AndAlso dgvPrm.ContainsFocus Then
            If Not sender.CurrentRow.IsNewRow Then
                ' oldVarPrm keeps the cell's text at entry, with "" for DBNull and for the blank
                ' row.
                If IsDBNull(sender.CurrentCell.Value) Then oldVarPrm = "" Else oldVarPrm = sender.CurrentCell.Value
            Else
                oldVarPrm = ""
            End If
            ' The new row is the blank row fillDTPrm adds, the one without a parameter.
            flgNewRowPrm = Convert.ToString(dgvPrm.CurrentRow.Cells("ID_Param").Value) = ""
            ' The grid itself is never edited; all edits go through the overlay combos.
            dgvPrm.ReadOnly = True
            If Flag Then
                ' Flag is cleared while cbParam's text is set by code, so handlers that check
                ' Flag, like the ones above, do not save it.
                Flag = False
                'Заполнение комбобокса параметров
                If flgNewRowPrm Then cbParam.Text = "" Else cbParam.Text = dgvPrm.CurrentRow.Cells("_Param").Value.ToString
                Flag = True
                'Определение выбранной ячейки
                If dgvPrm.CurrentCell.ColumnIndex = 5 Or flgNewRowPrm Then
                    cbParam.Width = dgvPrm.Columns("_Param").Width - 1
                    Dim LeftTB, TopTB As UInt32
                    ' Left counts only the row headers, so the code assumes _Param is the first
                    ' displayed column, the grid sits at its container's left edge, and there is
                    ' no horizontal scroll.
                    LeftTB = dgvPrm.RowHeadersWidth + 1
                    ' Top is the visible row offset times the row height, plus the header height
                    ' and the grid's Top. For row 7 with row 3 first on screen, height 22, headers
                    ' 25 and Top 40: 4*22+25+40+1 = 154.
                    TopTB = (dgvPrm.CurrentCellAddress.Y - dgvPrm.FirstDisplayedScrollingRowIndex) * dgvPrm.CurrentRow.Height + dgvPrm.ColumnHeadersHeight + dgvPrm.Top + 1
                    cbParam.Top = TopTB : cbParam.Left = LeftTB
                    cbParam.Visible = True
                    cbPrmVal.Visible = False
                ElseIf dgvPrm.CurrentCell.ColumnIndex = 6 And Not flgNewRowPrm Then
                    cbPrmVal.Width = dgvPrm.Columns("_Value").Width - 1
                    Dim LeftTB, TopTB As UInt32
                    ' cbPrmVal starts right after column 5, so column 6 must follow it directly on
                    ' screen.
                    LeftTB = dgvPrm.RowHeadersWidth + dgvPrm.Columns(5).Width + 1
                    TopTB = (dgvPrm.CurrentCellAddress.Y - dgvPrm.FirstDisplayedScrollingRowIndex) * dgvPrm.CurrentRow.Height + dgvPrm.ColumnHeadersHeight + dgvPrm.Top + 1
                    cbPrmVal.Top = TopTB : cbPrmVal.Left = LeftTB
                    cbParam.Visible = False
                    cbPrmVal.Visible = True
                    ' The list is filled before the cell text is set, so the text is set against
                    ' the current parameter's values.
                    FillcbPrmVal() 'Заполнение комбобокса значений для выбранного параметра
                    'и подстановка в него текста ячейки
                    Flag = False
                    cbPrmVal.Text = dgvPrm.CurrentRow.Cells("_Value").Value.ToString
                    Flag = True
                Else
                    ' Any other column hides both combos, leaving the grid read-only with no
                    ' editor.
                    dgvPrm.ReadOnly = True
                    cbParam.Visible = False
                    cbPrmVal.Visible = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The combos' size and position were taken from the column widths at cell entry, so they are
    ''' hidden once a width changes and stay hidden until the next CellEnter places them again.
    ''' </summary>
    Private Sub dgvPrm_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvPrm.ColumnWidthChanged
        cbParam.Visible = False
        cbPrmVal.Visible = False
    End Sub
    ''' <summary>
    ''' Scrolling shifts rows under the combos, whose Top came from FirstDisplayedScrollingRowIndex
    ''' at entry, so they are hidden.
    ''' </summary>
    Private Sub dgvPrm_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvPrm.MouseWheel
        cbParam.Visible = False
        cbPrmVal.Visible = False
    End Sub
    ''' <summary>
    ''' Delete is handled on KeyUp and uses flgNewRowPrm from the last CellEnter, so the blank row
    ''' cannot be deleted.
    ''' </summary>
    Private Sub dgvPrm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvPrm.KeyUp
        If Not flgNewRowPrm Then
            If e.KeyCode = Keys.Delete Then
                If MsgBox("Удалить параметр '" & dgvPrm.CurrentRow.Cells("_Param").Value.ToString & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim ID_Kit As String, ID_Art As String, ID_Item As String, ID_Param As String
                    ID_Kit = dgvPrm.CurrentRow.Cells("ID_Kit").Value
                    ID_Art = dgvPrm.CurrentRow.Cells("ID_Art").Value
                    ID_Item = dgvPrm.CurrentRow.Cells("ID_Item").Value.ToString
                    ID_Param = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
                    ' The row is picked by kit, article, item and parameter; if QueryEdit reports
                    ' failure the method returns without reloading.
                    If Not QueryEdit("DELETE FROM KitParam WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & _
                                "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]=" & ID_Item & _
                                " AND [ID_Param]=" & ID_Param, True) Then Exit Sub
                End If
                ' The reload runs after either answer, so choosing No still rebuilds dgvPrm's data
                ' through fillDTPrm.
                fillDTPrm()
            End If
        End If
    End Sub
#End Region

End Class
