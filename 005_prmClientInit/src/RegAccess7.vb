''' <summary>
''' Stores and reads string settings in two places. One is an INI-format file named after the key
''' with a .sreg extension under the common application data folder, read and written in section REG
''' through the Win32 profile-string calls. The other is the current user's registry hive. GetReg,
''' SetReg and DeleteReg build the same file path, and SetReg creates the folder and file on the
''' first write and widens the file's permissions before PutIni writes the value. The X-suffixed
''' methods do the same jobs against HKEY_CURRENT_USER. Failures are mostly swallowed and come back
''' as an empty string or a False result.
''' </summary>
Module RegAccess7

    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Int32
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32

    'IniFile Read
    Private Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim Tmp As String

        GetIni = ""
        Try
            ' The API writes into this 255-character buffer and ends the value with a null
            ' character, and Len(Tmp) tells it the buffer size, so longer values are cut short.
            Tmp = Space(255)
            GetPrivateProfileString(ApName, KeyName, Defaults, Tmp, Len(Tmp), Filename)
            ' Keeps only the text before the first null. If no null is found, InStr returns 0 and
            ' Left gets -1, which throws and leaves the empty result set above.
            GetIni = Microsoft.VisualBasic.Left(Tmp, InStr(Tmp, Chr(0)) - 1)
        Catch ex As Exception
            'NOP
        End Try
    End Function


    'IniFile Write
    Private Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String, ByRef Rslt As Boolean)
        Rslt = True
        Try
            ' The API returns zero on failure, so any nonzero result counts as success.
            Rslt = (WritePrivateProfileString(ApName, KeyName, Param, Filename) <> 0)
        Catch ex As Exception
            Rslt = False 'false
        End Try
    End Sub

    Public Function GetReg(ByRef key As String, ByRef nm As String) As String
        Dim val As String
        Dim RegFile As String

        val = ""

        ' Example: key "App" gives the common application data folder plus \App.sreg, and SetReg
        ' builds the same path, so reads and writes address one file.
        RegFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"
        ' A missing file yields the empty string rather than an error, which callers treat as the
        ' value not being set.
        If IO.File.Exists(RegFile) = False Then
        Else
            val = GetIni("REG", nm, "", RegFile)
        End If

        Return (val)
    End Function

    'Reg
    Public Function GetRegX(ByRef key As String, ByRef nm As String) As String
        Dim regK As Microsoft.Win32.RegistryKey
        Dim val As String

        ' Opened read-only, and a missing subkey gives Nothing, so the result stays empty.
        regK = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, False)

        GetRegX = ""
        If regK Is Nothing Then
            'NOP
        Else
            val = CStr(regK.GetValue(nm))
            ' Covers both a missing value and an empty one, so either returns the empty string.
            If val = Nothing Then
                'NOP
            Else
                GetRegX = val
            End If
            regK.Close()
        End If
    End Function

    Public Function SetReg(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        Dim Rslt As Boolean
        Dim RegFile As String
        Dim dir As String
        Dim fs As IO.FileStream

        RegFile = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\" & key & ".sreg"
        ' Only the first write for a key creates the file, and later writes go straight to PutIni.
        If IO.File.Exists(RegFile) = False Then
            dir = IO.Directory.GetParent(RegFile).ToString
            If IO.Directory.Exists(dir) = False Then
                IO.Directory.CreateDirectory(dir)
            End If
            fs = Nothing
            Try
                fs = IO.File.Create(RegFile)
                ' Runs while the new file is still open, and the Finally closes the stream even if
                ' the permission change throws.
                AccessRightChange(RegFile)
            Finally
                If fs IsNot Nothing Then
                    fs.Close()
                End If
            End Try
            System.Windows.Forms.Application.DoEvents()
        End If

        ' WritePrivateProfileString creates the REG section and the nm entry if they are absent,
        ' or replaces an existing value.
        PutIni("REG", nm, data, RegFile, Rslt)
        SetReg = Rslt
    End Function

    Public Sub AccessRightChange(ByVal Path As String)
        'FILE ACCESSRIGHTS MODIFY PERMIT
        Dim objFile As New IO.FileInfo(Path)
        Dim objFileSecurity As System.Security.AccessControl.FileSecurity
        Dim objAccessRule As System.Security.AccessControl.FileSystemAccessRule

        Try
            objFileSecurity = objFile.GetAccessControl
            ' Adds an Allow rule giving the Everyone group Modify rights to this one file, and the
            ' file's existing rules are kept.
            objAccessRule = New System.Security.AccessControl.FileSystemAccessRule("Everyone", System.Security.AccessControl.FileSystemRights.Modify, System.Security.AccessControl.AccessControlType.Allow)
            objFileSecurity.AddAccessRule(objAccessRule)
            objFile.SetAccessControl(objFileSecurity)
        Catch ex As Exception
            ' Errors are shown to the user but not rethrown, so SetReg still goes on to write the
            ' value.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        objFile = Nothing
    End Sub

    Public Function SetRegX(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean
        Dim regK As Microsoft.Win32.RegistryKey

        ' CreateSubKey opens the key if it exists or creates it, so no prior check is needed, and
        ' the result is True whenever no exception occurs.
        regK = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(key)
        regK.SetValue(nm, data)

        SetRegX = True
        regK.Close()
    End Function

    Public Function DeleteReg(ByRef key As String, ByRef nm As String) As Boolean
        ' A value that is already empty or absent counts as deleted, and the file is not touched.
        DeleteReg = True
        If GetReg(key, nm) = "" Then
            'NOP
        Else
            ' Deletion blanks the entry instead of removing it, which GetReg then reports as
            ' empty.
            DeleteReg = SetReg(key, nm, "")
        End If
    End Function

    Public Function DeleteRegX(ByRef key As String, ByRef nm As String) As Boolean
        Dim regK As Microsoft.Win32.RegistryKey

        Try
            regK = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(key, True)
            ' Both calls pass False, so a missing value or subkey named nm is not an error. If the
            ' key itself is missing, regK is Nothing, the call throws, and the function returns
            ' its default False.
            regK.DeleteValue(nm, False)
            regK.DeleteSubKey(nm, False)
            DeleteRegX = True
            regK.Close()
        Catch ex As Exception

        End Try
    End Function

End Module
