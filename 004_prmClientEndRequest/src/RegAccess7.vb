Imports Microsoft.Win32
Imports System.IO

Module RegAccess7
    '2008/04/30 アカウントによる相違を排除するために共通アプリケーションデータに
    '変更
    'Ini File Acceses.
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer



    ''' <summary>
    ''' Reads one key from an INI-format file into a 255-space buffer. The API ends the text with a
    ''' null, and the value is everything before the first null; when the key is absent, Defaults is
    ''' copied instead. Any exception leaves the result as an empty string, including the case where
    ''' no null is found and Left would get a length of -1.
    ''' </summary>
    Private Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim Param As String
        GetIni = ""
        Try
            Param = Space(255)
            GetPrivateProfileString(ApName, KeyName, Defaults, Param, Len(Param), Filename)
            GetIni = Left(Param, InStr(Param, vbNullChar) - 1)
        Catch ex As Exception
        End Try
        Return GetIni
    End Function
    ''' <summary>
    ''' Reports success through Rslt: the API returns nonzero on success, so a return of 0 or an
    ''' exception gives False.
    ''' </summary>
    Private Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String, ByRef Rslt As Boolean)
        Rslt = True
        Try
            Rslt = (WritePrivateProfileString(ApName, KeyName, Param, Filename) <> 0)
        Catch ex As Exception
            Rslt = False
        End Try
    End Sub
    ''' <summary>
    ''' Maps the key path onto a file, so RegKey gives
    ''' CommonApplicationData\Software\ProcessRunningMonitor\Client.sreg, and reads nm from its
    ''' [REG] section. A missing file and a missing entry both return "", so a caller cannot tell an
    ''' absent value from one set to empty.
    ''' </summary>
    Public Function GetReg(ByRef key As String, ByRef nm As String) As String

        Dim KeyPath As String
        Dim ret As Boolean

        GetReg = ""
        KeyPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        ret = File.Exists(KeyPath)
        If ret = False Then
            '作業用として提供するシステム作業用レジストリファイルがないときは
            '既存のレジストリデータは存在しないと判断する。
            Exit Function
        End If
        GetReg = GetIni("REG", nm, "", KeyPath)

    End Function
    Public Function GetRegX(ByRef key As String, ByRef nm As String) As String
        '標準アプリケーションデータレジストリデータを取得する関数<GetRegX>
        '業務アプリケーションデータをファイル形式ではなくレジストリからとりだす関数

        Dim rk As Microsoft.Win32.RegistryKey
        Dim buf As String

        rk = Registry.CurrentUser.OpenSubKey(key, False)

        GetRegX = ""
        If rk Is Nothing Then
            Exit Function
        Else
            buf = rk.GetValue(nm)
            ' buf is typed String, and VB compares Nothing as equal to "", so a missing value and
            ' an empty value both leave the result empty.
            If buf <> Nothing Then
                GetRegX = buf
            End If
        End If

        rk.Close()
    End Function


    ''' <summary>
    ''' Writes nm into the [REG] section of the file that GetReg reads. When the file is missing, it
    ''' first creates the parent folders and an empty file, and adds the access rule while the
    ''' creating stream is still open. Returns the result that PutIni reports.
    ''' </summary>
    Public Function SetReg(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean

        Dim rtn As Boolean
        Dim KeyPath As String
        Dim ret As Boolean

        KeyPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        ret = File.Exists(KeyPath)

        If ret = False Then
            If Not System.IO.Directory.Exists(System.IO.Directory.GetParent(KeyPath).ToString) Then
                'ディレクトリが存在しないときは作成する
                System.IO.Directory.CreateDirectory(System.IO.Directory.GetParent(KeyPath).ToString)
            End If
            Using sw As FileStream = File.Create(KeyPath)
                '共有データ作成時に所有者を変更しないとアクセス不能となる
                AccessRightChange(KeyPath)
            End Using

            ' Processes pending window messages after the file is created and before the value is
            ' written.
            Application.DoEvents()

        End If
        Call PutIni("REG", nm, data, KeyPath, rtn)

        SetReg = rtn


    End Function

    ''' <summary>
    ''' Adds an allow rule giving Everyone Modify rights to the file's existing access list.
    ''' Failures appear in a message box instead of being thrown, so SetReg goes on to the write
    ''' either way.
    ''' </summary>
    Public Sub AccessRightChange(ByVal Path As String)
        'ファイルのアクセス権を変更する
        Dim fs As System.IO.FileInfo = New System.IO.FileInfo(Path)


        Try
            'ファイルの情報を取得する
            Dim fileSecurity As System.Security.AccessControl.FileSecurity = fs.GetAccessControl()


            'アクセス権限を作成する
            'アクセス権限を追加する
            'ファイルにアクセス権限を設定する
            Dim rule As System.Security.AccessControl.FileSystemAccessRule = New System.Security.AccessControl.FileSystemAccessRule("Everyone", System.Security.AccessControl.FileSystemRights.Modify, System.Security.AccessControl.AccessControlType.Allow)
            fileSecurity.AddAccessRule(rule)
            fs.SetAccessControl(fileSecurity)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        fs = Nothing
    End Sub


    Public Function SetRegX(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        '標準アプリケーションデータレジストリデータを設定する関数<SetRegX>
        '業務アプリケーションデータをファイル形式ではなくレジストリへ書き込む関数
        Dim rk As Microsoft.Win32.RegistryKey
        Dim ret As Boolean

        ' CreateSubKey opens the key if it exists or creates it if not; no exception is caught
        ' here.
        rk = Registry.CurrentUser.CreateSubKey(key)

        rk.SetValue(nm, data)

        ret = True

        rk.Close()

        Return ret
    End Function

    ''' <summary>
    ''' Does not remove the entry: it overwrites the value with an empty string, which GetReg then
    ''' reads the same as absent. When the value is already empty or the file is missing, it returns
    ''' True without creating the file.
    ''' </summary>
    Public Function DeleteReg(ByRef key As String, ByRef nm As String) As Boolean

        Dim ret As Boolean


        ret = True

        If GetReg(key, nm) = "" Then
            Return ret
        End If

        ret = SetReg(key, nm, "")


        Return ret
    End Function

    ''' <summary>
    ''' Removes both a value and a subkey named nm under the HKCU key, and ignores either one if it
    ''' is absent. If the key itself does not exist, delkey is Nothing, the resulting exception is
    ''' swallowed and the result stays False.
    ''' </summary>
    Public Function DeleteRegX(ByRef key As String, ByRef nm As String) As Boolean
        '標準アプリケーションデータレジストリデータを削除する関数<DeleteRegX>
        '業務アプリケーションデータをファイル形式ではなくレジストリから削除する関数

        Dim delkey As Microsoft.Win32.RegistryKey
        Dim ret As Boolean

        Try
            delkey = Registry.CurrentUser.OpenSubKey(key, True)
            delkey.DeleteValue(nm, False)
            delkey.DeleteSubKey(nm, False)

            ret = True
            delkey.Close()

        Catch ex As Exception

        End Try

        Return ret

    End Function

End Module
