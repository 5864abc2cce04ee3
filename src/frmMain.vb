' Main MDI window that finds the database, checks that it can be reached and opens the working
' windows as children. At load it reads the database path from the first line of Base.ini in the
' all-users application data folder. If that file is missing or empty, or the path in it does not
' exist, it asks the user to pick a base and writes the choice back to the file. It then points
' the shared connection CN at that path and runs a one-value query against Company row ID 1. A
' non-Nothing result sets flgBase, enables the menus and calls LoadSet, and FormClosing then calls
' SaveSet only if flgBase is set. Option Compare Text makes every caption comparison below
' case-insensitive.
Option Compare Text

Imports System.IO
Imports System.IO.Path
Imports System.Data.SqlServerCe

Public Class frmMain

    Private m_ChildFormNumber As Integer
    ''' <summary>
    ''' Becomes True once a connection probe returns a value, and is never set back to False in this
    ''' class. FormClosing uses it to decide whether SaveSet runs.
    ''' </summary>
    Dim flgBase As Boolean = False
    ''' <summary>
    ''' qSQL, Rez and strQuery are shared by the two probe routines, the load handler and the base
    ''' switch. Rez holds the scalar from the last successful probe; Nothing means the query found
    ''' no row.
    ''' </summary>
    Private qSQL As SqlCeCommand
    Private Rez As String
    Private strQuery As String = ""

    ''' <summary>
    ''' Runs three checks in sequence: settings file present, path line present, database file
    ''' present. Each failed check prompts through SelectBase and rewrites Base.ini, so a later
    ''' check tests the path just chosen. A cancel at any prompt ends the handler with the menus
    ''' left as they were.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim sver As String

        sver = My.Application.Info.Version.ToString

        StatusLabelVersion.Text = sver

        WindowState = FormWindowState.Maximized

        Dim sPath As String
        ' Built from the all-users application data folder, so every Windows account on the
        ' machine shares one saved database path.
        sPath = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\SOLVIBEX\AlmeLia\Base.ini"

        If File.Exists(sPath) Then
            Dim objReader As New System.IO.StreamReader(sPath)
            ' Only the first line is read. For an empty file ReadLine returns Nothing, which the
            ' IsNothing check below then catches.
            BaseName = objReader.ReadLine
            objReader.Close()
        Else
            ' Needed because File.CreateText further down does not create missing folders. The
            ' call does nothing if the folder already exists.
            Directory.CreateDirectory(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\SOLVIBEX\AlmeLia")
            MsgBox("Не подключена база данных!", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
            ' If SelectBase returns False, no connection string is built, flgBase stays False, and
            ' SaveSet is skipped on closing.
            If Not SelectBase() Then Exit Sub
            Dim sw As StreamWriter = File.CreateText(sPath)
            sw.WriteLine(BaseName)
            sw.Close()
        End If

        If IsNothing(BaseName) Then
            MsgBox("Не подключена база данных!", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
            If Not SelectBase() Then Exit Sub
            ' File.CreateText overwrites Base.ini, so the newly chosen path replaces the empty
            ' one.
            Dim sw As StreamWriter = File.CreateText(sPath)
            sw.WriteLine(BaseName)
            sw.Close()
        End If

        ' Also applies to a path the user just picked above. A saved path to a deleted database
        ' file is caught here.
        If Not File.Exists(BaseName) Then
            MsgBox("База данных не найдена!", MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
            If Not SelectBase() Then Exit Sub
            Dim sw As StreamWriter = File.CreateText(sPath)
            sw.WriteLine(BaseName)
            sw.Close()
        End If

        strConnect = "Data Source=" & BaseName & "; password='<DB_PASSWORD>';Persist Security Info=True"
        CN.ConnectionString = strConnect

        'Проверяем подключение к базе данных
        strQuery = "SELECT [_Name] FROM Company WHERE [ID]=1"
        qSQL = New SqlCeCommand(strQuery, CN)

        ' The connection is opened only for the probe, and Finally closes it even after an error,
        ' so CN stays closed between uses. An error is shown but not rethrown, so the code
        ' continues to the Rez check.
        Try
            If CN.State = ConnectionState.Closed Then
                CN.Open()
            End If

            Rez = qSQL.ExecuteScalar

        Catch ex As System.Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            CN.Close()
        End Try


        ' The result decides whether the catalog, estimate and import/export menus become usable.
        ' These lines only set items to enabled and never disable them.
        If Not IsNothing(Rez) Then

            flgBase = True

            StatusLabelBase.Text = BaseName
            sUser = "Admin"

            m2File_ExportArtExcel.Enabled = True
            m2File_ImportArt.Enabled = True

            m2Smeta_List.Enabled = True

            m2Catalog_Mat.Enabled = True
            m2Catalog_Work.Enabled = True
            m2Catalog_Exp.Enabled = True
            m2Catalog_Comp.Enabled = True
            m2Catalog_Kit.Enabled = True
            m2Catalog_Param.Enabled = True
            m2Catalog_Limit.Enabled = True
            m2Catalog_Tpl.Enabled = True
            m2Catalog_UnitExp.Enabled = True
            m2Catalog_UnitMat.Enabled = True
            m2Catalog_UnitWork.Enabled = True
            m2Catalog_UnitComp.Enabled = True

            ' Called only after a successful probe. This keeps it in step with the flgBase check
            ' that guards SaveSet on closing.
            LoadSet()

        End If

    End Sub

    ''' <summary>
    ''' Saves settings only if a database was connected in this session, through either load or base
    ''' switch.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If flgBase Then SaveSet()

    End Sub

    ''' <summary>
    ''' Under Mono a modal box (MsgBox, InputBox, a dialog) disables the open forms and enables them
    ''' again when it closes, yet gives the focus back to none, and a click then gives it to none
    ''' either, so a child's handlers that need ContainsFocus stop. The active child's last active
    ''' control takes it back once the children are enabled too. Windows leaves Enabled as it is
    ''' around a modal box, so this does not run there.
    ''' </summary>
    Private Sub frmMain_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' Does nothing when there is no active child or the child has no active control.
        If Enabled Then BeginInvoke(New MethodInvoker(Sub() If Not IsNothing(ActiveMdiChild) AndAlso Not IsNothing(ActiveMdiChild.ActiveControl) Then ActiveMdiChild.ActiveControl.Focus()))
    End Sub

    ''' <summary>
    ''' Switches to another database. The current path and connection string are saved first, so
    ''' either failure path can put them back and leave the previous base usable.
    ''' </summary>
    Private Sub mFile_SelectBase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mFile_SelectBase.Click

        Dim tmpStrConnect As String = strConnect
        Dim tmpBaseName As String = BaseName

        ' Children are closed before the prompt, so none keeps working against the old base. Even
        ' a cancelled selection leaves them closed. MdiChildren returns an array, so closing forms
        ' during the loop is allowed.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next

        If Not SelectBase() Then Exit Sub

        strConnect = "Data Source=" & BaseName & "; password='<DB_PASSWORD>';Persist Security Info=True"
        CN.ConnectionString = strConnect

        'Проверяем подключение к базе данных
        strQuery = "SELECT [_Name] FROM Company WHERE [ID]=1"
        qSQL = New SqlCeCommand(strQuery, CN)

        Try
            If CN.State = ConnectionState.Closed Then
                CN.Open()
            End If

            Rez = qSQL.ExecuteScalar
        Catch ex As Exception

            ' Exit Sub inside Catch still runs Finally, so CN.Close is called a second time.
            ' Closing an already closed connection has no further effect.
            MsgBox("Ошибка подключения!", MsgBoxStyle.Critical)

            CN.Close()
            strConnect = tmpStrConnect
            CN.ConnectionString = strConnect
            BaseName = tmpBaseName
            Exit Sub
        Finally
            CN.Close()
        End Try

        ' Same enabling steps as in the load handler, so the menus look the same whichever way a
        ' base was connected.
        If Not IsNothing(Rez) Then
            flgBase = True
            StatusLabelBase.Text = BaseName
            sUser = "Admin"

            m2File_ExportArtExcel.Enabled = True
            m2File_ImportArt.Enabled = True

            m2Smeta_List.Enabled = True

            m2Catalog_Mat.Enabled = True
            m2Catalog_Work.Enabled = True
            m2Catalog_Exp.Enabled = True
            m2Catalog_Comp.Enabled = True
            m2Catalog_Kit.Enabled = True
            m2Catalog_Param.Enabled = True
            m2Catalog_Limit.Enabled = True
            m2Catalog_Tpl.Enabled = True
            m2Catalog_UnitExp.Enabled = True
            m2Catalog_UnitMat.Enabled = True
            m2Catalog_UnitWork.Enabled = True
            m2Catalog_UnitComp.Enabled = True

            LoadSet()
        Else
            ' Reached when the probe ran without error but returned Nothing, for example when
            ' Company has no row with ID 1. The previous base and connection string are restored.
            MsgBox("Ошибка подключения!", MsgBoxStyle.Critical)
            strConnect = tmpStrConnect
            CN.ConnectionString = strConnect
            BaseName = tmpBaseName
        End If

    End Sub

    Private Sub m2File_ExportArtExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2File_ExportArtExcel.Click
        ExportArtExcel()
    End Sub

    Private Sub m3File_ImpArtNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m3File_ImpArtNew.Click
        ImportArtExcelNew()
    End Sub

    Private Sub m3File_ImportMatAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m3File_ImportMatAdd.Click
        ImportArtExcelAdd()
    End Sub

    Private Sub m3File_ImportMatRepl_Click(sender As Object, e As EventArgs) Handles m3File_ImportMatRepl.Click
        ImportArtExcelRepl()
    End Sub

    Private Sub m2File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2File_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only one estimate-list window can be open. An existing child with this exact caption is
    ''' brought forward instead of opening another, and the first match wins.
    ''' </summary>
    Private Sub m2Smeta_List_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Smeta_List.Click
        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If ChildForm.Text = "Список смет" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmListSmet
            frmNew.MdiParent = Me
            frmNew.Show()
            ' Maximized after Show, so it fills the MDI client area once it has been laid out as a
            ' child.
            frmNew.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Any child whose caption starts with the 10-character catalog prefix is closed first, so only
    ''' one frmSetArt is open at a time. For example, "Справочник работ" gives Left(…,10) =
    ''' "Справочник" and is closed.
    ''' </summary>
    Private Sub m2Catalog_Mat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Mat.Click

        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 10) = "Справочник" Then ChildForm.Close()
        Next

        Dim frmNew As New frmSetArt
        frmNew.MdiParent = Me
        ' Tip tells frmSetArt which kind of item to show. This handler passes "m", and the
        ' handlers below pass "e", "w" and "c".
        frmNew.Tip = "m"
        frmNew.Show()
        frmNew.WindowState = FormWindowState.Maximized
        ' Set after Show, so this caption (with the prefix) is what the prefix check above matches
        ' on the next catalog click.
        frmNew.Text = "Справочник материалов"

    End Sub

    ''' <summary>
    ''' Same pattern as the materials catalog, with Tip "e".
    ''' </summary>
    Private Sub m2Catalog_Exp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Exp.Click

        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 10) = "Справочник" Then ChildForm.Close()
        Next

        Dim frmNew As New frmSetArt
        frmNew.MdiParent = Me
        frmNew.Tip = "e"
        frmNew.Show()
        frmNew.WindowState = FormWindowState.Maximized
        frmNew.Text = "Справочник затрат"

    End Sub

    ''' <summary>
    ''' Same pattern, with Tip "w".
    ''' </summary>
    Private Sub m2Catalog_Work_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Work.Click

        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 10) = "Справочник" Then ChildForm.Close()
        Next

        Dim frmNew As New frmSetArt
        frmNew.MdiParent = Me
        frmNew.Tip = "w"
        frmNew.Show()
        frmNew.WindowState = FormWindowState.Maximized
        frmNew.Text = "Справочник работ"

    End Sub

    ''' <summary>
    ''' Same pattern, with Tip "c".
    ''' </summary>
    Private Sub m2Catalog_Comp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Comp.Click

        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 10) = "Справочник" Then ChildForm.Close()
        Next

        Dim frmNew As New frmSetArt
        frmNew.MdiParent = Me
        frmNew.Tip = "c"
        frmNew.Show()
        frmNew.WindowState = FormWindowState.Maximized
        frmNew.Text = "Справочник комплектующих"

    End Sub

    ''' <summary>
    ''' Matched by exact caption, which this handler never sets, so the check depends on frmKit
    ''' giving itself that caption.
    ''' </summary>
    Private Sub m2Catalog_Kit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Kit.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If ChildForm.Text = "Наборы" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmKit
            frmNew.MdiParent = Me
            frmNew.Show()
            frmNew.WindowState = FormWindowState.Maximized
        End If

    End Sub

    ''' <summary>
    ''' Single instance matched by exact caption, which frmSetTpl must set itself.
    ''' </summary>
    Private Sub m2Catalog_Tpl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Tpl.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If ChildForm.Text = "Шаблоны" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmSetTpl
            frmNew.MdiParent = Me
            frmNew.Show()
            frmNew.WindowState = FormWindowState.Maximized
        End If


    End Sub

    ''' <summary>
    ''' All four unit handlers match on the same 17-character prefix, so only one unit window exists
    ''' for all kinds. For example, with the materials units open, clicking work units just
    ''' activates the materials window and Tip is not changed.
    ''' </summary>
    Private Sub m2Catalog_UnitMat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_UnitMat.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 17) = "Единицы измерения" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmSetUnitArt
            frmNew.MdiParent = Me
            ' Tip is set before Show, unlike the catalog forms, so it is already assigned when the
            ' form loads.
            frmNew.Tip = "m"
            frmNew.Show()
        End If

    End Sub

    ''' <summary>
    ''' Same as the materials units, with Tip "w". An open unit window of another kind is reused as
    ''' it stands.
    ''' </summary>
    Private Sub m2Catalog_UnitWork_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_UnitWork.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 17) = "Единицы измерения" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmSetUnitArt
            frmNew.MdiParent = Me
            frmNew.Tip = "w"
            frmNew.Show()
        End If

    End Sub

    ''' <summary>
    ''' Same as the materials units, with Tip "e".
    ''' </summary>
    Private Sub m2Catalog_UnitExp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_UnitExp.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 17) = "Единицы измерения" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmSetUnitArt
            frmNew.MdiParent = Me
            frmNew.Tip = "e"
            frmNew.Show()
        End If

    End Sub

    ''' <summary>
    ''' Same as the materials units, with Tip "c".
    ''' </summary>
    Private Sub m2Catalog_UnitComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_UnitComp.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 17) = "Единицы измерения" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmSetUnitArt
            frmNew.MdiParent = Me
            frmNew.Tip = "c"
            frmNew.Show()
        End If

    End Sub

    ''' <summary>
    ''' Reuses any child whose caption starts with the five-letter limit prefix. This allows the
    ''' caption to carry extra text after the prefix.
    ''' </summary>
    Private Sub m2Catalog_Limit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Limit.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If Microsoft.VisualBasic.Left(ChildForm.Text, 5) = "Лимит" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmSetLim
            frmNew.MdiParent = Me
            frmNew.Show()
        End If

    End Sub


    ''' <summary>
    ''' Single instance matched by exact caption, which frmSetParam must set itself.
    ''' </summary>
    Private Sub m2Catalog_Param_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Catalog_Param.Click

        Dim flgOpen As Boolean = True
        For Each ChildForm As Form In Me.MdiChildren
            If ChildForm.Text = "Настройка параметров" Then
                ChildForm.Activate()
                flgOpen = False
                Exit For
            End If
        Next
        If flgOpen Then
            Dim frmNew As New frmSetParam
            frmNew.MdiParent = Me
            frmNew.Show()
        End If

    End Sub

    Private Sub m2View_ToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2View_ToolBar.Click
        ' Visibility follows the menu item's Checked value as it stands when Click runs.
        Me.ToolStrip.Visible = Me.m2View_ToolBar.Checked
    End Sub

    Private Sub m2View_StatusBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2View_StatusBar.Click
        Me.StatusStrip.Visible = Me.m2View_StatusBar.Checked
    End Sub

    Private Sub m2Win_Cascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Win_Cascade.Click
        ' Applies only to MDI children. The main window itself is not moved.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub m2Win_TileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Win_TileVertical.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub m2Win_TileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Win_TileHorizontal.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub m2Win_CloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Win_CloseAll.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub m2Help_Contents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Help_Contents.Click
        ' Opens the help page with the shell's default handler for the address.
        System.Diagnostics.Process.Start("http://help.example/programmy/almelia")
    End Sub

    Private Sub m2Help_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m2Help_About.Click
        ' A new modeless instance is made for each click, so several about boxes can be open at
        ' once.
        Dim AboutBox As New AboutBox
        AboutBox.Show()
    End Sub

End Class
