Imports prmSub1.DataArea
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports System.Threading

''' <summary>
''' Runs an endless polling loop that checks whether a process named prmWatcher is running. When the
''' watcher is confirmed gone, it appends a record to a per-user work file and forwards that file's
''' records through a worker thread. It then restarts the watcher unless a stop request is found in
''' the settings store kept by RegAccess7.
''' </summary>
Module prmSub1

    ''' <summary>
    ''' Only ever set to False in main, so SendServerWork always checks EndFlag and the EndRequest
    ''' setting before it sends anything.
    ''' </summary>
    Dim UninstallFlag As Boolean                    'アンインストール フラグ

    ''' <summary>
    ''' Name of the setting read on every pass: "1" ends the process, and an empty value is reset to
    ''' "0".
    ''' </summary>
    Dim EndRequestSub1 As String = "EndRequestSub1"   '終了要求



    '処理開始
    Sub main()

        ' Supplies EndIntvl and KickLoop from the application configuration file.
        Dim REG_ConfigWatcher As New Configuration.AppSettingsReader() 'Appセッティング リーダー

        '二重起動チェック
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) <> 0 Then '２重起動？
            End
        End If

        UninstallFlag = False

        '実行監視間隔、ループ回数　初期値設定
        EndIntvl = 3
        ' The defaults give a 3 second pass interval and 10 passes, so the watcher is rechecked
        ' about 30 seconds after it is first seen missing.
        KickLoop = 10

        '実行監視間隔、ループ回数取得
        Try
            ' A missing key or a non-numeric value throws and is ignored. If EndIntvl parses but
            ' KickLoop fails, EndIntvl keeps the new value and KickLoop stays 10.
            Configwk = REG_ConfigWatcher.GetValue("EndIntvl", GetType(String)).ToString
            EndIntvl = Integer.Parse(Configwk)

            Configwk = REG_ConfigWatcher.GetValue("KickLoop", GetType(String)).ToString
            KickLoop = Integer.Parse(Configwk)

        Catch ex As Exception
        End Try
        '実行監視間隔×ループ回数が15～60の範囲外なら 初期値
        Dim i As Integer = EndIntvl * KickLoop
        ' The product must fall between 15 and 60 seconds. For example, 5 and 20 give 100, so both
        ' are reset to 3 and 10, while 2 and 10 give 20 and are kept. i is later passed ByRef to
        ' ProcessAliveCheck, which may overwrite it with a process id.
        If i < 15 Or i > 60 Then
            EndIntvl = 3
            KickLoop = 10
        End If

        'ユーザ名
        UserName = Environment.UserName

        'コンピュータ名
        MachineName = Environment.MachineName

        '実行プログラムパス
        ApPath = Application.StartupPath

        'watcherイメージパス
        Dim WatcherPath As String = IO.Path.Combine(ApPath, "prmWatcher.exe")

        'ワークファイル パス
        WorkFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor\Client\WorkFile_" + UserName

        '安定ループカウンタクリア
        StabLoopCnt = 0

        '-- WatcherのEND確認
        DSSEndFlag = False

        '停止要求開始
        Do

            '停止要求 チェック
            RegWk = RegAccess7.GetReg(RegKey, EndRequestSub1)

            ' The request is reset to "0" before ending, so the next start does not exit at once.
            If RegWk = "1" Then                             '終了要求あり？
                RegAccess7.SetReg(RegKey, EndRequestSub1, "0")
                End
            ElseIf RegWk = "" Then                          '初期値？
                ' GetReg returns "" when the settings file or the key is missing, so writing "0"
                ' here creates the entry.
                RegAccess7.SetReg(RegKey, EndRequestSub1, "0")
            End If


            'プロセス確認
            If DSSEndFlag Then
                '-- Watcherが起動済みならばプロセスを確認
                StabLoopCnt = StabLoopCnt + 1
                ' This is the second phase: after KickLoop passes have elapsed since the first
                ' miss, the watcher is checked again.
                If StabLoopCnt >= KickLoop Then     'X (EndIntvl / 60) 分すぎたら
                    ' A second miss confirms that the watcher is gone. If it is running again,
                    ' nothing is logged and the first phase resumes.
                    If ProcessAliveCheck("prmWatcher.exe", "prmWatcher.exe".Length, i) = False Then
                        '-- Watcherが死んでいた場合、WatcherのENDをログ に書き込む
                        StabLoopCnt = 0

                        'ログ書き込み
                        ProcessInfoWrite(LogDSFmt)
                        ' ProcessInfoWrite has just appended to the work file, so SendServer finds
                        ' it and forwards the records.
                        SendServer()                    'サーバーへの来信通知（ファイルチェック）
                        ' ProceedFlag is shared with SendServerWork, which leaves it False, so it
                        ' is set True again before the stop-request checks.
                        ProceedFlag = True
                        '終了要求を送ってきてるかもしれないのでチェック
                        If RegAccess7.GetReg(RegKey, EndRequestSub1) = "1" Then
                            '終了要求が来てきていたらプロセスを再起動しない
                            ProceedFlag = False
                        Else
                            ' A general EndRequest also blocks the restart, not only this
                            ' program's own stop request.
                            If RegAccess7.GetReg(RegKey, EndRequest) = "1" Then
                                '終了要求が来てきていたらプロセスを再起動しない
                                ProceedFlag = False
                            End If
                        End If

                        If ProceedFlag Then
                            'Watcher再起動
                            RegAccess7.SetReg(RegKey, RegUrgency, "Urgency")
                            ' ProcessFork starts the watcher only if it is not already running,
                            ' then polls for up to about one second.
                            ProcessFork(True, WatcherPath, "prmWatcher.exe")
                            ProceedFlag = False
                        End If
                    End If

                    '再確認へ
                    DSSEndFlag = False
                    ' Whatever the outcome of the recheck, the loop returns to the first phase and
                    ' needs a new miss before it arms again.
                    StabLoopCnt = 0
                End If

            Else
                ' This is the first phase: a missing watcher arms the recheck and fills LogDSFmt.
                ' The record therefore carries the time of the first miss, not of the
                ' confirmation.
                If ProcessAliveCheck("prmWatcher.exe", "prmWatcher.exe".Length, i) = False Then
                    DSSEndFlag = True
                    StabLoopCnt = 0
                    'READYログ記録
                    LogDSFmt.JobId = "2"
                    LogDSFmt.wDate = Now
                    LogDSFmt.UserName = UserName
                    LogDSFmt.MachineName = MachineName
                    LogDSFmt.ProcessName = ""
                End If
            End If
            Thread.Sleep(EndIntvl * 1000)
        Loop

    End Sub


    'サーバーへの来信通知
    Sub SendServer()
        ' With no work file there is nothing to forward.
        If File.Exists(WorkFilePath) Then
            SendServerWork()
        End If
    End Sub


    'サーバーへの来信通知（メイン）
    Sub SendServerWork()

        Dim MemberInfoArray() As String
        Dim LogLineCnt As Integer = 1
        Dim i As Integer
        Dim RetryCnt As Integer
        Dim LineCount As Integer

        ' Sending proceeds unless EndFlag is set or EndRequest reads "1".
        ProceedFlag = True

        'アンインストール？
        If UninstallFlag = False Then

            '中断フラグチェック
            If EndFlag Then
                ProceedFlag = False
            Else
                If RegAccess7.GetReg(RegKey, EndRequest) = "1" Then
                    ProceedFlag = False
                End If
            End If

        End If

        If ProceedFlag Then
            Dim LineIn As String

            Try
                ' RetryCnt counts the valid records loaded into LogFmtTbl, and those records
                ' occupy indexes 1 to RetryCnt.
                RetryCnt = 0

                '------------------------------------------------------------------------------
                '       ワークファイルOPEN
                '------------------------------------------------------------------------------
                Using reader As New TextFieldParser(WorkFilePath)
                    reader.TextFieldType = FieldType.Delimited
                    ' Each line has tab-separated fields in the order ProcessInfoWrite writes
                    ' them.
                    reader.SetDelimiters(vbTab)

                    While Not reader.EndOfData
                        'WORKファイル読込
                        Try
                            MemberInfoArray = reader.ReadFields()
                            LineCount = 0
                            ' Fields are stored from index 1, so ReDim(5) gives slots 1 to 5 for
                            ' the five expected fields, and index 0 stays unused.
                            ReDim LogWk(5)
                            For Each LineIn In MemberInfoArray
                                LineCount = LineCount + 1
                                ' Extra fields grow the array, but only fields 1 to 5 are used.
                                If LineCount > 5 Then ReDim Preserve LogWk(LineCount)
                                LogWk(LineCount) = LineIn
                            Next
                            ' Lines with fewer than five fields, or whose second field is not a
                            ' date, are skipped. Such lines are lost when the file is deleted or
                            ' rewritten later.
                            If LineCount < 5 OrElse Not IsDate(LogWk(2)) Then Continue While
                        Catch ex As Exception
                            ' A line the parser cannot read is skipped, and reading continues with
                            ' the next line.
                            Continue While
                        End Try
                        '１レコード分をログテーブルに格納
                        RetryCnt = RetryCnt + 1
                        ' The table grows by one slot per valid record, and slot 0 is never
                        ' filled.
                        ReDim Preserve LogFmtTbl(RetryCnt)
                        With LogFmtTbl(RetryCnt)
                            .JobId = LogWk(1)
                            .wDate = DateTime.Parse(LogWk(2))
                            .UserName = LogWk(3)
                            .MachineName = LogWk(4)
                            .ProcessName = LogWk(5)
                            ' LenB counts Shift_JIS bytes. A 20-character double-byte user name is
                            ' 40 bytes, so it is cut to its first 32 bytes, which is 16
                            ' characters.
                            If LenB(.UserName) > 32 Then .UserName = MidB(.UserName, 1, 32)
                            If LenB(.MachineName) > 32 Then .MachineName = MidB(.MachineName, 1, 32)
                            If LenB(.ProcessName) > 50 Then .ProcessName = MidB(.ProcessName, 1, 50)
                        End With
                    End While
                End Using
            Catch ex As Exception
            End Try
            '------------------------------------------------------------------------------
            '       ログ送信開始
            '------------------------------------------------------------------------------
            'サーバーへ転送(ログテーブルより)
            For i = 1 To RetryCnt
                ' Records the index being sent, so that a failure resends from this record onward.
                LogLineCnt = i
                With LogFmtTbl(i)
                    ' The record is handed over in ClientParam, and the outcome is read from
                    ' SendResult after Join. Records are therefore sent one at a time, each on its
                    ' own background thread.
                    ClientParam = .JobId + vbTab + .wDate + vbTab + .UserName + vbTab + .MachineName + vbTab + .ProcessName
                    SendResult = False
                    Dim SendThread As New System.Threading.Thread(AddressOf prmAgentThread.AgentThread)
                    SendThread.IsBackground = True
                    SendThread.Start()
                    SendThread.Join()
                    SendThread = Nothing
                    ' Sending stops at the first failure, which keeps the remaining records in
                    ' order.
                    If Not SendResult Then Exit For
                End With
            Next

            If SendResult Then
                File.Delete(WorkFilePath)
            Else
                'ワークファイル削除
                Try
                    ' On failure, the file is rebuilt with only the unsent records. For example,
                    ' if record 3 of 5 fails, LogLineCnt is 3, records 3 to 5 are rewritten and
                    ' records 1 and 2 are dropped as sent.
                    File.Delete(WorkFilePath)
                Catch ex As Exception

                End Try
                '未送信分をワークファイルへ書込
                For i = LogLineCnt To RetryCnt
                    With LogFmtTbl(i)
                        ' The date is written with ToString, so IsDate accepts it on the next
                        ' read.
                        ClientParam = .JobId + vbTab + .wDate.ToString + vbTab + .UserName + vbTab + .MachineName + vbTab + .ProcessName
                        My.Computer.FileSystem.WriteAllText(WorkFilePath, ClientParam + vbCrLf, True)
                    End With
                Next

            End If
        End If


        ' ProceedFlag is left False for main, which sets it again before its own checks.
        ProceedFlag = False

    End Sub


    '記録情報ログファイル書き込み
    Sub ProcessInfoWrite(ByRef PTBL As LogFmt_STR)
        ' Appends one line with five tab-separated fields in the order SendServerWork parses them.
        ' PTBL is not modified.
        Dim LineWk As String

        '書込情報格納
        LineWk = PTBL.JobId + vbTab + PTBL.wDate.ToString + vbTab + PTBL.UserName + vbTab + PTBL.MachineName + vbTab + PTBL.ProcessName

        'ログファイルへ書込
        My.Computer.FileSystem.WriteAllText(WorkFilePath, LineWk + vbCrLf, True)

    End Sub


    'プロセスの生存確認
    Function ProcessAliveCheck(ByRef myName As String, ByVal ExeLength As Integer, ByRef ProcessID As Integer) As Boolean
        Dim pList As Process()
        Dim p As Process
        pList = Process.GetProcesses()

        ProcessAliveCheck = False
        For Each p In pList
            Try
                ' Process names carry no extension, so the last four characters are cut off:
                ' "prmWatcher.exe" has length 14, and Mid(…,1,10) gives "prmWatcher".
                If p.ProcessName = Mid(myName, 1, ExeLength - 4) Then
                    ' The Id of the first matching process is returned through the ByRef argument.
                    ProcessID = p.Id
                    ProcessAliveCheck = True
                    Exit For
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
    End Function


    'プロセスの生存制御
    Sub ProcessFork(ByVal Fork As Boolean, ByVal Dvn As String, ByVal ExeName As String)
        Dim pid As Integer
        ' Fork True asks for the program to be running and False for it to be stopped. If the
        ' current state already matches, nothing is done.
        If ProcessAliveCheck(ExeName, ExeName.Length, pid) = Fork Then
            Exit Sub '状態変更無し
        End If
        If Fork Then
            Process.Start(Dvn)
        Else
            On Error GoTo PF_END
            ' If the process has already exited, the error jumps past Kill.
            Process.GetProcessById(pid).Kill()
