' Stand-in for Microsoft SQL Server Compact (System.Data.SqlServerCe) over SQLite (Mono.Data.Sqlite).
' The .sdf file is an SQLite base made from src/Schema.sql; only the members AlmeLia calls exist.
' The schema's triggers store bits as 1/0 and dates as yyyy-MM-dd, so Mono.Data.Sqlite hands values
' back typed by the declared column types. Here, each statement's text is adjusted where SQL Server
' Compact accepts what SQLite does not (see Rewrite), and NOCASE also folds Cyrillic case.
Imports System.Data
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Public Property ConnectionString As String = ""
        Friend Db As SqliteConnection
        ' Names of the base's bit columns, for comparisons with 'True'/'False'.
        Friend BitColumns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(NoCaseCollation))
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Db Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            ' Only the file is taken from the connection string; SQLite has no password.
            Dim given As New DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}
            Dim cs As New SqliteConnectionStringBuilder() With {.DataSource = CStr(given("Data Source")), .FailIfMissing = True}
            Dim c As New SqliteConnection(cs.ToString())
            Try
                c.Open()
                ' Reading the schema also fails at once on a file that is not an SQLite base.
                BitColumns.Clear()
                Using cmd As New SqliteCommand("SELECT DISTINCT p.name FROM sqlite_master m, pragma_table_info(m.name) p " &
                                               "WHERE m.type='table' AND lower(p.type)='bit'", c)
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            BitColumns.Add(r.GetString(0))
                        End While
                    End Using
                End Using
            Catch
                c.Dispose()
                Throw
            End Try
            Db = c
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
        End Sub
    End Class

    Public Class SqlCeCommand
        Friend ReadOnly Text As String
        Friend ReadOnly Conn As SqlCeConnection
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, connection As SqlCeConnection)
            Text = commandText
            Conn = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd = Prepare()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' The first column of the first row, Nothing when there is no row, DBNull for NULL.
        Public Function ExecuteScalar() As Object
            Using cmd = Prepare()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Friend Function Prepare() As SqliteCommand
            If Conn Is Nothing OrElse Conn.Db Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Dim cmd As New SqliteCommand(Rewrite(Text, Conn.BitColumns), Conn.Db)
            For Each p In Parameters.Items
                cmd.Parameters.AddWithValue(p.Key, p.Value)
            Next
            Return cmd
        End Function

        ' Outside string literals: a number glued to the next word gets a space ("=3UNION" →
        ' "=3 UNION"; SQLite rejects the glued form), and 'True'/'False' compared with a bit
        ' column becomes 1/0 (the schema stores bits as 1/0).
        Private Shared ReadOnly Tokens As New Regex(
            "(?<bit>(?<!\w)\[?(?<col>[A-Za-z_]\w*)\]?\s*(?:=|<>|!=)\s*)'(?<val>true|false)'(?!')" &
            "|'(?:[^']|'')*'" &
            "|(?<num>(?<![\w.])(?:\d+(?:\.\d+)?|\.\d+))(?![eE][+-]?\d)(?=[A-Za-z_])",
            RegexOptions.IgnoreCase)

        Friend Shared Function Rewrite(sql As String, bitColumns As HashSet(Of String)) As String
            Return Tokens.Replace(sql,
                Function(m As Match) As String
                    If m.Groups("num").Success Then Return m.Value & " "
                    If m.Groups("bit").Success AndAlso bitColumns.Contains(m.Groups("col").Value) Then
                        Return m.Groups("bit").Value & If(m.Groups("val").Value.ToLowerInvariant() = "true", "1", "0")
                    End If
                    Return m.Value
                End Function)
        End Function
    End Class

    Public Class SqlCeParameterCollection
        Friend ReadOnly Items As New List(Of KeyValuePair(Of String, Object))

        Public Sub AddWithValue(parameterName As String, value As Object)
            Items.Add(New KeyValuePair(Of String, Object)(parameterName, value))
        End Sub
    End Class

    Public Class SqlCeDataAdapter
        Private ReadOnly Command As SqlCeCommand

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As SqlCeCommand)
            Command = selectCommand
        End Sub

        ' Like any data adapter, opens a closed connection for the fill and closes it after.
        Public Function Fill(dataTable As DataTable) As Integer
            Dim wasClosed As Boolean = Command.Conn.State = ConnectionState.Closed
            If wasClosed Then Command.Conn.Open()
            Try
                Using cmd = Command.Prepare(), da As New SqliteDataAdapter(cmd)
                    Return da.Fill(dataTable)
                End Using
            Finally
                If wasClosed Then Command.Conn.Close()
            End Try
        End Function
    End Class

    ' Replaces SQLite's NOCASE (ASCII only) for this program's connections: case folds for any
    ' letter, so Cyrillic text compares and sorts without regard to case, and ё sorts beside е.
    ' ASCII order is unchanged.
    <SqliteFunction(Name:="NOCASE", Arguments:=2, FuncType:=FunctionType.Collation)>
    Friend Class NoCaseCollation
        Inherits SqliteFunction

        Public Overrides Function Compare(param1 As String, param2 As String) As Integer
            Dim a As String = param1.ToLowerInvariant(), b As String = param2.ToLowerInvariant()
            Dim r As Integer = String.CompareOrdinal(a.Replace("ё"c, "е"c), b.Replace("ё"c, "е"c))
            Return If(r <> 0, r, String.CompareOrdinal(a, b))
        End Function
    End Class

End Namespace
