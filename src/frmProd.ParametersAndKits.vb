' Edits the product's parameter list in the dgvPrm grid and expands a kit into a flat table of
' components with computed quantities. Grid edits go straight to the ProdPrm table, keyed by sDf,
' sYr, sI and the parameter id. The two combos cbParam and cbPrmVal pick a parameter and its
' value, and the shared Flag field silences their change handlers while their data sources are
' rebound. flgNewRowPrm decides whether choosing a parameter inserts a new ProdPrm row or replaces
' the current one. CalcKit reads a kit's lines, keeps those whose KitParam conditions match the
' product's parameter values, recurses into sub-kits and scales each quantity by the kit count.
' Option Compare Text makes the string comparisons here, such as the _Tip = "k" test,
' case-insensitive.
Option Compare Text
Partial Public Class frmProd
    Inherits System.Windows.Forms.Form


#Region "Параметры"
    ''' <summary>
    ''' Assumes the bound table puts two columns first that stay hidden, with the parameter name and
    ''' value at indexes 2 and 3; both combos start hidden.
    ''' </summary>
    Private Sub SetDGVParam()
        dgvPrm.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        dgvPrm.Columns(0).Visible = False
        dgvPrm.Columns(1).Visible = False

        dgvPrm.Columns(2).HeaderText = "Параметр"
        dgvPrm.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvPrm.Columns(3).HeaderText = "Значение"
        dgvPrm.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable

        cbParam.Visible = False
        cbPrmVal.Visible = False
    End Sub

    Private Sub cntMenuParamDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cntMenuParamDel.Click
        ' A pending new row (flgNewRowPrm) has no ProdPrm record yet, so there is nothing to
        ' delete. fillDTPrm reloads the grid even when the user answers No, but not when the
        ' DELETE fails.
        If Not flgNewRowPrm AndAlso Not IsNothing(dgvPrm.CurrentRow) Then
            Dim Answer As MsgBoxResult = MsgBox("Удалить параметр '" & dgvPrm.CurrentRow.Cells("_Param").Value.ToString & "'", MsgBoxStyle.YesNo)
            If Answer = MsgBoxResult.Yes Then
                Dim ID_Param As String = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
                ' The record is matched on all four key parts; ID_Param comes from the grid and is
                ' concatenated into the SQL without quotes.
                If Not QueryEdit("DELETE FROM ProdPrm WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Param]=" & ID_Param, True) Then Exit Sub
            End If
            Call fillDTPrm()
        End If
    End Sub

    Private Sub cbParam_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbParam.SelectedValueChanged
        ' Flag is False while the combos are being rebound, so selection changes caused by binding
        ' do not reach the database.
        If Flag Then
            If flgNewRowPrm Then
                Dim ID_Param As String = cbParam.SelectedValue.ToString
                ' A new parameter is stored with value id 0, meaning no value chosen yet, and the
                ' grid is reloaded rather than patched. flgNewRowPrm is cleared only after the
                ' insert succeeds, so a failed insert leaves the row still treated as new.
                If Not QueryEdit("INSERT INTO ProdPrm VALUES (" & sDf & ", " & sYr & ", " & sI & ", " & ID_Param & ", 0)", True) Then Exit Sub
                Call fillDTPrm()
                flgNewRowPrm = False
            Else
                Dim ID_Param As String = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
                Dim ID_NewParam As String = cbParam.SelectedValue.ToString
                ' Reselecting the same parameter writes nothing.
                If ID_Param = ID_NewParam Then Exit Sub
                ' ID_PrmVal is reset to 0 because the old value id belongs to the previous
                ' parameter. The grid cells below are patched in place only after the UPDATE
                ' succeeds.
                If Not QueryEdit("UPDATE ProdPrm SET [ID_Param]=" & ID_NewParam & ", [ID_PrmVal]=0 WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Param]=" & ID_Param, True) Then Exit Sub
                dgvPrm.CurrentRow.Cells("ID_Param").Value = ID_NewParam
                dgvPrm.CurrentRow.Cells("ID_PrmVal").Value = 0
                dgvPrm.CurrentRow.Cells("_Param").Value = cbParam.Text
                dgvPrm.CurrentRow.Cells("_Value").Value = ""
            End If
            ' Cleared by index: Mono's list combo keeps its first value when Text is set to "".
            Flag = False : Call FillcbPrmVal() : cbPrmVal.SelectedIndex = -1 : Flag = True
        End If
    End Sub

    Private Sub cbPrmVal_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPrmVal.SelectedValueChanged
        ' Skips a row with a blank parameter name, such as the blank entry added by FillcbPrm. It
        ' also skips a selection whose text equals the value already shown, so rebinding the list
        ' issues no redundant UPDATE.
        If Flag AndAlso Not dgvPrm.CurrentRow.Cells("_Param").Value = "" AndAlso Not cbPrmVal.Text = dgvPrm.CurrentRow.Cells("_Value").Value.ToString Then
            Dim ID_Param As String = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
            Dim ID_Val As String = cbPrmVal.SelectedValue
            Dim NewVal As String = cbPrmVal.Text

            ' Grid cells change only when the UPDATE succeeds, keeping the grid in step with
            ' ProdPrm.
            If QueryEdit("UPDATE ProdPrm SET [ID_PrmVal]=" & ID_Val & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Param]=" & ID_Param, True) Then
                dgvPrm.CurrentRow.Cells("ID_PrmVal").Value = ID_Val
                dgvPrm.CurrentRow.Cells("_Value").Value = NewVal
            End If
        End If
    End Sub

    Private Sub FillcbPrm()
        If Not QueryDT("SELECT * FROM Param ORDER BY [_Param] ASC", DT_Prm, True) Then Exit Sub
        ' The appended row has id 0 and blank text and lands after the sorted rows, at the end of
        ' the list. The object array relies on Param's first column being the id and its second
        ' the name.
        DT_Prm.Rows.Add(New Object() {0, ""})
        cbParam.DataSource = DT_Prm
        cbParam.DisplayMember = "_Param"
        cbParam.ValueMember = "ID_Param"
    End Sub
    Private Sub FillcbPrmVal()
        If Flag Then
            Dim ID_Param As String = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
            ' Flag is cleared before rebinding because setting DataSource can raise cbPrmVal's
            ' SelectedValueChanged, whose handler would otherwise write to ProdPrm.
            Flag = False

            ' Flag is restored on a failed query too; otherwise every handler guarded by Flag
            ' would stay disabled.
            If Not QueryDT("SELECT * FROM ParamVal WHERE [ID_Param]=" & ID_Param & " ORDER BY [_Value] ASC", DT_ValPrm, True) Then Flag = True : Exit Sub
            cbPrmVal.DataSource = DT_ValPrm
            cbPrmVal.DisplayMember = "_Value"
            cbPrmVal.ValueMember = "ID_Val"

            Flag = True
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Returns one row per component, or Nothing when a query fails, the kit has no lines, or the
    ''' product lacks a parameter that a condition needs. The part given by ID_Part supplies the H,
    ''' B and L dimensions for dimension-based lines, and QntKit multiplies every quantity.
    ''' </summary>
    Private Function CalcKit(ByVal ID_Prod As String, ByVal ID_Part As String, ByVal ID_Kit As String, ByVal QntKit As Double) As DataTable

        Dim DT_KitList As New DataTable, DT_KitPrm As New DataTable, sQuery As String
        Dim DT_ProdPrm As New DataTable, DT_Part As New DataTable, DT_SubKit As New DataTable
        Dim ID_Item As UShort, flgCalcBy As Boolean, ID_Art, _Name, _Unit, _Tip, ID_ArtItem As String
        Dim ID_Param As UInteger, flgMatch As Boolean
        Dim Qnt, KF As Double, H, B, L, Sz As Double, DT_Calc As New DataTable

        'Состав комплекта --> DT_KitList
        sQuery = "SELECT k.ID_Kit,k.ID_Art,k.ID_Item,k._Tip,a._Name,a._Unit,k._Qnt,k._Kf,k._CalcAs,k._CalcBy,k._Step,k._Cut," & _
        "k._Bm,k._minH,k._maxH,k._minB,k._maxB,k._minL,k._maxL,k._Glu,k._StepH,k._StepB,k._StepL,k._PlusB,k._LKM,k._Curve,k._P,k._S " & _
        "FROM KitList as k INNER JOIN Art as a ON a.ID_Art=k.ID_Art WHERE k.ID_Kit='" & Replace(ID_Kit, "'", "''") & "' " & _
        "UNION SELECT k.ID_Kit,k.ID_Art,k.ID_Item,k._Tip,a._Name,'',k._Qnt,k._Kf,k._CalcAs,k._CalcBy,k._Step,k._Cut,k._Bm,k._minH,k._maxH,k._minB,k._maxB," & _
        "k._minL,k._maxL,k._Glu,k._StepH,k._StepB,k._StepL,k._PlusB,k._LKM,k._Curve,k._P,k._S FROM KitList as k INNER JOIN Kit as a ON a.ID_Kit=k.ID_Art WHERE k.ID_Kit='" & Replace(ID_Kit, "'", "''") & "'"
        ' The UNION merges article lines (unit from Art) and sub-kit lines (name from Kit, unit
        ' blank) into one list of 28 columns, the first being ID_Kit.
        If Not QueryDT(sQuery, DT_KitList, True) Then Return Nothing
        ' Exit Function returns the function's default value, Nothing, so an empty kit looks the
        ' same to callers as a failed query.
        If DT_KitList.Rows.Count = 0 Then Exit Function

        'Размерность нового ID_Item
        sQuery = "SELECT MAX([ID_Item]) FROM KitList WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "'"
        ' Rows expanded from sub-kits are numbered from one past the kit's largest ID_Item, so
        ' they cannot clash with the kit's direct lines. For example, if the maximum is 7, the
        ' first expanded row gets 8.
        ID_Item = QuerySclrVal(sQuery, False) + 1
        'Тип расчета состава комплекта
        sQuery = "SELECT [_CalcBy] FROM Kit WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "'"
        ' The _CalcBy string is converted to Boolean implicitly. True sends lines through the
        ' dimension check and CalcItem; False uses the stored quantities.
        flgCalcBy = QuerySclrStr(sQuery, True)

        ' The column order mirrors DT_KitList without ID_Kit. Rows added below fill only the first
        ' six columns, and the sub-kit copy loop depends on this one-column offset.
        DT_Calc.Columns.Add("ID_Art", System.Type.GetType("System.String"))
        DT_Calc.Columns.Add("ID_Item", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_Tip", System.Type.GetType("System.String"))
        DT_Calc.Columns.Add("_Name", System.Type.GetType("System.String"))
        DT_Calc.Columns.Add("_Unit", System.Type.GetType("System.String"))
        DT_Calc.Columns.Add("_Qnt", System.Type.GetType("System.Double"))

        DT_Calc.Columns.Add("_KF", System.Type.GetType("System.Double"))
        DT_Calc.Columns.Add("_CalcAs", System.Type.GetType("System.String"))

        DT_Calc.Columns.Add("_CalcBy", System.Type.GetType("System.String"))
        DT_Calc.Columns.Add("_Step", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_Cut", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_Bm", System.Type.GetType("System.Int16"))

        DT_Calc.Columns.Add("_minH", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_maxH", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_minB", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_maxB", System.Type.GetType("System.Int16"))

        DT_Calc.Columns.Add("_minL", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_maxL", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_Glu", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_StepH", System.Type.GetType("System.Int16"))

        DT_Calc.Columns.Add("_StepB", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_StepL", System.Type.GetType("System.Int16"))

        DT_Calc.Columns.Add("_PlusB", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_LKM", System.Type.GetType("System.Int16"))

        DT_Calc.Columns.Add("_Curve", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_P", System.Type.GetType("System.Int16"))
        DT_Calc.Columns.Add("_S", System.Type.GetType("System.Int16"))

        For i = 0 To DT_KitList.Rows.Count - 1
            'Компоненты условия комплектов DT_KitPrm
            ID_Art = CStr(DT_KitList.Rows(i).Item("ID_Art")) : ID_ArtItem = DT_KitList.Rows(i).Item("ID_Item").ToString : flgMatch = True
            ' flgMatch starts True, so a line with no KitParam conditions is always included.
            sQuery = "SELECT * FROM KitParam WHERE [ID_Kit]='" & Replace(ID_Kit, "'", "''") & "' AND [ID_Art]='" & Replace(ID_Art, "'", "''") & "' AND [ID_Item]='" & Replace(ID_ArtItem, "'", "''") & "'"
            If Not QueryDT(sQuery, DT_KitPrm, True) Then Continue For
            If DT_KitPrm.Rows.Count > 0 Then
                For j = 0 To DT_KitPrm.Rows.Count - 1
                    'Значения параметров изделия DT_ProdPrm
                    ID_Param = DT_KitPrm.Rows(j).Item("ID_Param")
                    sQuery = "SELECT * FROM ProdPrm WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod & " AND [ID_Param]=" & ID_Param
                    ' A failed lookup excludes this line, but the remaining conditions are still
                    ' checked.
                    If Not QueryDT(sQuery, DT_ProdPrm, True) Then
                        MsgBox("Ошибка получения значения параметра!", MsgBoxStyle.Critical) : flgMatch = False
                    ElseIf DT_ProdPrm.Rows.Count > 0 Then
                        'Сравнение значений параметров комплекта и изделия
                        If Not (DT_KitPrm.Rows(j).Item("ID_Param") = DT_ProdPrm.Rows(0).Item("ID_Param") And _
                                DT_KitPrm.Rows(j).Item("ID_PrmVal") = DT_ProdPrm.Rows(0).Item("ID_PrmVal")) Then
                            flgMatch = False : Exit For
                        End If
                    Else
                        sQuery = "SELECT [_Param] FROM Param WHERE [ID_Param]=" & DT_KitPrm.Rows(j).Item("ID_Param").ToString
                        ' A condition on a parameter the product lacks aborts this whole
                        ' calculation, not just the line.
                        MsgBox("В параметрах изделия нет параметра " & QuerySclrStr(sQuery, True), MsgBoxStyle.Critical) : Return Nothing
                    End If
                Next
            End If

            If flgMatch Then
                If DT_KitList.Rows(i).Item("_Tip") = "k" Then
                    ' A Nothing result from the sub-kit, including a missing product parameter
                    ' inside it, only drops that sub-kit. The parent calculation continues. The
                    ' sub-kit is expanded for one piece: its count (Qnt) multiplies below.
                    DT_SubKit = CalcKit(ID_Prod, ID_Part, ID_Art, 1)
                    ' Qnt and KF come from the parent kit line and scale every component of the
                    ' sub-kit.
                    Qnt = DT_KitList.Rows(i).Item("_Qnt") : KF = DT_KitList.Rows(i).Item("_Kf")
                    If Not IsNothing(DT_SubKit) AndAlso DT_SubKit.Rows.Count <> 0 Then
                        If flgCalcBy Then
                            'Состав комплекта на число изделий DT_KitList.Rows(i)..
                            For j = 0 To DT_SubKit.Rows.Count - 1
                                ' Copies the parent line's settings, _Kf through _S, into each
                                ' sub-kit row, whose columns from index 6 on are empty in a table
                                ' built by CalcKit. Column k takes DT_KitList column k+1 because
                                ' DT_KitList starts with ID_Kit: column 6 (_KF) gets column 7
                                ' (_Kf), and column 26 (_S) gets 27.
                                For k = 6 To DT_SubKit.Columns.Count - 1
                                    DT_SubKit.Rows(j)(k) = DT_KitList.Rows(i)(k + 1)
                                Next
                                'Свойство вхождения и значения разм. посл. части
                                sQuery = "SELECT * FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod & " AND [ID_Part]=" & ID_Part
                                ' The part's dimensions are re-read for every sub-kit row; Rows(0)
                                ' assumes the part exists.
                                If Not QueryDT(sQuery, DT_Part, True) Then Continue For
                                H = CDbl(DT_Part.Rows(0).Item("_H")) : B = CDbl(DT_Part.Rows(0).Item("_B")) : L = CDbl(DT_Part.Rows(0).Item("_L"))
                                Dim flgCalc As Boolean = True
                                ' Only the first dimension with a positive maximum is
                                ' range-checked. With _maxH 0, _minB 100, _maxB 500 and B 600 the
                                ' row is skipped whatever H and L are. If all three maxima are 0,
                                ' the row is always computed.
                                If DT_SubKit.Rows(j).Item("_maxH") > 0 Then
                                    If H < DT_SubKit.Rows(j).Item("_minH") Or H > DT_SubKit.Rows(j).Item("_maxH") Then flgCalc = False
                                ElseIf DT_SubKit.Rows(j).Item("_maxB") > 0 Then
                                    If B < DT_SubKit.Rows(j).Item("_minB") Or B > DT_SubKit.Rows(j).Item("_maxB") Then flgCalc = False
                                ElseIf DT_SubKit.Rows(j).Item("_maxL") > 0 Then
                                    If L < DT_SubKit.Rows(j).Item("_minL") Or L > DT_SubKit.Rows(j).Item("_maxL") Then flgCalc = False
                                End If
                                If flgCalc Then
                                    Sz = CalcItem(DT_SubKit.Rows(j), H, B, L)
                                    'Запись в таблицу комплектующих
                                    ID_Art = CStr(DT_SubKit.Rows(j).Item("ID_Art")) : _Tip = CStr(DT_SubKit.Rows(j).Item("_Tip"))
                                    _Name = CStr(DT_SubKit.Rows(j).Item("_Name")) : _Unit = CStr(DT_SubKit.Rows(j).Item("_Unit"))
                                    ' Quantity is CalcItem's result × parent count × parent
                                    ' coefficient × QntKit; for example, Sz 2.5, Qnt 4, KF 1.1 and
                                    ' QntKit 1 give 11.
                                    DT_Calc.Rows.Add(New Object() {ID_Art, ID_Item, _Tip, _Name, _Unit, Sz * Qnt * KF * QntKit})
                                    ID_Item += 1US
                                End If
                            Next
                        Else
                            'Состав комплекта на 1 ходовое изделие
                            For j = 0 To DT_SubKit.Rows.Count - 1
                                ID_Art = CStr(DT_SubKit.Rows(j).Item("ID_Art")) : _Tip = CStr(DT_SubKit.Rows(j).Item("_Tip"))
                                _Name = CStr(DT_SubKit.Rows(j).Item("_Name")) : _Unit = CStr(DT_SubKit.Rows(j).Item("_Unit"))
                                ' Each component's quantity, computed for one sub-kit, is scaled
                                ' by the parent line. For example, component _Qnt 2, Qnt 3, KF 1.1
                                ' and QntKit 1 give 6.6.
                                DT_Calc.Rows.Add(New Object() {ID_Art, ID_Item, _Tip, _Name, _Unit, CDbl(DT_SubKit.Rows(j).Item("_Qnt") * Qnt * KF * QntKit)})
                                ID_Item += 1US
                            Next
                        End If
                    End If
                ElseIf flgCalcBy Then
                    ' A direct line in a dimension-based kit follows the same range rule as
                    ' sub-kit rows. Its _Qnt is not used: the quantity is CalcItem's result × _Kf
                    ' × QntKit.
                    sQuery = "SELECT * FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod & " AND [ID_Part]=" & ID_Part
                    If Not QueryDT(sQuery, DT_Part, True) Then Continue For
                    H = CDbl(DT_Part.Rows(0).Item("_H")) : B = CDbl(DT_Part.Rows(0).Item("_B")) : L = CDbl(DT_Part.Rows(0).Item("_L"))
                    Dim flgCalc As Boolean = True
                    If DT_KitList.Rows(i).Item("_maxH") > 0 Then
                        If H < DT_KitList.Rows(i).Item("_minH") Or H > DT_KitList.Rows(i).Item("_maxH") Then flgCalc = False
                    ElseIf DT_KitList.Rows(i).Item("_maxB") > 0 Then
                        If B < DT_KitList.Rows(i).Item("_minB") Or B > DT_KitList.Rows(i).Item("_maxB") Then flgCalc = False
                    ElseIf DT_KitList.Rows(i).Item("_maxL") > 0 Then
                        If L < DT_KitList.Rows(i).Item("_minL") Or L > DT_KitList.Rows(i).Item("_maxL") Then flgCalc = False
                    End If
                    If flgCalc Then
                        Sz = CalcItem(DT_KitList.Rows(i), H, B, L)
                        _Tip = CStr(DT_KitList.Rows(i).Item("_Tip")) : _Name = CStr(DT_KitList.Rows(i).Item("_Name")) : _Unit = CStr(DT_KitList.Rows(i).Item("_Unit"))
                        KF = CDbl(DT_KitList.Rows(i).Item("_Kf"))
                        Qnt = (Sz * KF) * QntKit
                        ' Direct lines keep their own ID_Item from KitList instead of taking a
                        ' number from the ID_Item counter.
                        DT_Calc.Rows.Add(New Object() {ID_Art, ID_ArtItem, _Tip, _Name, _Unit, Qnt})
                    End If
                Else
                    _Tip = CStr(DT_KitList.Rows(i).Item("_Tip")) : _Name = CStr(DT_KitList.Rows(i).Item("_Name")) : _Unit = CStr(DT_KitList.Rows(i).Item("_Unit"))
                    ' Stored quantity times coefficient, then times QntKit below: 4 × 1.05 × 2 =
                    ' 8.4.
                    Qnt = DT_KitList.Rows(i).Item("_Qnt") * DT_KitList.Rows(i).Item("_Kf")
                    DT_Calc.Rows.Add(New Object() {ID_Art, ID_ArtItem, _Tip, _Name, _Unit, (Qnt * QntKit)})
                End If

            End If
        Next

        ' Lines whose conditions failed or whose dimensions fell out of range are absent, so the
        ' table can be empty without being Nothing.
        Return DT_Calc
    End Function

End Class
