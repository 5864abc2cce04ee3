' Option Compare Text makes string comparisons such as Tip = "m" or sGrp = "0" ignore case. This
' part of the product form does three jobs. It keeps a part's dimensions in the Part table, it
' browses a catalogue of articles, kits and templates filtered by a group tree, and it edits the
' parameters of the current product. A toolbar button picks the catalogue type. GrpFillTree then
' rebuilds the group tree, fillDTWM loads the matching list into DT_WM, and SetDGVWM formats that
' list. A double-click adds the chosen row to the current part, or as a new product for a
' template, and the totals are then recomputed. The fields sDf, sYr, sI and sD select the rows
' every query reads and writes, and tree node names "group-subgroup" carry the catalogue filter.
Option Compare Text

Partial Public Class frmProd
    Inherits System.Windows.Forms.Form

''' <summary>
''' Val reads only a leading number with a dot separator, and Str writes it back with a dot, e.g.
''' "12.5" becomes " 12.5". The caller has already rejected empty and zero input.
''' </summary>
Private Sub tbH_Edit()
    QueryEdit("UPDATE Part SET [_H]=" & Str(Val(tbH.Text)) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True)
End Sub

'================================================

Private Sub tbB_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbB.Enter
    ' The value on entry is kept so that Leave can restore it or detect a change.
    oldVar = Val(tbB.Text)
End Sub
Private Sub tbB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbB.Leave
    ' Val gives 0 for non-numeric text too, so "abc", "" and "0" all restore the previous value
    ' and a dimension can never be saved as zero.
    If tbB.Text = "" Or Val(tbB.Text) = 0 Then
        tbB.Text = oldVar
    ElseIf oldVar <> Val(tbB.Text) Then
        ' The UPDATE runs only when the number really changed, so tabbing through the box writes
        ' nothing.
        tbB_Edit()
    End If
End Sub
Private Sub tbB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbB.KeyDown
    If e.KeyCode = Keys.Enter Then
        ' Moving focus to the product tree raises Leave, so Enter saves through the same check as
        ' tabbing away, and the key itself is swallowed.
        e.SuppressKeyPress = True
        tvProduct.Focus()
    End If
End Sub

Private Sub tbB_Edit()
    QueryEdit("UPDATE Part SET [_B]=" & Str(Val(tbB.Text)) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True)
End Sub

'================================================
Private Sub tbL_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbL.Enter
    ' Same enter, check and save cycle as the B box, here for the [_L] column.
    oldVar = Val(tbL.Text)
End Sub
Private Sub tbL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbL.Leave
    If tbL.Text = "" Or Val(tbL.Text) = 0 Then
        tbL.Text = oldVar
    ElseIf oldVar <> Val(tbL.Text) Then
        tbL_Edit()
    End If
End Sub
Private Sub tbL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbL.KeyDown
    If e.KeyCode = Keys.Enter Then
        e.SuppressKeyPress = True
        tvProduct.Focus()
    End If
End Sub

