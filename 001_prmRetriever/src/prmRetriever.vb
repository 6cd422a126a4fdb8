Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl

Module prmRetriever
    ''' <summary>
    ''' Only a hand-off: each accepted socket is passed to its own receive thread at once, so the
    ''' next accept can overwrite this field.
    ''' </summary>
    Private mySock As Socket                            'クライアントとの通信用ソケット
    Private tcpL As TcpListener
    Private tMain As Thread                            'スレッドオブジェクトを宣言
    ''' <summary>
    ''' Serialises changes to ProceedCounter and ProceedFlag, and also every DBStore call, so only
    ''' one database write runs at a time.
    ''' </summary>
    Dim Receivemtx As Mutex = New Mutex

    Sub main()
        ' GetProcessesByName includes this process, so UBound is 0 only when exactly one copy
        ' runs. Any other count ends the program at once.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) <> 0 Then End

        SetReg(RegKey, "LatestKickTime", Format(Now, ""))
        NetParamGet()
        ApPath = Application.StartupPath
        DBPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor"
        DBFullPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor\prmDatabase." + Ext
        DBName = "prmDatabase"
        EndFlag = False
        ProceedFlag = False
        ProceedCounter = 0
        ExceptCnt = 0
        ExceptTxt = ""
        ' The exclusion list is loaded only here at startup. When the file is absent the count
        ' stays 0 and no process is excluded.
        ExceptTxt = DBPath + "\ExceptTxt"
        If File.Exists(ExceptTxt) = True Then
            MakeExceptNameTbl()
        End If

        Dim ApFullPath As String
        Dim NowProcessID As Integer
        ApFullPath = IO.Path.Combine(ServerData.ApPath, "prmOldDataCleanUp.exe")
        ' Starts the clean-up executable from the program folder unless a process with that name
        ' already runs.
        ProcessFork(True, ApFullPath, "prmOldDataCleanUp.exe")

        tcpL = New TcpListener(Port)
        tcpL.Start()
        ' The accept thread is a foreground thread, so the process lives on until the explicit End
        ' below.
        tMain = New Thread(AddressOf waitConnect)
        tMain.Start()
        'データベース古いデータの削除用プロセス監視スレッド
        Dim BgThread As Thread
        BgThread = New Thread(AddressOf OldDataCleanUpWatchThread)
        BgThread.IsBackground = True
        BgThread.Start()

        'End要求により、終了処理を行う
        Do
            ' Polls the settings file every 3 seconds. A value of 1 under Endrequest starts
            ' shutdown.
            If GetReg(RegKey, Endrequest) = "1" Then
                ' EndFlag is set first, so new connections are closed and new Receive calls do
                ' nothing. The request is then reset to 0 so the next start does not end at once.
                EndFlag = True
                SetReg(RegKey, Endrequest, "0")
                SetReg(RegKey, RegCleanUpEndRequest, "1")
                Do
                    ' Checks every second until no Receive is in progress and the clean-up process
                    ' no longer reports 1 as working. Only then is a still-running clean-up
                    ' process killed.
                    If EndFlag = True And ProceedFlag = False And GetReg(RegKey, RegCleanUpworking) <> "1" Then
                        If ProcessAliveCheck("prmOldDataCleanUp.exe", "prmOldDataCleanUp.exe".Length, NowProcessID) = True Then
                            With Process.GetProcessById(NowProcessID)
                                .Kill()
                                .WaitForExit()
                            End With
                        End If
                        SetReg(RegKey, RegCleanUpEndRequest, "0")
                        ' The accept thread is aborted and the listener stopped before End
                        ' terminates the process.
                        tMain.Abort()
                        tcpL.Stop()
                        End
                    End If
                    Thread.Sleep(1000)
                Loop
            End If
            Thread.Sleep(3000)
        Loop

    End Sub

    Private Sub waitConnect()
        Do
            mySock = tcpL.AcceptSocket()       'クライアントからの接続を待機する
            ' Once shutdown has begun, accepted connections are closed at once without a reply.
            If mySock.Connected AndAlso EndFlag = False Then
                '受信処理を行うスレッドを作成
                Dim Retrieverthread As New Thread( _
                    AddressOf Receive)
                Retrieverthread.IsBackground = True
                Retrieverthread.Start(mySock)     'スレッドの開始
            Else
                mySock.Close()
            End If
        Loop
    End Sub

    Private Sub Receive(ByVal Sock As Socket)
        Dim ClosedFlag As Boolean = False
        Dim myNet As New NetworkStream(Sock, True)                  'クライアントとの通信用ストリームを作成（閉じるとソケットも閉じる）

        Dim ms As New MemoryStream()
        ' New Byte(4096) declares upper bound 4096, so each read can take up to 4097 bytes.
        Dim resBytes() As Byte = New Byte(4096) {}

        'MemoryStreamに受信データを書き込む
        Dim resSize As Integer
        Dim enc As Encoding = System.Text.Encoding.UTF8

        '受信処理中は終了処理を行わない
        If EndFlag = False Then
            ' ProceedCounter counts concurrent Receive calls. ProceedFlag stays True while the
            ' counter is above 0, and main waits on that flag before exiting.
            Receivemtx.WaitOne()
            ProceedFlag = True
            ProceedCounter += 1
            Receivemtx.ReleaseMutex()
            Try
                Do
                    ' Reads until no more bytes are waiting, so a request is whatever has arrived
                    ' when the stream drains. A 0-byte read means the client closed, and no reply
                    ' is sent.
                    resSize = myNet.Read(resBytes, 0, resBytes.Length)
                    If resSize = 0 Then
                        ClosedFlag = True
                        Exit Do
                    End If
                    ms.Write(resBytes, 0, resSize)
                Loop While myNet.DataAvailable
                If ClosedFlag = False Then
                    ' The request is decoded as UTF-8, and the reply, OK or NG, is encoded the
                    ' same way.
                    Dim resMsg = enc.GetString(ms.ToArray())
                    Dim rCode As String = "NG"
                    Receivemtx.WaitOne()
                    ' Finally releases the mutex even when DBStore throws. The exception then
                    ' skips the reply and is swallowed by the outer handler.
                    Try
                        DBStore(resMsg, rCode)
                    Finally
                        Receivemtx.ReleaseMutex()
                    End Try
                    '応答を返す
                    Dim resMsgBytes() As Byte = enc.GetBytes(rCode)
                    '書き込む
                    myNet.Write(resMsgBytes, 0, resMsgBytes.Length)
                    myNet.Flush()
                End If
            Catch e As Exception

            End Try

            'MemoryStreamを閉じる
            ms.Close()
            myNet.Close()

            ' Runs after both failed and successful requests, because the outer handler swallows
            ' errors, so the counter is decremented for every counted call.
            Receivemtx.WaitOne()
            ProceedCounter -= 1
            If ProceedCounter <= 0 Then
                ProceedFlag = False
            End If
            Receivemtx.ReleaseMutex()
        End If
    End Sub

    Private Sub DBStore(ByVal resMsg As String, ByRef Rcode As String)
        ' The fields are tab-separated, in the order job id, date-time, user name, machine name,
        ' process name.
        Dim resmsgtime_str() As String = Split(resMsg, vbTab)
        '送出元でDBカラムサイズより長いものについてはサイズまでに抑える（DB操作時のエラーを防止する）
        If resmsgtime_str.Length < 5 Then
            Dim OrgLength As Integer = resmsgtime_str.Length
            ReDim Preserve resmsgtime_str(4)
            For LogCnt As Integer = OrgLength To 4
                resmsgtime_str(LogCnt) = ""
            Next
        End If
        Dim LogFmt As LogFmt_STR

        Dim cmd As OleDb.OleDbCommand
        Dim cntn As New OleDb.OleDbConnection
        Dim DBErr As Integer
        LogFmt.JobId = resmsgtime_str(0)
        ' DateTime.Parse throws on an empty or unparsable second field. Rcode then stays NG and
        ' Receive closes the connection without a reply.
        LogFmt.wDate = DateTime.Parse(resmsgtime_str(1))
        LogFmt.UserName = resmsgtime_str(2)
        LogFmt.MachineName = resmsgtime_str(3)
        LogFmt.ProcessName = resmsgtime_str(4)
        ' Single quotes are doubled because these values go inside quoted SQL literals.
        LogFmt.JobId = LogFmt.JobId.Replace("'", "''")
        If LenB(LogFmt.UserName) > 32 Then
            LogFmt.UserName = MidB(LogFmt.UserName, 1, 32)
        End If
        LogFmt.UserName = LogFmt.UserName.Replace("'", "''")
        If LenB(LogFmt.MachineName) > 32 Then
            LogFmt.MachineName = MidB(LogFmt.MachineName, 1, 32)
        End If
        LogFmt.MachineName = LogFmt.MachineName.Replace("'", "''")
        If LenB(LogFmt.ProcessName) > 50 Then
            LogFmt.ProcessName = MidB(LogFmt.ProcessName, 1, 50)
        End If
        Dim ProName As String
        ' ProName keeps the name before quote doubling, so it compares against the raw names of
        ' the exclusion list.
        ProName = LogFmt.ProcessName

        LogFmt.ProcessName = LogFmt.ProcessName.Replace("'", "''")
        'データベースへのアクセス記録処理
        If ExceptProCheck(ProName) = False Then
            Dim Rslt As Boolean
            Dim DataSetRtr As OleDb.OleDbDataReader

            ' Every failure after a successful open closes the connection and exits with Rcode
            ' still NG.
            Rslt = MultiDBFunction.DBOpen1(cntn, ServerData.DBName, ServerData.DBPath, "601", DBErr)
            If Rslt = False Then
                Exit Sub
            Else
                Dim Sfield As String = ""
                Dim Swhere As String = ""
                Try
                    AccessInfoSQL(LogFmt, Sfield, Swhere)
                Catch ex As Exception
                    MultiDBFunction.DBClose1(cntn, "619", DBErr)
                    Exit Sub
                End Try
                ' The access row is inserted first. The process, user and machine master rows are
                ' checked only after it succeeds.
                Rslt = DBFunctionPrmR.RecordInsert(cntn, cmd, DataSetRtr, DBName, "AccessInfo", Sfield, Swhere, "602")
                If Rslt = False Then
                    MultiDBFunction.DBClose1(cntn, "603", DBErr)
                    Exit Sub
                Else
                    Dim nRecCount As Integer
                    Dim Pname As String, Uname As String, Mname As String
                    Dim Wfield As String

                    'Process/User/Machine登録のチェック
                    'Process登録チェック
                    Pname = LogFmt.ProcessName
                    ' Empty names skip the lookup. Otherwise a master row is inserted only when
                    ' the count by name finds none, so a repeated name is not added twice here.
                    If Pname <> "" Then
                        Wfield = "ProcessName = '" + Pname + "'"
                        Rslt = DBFunctionPrmR.RecordCountGet(cntn, cmd, DataSetRtr, DBName, "ProcessInfo", Wfield, nRecCount, "613")
                        If Rslt = False Then
                            MultiDBFunction.DBClose1(cntn, "614", DBErr)
                            Exit Sub
                        Else
                            If nRecCount = 0 Then
                                Sfield = ""
                                Swhere = ""
                                ProcessInfoSQL(LogFmt, Sfield, Swhere)
                                Rslt = DBFunctionPrmR.RecordInsert(cntn, cmd, DataSetRtr, DBName, "ProcessInfo", Sfield, Swhere, "615")
                                If Rslt = False Then
                                    MultiDBFunction.DBClose1(cntn, "616", DBErr)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    'User登録チェック
                    Uname = LogFmt.UserName
                    If Uname <> "" Then
                        Wfield = "UserName = '" + Uname + "'"
                        Rslt = DBFunctionPrmR.RecordCountGet(cntn, cmd, DataSetRtr, DBName, "UserInfo", Wfield, nRecCount, "604")
                        If Rslt = False Then
                            MultiDBFunction.DBClose1(cntn, "605", DBErr)
                            Exit Sub
                        Else
                            If nRecCount = 0 Then
                                Sfield = ""
                                Swhere = ""
                                UserInfoSQL(LogFmt, Sfield, Swhere)
                                Rslt = DBFunctionPrmR.RecordInsert(cntn, cmd, DataSetRtr, DBName, "UserInfo", Sfield, Swhere, "606")
                                If Rslt = False Then
                                    MultiDBFunction.DBClose1(cntn, "607", DBErr)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    'Machine登録チェック
                    Mname = LogFmt.MachineName
                    If Mname <> "" Then
                        Wfield = "MachineName = '" + Mname + "'"
                        Rslt = DBFunctionPrmR.RecordCountGet(cntn, cmd, DataSetRtr, DBName, "MachineInfo", Wfield, nRecCount, "608")
                        If Rslt = False Then
                            MultiDBFunction.DBClose1(cntn, "609", DBErr)
                            Exit Sub
                        Else
                            If nRecCount = 0 Then
                                Sfield = ""
                                Swhere = ""
                                MachineInfoSQL(LogFmt, Sfield, Swhere)
                                Rslt = DBFunctionPrmR.RecordInsert(cntn, cmd, DataSetRtr, DBName, "MachineInfo", Sfield, Swhere, "610")
                                If Rslt = False Then
                                    MultiDBFunction.DBClose1(cntn, "611", DBErr)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    MultiDBFunction.DBClose1(cntn, "612", DBErr)
                End If
            End If
        End If

        ' Reached after a complete store, or when the process is excluded. Every early exit above
        ' leaves NG.
        Rcode = "OK"
    End Sub

    Private Sub UserInfoSQL(ByVal LogFmt As LogFmt_STR, ByRef Field As String, ByRef Value As String)
        ' Value is appended to, so callers reset it first. For user bob the values read 'bob', 0,
        ' 'bob', 0, FALSE, NULL, with section code 0 and the login name reused as the real name.
        Field = "UserName, SectionCode, UserRealName, IR, BR, SR"
        If LogFmt.UserName <> "" Then
            Value = Value + "'" + LogFmt.UserName + "', "
        Else
            Value = Value + "NULL, "
        End If
        Value = Value + "0, "
        If LogFmt.UserName <> "" Then
            Value = Value + "'" + LogFmt.UserName + "', "
        Else
            Value = Value + "NULL, "
        End If
        Value = Value + "0, FALSE, NULL"
    End Sub

    Private Sub ProcessInfoSQL(ByVal LogFmt As LogFmt_STR, ByRef Field As String, ByRef Value As String)
        Field = "ProcessName, ProcessRealName, IR, BR, SR"
        If LogFmt.ProcessName <> "" Then
            Value = Value + "'" + LogFmt.ProcessName + "', "
        Else
            Value = Value + "NULL, "
        End If
        ' The real name is set to the fixed placeholder text 未定義, meaning undefined.
        Value = Value + "'" + "未定義" + "', "
        Value = Value + "0, FALSE, NULL"
    End Sub

    Private Sub MachineInfoSQL(ByVal LogFmt As LogFmt_STR, ByRef Field As String, ByRef Value As String)
        ' Same layout as UserInfoSQL, with the machine name reused as the real name.
        Field = "MachineName, SectionCode, MachineRealName, IR, BR, SR"
        If LogFmt.MachineName <> "" Then
            Value = Value + "'" + LogFmt.MachineName + "', "
        Else
            Value = Value + "NULL, "
        End If
        Value = Value + "0, "
        If LogFmt.MachineName <> "" Then
            Value = Value + "'" + LogFmt.MachineName + "', "
        Else
            Value = Value + "NULL, "
        End If
        Value = Value + "0, FALSE, NULL"
    End Sub

    Private Sub AccessInfoSQL(ByVal LogFmt As LogFmt_STR, ByRef Field As String, ByRef Value As String)
        Field = "JobID, dbDateTime, UU, MM, PRM, IR1, IR2, BR, DR, SR1, SR2"
        ' Unlike the other builders, Value is assigned here rather than appended.
        Value = "'" + LogFmt.JobId + "', "
        ' The client's date-time goes to dbDateTime in general format. UU, MM and PRM take the
        ' user, machine and process names, or NULL when a name is empty.
        Value = Value + "'" + Format(LogFmt.wDate, "") + "', "
        If LogFmt.UserName <> "" Then
            Value = Value + "'" + LogFmt.UserName + "', "
        Else
            Value = Value + "NULL, "
        End If
        If LogFmt.MachineName <> "" Then
            Value = Value + "'" + LogFmt.MachineName + "', "
        Else
            Value = Value + "NULL, "
        End If
        If LogFmt.ProcessName <> "" Then
            Value = Value + "'" + LogFmt.ProcessName + "', "
        Else
            Value = Value + "NULL, "
        End If
        Value = Value + "0, 0, FALSE, "
        ' DR gets the server's current time. IR1, IR2 and BR get fixed defaults, and SR1 and SR2
        ' get NULL.
        Value = Value + "'" + Format(Now, "") + "', "
        Value = Value + "NULL, NULL"
    End Sub

    Private Sub OldDataCleanUpWatchThread()
        Dim ApFullPath As String
        Dim NowProcessID As Integer
        Do
            ' Checks at once, then every 10 minutes. A stopped clean-up process is restarted
            ' unless shutdown has begun.
            If ProcessAliveCheck("prmOldDataCleanUp.exe", "prmOldDataCleanUp.exe".Length, NowProcessID) = False Then
                If EndFlag = False Then
                    ApFullPath = IO.Path.Combine(ServerData.ApPath, "prmOldDataCleanUp.exe")
                    ProcessFork(True, ApFullPath, "prmOldDataCleanUp.exe")
                End If
            End If
            System.Threading.Thread.Sleep(10 * 60 * 1000)
        Loop
    End Sub

    Public Sub NetParamGet()
        ' 49500 stays unless the setting holds a number from 1 to 65535. For example, 70000 or abc
        ' leaves 49500.
        PortNo = "49500"                           'デフォルトは49500 
        RegWk = GetReg(RegKey, RegPort)
        If RegWk <> "" Then
            If IsNumeric(RegWk) Then
                ' This local PortNo shadows the module field, which is why ServerData.PortNo is
                ' qualified below.
                Dim PortNo As Integer = Integer.Parse(RegWk)
                If PortNo >= 1 And PortNo <= 65535 Then
                    ServerData.PortNo = RegWk
                End If
            End If
        End If
        Port = Integer.Parse(ServerData.PortNo)

    End Sub

    Public Function ProcessAliveCheck(ByRef myName As String, ByVal ExeLength As Integer, ByRef ProcessID As Integer) As Boolean
        Dim CheckProcess = Process.GetProcesses
        Dim y As Process
        Dim ProcessFound As Boolean = False
        For Each y In CheckProcess
            ' Processes that exit during enumeration throw InvalidOperationException and are
            ' skipped.
            Try
                ' Process names carry no extension, so the last four characters are dropped. For
                ' the 21-character prmOldDataCleanUp.exe, Mid keeps 17 characters, giving
                ' prmOldDataCleanUp. The first match's Id is returned.
                If y.ProcessName = Mid(myName, 1, ExeLength - 4) Then
                    ProcessID = y.Id
                    ProcessFound = True
                    Exit For
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
        Return ProcessFound
    End Function

    Public Sub ProcessFork(ByVal Fork As Boolean, ByVal Dvn As String, ByVal ExeName As String)
        Dim NowProcessID As Integer
        ' Fork True means ensure the process runs, and False means ensure it is stopped. Nothing
        ' happens when the current state already matches.
        If ProcessAliveCheck(ExeName, ExeName.Length, NowProcessID) <> Fork Then
            If Fork = True Then
                Dim proc As System.Diagnostics.Process
                proc = Process.Start(Dvn)
            Else
                ' If the process cannot be found or killed, control jumps to the wait loop.
                On Error GoTo PF_END
                Dim proc As Process = Process.GetProcessById(NowProcessID)
                proc.Kill()
            End If
