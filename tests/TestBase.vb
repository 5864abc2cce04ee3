' What the tests share: a new base made from src/Schema.sql as the README says, the program's
' connection pointed at it as frmMain does, and the program's modal dialogs answered.
Public Module TestBase

    Public ReadOnly Root As String = FindRoot()

    Private Function FindRoot() As String
        Dim d = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(d.FullName, "src", "Schema.sql"))
            d = d.Parent
        Loop
        Return d.FullName
    End Function

    ''' <summary>Base.ini, where the program reads its base's path at the start (/usr/share under Mono).</summary>
    Public ReadOnly Ini As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SOLVIBEX\AlmeLia\Base.ini"

    ''' <summary>Points Base.ini at a base, making its folder on a new machine.</summary>
    Public Sub WriteIni(base As String)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Ini.Replace("\", "/")))
        IO.File.WriteAllText(Ini, base & vbLf)
    End Sub

    ''' <summary>A new base file, made as the README says: sqlite3 file &lt; src/Schema.sql.</summary>
    Public Function NewBase() As String
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "almelia-" & Guid.NewGuid().ToString("N") & ".sdf")
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("sh", "-c ""sqlite3 '" & file & "' < '" & IO.Path.Combine(Root, "src", "Schema.sql") & "'""") With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
        Return file
    End Function

    ''' <summary>A new base, connected the way frmMain connects after its probe.</summary>
    Public Function UseNewBase() As String
        Dim file = NewBase()
        CN.Close()
        BaseName = file
        strConnect = "Data Source=" & file & "; password='<DB_PASSWORD>';Persist Security Info=True"
        CN.ConnectionString = strConnect
        sUser = "Admin"
        Return file
    End Function

    ''' <summary>
    ''' The program's main window (the default instance its forms take as parent) without children,
    ''' on a new base holding the given rows. The first call starts it as the program starts, from
    ''' Base.ini; later calls find it open and connected to the new base.
    ''' </summary>
    Public Function MainOn(ParamArray rows() As String) As frmMain
        Dim m = Global.AlmeLia.My.MyProject.Forms.frmMain
        For Each c In m.MdiChildren : c.Close() : Next
        Dim base = UseNewBase()
        For Each r In rows : QueryEdit(r, True) : Next
        If Not m.Visible Then
            Dim keep = If(IO.File.Exists(Ini), IO.File.ReadAllText(Ini), Nothing)
            WriteIni(base)
            m.Show()
            Application.DoEvents()
            If keep IsNot Nothing Then IO.File.WriteAllText(Ini, keep)
        End If
        Return m
    End Function

    Public Function Scalar(sql As String) As Object
        Dim r = QuerySclrStr(sql, True)
        Return r
    End Function

    Public Function Rows(sql As String) As DataTable
        Dim dt As New DataTable
        QueryDT(sql, dt, True)
        Return dt
    End Function

    ' The waiting messages, then the idle handlers, as the program's message loop runs them (Mono's
    ' DoEvents raises no Idle).
    Public Sub Pump()
        Application.DoEvents()
        Application.RaiseIdle(EventArgs.Empty)
    End Sub

End Module

''' <summary>
''' Answers the program's MsgBox, InputBox and file dialogs while a test runs: each dialog takes the
''' next answer (the text for an input box or file dialog, Nothing to cancel it; "Yes", "No", "OK"
''' for a message box). A message box with no answer left is closed with its first button. The
''' texts of the message boxes are kept in Messages.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Answers As New Queue(Of String)
    Private WithEvents Tick As New Windows.Forms.Timer With {.Interval = 100}

    Public Sub New(ParamArray answers() As String)
        For Each a In answers : Me.Answers.Enqueue(a) : Next
        ' Mono's file dialog starts on the desktop folder and refuses to open a file without it.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Tick.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs) Handles Tick.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible Then Continue For
            Dim all = Flatten(f)
            ' Mono's file dialogs take the file name in an editable ComboBox.
            Dim boxes = all.Where(Function(x) TypeOf x Is TextBox OrElse (TypeOf x Is ComboBox AndAlso CType(x, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).ToList()
            Dim buttons = all.OfType(Of Button)().ToList()
            If f.GetType().FullName.Contains("MessageBox") Then
                ' Mono's message box draws its text itself and keeps it in a private field.
                Messages.Add(CStr(Field(f, "msgbox_text")))
                buttons = CType(Field(f, "buttons"), Button()).Where(Function(x) x IsNot Nothing).ToList()
                Dim a = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
                ' Mono's buttons set the form's DialogResult when clicked; their own is None, their text the name.
                Dim b = buttons.FirstOrDefault(Function(x) a IsNot Nothing AndAlso (x.DialogResult.ToString() = a OrElse x.Text = a))
                If b Is Nothing Then b = buttons.First()
                b.PerformClick()
            ElseIf boxes.Count > 0 Then
                Dim a = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
                If a Is Nothing Then
                    f.DialogResult = DialogResult.Cancel
                Else
                    boxes.First().Text = a
                    f.DialogResult = DialogResult.OK
                    Dim ok = buttons.FirstOrDefault(Function(x) x.Text = "OK" OrElse x.Text = "&Open" OrElse x.Text = "Open")
                    If ok IsNot Nothing Then ok.PerformClick()
                End If
            End If
        Next
    End Sub

    Private Shared Function Field(f As Form, name As String) As Object
        Return f.GetType().GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
    End Function

    Private Shared Function Flatten(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each x As Control In c.Controls
            l.Add(x) : l.AddRange(Flatten(x))
        Next
        Return l
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Stop()
        Tick.Dispose()
    End Sub
End Class
