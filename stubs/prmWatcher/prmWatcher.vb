' Stand-in for prmWatcher, the client's monitor program, which is not in this repository. It only
' keeps running under the name prmWatcher, so that prmSub1 can watch it, and ends when asked to
' through the Client setting EndRequest, as prmClientEndRequest does.
Module prmWatcher
    Sub Main()
        Do
            If RegAccess7.GetReg("Software\ProcessRunningMonitor\Client", "EndRequest") = "1" Then
                RegAccess7.SetReg("Software\ProcessRunningMonitor\Client", "EndRequest", "0")
                End
            End If
            Threading.Thread.Sleep(1000)
        Loop
    End Sub
End Module
