' Rebuilds the DefList cost rows for whatever is selected in tvProduct (a whole Def and year, one
' product, or one part) and then refreshes the cost labels from them. Recount first deletes the
' DefList rows in that scope, then reads the DefKit rows of the same scope. It writes one row per
' plain article itself and passes each kit row through CalcKit and KitInDefList to write the kit's
' expanded items. Every written row stores its price, the three coefficients for its type, and the
' part and product counts, so the four Sum routines can total DefList with plain SQL aggregates.
' All of these steps use the shared sDf, sYr, sI and sD values, and Option Compare Text makes the
' type-letter tests case-insensitive.
Option Compare Text

Imports System.Data.SqlServerCe

Partial Public Class frmProd
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes each expanded kit item to DefList under the given product and part. Coefficients and
    ''' quantities are looked up per item in the same way as for plain articles in Recount. Returns
    ''' False when an insert fails.
    ''' </summary>
    Private Function KitInDefList(ByRef DT_Out As DataTable, ByVal ID_Kit As String, ByVal idProd As String, ByVal idPart As String) As Boolean
        Dim strSql As String = ""
        ' An empty table writes nothing and falls through to Return True.
        If (DT_Out.Rows.Count > 0) Then
            Dim ID_Art As String
            ' Converting the row value to UInt16 requires a whole number in 0..65535; anything
            ' outside that range throws an OverflowException rather than being written.
            Dim ID_Item As UInt16
            Dim _Tip As String
            Dim _Name As String
            Dim _Unit As String
            Dim _Qnt As Double
            Dim _Price As Double

            ' Both counts are UInt16, so a fractional quantity from Part or Prod is rounded to a
            ' whole number and a negative or too large one throws on conversion.
            Dim _QntPart As UInt16
            Dim _QntProd As UInt16

            Dim K_Part As Double
            Dim K_Prod As Double
            Dim K_Def As Double

            For i As Integer = 0 To DT_Out.Rows.Count - 1
                ID_Art = DT_Out.Rows(i)("ID_Art")
                ID_Item = DT_Out.Rows(i)("ID_Item")
                _Tip = DT_Out.Rows(i)("_Tip")
                _Name = DT_Out.Rows(i)("_Name")
                _Unit = DT_Out.Rows(i)("_Unit")
                ' Rounding to 8 decimals bounds how many digits Str later writes into the INSERT
                ' literal.
                _Qnt = Math.Round(DT_Out.Rows(i)("_Qnt"), 8)
                'Цена
                strSql = "SELECT [_Price] FROM Art WHERE [ID_Art]='" & Replace(ID_Art, "'", "''") & "'"
                ' The plain-article path in Recount takes the price from its join. Here it is read
                ' from Art per item, and ID_Art is quoted, so its single quotes are doubled.
                _Price = QuerySclrVal(strSql, False)
                '---------------------
                '-------------------------
                'Коэф. для детали
                If _Tip = "m" Then
                    '---------------------
                    strSql = "SELECT [K_Mat] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd & " AND [ID_Part]=" & idPart
                    '----------------------
                ElseIf _Tip = "w" Then
                    '---------------------
                    strSql = "SELECT [K_Work] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd & " AND [ID_Part]=" & idPart
                    '----------------------
                ElseIf _Tip = "e" Then
                    '---------------------
                    strSql = "SELECT [K_Exp] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd & " AND [ID_Part]=" & idPart
                    '----------------------
                End If
                ' For type "c" none of the branches assigns strSql, so this runs whatever text
                ' strSql last held; all three results are overwritten with 1 further down.
                K_Part = QuerySclrVal(strSql, False)
                '---------------------
                'Коэф. для сметы изделия 
                If _Tip = "m" Then
                    '---------------------
                    strSql = "SELECT [K_Mat] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd
                    '----------------------
                ElseIf _Tip = "w" Then
                    '---------------------
                    strSql = "SELECT [K_Work] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd
                    '----------------------
                ElseIf _Tip = "e" Then
                    '---------------------
                    strSql = "SELECT [K_Exp] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd
                    '----------------------
                End If
                K_Prod = QuerySclrVal(strSql, False)
                '---------------------
                '-------------------------
                '-----------------------
                'Коэф. для сметы
                If _Tip = "m" Then
                    '-------------------
                    strSql = "SELECT [K_Mat] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
                    '-------------------
                ElseIf _Tip = "w" Then
                    '-------------------
                    strSql = "SELECT [K_Work] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
                    '-------------------
                ElseIf _Tip = "e" Then
                    '-------------------
                    strSql = "SELECT [K_Exp] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
                    '-------------------
                End If
                K_Def = QuerySclrVal(strSql, False)
                '-----------------------
                If _Tip = "c" Then
                    ' Component rows keep coefficients of 1, so in SumSmeta they cost exactly
                    ' quantity times price times the counts.
                    K_Part = 1
                    K_Prod = 1
                    K_Def = 1
                End If
                '-----------------------
                'Кол-во детали
                strSql = "SELECT [_Qnt] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd & " AND [ID_Part]=" & idPart
                ' The part count is how many of this part one product holds; SumProd and SumSmeta
                ' multiply by it.
                _QntPart = QuerySclrVal(strSql, False)
                '-------------
                'Кол-во изд.
                strSql = "SELECT [_Qnt] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & idProd
                _QntProd = QuerySclrVal(strSql, False)
                '-----------
                If K_Prod = 0 Then K_Prod = 1
                If K_Part = 0 Then K_Part = 1
                If _QntProd = 0 Then _QntProd = 1
                ' The INSERT below names no columns, so its values must stay in DefList's column
                ' order: Def, year, product, part, kit, article, item, type, name, unit, quantity,
                ' price, K_Part, K_Prod, K_Def, part count, product count. Str writes a period as
                ' the decimal separator whatever the culture, e.g. 1.5 becomes " 1.5".
                If _QntPart = 0 Then _QntPart = 1
                '-----------------
                'INSERT
                strSql = "INSERT INTO DefList VALUES (" _
                    & sDf & ", " _
                    & sYr & ", " _
                    & idProd & ", " _
                    & idPart & ", '" _
                    & Replace(ID_Kit, "'", "''") & "', '" _
                    & Replace(ID_Art, "'", "''") & "', " _
                    & ID_Item & ", '" _
                    & Replace(_Tip, "'", "''") & "', '" _
                    & Replace(_Name, "'", "''") & "', '" _
                    & Replace(_Unit, "'", "''") & "', " _
                    & Str(_Qnt) & ", " _
                    & Str(_Price) & ", " _
                    & Str(K_Part) & ", " _
                    & Str(K_Prod) & ", " _
                    & Str(K_Def) & ", " _
                    & _QntPart & ", " _
                    & _QntProd & ")"
                '------------------
                If Not QueryEdit(strSql, True) Then Return False
            Next
        Else

        End If
        ' Reached when the table was empty or every insert succeeded; a failed insert has already
        ' returned False, and the rows written before it are not removed here.
        Return True
    End Function

    ''' <summary>
    ''' The button's only job is to run the full recount for the current tree selection.
    ''' </summary>
    Private Sub btnCalc_Click(sender As System.Object, e As System.EventArgs) Handles btnCalc.Click
        Recount()
    End Sub

    Private Sub Recount()
        ' With no node selected, nothing is deleted and no totals change.
        If IsNothing(tvProduct.SelectedNode) Then MsgBox("Смета, изделие или деталь не выбраны!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly) : Exit Sub

        Dim strSql As String = ""
        ' tDL1 holds the DefKit rows of the scope; tDL2 is replaced by each kit's expansion in
        ' turn.
        Dim tDL1 As New DataTable
        Dim tDL2 As New DataTable
        'Диалог---------------------------------------------
        'DEL
        If (tvProduct.SelectedNode.Level = 0) Then
            ' The tree level sets the scope: level 0 is the whole Def and year, level 1 adds
            ' product sI, level 2 adds part sD. Deleting first keeps the rewrite from duplicating
            ' rows, and a failed delete stops before any insert.
            strSql = "DELETE FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
            If Not QueryEdit(strSql, True) Then Exit Sub
        ElseIf (tvProduct.SelectedNode.Level = 1) Then
            strSql = "DELETE FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI
            If Not QueryEdit(strSql, True) Then Exit Sub
        ElseIf (tvProduct.SelectedNode.Level = 2) Then
            strSql = "DELETE FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD
            If Not QueryEdit(strSql, True) Then Exit Sub
        Else

        End If
        '----------
        'SEL QUERY
        If (tvProduct.SelectedNode.Level = 0) Then
            ' The first SELECT takes DefKit rows that name an article, with the article's type,
            ' name, unit and price. The second takes rows that name a kit and tags them 'k' with
            ' an empty unit and price 0, which lets the loop tell kits apart. UNION also drops
            ' rows identical in every column.
            strSql = "SELECT d.ID_Prod,d.ID_Part,d.ID_Art,d.ID_Item,a._Tip,a._Name,a._Unit,d._Qnt,a._Price FROM DefKit AS d INNER JOIN Art as a ON d.ID_Art=a.ID_Art " _
                     & "WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & _
                     "UNION SELECT d.ID_Prod,d.ID_Part,d.ID_Art,d.ID_Item,'k',k._Name,'',d._Qnt,0 FROM DefKit AS d INNER JOIN Kit as k ON d.ID_Art=k.ID_Kit " _
                    & "WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & " ORDER BY d.ID_Art "
            If Not QueryDT(strSql, tDL1, True) Then Exit Sub
        ElseIf (tvProduct.SelectedNode.Level = 1) Then
            ' Same two-part query, limited to product sI.
            strSql = "SELECT d.ID_Prod,d.ID_Part,d.ID_Art,d.ID_Item,a._Tip,a._Name,a._Unit,d._Qnt,a._Price FROM DefKit AS d INNER JOIN Art as a ON d.ID_Art=a.ID_Art " _
                     & "WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & " AND d.ID_Prod=" & sI & _
                     "UNION SELECT d.ID_Prod,d.ID_Part,d.ID_Art,d.ID_Item,'k',k._Name,'',d._Qnt,0 FROM DefKit AS d INNER JOIN Kit as k ON d.ID_Art=k.ID_Kit " _
                    & "WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & " AND d.ID_Prod=" & sI & " ORDER BY d.ID_Art "
            If Not QueryDT(strSql, tDL1, True) Then Exit Sub

        ElseIf (tvProduct.SelectedNode.Level = 2) Then
            ' Same two-part query, limited to product sI and part sD.
            strSql = "SELECT d.ID_Prod,d.ID_Part,d.ID_Art,d.ID_Item,a._Tip,a._Name,a._Unit,d._Qnt,a._Price FROM DefKit AS d INNER JOIN Art as a ON d.ID_Art=a.ID_Art " _
                     & "WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & " AND d.ID_Prod=" & sI & " AND d.ID_Part=" & sD & _
                     "UNION SELECT d.ID_Prod,d.ID_Part,d.ID_Art,d.ID_Item,'k',k._Name,'',d._Qnt,0 FROM DefKit AS d INNER JOIN Kit as k ON d.ID_Art=k.ID_Kit " _
                    & "WHERE d.ID_Def=" & sDf & " AND d.ID_Year=" & sYr & " AND d.ID_Prod=" & sI & " AND d.ID_Part=" & sD & " ORDER BY d.ID_Art "
            If Not QueryDT(strSql, tDL1, True) Then Exit Sub
        Else

        End If

        Dim ID_Art As String
        Dim ID_Prod As String
        Dim ID_Part As String
        Dim ID_Item As String
        Dim _Tip As String
        Dim _Name As String
        Dim _Unit As String
        Dim _Qnt As Double
        Dim _Price As Double

        Dim _QntPart As UInt16
        Dim _QntProd As UInt16

        Dim K_Part As Double
        Dim K_Prod As Double
        Dim K_Def As Double

        ' At a tree level above 2 nothing was deleted or selected, tDL1 stays empty and the loop
        ' is skipped, so only the labels are refreshed.
        For i1 As Integer = 0 To tDL1.Rows.Count - 1
            ' Because of Option Compare Text this matches both 'k' and 'K'.
            If (tDL1.Rows(i1)("_Tip") = "k") Then
                ID_Art = CStr(tDL1.Rows(i1)("ID_Art"))
                ' Str turns the numeric id into text with a leading space for non-negative values,
                ' e.g. 7 becomes " 7", which SQL accepts unchanged.
                ID_Prod = Str(tDL1.Rows(i1)("ID_Prod"))
                ' CalcKit gets these ids and the kit's DefKit quantity. If it returns Nothing, the
                ' kit writes no rows and the loop goes on. A failed insert inside KitInDefList
                ' ends Recount before the totals are refreshed.
                ID_Part = Str(tDL1.Rows(i1)("ID_Part"))
                '---------------------------------------------
                'DT KIT
                tDL2 = CalcKit(ID_Prod, ID_Part, ID_Art, tDL1.Rows(i1)("_Qnt"))
                '-------------------
                If Not IsNothing(tDL2) Then
                    'KIT INS
                    If Not KitInDefList(tDL2, ID_Art, ID_Prod, ID_Part) Then Exit Sub
                    '-----------------------
                End If
            Else
                '---------------
                '-------------
                ID_Prod = Str(tDL1.Rows(i1)("ID_Prod"))
                ID_Part = Str(tDL1.Rows(i1)("ID_Part"))
                ID_Art = CStr(tDL1.Rows(i1)("ID_Art"))
                ' ID_Item is kept as text and written into the INSERT without quotes.
                ID_Item = CStr(tDL1.Rows(i1)("ID_Item"))
                _Tip = CStr(tDL1.Rows(i1)("_Tip"))
                _Name = CStr(tDL1.Rows(i1)("_Name"))
                _Unit = CStr(tDL1.Rows(i1)("_Unit"))
                _Qnt = tDL1.Rows(i1)("_Qnt")
                ' The price comes from the Art join in the select, not from a separate query as in
                ' KitInDefList.
                _Price = tDL1.Rows(i1)("_Price")

                'КОЭФФИЦИЕНТЫ
                ' The blocks below set no query for a component ("c"), whose coefficients are 1.
                strSql = "SELECT 1"
                'Коэф. для детали
                If _Tip = "m" Then
                    '---------------------
                    strSql = "SELECT [K_Mat] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod & " AND [ID_Part]=" & ID_Part
                    '----------------------
                ElseIf _Tip = "w" Then
                    '---------------------
                    strSql = "SELECT [K_Work] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod & " AND [ID_Part]=" & ID_Part
                    '----------------------
                ElseIf _Tip = "e" Then
                    '---------------------
                    strSql = "SELECT [K_Exp] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod & " AND [ID_Part]=" & ID_Part
                    '----------------------
                End If
                ' Because strSql starts as SELECT 1, any letter other than m, w or e gets 1 for
                ' all three coefficients, not only "c".
                K_Part = QuerySclrVal(strSql, False)
                '---------------------
                'Коэф. для сметы изделия 
                If _Tip = "m" Then
                    '---------------------
                    strSql = "SELECT [K_Mat] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod
                    '----------------------
                ElseIf _Tip = "w" Then
                    '---------------------
                    strSql = "SELECT [K_Work] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod
                    '----------------------
                ElseIf _Tip = "e" Then
                    '---------------------
                    strSql = "SELECT [K_Exp] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod
                    '----------------------
                End If
                K_Prod = QuerySclrVal(strSql, False)
                '---------------------
                '-------------------------
                '-----------------------
                'Коэф. для сметы
                If _Tip = "m" Then
                    '-------------------
                    strSql = "SELECT [K_Mat] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
                    '-------------------
                ElseIf _Tip = "w" Then
                    '-------------------
                    strSql = "SELECT [K_Work] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
                    '-------------------
                ElseIf _Tip = "e" Then
                    '-------------------
                    strSql = "SELECT [K_Exp] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr
                    '-------------------
                End If
                K_Def = QuerySclrVal(strSql, False)
                '-----------------------
                If _Tip = "c" Then
                    K_Part = 1
                    K_Prod = 1
                    K_Def = 1
                End If
                '-----------------------
                'Кол-во детали
                strSql = "SELECT [_Qnt] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod & " AND [ID_Part]=" & ID_Part
                ' Same counts as in KitInDefList; a fractional value is rounded, and one outside
                ' 0..65535 throws on conversion.
                _QntPart = QuerySclrVal(strSql, False)
                '-------------
                'Кол-во изд.
                strSql = "SELECT [_Qnt] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & ID_Prod
                _QntProd = QuerySclrVal(strSql, False)
                '-----------
                If K_Part = 0 Then K_Part = 1
                If K_Prod = 0 Then K_Prod = 1
                If _QntProd = 0 Then _QntProd = 1
                ' After these defaults the row is inserted with an empty kit id, which marks it as
                ' a plain DefKit article and not the expansion of a kit.
                If _QntPart = 0 Then _QntPart = 1
                'INSERT
                'КОЭФФИЦИЕНТЫ
                strSql = "INSERT INTO DefList VALUES (" _
                    & sDf & ", " _
                    & sYr & ", " _
                    & ID_Prod & ", " _
                    & ID_Part & ", '', '" _
                    & Replace(ID_Art, "'", "''") & "', " _
                    & ID_Item & ", '" _
                    & Replace(_Tip, "'", "''") & "', '" _
                    & Replace(_Name, "'", "''") & "', '" _
                    & Replace(_Unit, "'", "''") & "', " _
                    & Str(_Qnt) & ", " _
                    & Str(_Price) & ", " _
                    & Str(K_Part) & ", " _
                    & Str(K_Prod) & ", " _
                    & Str(K_Def) & ", " _
                    & _QntPart & ", " _
                    & _QntProd & ")"
                ' A failed insert leaves the scope partly rebuilt and skips the label refresh.
                If Not QueryEdit(strSql, True) Then Exit Sub
                '----------
            End If

        Next
        ' The sums run only after every row is written, because each one reads DefList directly.
        SumSmeta()
        SumDef()
        SumProd()
        SumPart()
    End Sub

    Private Sub SumPart()
        ' When sD is zero all four part labels show a dash; sD must be numeric text, or CDbl
        ' throws.
        If CDbl(sD) = 0 Then lblPartMat.Text = "- ₽ " : lblPartWork.Text = "- ₽ " : lblPartExp.Text = "- ₽ " : lblPartAll.Text = "- ₽ " : Exit Sub

        Dim dTemp As Double

        'MAT
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD & " AND [_Tip]='m'", True)

        ' These part totals are raw quantity times price per type, without coefficients or counts.
        ' Math.Round uses banker's rounding, so 2.5 gives 2, and Str adds a leading space to
        ' positive values.
        lblPartMat.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'WORK
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD & " AND [_Tip]='w'", True)

        lblPartWork.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'EXP
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD & " AND [_Tip]='e'", True)

        lblPartExp.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'ALL
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True)

        ' The total filters on no type, so it also includes "c" rows and any other letter.
        lblPartAll.Text = Str(Math.Round(dTemp, 0)) & " ₽"
    End Sub

    Private Sub SumProd()
        ' When sI is zero all four product labels show a dash.
        If CDbl(sI) = 0 Then lblProdMat.Text = "- ₽ " : lblProdWork.Text = "- ₽ " : lblProdExp.Text = "- ₽ " : lblProdAll.Text = "- ₽ " : Exit Sub


        Dim dTemp As Double
        'MAT
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [_Tip]='m'", True)

        ' Each row is multiplied by its part count: quantity 2, price 150 and part count 3 give
        ' 900.
        lblProdMat.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'WORK
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [_Tip]='w'", True)

        lblProdWork.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'EXP
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [_Tip]='e'", True)

        lblProdExp.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'All
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True)

        ' As for the part, the product total covers every type.
        lblProdAll.Text = Str(Math.Round(dTemp, 0)) & " ₽"
    End Sub

    Private Sub SumDef()
        Dim dTemp As Double
        'MAT
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='m'", True)

        ' The product count is added as well: the 900 from the SumProd example with product count
        ' 4 gives 3600 for the whole Def.
        lblDefMat.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'WORK
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='w'", True)

        lblDefWork.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'EXP
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [_Tip]='e'", True)

        lblDefExp.Text = Str(Math.Round(dTemp, 0)) & " ₽"
        'All
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, True)

        ' The whole-Def total over every type, with both counts applied.
        lblDefAll.Text = Str(Math.Round(dTemp, 0)) & " ₽"
    End Sub


    ''' <summary>
    ''' Unlike the other three routines, these sums apply the coefficients. There is no zero check
    ''' on sI or sD, so with nothing selected the part and product sums simply match no rows.
    ''' </summary>
    Private Sub SumSmeta()
        Dim dTemp As Double

        'SUM PART
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True)
        ' Quantity 2, price 150, K_Part 1.1, K_Prod 1 and K_Def 1.2 give 2 × 150 × 1.1 × 1 × 1.2 =
        ' 396.
        lblPartSum.Text = Str(Math.Round(dTemp, 0)) & " ₽"

        'SUM PROD
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]*[_QntPart]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, True)
        ' Applying a part count of 3 to the same row gives 1188.
        lblProdSum.Text = Str(Math.Round(dTemp, 0)) & " ₽"

        'SUM DEF
        dTemp = QuerySclrVal("SELECT SUM([_Qnt]*[_Price]*[K_Part]*[K_Prod]*[K_Def]*[_QntPart]*[_QntProd]) FROM DefList WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, True)
        ' Applying a product count of 4 as well gives 4752.
        lblDefSum.Text = Str(Math.Round(dTemp, 0)) & " ₽"
    End Sub

End Class
