' Shared helpers for a WinForms program that works with one SQL Server Compact database file
' through the single connection CN. The query helpers run a statement on CN, open it when it is
' closed, close it after an error or when the caller passes ClosedCN = True, and report errors in
' a message box instead of throwing. Settings go to and from the Setting table for the user sUser,
' and saving also writes BaseName to an ini file. Option Compare Text makes every = and <> on
' strings here case-insensitive, including the checks in ExistArt, NewID and GetFlash.
Option Compare Text
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Module PublicModule
    Public BaseName As String = String.Empty
    ''' <summary>
    ''' Every query helper runs on this one connection, so a call with ClosedCN = False leaves it
    ''' open for the next call.
    ''' </summary>
    Public CN As New System.Data.SqlServerCe.SqlCeConnection
    Public DA As New System.Data.SqlServerCe.SqlCeDataAdapter
    Public CInf As Globalization.CultureInfo = New Globalization.CultureInfo("ru-RU")
    Public sUser As String
    ''' <summary>
    ''' SaveSet does nothing while this is Nothing.
    ''' </summary>
    Public strConnect As String
    Public InWork As Boolean = False
    ''' <summary>
    ''' Returns True and sets BaseName only when the user confirms a .sdf file; on cancel BaseName
    ''' keeps its earlier value.
    ''' </summary>
    Public Function SelectBase() As Boolean
        Dim DB As New OpenFileDialog()
        SelectBase = True
        DB.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        DB.Filter = "база SQL compact |*.sdf"
        DB.RestoreDirectory = True
        If DB.ShowDialog() = Windows.Forms.DialogResult.OK Then
            BaseName = DB.FileName
            SelectBase = True
        Else
            SelectBase = False
        End If
    End Function
    ''' <summary>
    ''' Month/day/year with no zero padding: month 3, day 5 gives "3/5/" followed by the year.
    ''' </summary>
    Public Function DateSQL(ByVal dt As DateTime) As String
        DateSQL = dt.Month & "/" & dt.Day & "/" & dt.Year
    End Function
    ''' <summary>
    ''' Builds an identifier for the single inserted USB drive from the serial part of its PnP
    ''' device ID plus its size in bytes, and returns an empty string after showing a message when
    ''' there are several removable disks, the device ID does not end in "&amp;0", or no disk drive
    ''' was found.
    ''' </summary>
    Public Function GetFlash() As String
        Dim PG As Boolean = True
        GetFlash = ""
        For I = 1 To My.Computer.FileSystem.Drives.Count - 1
            With My.Computer.FileSystem.Drives.Item(I)
                If .DriveType = IO.DriveType.Removable Then
                    Dim strComputer As String = "."
                    Dim Lit As String = "", Oc As UInt16
                    Dim objWMIService As Object = GetObject( _
                        "winmgmts:{impersonationLevel=Impersonate}!\\" & _
                        strComputer & "\root\cimv2")
                    Dim colDiskDrives As Object = objWMIService.ExecQuery( _
                        "SELECT * FROM Win32_LogicalDisk WHERE DriveType=2")
                    ' Counts every removable logical disk on the machine, not only the drive in
                    ' the current iteration.
                    If colDiskDrives.Count > 1 Then
                        MsgBox("Вставьте только один USB Flash накопитель")
                        Return ""
                    End If
                    For Each objDiskDrive In colDiskDrives
                        Dim colDiskPartitions As Object = objWMIService.ExecQuery( _
                            "ASSOCIATORS OF {Win32_LogicalDisk.DeviceID=" _
                            & """" & objDiskDrive.DeviceID & """" _
                            & "} WHERE AssocClass=Win32_LogicalDiskToPartition")
                        For Each objDiskPartition In colDiskPartitions
                            ' The second association goes from the partition to its physical disk
                            ' drive, whose PnPDeviceID and Size are read below.
                            Dim colLogicalDisks As Object = objWMIService.ExecQuery( _
                                "ASSOCIATORS OF {Win32_DiskPartition.DeviceID='" & _
                                objDiskPartition.DeviceID _
                                & "'} WHERE AssocClass=Win32_DiskDriveToDiskPartition")
                            For Each objLogicalDisk In colLogicalDisks
                                ' PG becomes False only once a physical drive is reached, so a
                                ' removable drive without partitions still ends in the "not found"
                                ' message.
                                PG = False
                                Lit = objLogicalDisk.PnPDeviceID
                                ' Takes the text after the last backslash: for
                                ' "USBSTOR\DISK\ABC123&0", Oc is 12 and Lit becomes "ABC123&0",
                                ' then "ABC123", then "ABC123" followed by the size digits.
                                Oc = InStrRev(Lit, "\", , CompareMethod.Text)
                                Lit = Right(Lit, Len(Lit) - Oc)
                                If Right(Lit, 2) <> "&0" Then
                                    MsgBox("SD карта не подходит для этих целей!")
                                    Return ""
                                End If
                                Lit = Left(Lit, Len(Lit) - 2)
                                Lit = Lit & objLogicalDisk.Size
                            Next
                        Next
                    Next
                    GetFlash = Lit
                End If
            End With
        Next
        If PG = True Then
            MsgBox("USB Flash накопители не найдены!")
            Return ""
        End If
    End Function
    Public Sub GetPrava(ByVal Pr As UInt16)

    End Sub
    Public Function NewVersion() As Boolean
        Dim client As New System.Net.WebClient()
        'прокси для скачки файлов не нужен - с ним файл дольше идёт
        client.Proxy = Nothing
        Dim sAppVer As String = My.Application.Info.Version.ToString
        Dim s2 As String
        Dim NW(3) As String, ST(3) As String
        ST = Split(s2, ".")
        NW = Split(sAppVer, ".")
        If Val(ST(0)) = Val(NW(0)) Then
            If Val(ST(1)) > Val(NW(1)) Then
                NewVersion = True
            ElseIf Val(ST(1)) = Val(NW(1)) Then
                If Val(ST(2)) > Val(NW(2)) Then
                    NewVersion = True
                ElseIf Val(ST(2)) = Val(NW(2)) Then
                    If Val(ST(3)) > Val(NW(3)) Then
                        NewVersion = True
                    Else
                        NewVersion = False
                    End If
                Else
                    NewVersion = False
                End If
            Else
                NewVersion = False
            End If
        Else
            NewVersion = False
        End If
    End Function
    ''' <summary>
    ''' The statement runs twice: once with ExecuteNonQuery so an error is caught and shown, then
    ''' again when the adapter fills DT. DT must already exist, because it is cleared and not
    ''' created.
    ''' </summary>
    Public Function QueryDT(ByVal strQuery As String, ByRef DT As DataTable, ByVal ClosedCN As Boolean) As Boolean
        QueryDT = True
        Dim sqlcmd As System.Data.SqlServerCe.SqlCeCommand = New System.Data.SqlServerCe.SqlCeCommand(strQuery, CN)
        Try
            If CN.State = ConnectionState.Closed Then
                CN.Open()
            End If
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            QueryDT = False
            CN.Close()
            ' The error number is placed directly before the message text.
            MsgBox(Err.Number & ex.Message, MsgBoxStyle.Critical)
        Finally
            If ClosedCN = True Then CN.Close()
        End Try
        ' The table is cleared and refilled after the Finally block, only when the command ran;
        ' after a failure it keeps its rows.
        If Not QueryDT Then Exit Function
        DT.Clear()
        DA = New System.Data.SqlServerCe.SqlCeDataAdapter(sqlcmd)
        ' Fill opens a closed connection for itself and closes it again, so the table is filled
        ' even after ClosedCN closed CN.
        DA.Fill(DT)
    End Function

    ''' <summary>
    ''' Returns False after showing the error; CN is closed on failure whatever ClosedCN says.
    ''' AddWithValue takes each parameter's type from its value.
    ''' </summary>
    Public Function QueryEdit(ByVal strQuery As String, ByVal ClosedCN As Boolean, ByVal ParamArray Values() As Object) As Boolean
        QueryEdit = True
        Dim sqlcmd As System.Data.SqlServerCe.SqlCeCommand
        sqlcmd = New System.Data.SqlServerCe.SqlCeCommand(strQuery, CN)
        ' Values go to the parameters @p0, @p1, ... of the statement, in that order.
        For I As Integer = 0 To Values.Length - 1
            sqlcmd.Parameters.AddWithValue("@p" & I, Values(I))
        Next
        Try
            If CN.State = ConnectionState.Closed Then
                CN.Open()
            End If
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            QueryEdit = False
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CN.Close()
        Finally
            If ClosedCN = True Then CN.Close()
        End Try
    End Function

    Public Function QuerySclrStr(ByVal strQuery As String, ByVal ClosedCN As Boolean) As String
        QuerySclrStr = ""
        Dim sqlcmd As System.Data.SqlServerCe.SqlCeCommand
        sqlcmd = New System.Data.SqlServerCe.SqlCeCommand(strQuery, CN)
        Try
            If CN.State = ConnectionState.Closed Then
                CN.Open()
            End If
            ' The scalar result is converted to text, so a number comes back as its string form.
            QuerySclrStr = sqlcmd.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CN.Close()
        Finally
            If ClosedCN = True Then CN.Close()
            ' Runs after errors too, so a missing row and a failed query both give "" and the
            ' caller cannot tell them apart.
            If IsNothing(QuerySclrStr) Then QuerySclrStr = ""
        End Try
    End Function

    Public Function QuerySclrVal(ByVal strQuery As String, ByVal ClosedCN As Boolean) As Double
        Dim sqlcmd As System.Data.SqlServerCe.SqlCeCommand
        Dim objResult As Object = Nothing
        sqlcmd = New System.Data.SqlServerCe.SqlCeCommand(strQuery, CN)
        Try
            If CN.State = ConnectionState.Closed Then
                CN.Open()
            End If
            objResult = sqlcmd.ExecuteScalar()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            CN.Close()
        Finally
            If ClosedCN = True Then CN.Close()
            ' A query that returns no row also gives Nothing, which ends as 0.
            If IsDBNull(objResult) Then objResult = 0
            ' After a failed query objResult is still Nothing, and CDbl turns it into 0, as it
            ' does for a DBNull result.
            QuerySclrVal = CDbl(objResult)
        End Try
    End Function

    ''' <summary>
    ''' Returns the smallest positive integer not found in the column, restarting the scan from the
    ''' first row whenever J is found: for 1, 3, 2 J goes 1→2→3→4 and "4" is returned; for 2, 3 it
    ''' returns "1".
    ''' </summary>
    Public Function NewID(ByRef DT As DataTable, ByVal NameColumn As String) As String
        Dim I As UInt16, J As UInt16
        If DT.Rows.Count > 0 Then
            J = 1
CH:         For I = 0 To DT.Rows.Count - 1
                If DT.Rows(I).Item(NameColumn) = J Then
                    J += 1
                    GoTo CH
                End If
            Next
        Else
            J = 1
        End If
        ' Str puts a leading space before a positive number, which Trim removes.
        NewID = Trim(Str(J))
    End Function
    ''' <summary>
    ''' True when the code exists as an article ID or as a kit ID; single quotes are doubled so they
    ''' stay inside the SQL literal, and CN is left open.
    ''' </summary>
    Public Function ExistArt(ByVal Art As String) As Boolean
        ExistArt = False
        Dim SafeArt As String = Replace(Art, "'", "''")
        If QuerySclrStr("SELECT [ID_Art] FROM Art WHERE [ID_Art]='" & SafeArt & "'", False) = Art Then ExistArt = True
        If QuerySclrStr("SELECT [ID_Kit] FROM Kit WHERE [ID_Kit]='" & SafeArt & "'", False) = Art Then ExistArt = True
    End Function
    Public Sub LoadSet()
        Dim DT As New DataTable
        If QueryDT("SELECT * FROM Setting WHERE [_User]='" & Replace(sUser, "'", "''") & "'", DT, True) Then
            If DT.Rows.Count <> 0 Then
                For I As UInt16 = 0 To DT.Rows.Count - 1
                    ' Sets the stored text as the DefaultValue of the setting with that name, not
                    ' as its current value.
                    My.Settings.Properties(DT.Rows(I).Item("_Name")).DefaultValue = DT.Rows(I).Item("_Val")
                Next
            End If
        End If
    End Sub
    Public Sub SaveSet()
        If IsNothing(strConnect) Then Exit Sub
        Dim SafeUser As String = Replace(sUser, "'", "''")
        ' All rows of the user are deleted first and then one row per setting is written; an error
        ' stops the loop and leaves only the rows inserted so far.
        If Not QueryEdit("DELETE FROM Setting WHERE [_User]='" & SafeUser & "'", True) Then Exit Sub
        ' Properties lists every setting; PropertyValues holds only those read in this session.
        Dim SPV As Configuration.SettingsProperty
        For Each SPV In My.Settings.Properties
            ' Each value is stored as text through CStr, and each insert closes CN because
            ' ClosedCN is True.
            If Not QueryEdit("INSERT INTO Setting ([_User], [_Name], [_Val]) VALUES ('" & SafeUser & "', '" & Replace(SPV.Name, "'", "''") & "', '" & Replace(CStr(My.Settings(SPV.Name)), "'", "''") & "')", True) Then Exit Sub
        Next
        CN.Close()
        ' Base.ini is written where frmMain reads it at the start.
        Dim imi As New IO.StreamWriter(Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\SOLVIBEX\AlmeLia\Base.ini")
        imi.WriteLine(BaseName)
        imi.Close()
    End Sub
End Module
