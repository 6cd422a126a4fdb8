Imports System
Imports System.IO

Module prmOldDataCleanUP
    Public Sub main()
        ' UBound of a one-element array is 0. The process therefore ends at once unless it is the
        ' only running process with its name.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) <> 0 Then End

        ApPath = System.Windows.Forms.Application.StartupPath
        ' These ServerData fields are set once here, and CompactDB builds its file paths from
        ' DBPath.
        DBPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor"
        DBFullPath = DBPath + "\prmDatabase.prm"
        DBName = "prmDatabase"
        Dim SelectWhere As String
        Dim Wk_Rec As Integer

        Dim wDate As Date
        Dim Working As Boolean = False
        Dim I As Integer

        Do

            ' A "1" in CleanUpEndRequerst asks the loop to stop. It is reset to "0" first, so the
            ' next start is not ended straight away.
            If RegAccess7.GetReg(RegKey, "CleanUpEndRequerst") = "1" Then
                RegAccess7.SetReg(RegKey, "CleanUpEndRequerst", "0")
                End
            End If

            ' Each setting falls back to a default when empty: hour 3, day 2 and 12 months.
            ' Integer.Parse throws on non-numeric text, which ends the process.
            RegWk = RegAccess7.GetReg(RegKey, RegTimerTime)
            If RegWk <> "" Then
                TimerTime = Integer.Parse(RegWk)
            Else
                TimerTime = 3
            End If
            RegWk = RegAccess7.GetReg(RegKey, RegTimerDay)
            If RegWk <> "" Then
                TimerDay = Integer.Parse(RegWk)
            Else
                TimerDay = 2
            End If
            RegWk = RegAccess7.GetReg(RegKey, RegTimerMonth)
            If RegWk <> "" Then
                TimerMonth = Integer.Parse(RegWk)
            Else
                TimerMonth = 12
            End If

            ' Rows whose dbDateTime is earlier than now minus TimerMonth months are selected; with
            ' 12, that is anything older than one year. The # delimiters mark a Jet date literal
            ' built from Format's default date text.
            wDate = DateAndTime.Now.AddMonths(-TimerMonth)
            SelectWhere = "dbDateTime < #" & Format(wDate) & "#"

            ' DayOfWeek counts Sunday as 0, so TimerDay 1 to 7 means Sunday to Saturday, and 0
            ' means every day. The default of 2 runs on Mondays.
            If TimerDay = 0 Or TimerDay = DateAndTime.Now.DayOfWeek + 1 Then
                If DateAndTime.Now.Hour = TimerTime Then
                    ' The loop wakes every ten minutes, so the hour can match about six times.
                    ' Working lets the cleanup run once per matching hour and is cleared as soon
                    ' as the hour or day no longer matches.
                    If Working = False Then
                        If DBPath <> "" Then
                            If RegAccess7.GetReg(RegKey, "CleanUpEndRequerst") = "1" Then
                                RegAccess7.SetReg(RegKey, "CleanUpEndRequerst", "0")
                                End
                            End If
                            ' CleanUpworking stays "1" while the database is being changed and
                            ' goes back to "0" after compaction.
                            RegAccess7.SetReg(RegKey, "CleanUpworking", "1")
                            If DBOpen(cn1, DBName, DBPath, "1") = False Then End

                            If RecordCountGet(cn1, cmd1, dr1, DBPath, "AccessInfo", SelectWhere, Wk_Rec, "2") = False Then
                                End
                            End If
                            ' The count is taken again after the first delete. If matching rows
                            ' remain, the delete is repeated up to that many more times.
                            If Wk_Rec > 0 Then
                                If RecordDelete(cn1, cmd1, dr1, DBPath, "AccessInfo", SelectWhere, "3") = False Then
                                    End
                                End If
                                If RecordCountGet(cn1, cmd1, dr1, DBPath, "AccessInfo", SelectWhere, Wk_Rec, "4") = False Then
                                    End
                                End If
                                If Wk_Rec > 0 Then
                                    For I = 1 To Wk_Rec
                                        If RecordDelete(cn1, cmd1, dr1, DBPath, "AccessInfo", SelectWhere, "5") = False Then
                                            End
                                        End If
                                    Next
                                End If
                            End If
                            ' The connection is closed before compaction, since the Jet engine
                            ' needs the file free to compact it.
                            If DBClose(cn1, "6") = False Then End
                            CompactDB("6")
                            RegAccess7.SetReg(RegKey, "CleanUpworking", "0")
                        End If
                        ' This is set even when DBPath is empty, so no retry happens within the
                        ' same hour.
                        Working = True
                    End If
                Else
                    Working = False
                End If
            Else
                Working = False
            End If


            ' 600000 milliseconds gives ten minutes between checks.
            System.Threading.Thread.Sleep(600000)

        Loop

    End Sub
    ''' <summary>
    ''' Compacts into a temporary file beside the database, copies it over the original, then
    ''' removes the temporary file. Any exception is swallowed, and the function still returns True.
    ''' </summary>
    Private Function CompactDB(ByVal Sno As String) As Boolean
        Dim JRO As JRO.JetEngine = New JRO.JetEngineClass()
        Dim CompactPath As String
        CompactDB = True
        Try
            Dim SourcePath As String
            Dim srcConnection, dstConnection As String
            SourcePath = DBPath + "\prmDatabase.prm"
            CompactPath = DBPath + "\Compact_prmDatabase.prm"
            srcConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Data Source=" & SourcePath
            dstConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Database Password='DB_PASSWORD_PLACEHOLDER';Data Source=" & CompactPath
            ' File.Delete does not fail on a missing file. Clearing any leftover copy matters
            ' because CompactDatabase fails when the destination already exists.
            System.IO.File.Delete(CompactPath)
            JRO.CompactDatabase(srcConnection, dstConnection)
            System.IO.File.Copy(CompactPath, SourcePath, True)
            System.IO.File.Delete(CompactPath)
        Catch
        End Try
    End Function
End Module
