Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl

''' <summary>
''' Settings can be read and written in two ways. GetReg and SetReg use an INI-format file; the X
''' variants use the HKEY_CURRENT_USER registry. GetReg, SetReg and DeleteReg share one key-to-path
''' rule.
''' </summary>
Module RegAccess7
    ''' <summary>書き込み専用API宣言部</summary>
    ''' <param name="lpAppName">[in,optional]Null終端文字列へのポインタ(アプリケーション名)</param>
    ''' <param name="lpKeyName">[in,optional]Null終端文字列へのポインタ(キー名)</param>
    ''' <param name="lpString">[in,optional]Null終端文字列へのポインタ(設定する文字列)</param>
    ''' <param name="lpFileName">[in]Null終端文字列へのポインタ(初期化ファイル名)</param>
    ''' <returns>非0:成功 0:失敗 GetLastError()で詳細な実行結果を取得するにはSetLastError=True</returns>
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
    Alias "WritePrivateProfileStringA" (ByVal lpAppName As String, _
                                        ByVal lpKeyName As String, _
                                        ByVal lpString As String, _
                                        ByVal lpFileName As String) As Integer

    ''' <summary>読み込み専用API宣言部</summary>
    ''' <param name="lpAppName">[in,optional]Null終端文字列へのポインタ(初期化ファイルのセクション名)</param>
    ''' <param name="lpKeyName">[in,optional]Null終端文字列へのポインタ(取得したい値のキー名)</param>
    ''' <param name="lpDefault">[in,optional]キー名に対する値が存在しなかま場合に使われるデフォルト値</param>
    ''' <param name="lpReturnedString">[out]文字列を受け取るバッファへのポインタ(キー名に対する値)</param>
    ''' <param name="nSize">[out]Null終端文字列へのポインタのバッファサイズ</param>
    ''' <param name="lpFileName">[in]Null終端文字列へのポインタ(初期化ファイル名)</param>
    ''' <returns>lpReturnedStringにコピーされた文字数。但し入力のバッファサイズ(nSize)-1の値以下</returns>
    Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
    Alias "GetPrivateProfileStringA" (ByVal lpAppName As String, _
                                      ByVal lpKeyName As String, _
                                      ByVal lpDefault As String, _
                                      ByVal lpReturnedString As String, _
                                      ByVal nSize As Integer, _
                                      ByVal lpFileName As String) As Integer

    ''' <summary>情報読み込み。</summary>
    ''' <param name="ApName">アプリケーション名</param>
    ''' <param name="KeyName">キー名</param>
    ''' <param name="Filename">初期化ファイル名</param>
    ''' <returns>指定したキーに対する値</returns>
    ''' <remarks></remarks>
    Private Function GetIni(ByVal ApName As String, _
                            ByVal KeyName As String, _
                            ByVal Defaults As String, _
                            ByVal Filename As String) As String
        ' Stays empty when the call below throws, so a failure reads back like a missing key.
        Dim TWK As String = ""
        Try
            ' The 255-character buffer receives the value. The API writes at most nSize-1
            ' characters and then a terminating null, so longer values come back cut to 254
            ' characters.
            Dim Pchar As String = Space(255)
            GetPrivateProfileString(ApName, KeyName, Defaults, Pchar, Len(Pchar), Filename)
            ' Keeps the text before the first null. For the value abc, InStr returns 4 and Left$
            ' takes 3 characters. With no null, Left$ gets -1 and throws, and the empty result is
            ' returned.
            TWK = Left$(Pchar, InStr(Pchar, Chr(0)) - 1)
        Catch ex As Exception

        End Try
        Return TWK
    End Function

    ''' <summary>情報書き込み</summary>
    ''' <param name="ApName">アプリケーション名</param>
    ''' <param name="KeyName">キー名</param>
    ''' <param name="Param">値</param>
    ''' <param name="Filename">初期化ファイル名</param>
    ''' <param name="Rslt">True:正常 False:異常</param>
    ''' <remarks></remarks>
    Private Sub PutIni(ByVal ApName As String, _
                       ByVal KeyName As String, _
                       ByVal Param As String, _
                       ByVal Filename As String, _
                       ByRef Rslt As Boolean)
        ' Rslt ends True only when the API returns non-zero and nothing threw.
        Rslt = True
        Try
            Rslt = (WritePrivateProfileString(ApName, KeyName, Param, Filename) <> 0)
        Catch ex As Exception
            Rslt = False
        End Try
    End Sub


    ''' <summary>レジストリ存在検証</summary>
    ''' <param name="key">キーの設定値</param>
    ''' <param name="nm">レジストリ名称</param>
    ''' <returns>ユーザー定義</returns>
    ''' <remarks></remarks>
    Public Function GetReg( _
        ByRef key As String, _
        ByRef nm As String) As String

        Dim Dvn As String

        Dim TmpStr As String

        GetReg = ""                               'Set Default Return Value
        ' A key containing backslashes, such as A\B\C, maps to A\B\C.sreg under the common
        ' application data folder. Every value is kept in section REG.
        Dvn = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\" + key + ".sreg"
        ' A missing file gives the same empty result as a missing or empty value, so callers
        ' cannot tell these cases apart.
        If File.Exists(Dvn) = False Then
        Else
            TmpStr = GetIni("REG", nm, "", Dvn)
            GetReg = TmpStr
        End If

    End Function

    Public Function GetRegX( _
        ByRef key As String, _
        ByRef nm As String) As String


        ' すでに存在するキーを開く
        ' オプションでパーミッションを指定しない場合は読み込み専用。
        ' 書き込み可能でキーを開くには        true を指定します。
        Dim rk As RegistryKey
        ' Opens the key read-only. It is Nothing when the subkey does not exist, which leaves the
        ' empty default.
        rk = Registry.CurrentUser.OpenSubKey(key, False)
        GetRegX = ""                                     'Set Default Return Value

        If rk Is Nothing Then
        Else
            Dim TmpStr As String
            'キーの設定値を取得する(キーが存在しない場合nullを返す)
            TmpStr = CStr(rk.GetValue(nm))
            ' An absent value gives Nothing, and VB string comparison treats Nothing like an empty
            ' string, so both cases return empty.
            If TmpStr <> Nothing Then
                GetRegX = TmpStr
            End If
            ' キーを閉じる
            rk.Close()
        End If
    End Function

    ''' <summary>レジストリ設定メソッド</summary>
    ''' <param name="key">キーの設定値</param>
    ''' <param name="nm">レジストリ名前</param>
    ''' <param name="data">レジストリデータ</param>
    ''' <returns>ブール値</returns>
    Public Function SetReg( _
        ByRef key As String, _
        ByRef nm As String, _
        ByRef data As String) As Boolean

        Dim Dvn As String
        Dvn = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\" + key + ".sreg"
        If File.Exists(Dvn) = False Then
            'フォルダ存在確認 無ければ作る
            If IO.Directory.Exists(IO.Directory.GetParent(Dvn).ToString) = False Then
                ' CreateDirectory also creates every missing intermediate folder of a nested key
                ' path.
                IO.Directory.CreateDirectory(IO.Directory.GetParent(Dvn).ToString)
            End If
            'ファイルを作成してアクセス権付与
            Using sw As FileStream = File.Create(Dvn)
                ' The rule is applied while the new, empty file is still held open by this Using
                ' block. The stream is closed before the INI write.
                AccessRightChange(Dvn)
            End Using
            Application.DoEvents()

        End If
        Dim RsltBool As Boolean

        ' WritePrivateProfileString creates section REG and the entry as needed, and replaces an
        ' existing value.
        PutIni("REG", nm, data, Dvn, RsltBool)
        SetReg = RsltBool

    End Function

    Public Sub AccessRightChange(ByVal Path As String)
        Dim FI As New FileInfo(Path)

        Try
            'FileSecurityオブジェクトを取得
            Dim FS As FileSecurity = FI.GetAccessControl()

            '（この例では）Everyoneグループの"変更"をアクセスルールに加える
            Dim FSAR As FileSystemAccessRule = _
                New FileSystemAccessRule("Everyone", _
                    FileSystemRights.Modify, _
                    AccessControlType.Allow)
            ' Grants Modify to the Everyone group, so other accounts on the machine can rewrite
            ' the settings file that SetReg created.
            FS.AddAccessRule(FSAR)

            'FileSecurityオブジェクトを設定する
            FI.SetAccessControl(FS)
        Catch ex As Exception
            ' An ACL failure is only shown in a message box. The file keeps its inherited
            ' permissions and SetReg continues.
            MessageBox.Show(ex.Message)
        End Try
        FI = Nothing

    End Sub

    ''' <summary>レジストリ設定メソッド</summary>
    ''' <param name="key">キーの設定値</param>
    ''' <param name="nm">レジストリ名前</param>
    ''' <param name="data">レジストリデータ</param>
    ''' <returns>ブール値</returns>
    Public Function SetRegX(ByRef key As String, _
                            ByRef nm As String, _
                            ByRef data As String) As Boolean

        ' 書き込み可能でキーを開く
        Dim rk As RegistryKey = Registry.CurrentUser.CreateSubKey(key)
        ' キーの設定値を変更する
        rk.SetValue(nm, data)
        ' True whenever CreateSubKey and SetValue do not throw. A failure raises to the caller
        ' instead of returning False.
        SetRegX = True
        ' キーを閉じる
        rk.Close()
    End Function

    Public Function DeleteReg( _
        ByRef key As String, _
        ByRef nm As String) As Boolean

        DeleteReg = True
        ' When the value is already empty or absent, nothing is written and True is returned.
        If GetReg(key, nm) = "" Then      'An Item Wasn't Setup Before
            Exit Function
        End If
        ' Deletion writes an empty string instead of removing the entry, and GetReg reads that
        ' back as empty.
        DeleteReg = SetReg(key, nm, "")   'Delete Item

    End Function

    Public Function DeleteRegX( _
        ByRef key As String, _
        ByRef nm As String) As Boolean

        Try
            ' If the subkey is missing, rk is Nothing and the next call throws. The handler
            ' swallows the exception and the function returns its default False.
            Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey(key, True)
            'レジストリキーの削除（値を削除した後、キーはキーの中に値が無くてはならない）
            rk.DeleteValue(nm, False)

            ' Also removes a child subkey that has the same name as the value, ignoring it when it
            ' is absent.
            rk.DeleteSubKey(nm, False)

            DeleteRegX = True
            ' キーを閉じる
            rk.Close()
        Catch ex As Exception

        End Try
    End Function

End Module
