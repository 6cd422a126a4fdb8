' Stand-in for System.Data.OleDb with the Jet engine (Provider=Microsoft.Jet.OLEDB.4.0), which
' Mono can't provide: the same class names, with only the members that the programs call, handing
' the work on to SQLite through Mono.Data.Sqlite. The database file is the one the connection
' string's Data Source names; the provider and the password are not used. As Jet does, an open
' connection holds its file in shared use (flock LOCK_SH through libc), so the preloaded
' stubs/prmWin32.c refuses to overwrite it meanwhile, and Open waits while the file is overwritten.
Imports System.Globalization
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String = ""
        Friend Connection As SqliteConnection
        Private Held As FileStream

        <DllImport("libc", SetLastError:=True)>
        Private Shared Function flock(ByVal Descriptor As Integer, ByVal Operation As Integer) As Integer
        End Function

        ' Like Jet, a missing database file is an error: no database is created here.
        Public Sub Open()
            Dim DBFile As String = DataSource(ConnectionString)
            If Not File.Exists(DBFile) Then
                Throw New FileNotFoundException("Could not find file '" & DBFile & "'.")
            End If
            Held = New FileStream(DBFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Const LOCK_SH As Integer = 1, EINTR As Integer = 4
            Do While flock(Held.SafeFileHandle.DangerousGetHandle().ToInt32(), LOCK_SH) <> 0 AndAlso Marshal.GetLastWin32Error() = EINTR
            Loop
            Connection = New SqliteConnection("Data Source=" & DBFile & ";Version=3")
            Connection.Open()
            ' The server programs and the console share the file: wait on a lock instead of failing.
            Using Pragma As New SqliteCommand("PRAGMA busy_timeout = 30000", Connection)
                Pragma.ExecuteNonQuery()
            End Using
        End Sub

        ' The file that a connection string's Data Source names, with '\' mapped to '/'.
        Friend Shared Function DataSource(ByVal Connection As String) As String
            Return Regex.Match(Connection, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim().Replace("\", "/")
        End Function

        Public Sub Close()
            If Connection IsNot Nothing Then
                Connection.Close()
                Connection = Nothing
            End If
            If Held IsNot Nothing Then
                Held.Close()
                Held = Nothing
            End If
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly Command As SqliteCommand

        Public Sub New(ByVal SqlText As String, ByVal Connection As OleDbConnection)
            Command = New SqliteCommand(JetToSqlite(SqlText), Connection.Connection)
        End Sub

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return New OleDbParameterCollection(Command)
            End Get
        End Property

        Public Function ExecuteScalar() As Object
            Return Command.ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader())
        End Function

        ' Jet's date literals become SQLite's text dates: #date# and a quoted text that the current
        ' culture reads exactly as a general date (with or without its time).
        Friend Shared Function JetToSqlite(ByVal SqlText As String) As String
            SqlText = Regex.Replace(SqlText, "#([^#']+)#",
                Function(m) "'" & SqliteDate(DateTime.Parse(m.Groups(1).Value)) & "'")
            Dim Culture As DateTimeFormatInfo = DateTimeFormatInfo.CurrentInfo
            Dim Formats() As String = {Culture.ShortDatePattern & " " & Culture.LongTimePattern, Culture.ShortDatePattern}
            Return Regex.Replace(SqlText, "'((?:[^']|'')*)'",
                Function(m)
                    Dim Value As DateTime
                    If DateTime.TryParseExact(m.Groups(1).Value, Formats, Culture, DateTimeStyles.None, Value) Then
                        Return "'" & SqliteDate(Value) & "'"
                    End If
                    Return m.Value
                End Function)
        End Function

        Friend Shared Function SqliteDate(ByVal Value As DateTime) As String
            Return Value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function
    End Class

    ' Values for the ? placeholders, in order.
    Public Class OleDbParameterCollection
        Private ReadOnly Command As SqliteCommand

        Friend Sub New(ByVal Command As SqliteCommand)
            Me.Command = Command
        End Sub

        Public Sub AddWithValue(ByVal Name As String, ByVal Value As Object)
            If TypeOf Value Is DateTime Then Value = OleDbCommand.SqliteDate(CDate(Value))
            Command.Parameters.Add(New SqliteParameter With {.Value = Value})
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal Reader As SqliteDataReader)
            Me.Reader = Reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Function GetString(ByVal Ordinal As Integer) As String
            Return Reader.GetString(Ordinal)
        End Function

        Public Function GetInt32(ByVal Ordinal As Integer) As Integer
            Return Reader.GetInt32(Ordinal)
        End Function

        Public Function GetDateTime(ByVal Ordinal As Integer) As DateTime
            Return Reader.GetDateTime(Ordinal)
        End Function

        Public Function GetBoolean(ByVal Ordinal As Integer) As Boolean
            Return Reader.GetBoolean(Ordinal)
        End Function

        Public Function IsDBNull(ByVal Ordinal As Integer) As Boolean
            Return Reader.IsDBNull(Ordinal)
        End Function
    End Class
End Namespace