PF_END:
        End If
        ' Waits up to 10 × 100 ms for the state to change and returns whether or not it did.
        For i As Integer = 1 To 10
            If ProcessAliveCheck(ExeName, ExeName.Length, pid) = Fork Then
                Exit For
            End If
            System.Threading.Thread.Sleep(100)
        Next i
    End Sub


    'MidB関数
    Public Function MidB(ByVal str As String, ByVal Start As Integer, Optional ByVal Length As Integer = 0) As String
        Dim sjisEnc As System.Text.Encoding
        Dim sjisByts As Byte()
        Dim wStr As String

        Dim cLength As Integer

        If str = "" Then
            Return ""
        End If

        ' This is the length in Shift_JIS bytes, where double-byte characters count as 2.
        Dim LenbStr As Integer = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(str)


        Dim lenx As Integer = LenbStr - Start + 1
        ' A Length of 0, or one past the end, means everything to the end. For example, a 10-byte
        ' string with Start 1 and Length 32 gives a Length of 10.
        If Length = 0 OrElse Length > lenx Then
            Length = lenx
        End If

        sjisEnc = System.Text.Encoding.GetEncoding("Shift-JIS")
        sjisByts = Array.CreateInstance(GetType(Byte), Length)
        ' The byte slice may end inside a double-byte character, leaving a lone lead byte for
        ' GetString to decode.
        Array.Copy(sjisEnc.GetBytes(str), Start - 1, sjisByts, 0, Length)

        wStr = sjisEnc.GetString(sjisByts)
        ' A trailing NUL character produced by decoding is removed.
        If Asc(Right(wStr, 1)) = 0 Then
            wStr = wStr.Substring(0, wStr.Length - 1)
        End If
        cLength = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(wStr) - Start + 1

        ' If the decoded text re-encodes to one byte more than Length (counted from Start), its
        ' last character is dropped.
        If Length = cLength - 1 Then
            Return wStr.Substring(0, wStr.Length - 1)
        Else
            Return wStr
        End If

    End Function


    Public Function LenB(ByVal strValue As String) As Integer
        ' Used by SendServerWork to enforce the 32-byte and 50-byte field limits.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strValue)
    End Function


