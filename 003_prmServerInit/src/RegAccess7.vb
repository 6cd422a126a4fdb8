Option Strict Off
Option Explicit On

Imports Microsoft.Win32


Module RegAccess7
    '====================================================================================
    'レジストリアクセスモジュール
    '   レジストリの代わりに、CommonApplicationData内のINI形式ファイルに値を保持する
    '   手法に変更する。
    '   各レジストリアクセス用の関数内にてINI形式ファイルをアクセスするように変更する。
    '          GetReg/SetReg/DeleteReg
    '      変更した旧関数は末尾に「X]を付加した。（GetRegX/SetRegX/DeleteRegX)
    '          GetRegX/SetRegX/DeleteRegX
    '====================================================================================

    'レジストリー取得関連Ｗin32ＡＰＩ宣言
    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" _
        (ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpString As String, _
        ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Both declarations bind the ANSI entry points, so strings are marshalled as ANSI text;
    ''' GetPrivateProfileString fills the caller's preallocated string and returns the number of
    ''' characters copied.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" _
        (ByVal lpAppName As String, _
        ByVal lpKeyName As String, _
        ByVal lpDefault As String, _
        ByVal lpReturnedString As String, _
        ByVal nSize As Integer, _
        ByVal lpFileName As String) As Integer

    'レジストリの値の取得・設定関数
    Private Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String

        Dim IniValue As String = ""
        Dim Buffer As String

        Try
            ' The 255-space buffer limits a read value to 254 characters, because the API always
            ' keeps room for a terminating null.
            Buffer = Space(255)
            GetPrivateProfileString(ApName, KeyName, Defaults, Buffer, Len(Buffer), Filename)
            ' The API copies the value, or Defaults when the name is absent, followed by a null;
            ' the text before the first null is the result. Any exception leaves IniValue as an
            ' empty string.
            IniValue = Left(Buffer, InStr(Buffer, vbNullChar) - 1)
        Catch ex As Exception

        End Try

        Return IniValue
    End Function

    ''' <summary>
    ''' Rslt is passed by reference and becomes False when the API returns zero or throws.
    ''' </summary>
    Private Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String, ByRef Rslt As Boolean)

        Rslt = True
        Try
            Rslt = (WritePrivateProfileString(ApName, KeyName, Param, Filename) <> 0)
        Catch ex As Exception
            Rslt = False
        End Try

    End Sub


    '-----------------------------------------------------------------------------------
    '機能      :レジストリの値を取得する関数
    '
    '返り値    :レジストリから取得した値
    '
    '機能説明  :引数で渡されたキーの値をレジストリから取得する
    '
    '備考      :
    '-----------------------------------------------------------------------------------
    Public Function GetReg(ByRef key As String, ByRef nm As String) As String
        Dim Pth As String
        Dim Rtn As String

        Rtn = ""
        ' The file is CommonApplicationData\<key>.sreg and every name lives in its [REG] section;
        ' a key containing a backslash, such as A\B, maps to B.sreg inside subfolder A.
        Pth = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        ' A missing file yields an empty string, and an absent name also yields one through the
        ' empty default, so callers cannot tell missing from empty.
        If Not IO.File.Exists(Pth) Then
        Else
            Rtn = GetIni("REG", nm, "", Pth)
        End If

        GetReg = Rtn

    End Function

    Public Function GetRegX(ByRef key As String, ByRef nm As String) As String
        Dim regkey As RegistryKey
        Dim regvalue As String

        ' Read-only open under HKEY_CURRENT_USER; Nothing means the key is absent, and the
        ' function returns an empty string without anything to close.
        regkey = Registry.CurrentUser.OpenSubKey(key, False)

        GetRegX = ""
        If regkey Is Nothing Then
            Exit Function
        End If

        ' With Option Strict Off, the object from GetValue is converted to String implicitly; a
        ' missing value gives Nothing.
        regvalue = regkey.GetValue(nm)

        ' A Nothing string compares equal to "" in VB, so a missing value and an empty value both
        ' leave the result empty.
        If regvalue <> Nothing Then
            GetRegX = regvalue
        End If

        regkey.Close()

    End Function


    '-----------------------------------------------------------------------------------
    '機能      :レジストリに値を設定する関数
    '
    '返り値    :正常に設定されれば Trueを返す
    '
    '機能説明  :引数で渡されたキーに値をレジストリに設定する
    '
    '備考      :
    '-----------------------------------------------------------------------------------
    Public Function SetReg(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        Dim Pth As String
        Dim Fs As IO.FileStream = Nothing
        Dim result As Boolean          '正常に設定できたかの保持変数

        ' Same path rule as GetReg, so both functions reach the same file for the same key.
        Pth = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"

        If Not IO.File.Exists(Pth) Then

            ' Needed when the key names a subfolder, because the profile-string write does not
            ' create folders.
            If Not IO.Directory.Exists(IO.Directory.GetParent(Pth).ToString()) Then
                IO.Directory.CreateDirectory(IO.Directory.GetParent(Pth).ToString())
            End If

            Try
                ' Creates an empty file only so that permissions can be set before the first
                ' write; Finally closes the stream even if a step in between throws.
                Fs = IO.File.Create(Pth)
                'CommonApplicationData内に作成したファイルに対し、
                'Everyoneだれでも変更のアクセス権を付与する。
                AccessRightChange(Pth)
            Finally
                If Fs IsNot Nothing Then
                    Fs.Close()
                End If
            End Try

            '他タスクの動作に、処理の優先権を渡す
            System.Windows.Forms.Application.DoEvents()
        End If

        ' Writes or replaces nm=data in the [REG] section; result carries the API outcome back as
        ' the return value.
        PutIni("REG", nm, data, Pth, result)

        Return result

    End Function

    '-----------------------------------------------------------------------------------
    '機能      :引数で渡されたフォルダ･ファイル単体に対し、Everyoneだれでも変更のアクセス
    '           権を付与する。
    '
    '備考      :
    '-----------------------------------------------------------------------------------
    Public Sub AccessRightChange(ByVal Path As String)

        ' FileInfoオブジェクトを作成する
        Dim di As New System.IO.FileInfo(Path)

        ' Adds one Allow rule for Modify to the existing access list and writes it back. Any
        ' failure is shown in a message box and not rethrown, so callers carry on.
        Try
            ' FileSecurityオブジェクトの取得
            Dim fs As System.Security.AccessControl.FileSecurity = di.GetAccessControl()

            ' Everyoneに変更のアクセス権を追加する
            Dim o_rule As New System.Security.AccessControl.FileSystemAccessRule( _
                "Everyone",
                System.Security.AccessControl.FileSystemRights.Modify,
                System.Security.AccessControl.AccessControlType.Allow)

            fs.AddAccessRule(o_rule)

            ' 変更を適用する
            di.SetAccessControl(fs)

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        di = Nothing
    End Sub

    Public Function SetRegX(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean

        Dim regkey As RegistryKey

        '存在しないサブキーが存在する場合は自動で作成してくれる
        regkey = Registry.CurrentUser.CreateSubKey(key)

        ' CreateSubKey opens the key or creates it with any missing parents, so SetRegX returns
        ' True whenever it returns; registry errors propagate as exceptions.
        regkey.SetValue(nm, data)

        SetRegX = True
        regkey.Close()

    End Function

    '-----------------------------------------------------------------------------------
    '機能      :レジストリの値を削除する関数
    '
    '返り値    :正常に削除されれば Trueを返す
    '
    '機能説明  :引数で渡されたキーの値をレジストリに設定する
    '
    '備考      :
    '-----------------------------------------------------------------------------------
    Public Function DeleteReg(ByRef key As String, ByRef nm As String) As Boolean
        ' True is returned at once when the stored value is already empty or absent.
        DeleteReg = True

        If GetReg(key, nm) = "" Then
        Else
            ' Deleting means writing an empty value: the name stays in the file, and GetReg then
            ' reads it back as an empty string.
            DeleteReg = SetReg(key, nm, "")
        End If

    End Function

    Public Function DeleteRegX(ByRef key As String, ByRef nm As String) As Boolean
        ' Opens the key writable, then removes the value nm and a subkey of the same name, neither
        ' raising an error when absent. If the key itself is missing, r is Nothing, the exception
        ' is caught and the function returns its default False.
        Try
            Dim r As RegistryKey
            'キーを開く
            r = Registry.CurrentUser.OpenSubKey(key, True)
            'キーの値を削除する
            r.DeleteValue(nm, False)
            r.DeleteSubKey(nm, False)
            DeleteRegX = True
            'キーを閉じる
            r.Close()
        Catch ex As Exception
        End Try

    End Function

End Module