Private Sub tbL_Edit()
    QueryEdit("UPDATE Part SET [_L]=" & Str(Val(tbL.Text)) & " WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, True)
End Sub

'==========================================================

Private Sub tvGrpWM_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvGrpWM.AfterSelect
    ' The overlay combos belong to the parameter grid and would stay floating over stale
    ' positions, so they are hidden on every catalogue reload.
    cbParam.Visible = False
    cbPrmVal.Visible = False

    ' The list is loaded first because SetDGVWM styles the columns of whatever DataSource is
    ' current.
    fillDTWM()
    SetDGVWM()
End Sub

Private Sub tvGrpWM_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvGrpWM.BeforeSelect
    ' Clears the highlight that LostFocus put on the node being left.
    If Not IsNothing(tvGrpWM.SelectedNode) Then tvGrpWM.SelectedNode.BackColor = Color.White
End Sub
Private Sub tvGrpWM_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvGrpWM.LostFocus
    ' While focus is elsewhere, the selected group stays marked in green so the active filter
    ' remains visible.
    tvGrpWM.SelectedNode.BackColor = Color.LightGreen
End Sub

''' <summary>
''' Builds the root "0-0" (all groups), then one node "ID_Grp-0" per group of the given type and one
''' child "ID_Grp-ID_UnGrp" per subgroup. For example, group 5 with subgroup 3 gives "5-0" and its
''' child "5-3". If a query fails, the tree keeps only the root with nothing selected.
''' </summary>
Private Sub GrpFillTree(ByVal Tip As String)
    Dim sGrp As String
    Dim i, j As UInt16

    Dim nGrp As TreeNode = Nothing

    tvGrpWM.Nodes.Clear()
    tvGrpWM.Nodes.Add("0-0", "Все")

    If Not QueryDT("SELECT [ID_Grp],[_Grp] FROM Grp" & _
                    " WHERE [_Tip]='" & Tip & "'" & _
                    " ORDER BY [_Grp] ASC", DT_Grp, True) Then Exit Sub

    ' With no groups the root is still selected, so the loaders read "0" and list every item of
    ' the type.
    If DT_Grp.Rows.Count = 0 Then tvGrpWM.SelectedNode = tvGrpWM.Nodes("0-0") : Exit Sub
    For i = 0 To DT_Grp.Rows.Count - 1

        sGrp = DT_Grp.Rows(i).Item("ID_Grp")
        nGrp = tvGrpWM.Nodes("0-0").Nodes.Add(sGrp & "-0", DT_Grp.Rows(i).Item("_Grp"))

        ' Subgroup ID 0 is excluded because its key would be the same as its group node's "n-0",
        ' which means "whole group" to the loaders.
        If Not QueryDT("SELECT * FROM UnGrp WHERE [ID_Grp]=" & DT_Grp.Rows.Item(i).Item("ID_Grp") & _
                        " AND [ID_UnGrp]>0" & _
                        " ORDER BY [_UnGrp] ASC", DT_UnGrp, True) Then Exit Sub

        If DT_UnGrp.Rows.Count > 0 Then

            For j = 0 To DT_UnGrp.Rows.Count - 1
                Try
                    sGrp = (DT_UnGrp.Rows(j).Item("ID_Grp") & "-" & DT_UnGrp.Rows(j).Item("ID_UnGrp"))
                    nGrp.Nodes.Add(sGrp, DT_UnGrp.Rows(j).Item("_UnGrp")).ForeColor = Color.DimGray
                Catch ex As Exception
                    ' A failure on one subgroup only shows its message and the loop continues with
                    ' the next one.
                    MsgBox(ex.Message)
                End Try
            Next
        End If
    Next

    ' Selecting the root after Clear raises AfterSelect, which already loads the unfiltered list
    ' before the button handler loads it again.
    tvGrpWM.SelectedNode = tvGrpWM.Nodes("0-0")
    tvGrpWM.Nodes("0-0").Expand()
End Sub
''' <summary>
''' Returns the text before the first hyphen. For "5-3", InStr gives 2 and Left(…, 1) gives "5". It
''' expects names built by GrpFillTree.
''' </summary>
Private Function selGrp(ByVal nR As String) As String
    Dim nD As UInt16 = 0

    nD = InStr(nR, "-")
    selGrp = Strings.Left(nR, nD - 1)
End Function
Private Function selUnGrp(ByVal nR As String) As String
    Dim nD As UInt16 = 0

    nD = InStr(nR, "-")
    ' Returns the text after the first hyphen. For "5-3", 3 − 2 leaves 1 character, "3", and for
    ' "0-0" it gives "0".
    selUnGrp = Strings.Right(nR, Len(nR) - nD)
End Function

'================================================

Private Sub btnWork_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWork.Click
    cbParam.Visible = False
    cbPrmVal.Visible = False

    ' Only one of the six buttons is left checked, and fillDTWM and the double-click handler read
    ' these flags to decide what to load or add.
    btnWork.Checked = True
    btnMat.Checked = False
    btnExp.Checked = False
    btnKit.Checked = False
    btnTpl.Checked = False
    btnComp.Checked = False

    ' The one-letter code filters the Grp table, and LoadArt uses the same code against Art.
    GrpFillTree("w")
    fillDTWM()
    SetDGVWM()

End Sub
Private Sub btnMat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMat.Click
    cbParam.Visible = False
    cbPrmVal.Visible = False

    btnWork.Checked = False
    btnMat.Checked = True
    btnExp.Checked = False
    btnKit.Checked = False
    btnTpl.Checked = False
    btnComp.Checked = False

    GrpFillTree("m")
    fillDTWM()
    SetDGVWM()

End Sub
Private Sub btnExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExp.Click
    cbParam.Visible = False
    cbPrmVal.Visible = False

    btnWork.Checked = False
    btnMat.Checked = False
    btnExp.Checked = True
    btnKit.Checked = False
    btnTpl.Checked = False
    btnComp.Checked = False

    GrpFillTree("e")
    fillDTWM()
    SetDGVWM()
End Sub
Private Sub btnKit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKit.Click
    cbParam.Visible = False
    cbPrmVal.Visible = False

    btnWork.Checked = False
    btnMat.Checked = False
    btnExp.Checked = False
    btnKit.Checked = True
    btnTpl.Checked = False
    btnComp.Checked = False

    ' LoadKit does not use this code, so the tree only supplies the group and subgroup filter for
    ' kits.
    GrpFillTree("k")
    fillDTWM()
    SetDGVWM()
End Sub
Private Sub btnComp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnComp.Click
    cbParam.Visible = False
    cbPrmVal.Visible = False

    btnWork.Checked = False
    btnMat.Checked = False
    btnExp.Checked = False
    btnKit.Checked = False
    btnTpl.Checked = False
    btnComp.Checked = True

    GrpFillTree("c")
    fillDTWM()
    SetDGVWM()
End Sub

Private Sub btnTpl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTpl.Click
    cbParam.Visible = False
    cbPrmVal.Visible = False

    btnWork.Checked = False
    btnMat.Checked = False
    btnExp.Checked = False
    btnKit.Checked = False
    btnTpl.Checked = True
    btnComp.Checked = False

    GrpFillTree("t")
    fillDTWM()
    SetDGVWM()
End Sub

Private Sub dgvWorkMat_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvWorkMat.DoubleClick
    cbParam.Visible = False
    cbPrmVal.Visible = False

    ' The checked button decides the action: articles carry their type code, while kits and
    ' templates have their own inserts. With no button checked nothing happens.
    If btnMat.Checked Then
        AddArt("m")
    ElseIf btnComp.Checked Then
        AddArt("c")
    ElseIf btnWork.Checked Then
        AddArt("w")
    ElseIf btnExp.Checked Then
        AddArt("e")
    ElseIf btnKit.Checked Then
        AddKit()
    ElseIf btnTpl.Checked Then
        addTpl()
    End If
End Sub
Private Sub fillDTWM()
    If btnMat.Checked Then
        LoadArt("m")
    ElseIf btnWork.Checked Then
        LoadArt("w")
    ElseIf btnExp.Checked Then
        LoadArt("e")
    ElseIf btnComp.Checked Then
        LoadArt("c")
    ElseIf btnKit.Checked Then
        LoadKit()
    ElseIf btnTpl.Checked Then
        LoadTpl()
    End If
End Sub

''' <summary>
''' The selected node name gives three cases: "0-x" lists all articles of the type, "g-0" one group,
''' and "g-u" one subgroup. DT_WM is recreated each time so the columns of a previous kit or
''' template list do not remain. If the query fails, the grid keeps its old source.
''' </summary>
Public Sub LoadArt(ByVal Tip As String)
    Dim sSQL As String
    Dim sGrp As String
    Dim sUnGrp As String

    DT_WM = New DataTable
    ' With no selection the filter falls back to "0", the same as the root.
    If IsNothing(tvGrpWM.SelectedNode) Then
        sGrp = "0"
        sUnGrp = "0"
    Else
        sGrp = selGrp(tvGrpWM.SelectedNode.Name)
        sUnGrp = selUnGrp(tvGrpWM.SelectedNode.Name)
    End If

    If sGrp = "0" Then
        sSQL = "SELECT [ID_Art],[_Name],[_Unit] FROM Art WHERE [_Tip]='" & Tip & "' ORDER BY [_Name]"
    Else
        If sUnGrp = "0" Then
            sSQL = "SELECT [ID_Art],[_Name],[_Unit] FROM Art WHERE [_Tip]='" & Tip & "'" & _
                    " AND [ID_Grp]=" & sGrp & _
                    " ORDER BY [_Name]"
        Else
            sSQL = "SELECT [ID_Art],[_Name],[_Unit] FROM Art WHERE [_Tip]='" & Tip & "'" & _
                    " AND [ID_Grp]=" & sGrp & _
                    " AND [ID_UnGrp]=" & sUnGrp & _
                    " ORDER BY [_Name]"
        End If
    End If

    If Not QueryDT(sSQL, DT_WM, True) Then Exit Sub
    dgvWorkMat.DataSource = DT_WM
End Sub
''' <summary>
''' The empty third column gives kits the same three-column shape as articles, so SetDGVWM works for
''' every list. With no product selected, all kits are listed and the group filter is ignored.
''' </summary>
Public Sub LoadKit()
    Dim sSQL As String
    Dim sGrp As String
    Dim sUnGrp As String

    DT_WM = New DataTable
    sGrp = selGrp(tvGrpWM.SelectedNode.Name)
    sUnGrp = selUnGrp(tvGrpWM.SelectedNode.Name)

    If Not IsNothing(tvProduct.SelectedNode) Then

        If sGrp = "0" Then
            ' Kits whose _CalcBy is not 'False' are offered only while the selected product node
            ' is at depth 2; at any other depth they are filtered out.
            If tvProduct.SelectedNode.Level = 2 Then
                sSQL = "SELECT [ID_Kit],[_Name],'' FROM Kit ORDER BY [_Name]"
            Else
                sSQL = "SELECT [ID_Kit],[_Name],'' FROM Kit WHERE [_CalcBy]='False' ORDER BY [_Name]"
            End If
        Else
            If tvProduct.SelectedNode.Level = 2 Then
                If sUnGrp = "0" Then
                    sSQL = "SELECT [ID_Kit],[_Name],'' FROM Kit WHERE [ID_Grp]=" & sGrp & _
                            " ORDER BY [_Name]"
                Else
                    sSQL = "SELECT [ID_Kit],[_Name],'' FROM Kit WHERE [ID_Grp]=" & sGrp & _
                            " AND [ID_UnGrp]=" & sUnGrp & _
                            " ORDER BY [_Name]"
                End If
            Else
                If sUnGrp = "0" Then
                    sSQL = "SELECT [ID_Kit],[_Name],'' FROM Kit WHERE [ID_Grp]=" & sGrp & _
                            " AND [_CalcBy]='False'" & _
                            " ORDER BY [_Name]"
                Else
                    sSQL = "SELECT [ID_Kit],[_Name],'' FROM Kit WHERE [ID_Grp]=" & sGrp & _
                            " AND [ID_UnGrp]=" & sUnGrp & _
                            " AND [_CalcBy]='False'" & _
                            " ORDER BY [_Name]"
                End If
            End If
        End If
    Else
        sSQL = "SELECT [ID_Kit],[_Name],'' FROM Kit" & _
                " ORDER BY [_Name]"
    End If

    If Not QueryDT(sSQL, DT_WM, True) Then Exit Sub
    dgvWorkMat.DataSource = DT_WM
End Sub
''' <summary>
''' Same three-way group filter as LoadArt, with no product condition.
''' </summary>
Public Sub LoadTpl()
    Dim sSQL As String
    Dim sGrp As String
    Dim sUnGrp As String

    DT_WM = New DataTable
    sGrp = selGrp(tvGrpWM.SelectedNode.Name)
    sUnGrp = selUnGrp(tvGrpWM.SelectedNode.Name)

    If sGrp = "0" Then
        sSQL = "SELECT [ID_Tpl],[_Name],'' FROM Tpl ORDER BY [_Name]"
    ElseIf sUnGrp = "0" Then
        sSQL = "SELECT [ID_Tpl],[_Name],'' FROM Tpl WHERE [ID_Grp]=" & sGrp & _
                " ORDER BY [_Name]"
    Else
        sSQL = "SELECT [ID_Tpl],[_Name],'' FROM Tpl WHERE [ID_Grp]=" & sGrp & _
                " AND [ID_UnGrp]=" & sUnGrp & _
                " ORDER BY [_Name]"
    End If

    If Not QueryDT(sSQL, DT_WM, True) Then Exit Sub

    dgvWorkMat.DataSource = DT_WM
End Sub

Private Sub SetDGVWM()
    ' Column 0 holds the ID for the add handlers and is only hidden. The name column takes the
    ' container width minus 104, which leaves room for the 50-pixel unit column and the row
    ' header.
    dgvWorkMat.Columns(0).Visible = False

    dgvWorkMat.Columns(1).HeaderText = "Наименование"
    dgvWorkMat.Columns(1).Width = SplitContainer3.Width - 104

    dgvWorkMat.Columns(2).HeaderText = "Ед.изм."
    dgvWorkMat.Columns(2).Width = 50

    dgvWorkMat.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
End Sub
''' <summary>
''' The kit is first checked for parameters against the product. It is then recorded in DefKit with
''' type 'k' and quantity 1, the grid is refreshed, and CalcKit's result is written through
''' KitInDefList before the totals are recomputed.
''' </summary>
Private Sub AddKit()
    Dim dtK As New DataTable 'Набор
    Dim dtP As New DataTable 'изделие
    Dim dtD As New DataTable

    ' The cell is read by column name, so this works only while the kit list is shown.
    Dim sKit As String = dgvWorkMat.CurrentRow.Cells("ID_Kit").Value
    Dim sName As String = dgvWorkMat.CurrentRow.Cells("_Name").Value

    Dim newItemID As Integer

    ' Any rows here mean the kit has parameters.
    If Not QueryDT("SELECT * FROM KitParam WHERE [ID_Kit]='" & sKit & "'", dtK, False) Then Exit Sub
    ' At level 0 (sI "0", as the INSERT below takes it) a kit that has parameters is rejected.
    If sI = "0" Then

        If dtK.Rows.Count > 0 Then
            MsgBox("Невозможно вставить набор с параметрами на уровне заказа!", MsgBoxStyle.Critical)
            Exit Sub
        End If

    End If
    'проверка на наличие параметров у изделия при добавлении набора с параметрами
    If sI = "0" Then GoTo 11
    If Not QueryDT("SELECT * FROM ProdPrm WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, dtP, False) Then
        Exit Sub
    Else
        ' A kit with parameters going into a product without parameters needs the user's
        ' confirmation.
        If dtK.Rows.Count > 0 And dtP.Rows.Count = 0 Then
            If MsgBox("В изделии отсутствуют параметры!" & vbCrLf & "Продолжить?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
    End If
11:

    ' The item number comes from DT_DefKit as held in memory, not from a fresh query.
    newItemID = NewID(DT_DefKit, "ID_Item")
    If Not QueryEdit("INSERT INTO DefKit" & _
                     " VALUES (" & sDf & ", " & sYr & ", " & sI & ", " & sD & ", '" & sKit & "', " & CStr(newItemID) & ", 'k', 1)", True) Then Exit Sub

    DGVFillDefKit()
    DGVSetColorDefKit()

    ' CalcKit is asked for one kit. A Nothing result leaves the DefKit row but adds no list rows
    ' and skips the totals.
    dtD = CalcKit(sI, sD, sKit, 1)
    If Not IsNothing(dtD) Then
        KitInDefList(dtD, sKit, sI, sD)
        SumSmeta()
        SumDef()
        SumProd()
        SumPart()
    End If
End Sub
''' <summary>
''' Writes a DefKit row (quantity 0) and a DefList row that share one item number. The DefList row
''' copies the article's name, unit and price together with the coefficients and quantities at part,
''' product and order level, and the four totals are then recomputed.
''' </summary>
Private Sub AddArt(ByVal Tip As String)
    Dim dt As New DataTable
    Dim sArt As String = dgvWorkMat.CurrentRow.Cells("ID_Art").Value
    Dim sName As String
    Dim sUnit As String
    Dim sPrice As String

    Dim nKDef As Double
    Dim nKProd As Double
    Dim nKPart As Double

    Dim nQntProd As UInt16
    Dim nQntPart As UInt16

    Dim newItemID As Integer = NewID(DT_DefKit, "ID_Item")

    If Not QueryEdit("INSERT INTO DefKit" & _
                     " VALUES (" & sDf & ", " & sYr & ", " & sI & ", " & sD & ", '" & sArt & "', " & CStr(newItemID) & ", '" & Tip & "', 0)", False) Then Exit Sub

    ' The coefficient column follows the type: "m" K_Mat, "w" K_Work, "e" K_Exp. Type "c" uses 1
    ' at every level.
    If Tip = "m" Then
        nKDef = QuerySclrVal("SELECT [K_Mat] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, False)
        nKProd = QuerySclrVal("SELECT [K_Mat] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False)
        nKPart = QuerySclrVal("SELECT [K_Mat] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, False)
    ElseIf Tip = "w" Then
        nKDef = QuerySclrVal("SELECT [K_Work] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, False)
        nKProd = QuerySclrVal("SELECT [K_Work] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False)
        nKPart = QuerySclrVal("SELECT [K_Work] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, False)
    ElseIf Tip = "e" Then
        nKDef = QuerySclrVal("SELECT [K_Exp] FROM Customer WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, False)
        nKProd = QuerySclrVal("SELECT [K_Exp] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False)
        nKPart = QuerySclrVal("SELECT [K_Exp] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, False)
    ElseIf Tip = "c" Then
        nKDef = 1
        nKProd = 1
        nKPart = 1

    End If

    ' Quantities land in UInt16, so they are whole numbers from 0 to 65535.
    nQntProd = QuerySclrVal("SELECT [_Qnt] FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI, False)
    nQntPart = QuerySclrVal("SELECT [_Qnt] FROM Part WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr & " AND [ID_Prod]=" & sI & " AND [ID_Part]=" & sD, False)

    ' A zero quantity, and the coefficient of a product or part that is not there, is written as 1.
    If nQntProd = 0 Then nQntProd = 1
    If nQntPart = 0 Then nQntPart = 1
    If nKProd = 0 Then nKProd = 1
    If nKPart = 0 Then nKPart = 1

    ' Rows(0) expects the article to exist. Name, unit and price come from Art at the time of
    ' adding.
    If Not QueryDT("SELECT * FROM Art WHERE [ID_Art]='" & sArt & "'", dt, False) Then Exit Sub

    sName = dt.Rows(0).Item("_Name")
    sUnit = dt.Rows(0).Item("_Unit")
    ' Str keeps a dot separator whatever the culture, e.g. 12.5 gives " 12.5", so the number reads
    ' correctly inside the SQL text.
    sPrice = Str(dt.Rows(0).Item("_Price"))

    ' No column list is given, so the values must follow DefList's column order. Quotes in names
    ' are doubled, e.g. Board 5' becomes 'Board 5'''.
    If Not QueryEdit("INSERT INTO DefList" & _
                     " VALUES (" & _
                     sDf & ", " & _
                     sYr & ", " & _
                     sI & ", " & _
                     sD & ", " & _
                     "''" & ", " & _
                     "'" & sArt & "', " & _
                     CStr(newItemID) & ", " & _
                     "'" & Tip & "', " & _
                     "'" & Replace(sName, "'", "''") & "', " & _
                     "'" & Replace(sUnit, "'", "''") & "', " & _
                     "0, " & _
                     sPrice & ", " & _
                     Str(nKPart) & ", " & _
                     Str(nKProd) & ", " & _
                     Str(nKDef) & ", " & _
                     Str(nQntPart) & ", " & _
                     Str(nQntProd) & ")", False) Then Exit Sub

    DGVFillDefKit()
    DGVSetColorDefKit()


    SumSmeta()
    SumDef()
    SumProd()
    SumPart()
End Sub
''' <summary>
''' Creates a new product in the current order from the selected template. It copies the template's
''' Prod, Part, DefKit and ProdPrm rows under a new ID_Prod, then rebuilds the product tree and
''' opens the new node's label for editing. A failed step stops the rest, while rows already
''' inserted stay.
''' </summary>
Private Sub addTpl()
    Dim dt As New DataTable
    Dim nwPrdID As String = ""
    Dim sTp As String = dgvWorkMat.CurrentRow.Cells("ID_Tpl").Value.ToString

    If QueryDT("SELECT * FROM Prod WHERE [ID_Def]=" & sDf & " AND [ID_Year]=" & sYr, dt, False) Then
        ' The new ID is computed only among the products of this order and year.
        nwPrdID = NewID(dt, "ID_Prod")

        ' INSERT … SELECT copies by position, so each SELECT list must match the column order of
        ' its target table.
        If Not QueryEdit("INSERT INTO Prod SELECT " & _
                sDf & "," & sYr & "," & nwPrdID & "," & _
                "'Новое изделие'" & "," & _
                "[K_Mat]," & _
                "[K_Work]," & _
                "[K_Exp]," & _
                "[_Qnt]," & _
                "[_ByPart] FROM Tpl WHERE [ID_Tpl]=" & sTp, False) Then Exit Sub

        If Not QueryEdit("INSERT INTO Part SELECT " & _
                sDf & "," & sYr & "," & nwPrdID & "," & _
                "[ID_Part]," & _
                "[_Name]," & _
                "[K_Mat]," & _
                "[K_Work]," & _
                "[K_Exp]," & _
                "[_Qnt]," & _
                "[_H]," & _
                "[_B]," & _
                "[_L] FROM TplPart WHERE [ID_Tpl]=" & sTp, False) Then Exit Sub

        If Not QueryEdit("INSERT INTO DefKit SELECT " & _
                sDf & "," & sYr & "," & nwPrdID & "," & _
                "[ID_Part]," & _
                "[ID_Art]," & _
                "[ID_Item]," & _
                "[_Tip]," & _
                "[_Qnt] FROM TplKit WHERE [ID_Tpl]=" & sTp, False) Then Exit Sub

        If Not QueryEdit("INSERT INTO ProdPrm SELECT " & _
                sDf & "," & sYr & "," & nwPrdID & "," & _
                "[ID_Param]," & _
                "[ID_PrmVal] FROM TplPrm WHERE [ID_Tpl]=" & sTp, True) Then Exit Sub

        Dim n As String
        ' The lookup finds the node only if tvProdFill names product nodes in this form, e.g.
        ' product 7 gives "7- 0".
        n = Trim(nwPrdID) & "- 0"

        tvProdFill()
        tvProduct.SelectedNode = tvProduct.Nodes("Main").Nodes(n)
        ' Label editing opens so the user can rename the 'Новое изделие' placeholder at once.
        tvProduct.SelectedNode.BeginEdit()
    End If

End Sub

Private Sub dgvPrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvPrm.KeyDown
    ' Enter is marked handled before the grid acts on it.
    If e.KeyCode = Keys.Enter Then e.Handled = True
End Sub
Private Sub dgvPrm_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPrm.CellEnter
    ' Cell changes that happen while focus is outside the grid, such as during a DataSource
    ' reload, are ignored.
    If Not (Me.ContainsFocus AndAlso dgvPrm.ContainsFocus = True) Then Exit Sub

    If Not sender.CurrentRow.IsNewRow AndAlso Not IsDBNull(sender.CurrentCell.Value) Then
        oldVarPrm = sender.CurrentCell.Value
    Else
        oldVarPrm = ""
    End If

    ' The new row is the blank row fillDTPrm adds, the one without a parameter.
    flgNewRowPrm = Convert.ToString(dgvPrm.CurrentRow.Cells("ID_Param").Value) = ""
    ' The grid itself is never edited; values are chosen through the combos laid over its cells.
    dgvPrm.ReadOnly = True
    ' Flag is false only while cbParam.Text is set here, so code that checks Flag can tell this
    ' assignment apart from user input.
    If Flag = True Then
        Flag = False
        If flgNewRowPrm Then
            cbParam.Text = ""
        Else
            cbParam.Text = dgvPrm.CurrentRow.Cells("_Param").Value
        End If
        Flag = True

        ' The parameter column, or any column of the blank row, shows the parameter combo. The
        ' value column of an existing row shows the value combo, and any other cell hides both.
        If dgvPrm.CurrentCell.ColumnIndex = 2 Or flgNewRowPrm = True Then
            cbParam.Width = dgvPrm.Columns("_Param").Width - 1
            Dim X As UInt32 = dgvPrm.RowHeadersWidth + 1
            ' The row's offset from the first visible row times the row height, plus the header
            ' height, the grid top and 1. For example, row 5 with row 2 first shown, height 22,
            ' header 25 and top 10 gives 3·22 + 25 + 10 + 1 = 102.
            Dim Y As UInt32 = (dgvPrm.CurrentCellAddress.Y - dgvPrm.FirstDisplayedScrollingRowIndex) * dgvPrm.CurrentRow.Height + dgvPrm.ColumnHeadersHeight + dgvPrm.Top + 1
            cbParam.Top = Y
            cbParam.Left = X
            cbParam.Visible = True
            cbPrmVal.Visible = False
        ElseIf dgvPrm.CurrentCell.ColumnIndex = 3 And flgNewRowPrm = False Then
            cbPrmVal.Width = dgvPrm.Columns("_Value").Width - 1
            ' The value combo starts past the row headers and the parameter column.
            Dim X As UInt32 = dgvPrm.Columns(2).Width + dgvPrm.RowHeadersWidth + 1
            Dim Y As UInt32 = (dgvPrm.CurrentCellAddress.Y - dgvPrm.FirstDisplayedScrollingRowIndex) * dgvPrm.CurrentRow.Height + dgvPrm.ColumnHeadersHeight + dgvPrm.Top + 1
            cbPrmVal.Top = Y
            cbPrmVal.Left = X
            cbParam.Visible = False
            cbPrmVal.Visible = True
            ' The list is filled for this row's parameter before the match is searched.
            ' FindStringExact gives −1 when nothing matches, which leaves no item selected.
            FillcbPrmVal()
            ' By index: Mono's list combo keeps its first value when Text is set to "" (no value yet).
            cbPrmVal.SelectedIndex = cbPrmVal.FindStringExact(dgvPrm.CurrentRow.Cells("_Value").Value.ToString)
        Else
            dgvPrm.ReadOnly = True
            cbParam.Visible = False
            cbPrmVal.Visible = False
        End If

    End If
End Sub
Private Sub dgvPrm_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvPrm.ColumnWidthChanged
    ' The combo positions were computed at CellEnter and no longer fit after a resize or a scroll,
    ' so the combos are hidden.
    cbParam.Visible = False
    cbPrmVal.Visible = False
End Sub
Private Sub dgvPrm_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvPrm.MouseWheel
    If Not IsNothing(dgvPrm.CurrentCell) Then
        cbParam.Visible = False
        cbPrmVal.Visible = False
    End If
End Sub

Private Sub dgvPrm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvPrm.KeyUp
    ' The blank row has no stored parameter to delete.
    If flgNewRowPrm = True Then Exit Sub
    If e.KeyCode = Keys.Delete Then
        If MsgBox("Удалить параметр '" & dgvPrm.CurrentRow.Cells("_Param").Value.ToString & "'", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim nId As String = dgvPrm.CurrentRow.Cells("ID_Param").Value.ToString
            If Not QueryEdit("DELETE FROM ProdPrm" & _
                            " WHERE [ID_Def]=" & sDf & _
                            " AND [ID_Year]=" & sYr & _
                            " AND [ID_Prod]=" & sI & _
                            " AND [ID_Param]=" & nId, True) Then Exit Sub
        End If
        ' The grid is reloaded whether or not the user confirmed.
        fillDTPrm()
    End If
End Sub

Private Sub fillDTPrm()
    ' The inner join leaves out ProdPrm rows whose parameter is missing from Param. The left join
    ' keeps parameters without a value, with _Value as DBNull.
    If Not QueryDT("SELECT pp.ID_Param,pp.ID_PrmVal,p._Param,v._Value FROM ProdPrm AS pp" & _
               " INNER JOIN Param as p ON pp.ID_Param=p.ID_Param" & _
               " LEFT JOIN ParamVal as v ON pp.ID_PrmVal=v.ID_Val" & _
               " WHERE [ID_Def]=" & sDf & _
               " AND [ID_Year]=" & sYr & _
               " AND [ID_Prod]=" & sI & _
               " ORDER BY [_Param] ASC", DT_PrmProd, True) Then Exit Sub
    ' The row for a new parameter is a blank row of the table: Mono's grid loses rows around its own new row.
    DT_PrmProd.Rows.Add()

    dgvPrm.DataSource = DT_PrmProd
    cbParam.Visible = False
    cbPrmVal.Visible = False
End Sub

End Class
