' Shows a read-only grid of DefList rows for the pair sDf/sYr, with a tree of Prod and Part rows
' that narrows the grid as the user picks nodes. Load first builds the tree with Flag lowered,
' then loads every row for the pair and binds the grid to DT_View once. After that, each selection
' stores the picked ids in sI and sD and reloads DT_View with a matching filter. The caller must
' set sDf and sYr before the form loads, since every query and the root caption are built from
' them.
Option Compare Text

Public Class frmViewtSmeta

    ''' <summary>
    ''' Pasted into SQL text unquoted, so the caller must pass them already in the form the id
    ''' columns expect.
    ''' </summary>
    Public Property sDf As String
    Public Property sYr As String

    ''' <summary>
    ''' Filter ids taken from the selected node's key; "0" when the node is above that level.
    ''' </summary>
    Private sI As String
    Private sD As String

    ''' <summary>
    ''' The grid is bound to this one table object at load and never rebound, so each later load
    ''' reaches the grid only through this table.
    ''' </summary>
    Private DT_View As New DataTable
    Private DT_Ctrl As New DataTable
    Private Flag As Boolean = True

    Private Sub frmViewtSmeta_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' AfterSelect does nothing while Flag is False, so node changes during the rebuild don't
        ' start a query.
        Flag = False
        Call tvProdFill()
        Flag = True

        Call LoadSmetaDef()
        dgvDef.DataSource = DT_View
        Call SetDGVView()

    End Sub

    Private Sub tvProd_BeforeSelect(sender As Object, e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvProd.BeforeSelect

        If Not IsNothing(tvProd.SelectedNode) Then
            tvProd.SelectedNode.BackColor = Color.White
        End If

    End Sub

    Private Sub tvProd_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvProd.AfterSelect

        If (Flag = True) Then

            ' Level 0 is the root, 1 a Prod node, 2 a Part node under it.
            If tvProd.SelectedNode.Level = 0 Then

                sI = "0"
                sD = "0"

                Call LoadSmetaDef()

            ElseIf tvProd.SelectedNode.Level = 1 Then

                sI = selProd(e.Node.Name)
                sD = "0"

                Call LoadSmetaProd()

            Else

                ' The product id comes from the parent's key, so the part filter always pairs with
                ' the product the part is listed under.
                sI = selProd(e.Node.Parent.Name)
                sD = selPart(e.Node.Name)

                Call LoadSmetaPart()

            End If
            tvProd.SelectedNode.BackColor = Color.LightGreen
        End If
    End Sub

    Private Sub tvProd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProd.LostFocus
        ' Keeps the chosen node marked in green after focus leaves the tree.
        tvProd.SelectedNode.BackColor = Color.LightGreen
    End Sub

    Private Sub tvProdFill()

        Dim DT_Prod As New DataTable
        Dim DT_Part As New DataTable

        Dim NodeProd As TreeNode

        Dim sKey As String
        Dim iP As UInt16
        Dim iD As UInt16

        tvProd.Nodes.Clear()

        ' Root key "Main" is the value selProd and selPart test for.
        tvProd.Nodes.Add("Main", "Смета " + sDf + "/" + sYr)

        If (QueryDT("SELECT * FROM Prod WHERE [ID_Def]=" + sDf + " AND [ID_Year]=" + sYr + " ORDER BY [ID_Prod] ASC", DT_Prod, True) = True) Then

            ' Needed before the loop: with zero rows, Count - 1 is -1, which won't convert to the
            ' UInt16 counter.
            If DT_Prod.Rows.Count <> 0 Then

                For iP = 0 To DT_Prod.Rows.Count - 1

                    ' Prod keys end in "- 0", e.g. "12- 0"; Part keys are "ID_Prod-ID_Part", e.g.
                    ' "12-7".
                    sKey = DT_Prod.Rows(iP)("ID_Prod") & "- 0"
                    NodeProd = tvProd.Nodes("Main").Nodes.Add(key:=sKey, text:=CStr(DT_Prod.Rows(iP)("_Name")))
                    ' If a Part query fails, filling stops here, leaving later products out and
                    ' the tree unexpanded.
                    If (QueryDT("SELECT * FROM Part WHERE [ID_Def]=" + sDf + " AND [ID_Year]=" + sYr + " AND [ID_Prod]=" & DT_Prod.Rows(iP)("ID_Prod"), DT_Part, True) = False) Then
                        Exit Sub
                    Else
                        If DT_Part.Rows.Count > 0 Then

                            For iD = 0 To DT_Part.Rows.Count - 1

                                ' An error on one part row, such as a null name CStr can't
                                ' convert, is shown and the loop goes on to the next part.
                                Try

                                    sKey = DT_Part.Rows(iD)("ID_Prod") & "-" & DT_Part.Rows(iD)("ID_Part")
                                    NodeProd.Nodes.Add(key:=sKey, Text:=CStr(DT_Part.Rows(iD)("_Name"))).ForeColor = Color.DimGray

                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try

                            Next iD

                        End If
                    End If
                Next iP
                tvProd.ExpandAll()

            End If
        End If


    End Sub

    Function selProd(ByVal nR As String) As String
        Dim P As UInt16
        ' Under Option Compare Text this match ignores case.
        If nR = "Main" Then
            selProd = 0
        Else
            ' Takes the text before the first "-": "12-7" gives P = 3, Left gives "12".
            P = InStr(nR, "-", vbTextCompare)
            selProd = Trim(Microsoft.VisualBasic.Left(nR, P - 1))
        End If
    End Function

    Function selPart(ByVal nR As String) As String
        Dim P As UInt16

        If nR = "Main" Then
            selPart = 0
        Else
            P = InStr(nR, "-", vbTextCompare)
            ' Takes the text after the first "-": "12-7" has length 4, P = 3, so Right takes 1
            ' char, "7"; "12- 0" gives " 0", trimmed to "0".
            selPart = Trim(Microsoft.VisualBasic.Right(nR, Len(nR) - P))
        End If
    End Function

    Private Sub LoadSmetaDef()
        QueryDT("SELECT * FROM DefList WHERE [ID_Def]=" + sDf + " AND [ID_Year]=" + sYr + " ORDER BY [_Name] ASC", DT_View, True)
    End Sub

    ''' <summary>
    ''' Uses sI, so it must only run after AfterSelect has set it.
    ''' </summary>
    Private Sub LoadSmetaProd()
        QueryDT("SELECT * FROM DefList WHERE [ID_Def]=" + sDf + " AND [ID_Year]=" + sYr + " AND [ID_Prod]=" + sI + " ORDER BY [_Name] ASC", DT_View, True)
    End Sub

    Private Sub LoadSmetaPart()
        QueryDT("SELECT * FROM DefList WHERE [ID_Def]=" + sDf + " AND [ID_Year]=" + sYr + " AND [ID_Prod]=" + sI + " AND [ID_Part]=" + sD + " ORDER BY [_Name] ASC", DT_View, True)
    End Sub


    Public Sub SetDGVView()

        dgvDef.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' Columns are addressed by position, so DefList must return at least 17 columns in this
        ' order; only 5, 8, 9, 10 and 11 stay visible.
        dgvDef.Columns(0).Visible = False
        dgvDef.Columns(1).Visible = False
        dgvDef.Columns(2).Visible = False
        dgvDef.Columns(3).Visible = False
        dgvDef.Columns(4).Visible = False

        dgvDef.Columns(5).HeaderText = "Артикул"
        dgvDef.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvDef.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        dgvDef.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable

        dgvDef.Columns(6).Visible = False
        dgvDef.Columns(7).Visible = False

        dgvDef.Columns(8).HeaderText = "Наименование"
        dgvDef.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvDef.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        dgvDef.Columns(8).SortMode = DataGridViewColumnSortMode.NotSortable

        dgvDef.Columns(9).HeaderText = "Ед.изм."
        dgvDef.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgvDef.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        dgvDef.Columns(9).SortMode = DataGridViewColumnSortMode.NotSortable

        dgvDef.Columns(10).HeaderText = "Количество"
        dgvDef.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvDef.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        dgvDef.Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable

        dgvDef.Columns(11).HeaderText = "Цена"
        ' "C" formats the price as currency in the current culture.
        dgvDef.Columns(11).DefaultCellStyle.Format = "C"
        dgvDef.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvDef.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        dgvDef.Columns(11).SortMode = DataGridViewColumnSortMode.NotSortable

        ' Hides the trailing columns so the grid shows only the five labelled above.
        dgvDef.Columns(12).Visible = False
        dgvDef.Columns(13).Visible = False
        dgvDef.Columns(14).Visible = False
        dgvDef.Columns(15).Visible = False
        dgvDef.Columns(16).Visible = False

    End Sub

End Class
