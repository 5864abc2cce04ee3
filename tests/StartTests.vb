' The start: frmMain reads Base.ini, probes the base, enables the menus and loads the user's
' settings; Файл → Выход saves them and the base's path.
<Collection("forms")>
Public Class StartTests

    ''' <summary>
    ''' Points Base.ini at the given base and shows a new main window, which reads the ini and
    ''' probes the base as it loads.
    ''' </summary>
    Friend Shared Function Start(base As String, dlg As Dialogs) As frmMain
        WriteIni(base)
        Dim f As New frmMain
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub GoodBaseEnablesMenusAndSettingsComeBack()
        Dim base = NewBase()
        Dim keep = If(IO.File.Exists(Ini), IO.File.ReadAllText(Ini), Nothing)
        Try
            Using sq As New Diagnostics.Process
                ' The settings are put straight into the base before any window starts, so only
                ' the start can bring them into the program. "92,5" is kept as text.
                sq.StartInfo = New Diagnostics.ProcessStartInfo("sqlite3", base & " ""INSERT INTO Setting VALUES ('Admin','SetUnitCol2','123'),('Admin','FilterListSmetMy','True'),('Admin','KursDollar','92,5')""") With {.UseShellExecute = False}
                sq.Start() : sq.WaitForExit()
            End Using
            Using dlg As New Dialogs()
                ' A session that opens no window and reads no setting (a new process has read none).
                Global.AlmeLia.My.MySettings.Default.Reload()
                Dim f = Start(base, dlg)
                Assert.Empty(dlg.Messages)
                Assert.True(f.m2Smeta_List.Enabled)
                Assert.True(f.m2Catalog_Kit.Enabled)
                Assert.Equal(base, f.StatusLabelBase.Text)
                ' Deleting the ini makes the check after Exit prove that Exit writes the base's
                ' path back.
                IO.File.Delete(Ini)
                f.m2File_Exit.PerformClick()
                Application.DoEvents()
                Assert.Equal("123|True|92,5", String.Join("|", {"SetUnitCol2", "FilterListSmetMy", "KursDollar"}.Select(Function(n) Scalar("SELECT [_Val] FROM Setting WHERE [_User]='Admin' AND [_Name]='" & n & "'"))))
                ' The base's path is the first line of the ini.
                Assert.Equal(base, IO.File.ReadAllLines(Ini)(0))
                ' Started again, the program uses them.
                Global.AlmeLia.My.MySettings.Default.Reload()
                f = Start(base, dlg)
                With Global.AlmeLia.My.MySettings.Default
                    Assert.Equal("123|True|92,5", String.Join("|", .SetUnitCol2, .FilterListSmetMy, .KursDollar))
                End With
                f.Close()
                Assert.Empty(dlg.Messages)
            End Using
        Finally
            If keep IsNot Nothing Then IO.File.WriteAllText(Ini, keep)
        End Try
    End Sub

    <Fact>
    Public Sub FileThatIsNotABaseLeavesMenusOff()
        Dim bad = IO.Path.GetTempFileName()
        ' An existing file whose content is not a SQLite base gives one message, and the menus
        ' stay off.
        IO.File.WriteAllText(bad, "not a base")
        Dim keep = If(IO.File.Exists(Ini), IO.File.ReadAllText(Ini), Nothing)
        Try
            Using dlg As New Dialogs()
                Dim f = Start(bad, dlg)
                Assert.Single(dlg.Messages)
                Assert.False(f.m2Smeta_List.Enabled)
                Assert.False(f.m2Catalog_Mat.Enabled)
                f.Close()
            End Using
        Finally
            ' The ini is restored even when an assertion fails.
            If keep IsNot Nothing Then IO.File.WriteAllText(Ini, keep)
        End Try
    End Sub

End Class