End Module

'================================================================
'  Path = "Software\ProcessRunningMonitor\Client"


'--------------------------------------------------------------
'　レジストリアクセス
Module RegAccess7

    'lpAppName 文字列のアドレス（NULL ターミネート）
    'lpKeyName 文字列のアドレス（NULL ターミネート）
    'lpString 文字列のアドレス（NULL ターミネート）
    'lpFileName 文字列のアドレス（NULL ターミネート）
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    'lpAppName 文字列のアドレス
    'lpKeyName 文字列のアドレス
    'lpDefault 文字列のアドレス
    'lpReturnedString バッファのアドレス
    'nSize 値
    'lpFileName 文字列のアドレス
    Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    '-- INIファイルから取得
    Private Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim Buffer As String

        GetIni = ""
        Try
            ' The buffer holds 255 characters, and the API writes the value followed by a NUL.
            Buffer = Space(255)
            GetPrivateProfileString(ApName, KeyName, Defaults, Buffer, Len(Buffer), Filename)
            ' The value is taken up to the first NUL. If no NUL is present, Left gets a negative
            ' length and throws, and "" is returned.
            GetIni = Left(Buffer, InStr(Buffer, vbNullChar) - 1)
        Catch ex As Exception
        End Try

    End Function


    ' INIファイルへ保存
    Private Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String, ByRef Rslt As Boolean)

        Rslt = True
        Try
            ' Success only when the API returns nonzero.
            Rslt = (WritePrivateProfileString(ApName, KeyName, Param, Filename) <> 0)
        Catch ex As Exception
            'エラー処理
            Rslt = False
        End Try
    End Sub

    '-- regから取得
    Function GetReg(ByRef key As String, ByRef nm As String) As String
        Dim IniFilePath As String

        GetReg = ""

        ' The values are kept in an INI file under the common application data folder, named key
        ' plus ".sreg", in section "REG".
        IniFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        ' A missing file yields "", which main treats as an absent value.
        If Not System.IO.File.Exists(IniFilePath) Then
        Else
            GetReg = GetIni("REG", nm, "", IniFilePath)
            Exit Function
        End If

    End Function

    '-- regから取得 拡張版
    Function GetRegX(ByRef key As String, ByRef nm As String) As String
        Dim reg As Microsoft.Win32.RegistryKey
        Dim tmp As String
        ' Unlike GetReg, this reads the current user's registry. A missing key or value gives "".
        reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, False)
        GetRegX = ""
        If reg Is Nothing Then
        Else
            tmp = reg.GetValue(nm)
            If tmp <> Nothing Then
                GetRegX = tmp
            End If
            reg.Close()
            Exit Function

        End If
    End Function

    '-- regへ
    Function SetReg(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        Dim IniFilePath As String
        ' This is the same path GetReg reads, so values written here are visible there.
        IniFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        If Not System.IO.File.Exists(IniFilePath) Then
            ' The parent folder and an empty file are created first, so the INI write has a
            ' target.
            If Not System.IO.Directory.Exists(System.IO.Directory.GetParent(IniFilePath).ToString) Then
                System.IO.Directory.CreateDirectory(System.IO.Directory.GetParent(IniFilePath).ToString)
            End If

            Using stream As System.IO.FileStream = System.IO.File.Create(IniFilePath)

                '  アクセス権限関数呼出
                AccessRightChange(IniFilePath)

            End Using

            System.Windows.Forms.Application.DoEvents()

        End If

        ' The API result is returned through SetReg via the ByRef Rslt argument.
        PutIni("REG", nm, data, IniFilePath, SetReg)

        Exit Function
    End Function

    'アクセス権限変更
    Sub AccessRightChange(ByVal Path As String)

        Dim FileInfo As New System.IO.FileInfo(Path)
        Try
            Dim info As System.Security.AccessControl.FileSecurity
            Dim accessRule As System.Security.AccessControl.FileSystemAccessRule
            info = FileInfo.GetAccessControl()

            'Everyoneに対するModifyのアクセス権を作成する
            accessRule = New System.Security.AccessControl.FileSystemAccessRule("Everyone", _
                System.Security.AccessControl.FileSystemRights.Modify, _
                System.Security.AccessControl.AccessControlType.Allow)

            'アクセス権を追加する
            info.AddAccessRule(accessRule)

            'アクセス権を設定する
            FileInfo.SetAccessControl(info)
        Catch ex As Exception
            ' Permission errors are only shown. The file is still created and written.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        FileInfo = Nothing
    End Sub

    '-- regへ  拡張版
    Public Function SetRegX(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        Dim reg As Microsoft.Win32.RegistryKey

        ' レジストリキーの作成
        reg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)

        ' レジストリ値の設定
        reg.SetValue(nm, data)

        SetRegX = True

        ' レジストリのクローズ
        reg.Close()

    End Function


    'regから消す
    Function DeleteReg(ByRef key As String, ByRef nm As String) As Boolean
        ' Nothing is removed. An existing value is overwritten with "", which GetReg reads the
        ' same as a missing value.
        DeleteReg = True
        ' An already empty or absent value returns True without writing.
        If GetReg(key, nm) = "" Then
            Exit Function '元からないので終わり
        End If
        DeleteReg = SetReg(key, nm, "")

    End Function

    'regから消す  拡張版
    Function DeleteRegX(ByRef key As String, ByRef nm As String) As Boolean
        Dim reg As Microsoft.Win32.RegistryKey
        Try
            ' If the key does not exist, reg is Nothing and the call below throws. The exception
            ' is caught, and the function returns False.
            reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, True)

            reg.DeleteValue(nm, False)
            ' Removes both the value and a subkey of the same name. Passing False means a missing
            ' one is not an error.
            reg.DeleteSubKey(nm, False)

            DeleteRegX = True

            ' レジストリのクローズ
            reg.Close()

        Catch ex As Exception

        End Try

    End Function

End Module
