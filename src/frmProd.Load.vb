' Fills the product tree, the group tree and the parameter list while Flag is held False, then
' reads the customer row matching sDf and sYr to show its K_Mat, K_Work and K_Exp values. When
' that row's _InWork is set, the part and product edit menus, the tree's context menu and the
' three grids are disabled. sDf and sYr must be set before the form loads, because the query runs
' only in Load. On Shown, saved settings restore the splitter positions and several grid column
' widths.
Partial Public Class frmProd
    Inherits System.Windows.Forms.Form

    Public Property sDf() As String
        Get
            Return _sDf
        End Get
        Set(ByVal value As String)
            _sDf = value
        End Set
    End Property

    Public Property sYr() As String
        Get
            Return _sYr
        End Get
        Set(ByVal value As String)
            _sYr = value
        End Set
    End Property


    Private Sub frmProd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Flag = False

        tvProdFill()
        GrpFillTree("k")
        FillcbPrm()
        Flag = True

        ' Val turns non-numeric text into a number, so "12abc" becomes 12 and empty text becomes
        ' 0. The row fields are read from Rows(0) only when QueryDT returns True.
        If QueryDT("SELECT * FROM Customer WHERE [ID_Def]=" & CStr(Val(sDf)) & " AND [ID_Year]=" & CStr(Val(sYr)), DT_Cust, True) Then
            tbKMat.Text = DT_Cust.Rows(0)("K_Mat")
            tbKWork.Text = DT_Cust.Rows(0)("K_Work")
            tbKExp.Text = DT_Cust.Rows(0)("K_Exp")
            If DT_Cust.Rows(0)("_InWork") Then

                m2Part_Add.Enabled = False
                m2Part_Copy.Enabled = False
                m2Part_Del.Enabled = False

                m2Prod_Add.Enabled = False
                m2Prod_Copy.Enabled = False
                m2Prod_Del.Enabled = False

                m2Prod_LoadPart.Enabled = False

                tvProduct.ContextMenuStrip = Nothing

                dgvPrm.Enabled = False

                dgvWorkMat.Enabled = False
                dgvDefKit.Enabled = False

            End If
            ' Windows' tree selects its first node when it takes the focus, before Shown; Mono's does not.
            tvProduct.SelectedNode = tvProduct.Nodes("Main")

        End If

    End Sub

    Private Sub frmProd_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        SplitContainer1.SplitterDistance = My.Settings.ProdSplitCont1
        SplitContainer2.SplitterDistance = My.Settings.ProdSplitCont2
        SplitContainer3.SplitterDistance = My.Settings.ProdSplitCont3
        SplitContainer4.SplitterDistance = My.Settings.ProdSplitCont4
        SplitContainer5.SplitterDistance = My.Settings.ProdSplitCont5

        dgvDefKit.Columns(3).Width = My.Settings.DefKitCol3
        dgvDefKit.Columns(4).Width = My.Settings.DefKitCol4
        dgvDefKit.Columns(5).Width = My.Settings.DefKitCol5
        dgvDefKit.Columns(6).Width = My.Settings.DefKitCol6

        ' The width is the third container's width less 104 pixels, so a 500-pixel container gives
        ' 396.
        dgvWorkMat.Columns(1).Width = SplitContainer3.Width - 104

        dgvPrm.Columns(2).Width = My.Settings.SetKitPrmCol5
        dgvPrm.Columns(3).Width = My.Settings.SetKitPrmCol6

    End Sub


End Class
