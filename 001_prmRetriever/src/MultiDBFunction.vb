Module MultiDBFunction
    ''' <summary>
    ''' Same as DBLock, but the file number is returned through FileNum1. Several locks can then be
    ''' held at once, each released with its own number.
    ''' </summary>
    Public Sub DBLock1(ByVal DBPath As String, ByVal DBName As String, ByVal Sw As String, ByRef FileNum1 As Integer)
        Dim filename As String

        filename = DBPath & "\" & DBName & ".lck"
        Do While True
            Try
                If Sw = "Open" Then
                    FileNum1 = FreeFile()
                    FileOpen(FileNum1, filename, OpenMode.Append, OpenAccess.Default, OpenShare.LockReadWrite)
                    Exit Do
                Else
                    FileClose(FileNum1)
                    Exit Do
                End If
            Catch ex As Exception
                'ファイルアクセスエラー
                Threading.Thread.Sleep(30)
            End Try
        Loop

    End Sub

    Public Function DBOpen1(ByRef cn As OleDb.OleDbConnection, ByVal DataBaseName As String, _
                            ByVal DataBasePath As String, ByVal Sno As String, ByRef FileNum1 As Integer) As Boolean
        Try
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" _
             & "Jet OLEDB:Database Password='<password>';Data Source=" & _
                                                   DataBasePath & "\" & DataBaseName & ".prm"
            ' The lock is taken before the connection opens and released again if either step
            ' fails.
            Call DBLock1(DataBasePath, DataBaseName, "Open", FileNum1)
            cn.Open()
        Catch
            DBOpen1 = False

            Call DBLock1(DataBasePath, DataBaseName, "Close", FileNum1)
            Exit Function
        End Try

        DBOpen1 = True
    End Function

    ''' <summary>
    ''' Releases the lock that FileNum1 names. The path arguments given to DBLock1 play no part when
    ''' closing.
    ''' </summary>
    Public Function DBClose1(ByRef cn As OleDb.OleDbConnection, ByVal Sno As String, ByRef FileNum1 As Integer) As Boolean
        Try
            cn.Close()
            DBClose1 = True
            Call DBLock1(ServerData.DBPath, ServerData.DBName, "Close", FileNum1)

        Catch
            DBClose1 = False
        End Try
    End Function
End Module
