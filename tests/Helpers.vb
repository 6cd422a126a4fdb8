Imports System.IO
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

' The programs as the README starts them, their settings files, their database and their windows.
Module Helpers
    Public ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../.."))
    Public ReadOnly Bin As String = Path.Combine(Root, "bin")
    Public Const DataPath As String = "/usr/share/ProcessRunningMonitor"
    Public ReadOnly DBFile As String = Path.Combine(DataPath, "prmDatabase.prm")
    Public Const ServerKey As String = "Software\ProcessRunningMonitor\Server"
    Public Const ClientKey As String = "Software\ProcessRunningMonitor\Client"

    Function Start(ByVal Program As String) As Process
        Dim Info As New ProcessStartInfo("mono", Program & ".exe") With {.WorkingDirectory = Bin, .UseShellExecute = False}
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(Info)
    End Function

    ' WaitForExit returns at once under Mono for a program that is not the caller's own child, so
    ' EndAll waits until no named program is found.
    Sub EndAll(ParamArray Programs() As String)
        For Each Program In Programs
            For Each Running In Process.GetProcessesByName(Program)
                Running.Kill()
            Next
        Next
        Xunit.Assert.True(WaitUntil(Function() Programs.All(Function(Program) Process.GetProcessesByName(Program).Length = 0)))
    End Sub

    Function WaitUntil(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 20) As Boolean
        Dim Limit As DateTime = Now.AddSeconds(Seconds)
        Do Until Condition()
            If Now > Limit Then Return False
            Thread.Sleep(200)
        Loop
        Return True
    End Function

    ' Settings files with these lines only (an existing file, so no access-right message box).
    Sub ResetSettings(ByVal Key As String, ParamArray Lines() As String)
        Dim File As String = "/usr/share/" & Key.Replace("\", "/") & ".sreg"
        Directory.CreateDirectory(Path.GetDirectoryName(File))
        IO.File.WriteAllLines(File, {"[REG]"}.Concat(Lines))
    End Sub

    Function Setting(ByVal Key As String, ByVal Name As String) As String
        Return prmClientInit.RegAccess7.GetReg(Key, Name)
    End Function

    Sub FreshDatabase()
        Directory.CreateDirectory(DataPath)
        File.Delete(DBFile)
        Query(File.ReadAllText(Path.Combine(Root, "001_prmRetriever/src/prmDatabase.sql")))
    End Sub

    ' Every row of the query, its columns joined with "|".
    Function Query(ByVal Sql As String) As List(Of String)
        Dim Rows As New List(Of String)
        Using Connection As New SqliteConnection("Data Source=" & DBFile)
            Connection.Open()
            Using Command As New SqliteCommand(Sql, Connection), Reader As SqliteDataReader = Command.ExecuteReader()
                While Reader.Read()
                    Rows.Add(String.Join("|", Enumerable.Range(0, Reader.FieldCount).Select(Function(i) Reader.GetValue(i).ToString())))
                End While
            End Using
        End Using
        Return Rows
    End Function

    Function FreePort() As Integer
        Dim Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Listener.Start()
        FreePort = CType(Listener.LocalEndpoint, Net.IPEndPoint).Port
        Listener.Stop()
    End Function

    ' Sends one record as a client does and returns the server's answer.
    Function Send(ByVal Port As Integer, ByVal Record As String) As String
        Using Client As New Net.Sockets.TcpClient("127.0.0.1", Port)
            Return Send(Client, Record)
        End Using
    End Function

    Function Send(ByVal Client As Net.Sockets.TcpClient, ByVal Record As String) As String
        Dim Bytes() As Byte = Text.Encoding.UTF8.GetBytes(Record)
        Client.ReceiveTimeout = 10000
        Client.GetStream().Write(Bytes, 0, Bytes.Length)
        Dim Answer(99) As Byte
        Return Text.Encoding.UTF8.GetString(Answer, 0, Client.GetStream().Read(Answer, 0, Answer.Length))
    End Function

    ' prmRetriever started on a free port with a fresh database.
    Function StartRetriever() As Integer
        EndAll("prmRetriever", "prmOldDataCleanUp")
        FreshDatabase()
        Dim Port As Integer = FreePort()
        ResetSettings(ServerKey, "PortNo=" & Port)
        Start("prmRetriever")
        Xunit.Assert.True(WaitUntil(Function() Listening(Port)))
        Return Port
    End Function

    ' A socket in the LISTEN state (0A) on the port, in the kernel's tables (Mono's
    ' GetActiveTcpListeners lists sockets in every state).
    Function Listening(ByVal Port As Integer) As Boolean
        Return {"/proc/net/tcp", "/proc/net/tcp6"}.SelectMany(Function(Table) File.ReadAllLines(Table).Skip(1)).
            Select(Function(Line) Line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).
            Any(Function(Fields) Fields(1).EndsWith(":" & Port.ToString("X4")) AndAlso Fields(3) = "0A")
    End Function

    ' The X windows of the programs (forms, controls, message boxes), by their text, through xdotool.
    Function Windows() As Dictionary(Of String, String)
        Dim Found As New Dictionary(Of String, String)
        For Each Id In Run("search --name .").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Found(Run("getwindowname " & Id).Trim()) = Id
        Next
        Return Found
    End Function

    Function Click(ByVal Name As String) As Boolean
        WaitUntil(Function() Windows().ContainsKey(Name))
        Dim Id As String = Nothing
        Click = Windows().TryGetValue(Name, Id)
        If Click Then
            Run("mousemove --window " & Id & " 5 5 click 1")
            WaitUntil(Function() Not Windows().ContainsValue(Id), 3)
        End If
        Thread.Sleep(300)
    End Function

    ' Runs a handler of the program's own forms on the test thread while another thread answers
    ' its windows: clicks the named ones in order, and for "file=TITLE=PATH" types PATH into the
    ' file dialog TITLE.
    Sub Answered(ByVal Handler As Action, ParamArray Steps() As String)
        Dim Missed As New List(Of String)
        Dim Clicker As New Thread(Sub()
                                      For Each StepText In Steps
                                          Dim Parts() As String = StepText.Split("="c)
                                          If Parts(0) = "file" Then
                                              WaitUntil(Function() Windows().ContainsKey(Parts(1)))
                                              For Attempt As Integer = 1 To 5
                                                  ' Keys go to the window under the pointer.
                                                  Run("mousemove --window " & Windows()(Parts(1)) & " 10 10")
                                                  Thread.Sleep(1000)
                                                  Run("key End " & String.Join(" ", Enumerable.Repeat("BackSpace", 80)))
                                                  Run("type --delay 20 " & Parts(2))
                                                  Run("key Return")
                                                  If WaitUntil(Function() Not Windows().ContainsKey(Parts(1)), 4) Then Exit For
                                              Next
                                          ElseIf Not Click(StepText) Then
                                              Missed.Add(StepText)
                                          End If
                                      Next
                                  End Sub)
        Clicker.Start()
        Handler()
        Clicker.Join()
        Xunit.Assert.Empty(Missed)
    End Sub

    Sub TypeInto(ByVal Name As String, ByVal Text As String)
        Click(Name)
        Run("key End " & String.Join(" ", Enumerable.Repeat("BackSpace", 20)))
        If Text <> "" Then Run("type " & Text)
    End Sub

    Function Run(ByVal Arguments As String) As String
        Dim Info As New ProcessStartInfo("xdotool", Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Info.EnvironmentVariables("LANG") = "C.UTF-8"
        Using Tool As Process = Process.Start(Info)
            Run = Tool.StandardOutput.ReadToEnd()
            Tool.StandardError.ReadToEnd()
            Tool.WaitForExit()
        End Using
    End Function
End Module
