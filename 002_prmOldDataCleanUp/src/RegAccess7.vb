Imports System
Imports System.IO

Imports System.Runtime.InteropServices

Module RegAccess7


#Region "レジストリにアクセスする処理（INIファイルを使用）"
    '連続スペースや長いSPACEデータに対応させるため
    'プロパティではなく「GetPrivateProfileString」を使用しています

    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
    Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' GetIni ignores the return value, which is the number of characters copied. It finds the end
    ''' of the value by its null terminator instead.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
    Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer


    ''' <summary>
    ''' iniファイルの読み出し
    ''' </summary>
    ''' <param name="ApName">セクション名</param>
    ''' <param name="KeyName">キー名</param>
    ''' <param name="Defaults">デフォルト値</param>
    ''' <param name="Filename">Full Path</param>
    ''' <returns>取得した値</returns>
    Private Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim Wk As String
        GetIni = ""
        Try
            ' The 255-character buffer caps the value. Longer entries come back cut to fit, with
            ' the null terminator in the last slot.
            Wk = Space(255)
            GetPrivateProfileString(ApName, KeyName, Defaults, Wk, Len(Wk), Filename)
            ' The API writes the value and then a null into the buffer, and everything before the
            ' first null is the result. If no null is found, Left gets a length of -1 and throws,
            ' and the Catch leaves the result as the empty string.
            GetIni = Left(Wk, InStr(Wk, Chr(0)) - 1)

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' iniファイルへの書き込み
    ''' </summary>
    ''' <param name="ApName">セクション名</param>
    ''' <param name="KeyName">キー名</param>
    ''' <param name="Param">キー内容</param>
    ''' <param name="Filename">Full Path</param>
    Private Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String, ByRef Rslt As Boolean)
        Rslt = True
        Try
            ' The API returns zero on failure, so Rslt is True only when the write succeeded. An
            ' exception from the call also gives False.
            Rslt = (WritePrivateProfileString(ApName, KeyName, Param, Filename) <> 0)
        Catch ex As Exception
            Rslt = False
        End Try
    End Sub

    Public Function GetReg(ByRef key As String, ByRef nm As String) As String

        ' データを取り出す
        Dim IniFilePath As String

        ' The key is used as a relative path. RegKey "Software\ProcessRunningMonitor\Server" maps
        ' to Software\ProcessRunningMonitor\Server.sreg below the common application data folder,
        ' and every value sits in section "REG" of that file.
        IniFilePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + "\" + key + ".sreg"

        ' A missing file reads as an empty string, the same result as a missing or empty entry.
        If System.IO.File.Exists(IniFilePath) = False Then
            GetReg = ""
            Exit Function
        End If

        GetReg = GetIni("REG", nm, "", IniFilePath)

    End Function
    Public Function GetRegX(ByRef key As String, ByRef nm As String) As String
        Dim regKey As Microsoft.Win32.RegistryKey

        ' Opens the key read-only under the current user's hive. A missing key leaves the result
        ' empty.
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, False)
        GetRegX = ""

        If regKey Is Nothing Then
            Exit Function
        End If

        ' データを取り出す
        Dim value As String = CStr(regKey.GetValue(nm))
        ' GetValue yields Nothing for an absent value, and VB string comparison treats Nothing and
        ' "" as equal, so both leave the result empty.
        If value <> Nothing Then
            GetRegX = value
        End If

        ' レジストリキーを閉じる
        regKey.Close()

    End Function
    ''' <summary>
    ''' レジストリへの書き込み
    ''' </summary>
    Public Function SetReg(ByRef key As String, _
      ByRef nm As String, ByRef data As String) As Boolean
        Dim wk As Boolean
        Dim key4Path As String

        ' Uses the same path rule as GetReg, so SetReg and GetReg address the same file for a
        ' given key.
        key4Path = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + "\" + key + ".sreg"
        If System.IO.File.Exists(key4Path) = False Then
            ' The parent folder can be several levels deep, and CreateDirectory builds every
            ' missing level. Failures here and in File.Create are not caught and reach the caller.
            If System.IO.Directory.Exists(System.IO.Directory.GetParent(key4Path).ToString) = False Then
                System.IO.Directory.CreateDirectory(System.IO.Directory.GetParent(key4Path).ToString)
            End If
            ' The empty file is created and its access rule added before any value is written. The
            ' Using block closes the handle before PutIni opens the file.
            Using fi As FileStream = File.Create(key4Path)
                AccessRightChange(key4Path)
            End Using
            Application.DoEvents()
        End If

        PutIni("REG", nm, data, key4Path, wk)
        SetReg = wk

    End Function
    ''' <summary>
    ''' Adds an Allow rule granting Modify to the Everyone group on the file. An error is shown in a
    ''' message box instead of being thrown.
    ''' </summary>
    Public Sub AccessRightChange(ByVal Path As String)
        Dim fi As New System.IO.FileInfo(Path)
        Try
            Dim fs As System.Security.AccessControl.FileSecurity = fi.GetAccessControl()
            Dim rule As System.Security.AccessControl.FileSystemAccessRule = New Security.AccessControl.FileSystemAccessRule("Everyone", Security.AccessControl.FileSystemRights.Modify, System.Security.AccessControl.AccessControlType.Allow)
            fs.AddAccessRule(rule)
            fi.SetAccessControl(fs)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        fi = Nothing
    End Sub
#End Region

#Region "レジストリにアクセスする処理（RegistryKeyを使用）"

    Public Function SetRegX(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean

        Dim regKey As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key for writing or creates it, including missing parent keys. The
        ' function returns True whenever no exception occurs.
        regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)

        regKey.SetValue(nm, data)

        SetRegX = True
        regKey.Close()

    End Function

    ''' <summary>
    ''' Deletion writes an empty string rather than removing the entry, and GetReg cannot tell that
    ''' apart from an absent entry. An already empty or absent value returns True without touching
    ''' the file.
    ''' </summary>
    Public Function DeleteReg(ByRef key As String, ByRef nm As String) As Boolean
        DeleteReg = True
        If GetReg(key, nm) = "" Then
            Exit Function
        End If
        DeleteReg = SetReg(key, nm, "")

    End Function

    Public Function DeleteRegX(ByRef key As String, ByRef nm As String) As Boolean
        Dim regKey As Microsoft.Win32.RegistryKey

        Try
            ' If the key is missing, regKey is Nothing and the next line throws. The Catch then
            ' leaves the result at its default of False.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, True)
            ' Passing False means a missing value or subkey raises no error. DeleteSubKey also
            ' removes a subkey named like the value, and throws if that subkey has children of its
            ' own.
            regKey.DeleteValue(nm, False)
            regKey.DeleteSubKey(nm, False)
            DeleteRegX = True

            regKey.Close()
        Catch ex As Exception

        End Try
    End Function

#End Region


End Module
