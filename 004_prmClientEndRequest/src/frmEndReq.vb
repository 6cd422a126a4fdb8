''' <summary>
''' Asks running prmWatcher and prmSub1 processes to end and waits for them. Load sets one
''' end-request flag per process in the .sreg file, "1" only if that process is running. Timer1
''' polls until neither flag is "1", then starts Timer2, which clears the flags and connection
''' settings and ends the program.
''' </summary>
Public Class frmEndReq

    Dim EndRequestSub1 As String = "EndRequestSub1"
    Dim ProcID As Integer

    Private Sub frmEndReq_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Ret As Boolean

        ' GetProcessesByName includes this process, so UBound is 0 only when it is the sole copy;
        ' otherwise the program ends at once.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) <> 0 Then
            End
        End If

        ApPath = Application.StartupPath

        '位置調整
        Label1.Left = (Me.Width - Label1.Width) / 2

        Ret = ProcessAliveCheck("prmWatcher.exe", "prmWatcher.exe".Length, ProcID)
        If Ret Then
            SetReg(RegKey, EndRequest, "1")
        Else
            SetReg(RegKey, EndRequest, "0")
        End If


        Ret = ProcessAliveCheck("prmSub1.exe", "prmSub1.exe".Length, ProcID)
        If Ret Then
            SetReg(RegKey, EndRequestSub1, "1")
        Else
            SetReg(RegKey, EndRequestSub1, "0")
        End If


        Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If GetReg(RegKey, EndRequest) <> "1" And GetReg(RegKey, EndRequestSub1) <> "1" Then
            Timer1.Enabled = False
            Label1.Text = "prmWatcherを終了しました。"
            Label1.Left = (Me.Width - Label1.Width) / 2
            Timer2.Enabled = True
        End If


    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        DeleteReg(RegKey, EndRequest)
        DeleteReg(RegKey, EndRequestSub1)
        DeleteReg(RegKey, RegMode)
        DeleteReg(RegKey, RegIP)
        DeleteReg(RegKey, RegPort)
        End
    End Sub

    Function ProcessAliveCheck(ByRef myName As String, ByVal ExeLength As Integer, ByRef ProcessID As Integer) As Boolean
        Dim p As Process
        Dim ps() As Process = Process.GetProcesses
        ProcessAliveCheck = False

        For Each p In ps
            Try
                ' ExeLength - 4 strips the extension: for "prmWatcher.exe" (14 characters) Mid
                ' takes 10, giving "prmWatcher", the form that ProcessName uses.
                If p.ProcessName = Mid(myName, 1, ExeLength - 4) Then
                    ProcessID = p.Id
                    ProcessAliveCheck = True
                    Exit For
                End If
            Catch ex As InvalidOperationException
            End Try
        Next
    End Function

End Class