PF_END:
            Dim i As Integer
            ' Waits up to 10 checks, 100 ms apart, for the state to change. The outcome is not
            ' reported.
            For i = 1 To 10
                If ProcessAliveCheck(ExeName, ExeName.Length, NowProcessID) = Fork Then
                    Exit For
                End If
                System.Threading.Thread.Sleep(100)
            Next
        End If
    End Sub

    Private Function ExceptProCheck(ByVal PName As String) As Boolean
        Dim Found As Boolean = False
        If ExceptCnt > 0 Then
            ' The table is 1-based, as filled by MakeExceptNameTbl. UCase makes the comparison
            ' ignore case.
            For i = 1 To ExceptCnt
                If UCase(Excepttbl(i)) = UCase(PName) Then
                    Found = True
                    Exit For
                End If
            Next
        End If
        Return Found
    End Function
    Private Sub MakeExceptNameTbl()
        Dim fileno As Integer = FreeFile()
        FileOpen(fileno, ExceptTxt, OpenMode.Input)
        Dim InRec As String
        ' A read error stops loading but keeps the names read so far, and the file is still
        ' closed.
        Try
            Do Until EOF(fileno)
                InRec = LineInput(fileno)
                ' Blank lines are skipped. Each other line is one process name, stored at the next
                ' index, so index 0 stays unused.
                If InRec <> "" Then
                    ExceptCnt += 1
                    ReDim Preserve Excepttbl(ExceptCnt)
                    Excepttbl(ExceptCnt) = InRec
                End If
            Loop
        Catch ex As Exception
        End Try
        FileClose(fileno)
    End Sub

End Module
