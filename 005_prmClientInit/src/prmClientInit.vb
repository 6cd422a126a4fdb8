Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32

Module prmClientInit
    Public FileName As String
    Public DirName As String
    Public EXEName As String
    ''' <summary>
    ''' Stays True only while every setting is found in the .sreg store. Any missing or unparsable
    ''' one clears it and forces the INI fallback in main.
    ''' </summary>
    Public SetFlag As Boolean
    Public Const Titlex = "prmClientInit"

    ''' <summary>
    ''' Declared here with a StringBuilder buffer, so unqualified calls inside this module bind to
    ''' this declaration rather than to the String version in RegAccess7.
    ''' </summary>
    <DllImport("KERNEL32.DLL", CharSet:=CharSet.Auto)> _
    Public Function GetPrivateProfileString(ByVal lpAppName As String, _
    ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, _
    ByVal nSize As Int32, ByVal lpFileName As String) As Int32
    End Function

    ''' <summary>
    ''' Loads connection and watch settings, preferring the .sreg store and falling back to the INI
    ''' file, then clamps the intervals and runs the init form.
    ''' </summary>
    Sub main()
        Dim appReader As New System.Configuration.AppSettingsReader

        ' duplicate exec chk
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) <> 0 Then
            End
        End If

        DataArea.ApPath = Application.StartupPath
        SetFlag = True

        ' A wkDir value under the current user's key marks a pending INI file. It is copied into
        ' the shared Client folder, overwriting any copy there, and the value is removed so the
        ' copy happens once. SetFlag is cleared so the fresh INI is read below.
        DataArea.RegWk = GetRegX(RegKey, "wkDir")
        If DataArea.RegWk = "" Then
        Else
            If File.Exists(DataArea.RegWk & "\prmClientInit.ini") Then
                File.Copy(DataArea.RegWk & "\prmClientInit.ini", System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\ProcessRunningMonitor\Client\prmClientInit.ini", True)
            End If
            DeleteRegX(RegKey, "wkDir")
            SetFlag = False
        End If

        ' Each setting is read from the .sreg file, and an empty result from a missing file or
        ' entry clears SetFlag, but the later reads still run.
        DataArea.RegWk = GetReg(RegKey, RegMode)
        If DataArea.RegWk = "" Then
            SetFlag = False
        Else
            ADataArea.Mode = DataArea.RegWk
        End If

        DataArea.RegWk = GetReg(RegKey, RegIP)
        If DataArea.RegWk = "" Then
            SetFlag = False
        Else
            DataArea.IP = DataArea.RegWk
        End If

        DataArea.RegWk = GetReg(RegKey, RegPort)
        If DataArea.RegWk = "" Then
            SetFlag = False
        Else
            DataArea.Port = DataArea.RegWk
        End If

        ' Integer.Parse throws on non-numeric text, and the catch clears SetFlag and skips any
        ' settings after the one that failed.
        Try
            DataArea.RegWk = GetReg(RegKey, RegWatchFirst)
            If DataArea.RegWk = "" Then
                SetFlag = False
            Else
                DataArea.WatchFirst = DataArea.RegWk
            End If

            DataArea.RegWk = GetReg(RegKey, RegWatchIntvl)
            If DataArea.RegWk = "" Then
                SetFlag = False
            Else
                DataArea.WatchIntvl = Integer.Parse(DataArea.RegWk)
            End If

            DataArea.RegWk = GetReg(RegKey, RegSendIntvl)
            If DataArea.RegWk = "" Then
                SetFlag = False
            Else
                DataArea.SendIntvl = Integer.Parse(DataArea.RegWk)
            End If


            ' A stored value of "Y" maps to False, and anything else, or a missing entry, leaves
            ' True.
            DataArea.WatchMethod = True
            DataArea.RegWk = GetReg(RegKey, RegWatchMethod)
            If DataArea.RegWk = "" Then
                SetFlag = False
            Else
                If DataArea.RegWk = "Y" Then
                    DataArea.WatchMethod = False
                End If
            End If

        Catch ex As Exception
            SetFlag = False
        End Try

        Dim Rtn As Integer
        ' One buffer is reused for every read below, and its Capacity is passed as nSize, which
        ' limits each result to 256 characters.
        Dim ParamPayLoad As New System.Text.StringBuilder
        ParamPayLoad.Capacity = 256

        Dim SetupDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
        Dim SetupFile As String = SetupDir & "\ProcessRunningMonitor\Client\prmClientInit.ini"


        ' When any .sreg value was missing or bad, or a new INI was just copied in, every setting
        ' is reloaded from the INI, replacing values already taken from the store.
        If SetFlag = False Then

            ADataArea.Mode = "Online"

            Try
                Rtn = GetPrivateProfileString("NETSECTION", _
                                              "prmMode", _
                                              "", _
                                              ParamPayLoad, _
                                              ParamPayLoad.Capacity, _
                                              SetupFile)
                ADataArea.Mode = ParamPayLoad.ToString()
            Catch ex As Exception
            End Try


            ' The pre-set value is also passed as lpDefault, so an absent key keeps it; for
            ' example, no prmIPAddress entry leaves 127.0.0.1.
            DataArea.IP = "127.0.0.1"
            Try
                Rtn = GetPrivateProfileString("NETSECTION", _
                                              "prmIPAddress", _
                                              DataArea.IP, _
                                              ParamPayLoad, _
                                              ParamPayLoad.Capacity, _
                                              SetupFile)
                DataArea.IP = ParamPayLoad.ToString()
            Catch ex As Exception
            End Try

            DataArea.Port = "49500"
            Try
                Rtn = GetPrivateProfileString("NETSECTION", _
                                              "prmPortNo", _
                                              DataArea.Port, _
                                              ParamPayLoad, _
                                              ParamPayLoad.Capacity, _
                                              SetupFile)
                DataArea.Port = ParamPayLoad.ToString()
            Catch ex As Exception
            End Try

            DataArea.WatchFirst = "0"
            Try
                Rtn = GetPrivateProfileString("WATCHSECTION", _
                                            "WatchFirst", _
                                            DataArea.WatchFirst, _
                                            ParamPayLoad, _
                                            ParamPayLoad.Capacity, _
                                            SetupFile)
                DataArea.WatchFirst = ParamPayLoad.ToString()
            Catch ex As Exception
            End Try

            ' Here the default passed is empty, so a missing key makes Integer.Parse("") throw and
            ' the catch keeps 3, while WatchIntvl=5 in the file gives 5.
            DataArea.WatchIntvl = 3
            Try
                Rtn = GetPrivateProfileString("WATCHSECTION", _
                                            "WatchIntvl", _
                                            "", _
                                            ParamPayLoad, _
                                            ParamPayLoad.Capacity, _
                                            SetupFile)
                DataArea.WatchIntvl = Integer.Parse(ParamPayLoad.ToString())
            Catch ex As Exception
            End Try

            DataArea.SendIntvl = 30
            Try
                Rtn = GetPrivateProfileString("WATCHSECTION", _
                                            "SendIntvl", _
                                            "", _
                                            ParamPayLoad, _
                                            ParamPayLoad.Capacity, _
                                            SetupFile)
                DataArea.SendIntvl = Integer.Parse(ParamPayLoad.ToString())
            Catch ex As Exception
            End Try

            DataArea.WatchMethod = True
            Try
                Rtn = GetPrivateProfileString("WATCHSECTION", _
                                            "WatchMethod", _
                                            "", _
                                            ParamPayLoad, _
                                            ParamPayLoad.Capacity, _
                                            SetupFile)
                If ParamPayLoad.ToString = "Y" Then
                    DataArea.WatchMethod = False
                End If
            Catch ex As Exception
            End Try
        End If
        ' Applies to both sources: zero or negative intervals, such as SendIntvl=0, are replaced
        ' with 30 for SendIntvl and 3 for WatchIntvl.
        If DataArea.SendIntvl < 1 Then
            DataArea.SendIntvl = 30
        End If
        If DataArea.WatchIntvl < 1 Then
            DataArea.WatchIntvl = 3
        End If

        Dim frmInit As New frmInit()
        ' Blocks on the message loop until the form closes, and End then terminates the process.
        Application.Run(frmInit)

        End

    End Sub

End Module
