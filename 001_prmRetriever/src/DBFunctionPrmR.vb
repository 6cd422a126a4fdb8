Imports System.IO
Imports System.Data.OleDb

Module DBFunctionPrmR
    '********************************************************************************
    '　参照・更新   ：BShokai007.vb BSystem3*.vb 
    '　詳細機能     ：データベース関連
    '********************************************************************************

    Private MsgDB200 As String = "MsgDB200 データベースを開けませんでした。"
    Private MsgDB201 As String = "MsgDB201 データベースをクローズ出来ませんでした。"
    Private MsgDB202 As String = "MsgDB202 データベースにアクセス出来ませんでした。"

    '********************************************************************************
    '　機能　　　   : データベースのＣＯＭＭＡＮＤを宣言する
    '　返り値 　  　: なし
    '　機能説明     : データベースのＣＯＭＭＡＮＤを宣言する
    '********************************************************************************
    Public cmd1 As OleDbCommand
    Public dr1 As OleDbDataReader
    Public cn1 As New OleDbConnection

    Public cmd2 As OleDbCommand
    Public dr2 As OleDbDataReader
    Public cn2 As New OleDbConnection

    Public cmd3 As OleDbCommand
    Public dr3 As OleDbDataReader
    Public cn3 As New OleDbConnection

    Public cmd4 As OleDbCommand
    Public dr4 As OleDbDataReader
    Public cn4 As New OleDbConnection

    Public cmd22 As OleDbCommand
    Public dr22 As OleDbDataReader
    Public cn22 As New OleDbConnection

    '****************************************
    'BSystem5-07.vb BSystem5-08.vb BSystem5-09.vb BSystem5-10.vb

    Public FileNum As Integer
    '********************************************************************************
    '　機能　　　   : データベースのロック制御
    '　返り値 　  　: なし
    '　機能説明     : データベースのロックを宣言する
    '********************************************************************************
    Sub DBLock(ByVal DBPath As String, ByVal DBName As String, ByVal Sw As String)
        ' The lock is a .lck file beside the database. It is held open with LockReadWrite so no
        ' other process can open it meanwhile. FileNum tracks only one handle, so a second Open
        ' replaces the number of the first.
        Dim filename As String

        filename = DBPath & "\" & DBName & ".lck"
        ' This retries every 30 ms with no limit, so a lock held elsewhere keeps the caller
        ' waiting here until it is released.
        Do While True
            Try
                If Sw = "Open" Then
                    FileNum = FreeFile()
                    ' Append creates the file if it is missing and leaves any content as it is.
                    ' The share lock excludes other processes, not the file content.
                    FileOpen(FileNum, filename, OpenMode.Append, OpenAccess.Default, OpenShare.LockReadWrite)
                    Exit Do
                Else
                    ' Closing ignores the path and releases whatever handle FileNum holds.
                    FileClose(FileNum)
                    Exit Do
                End If
            Catch ex As Exception
                'ファイルアクセスエラー
                Threading.Thread.Sleep(30)
            End Try
        Loop

    End Sub
    '********************************************************************************
    '　機能　　　   : データベースのオープン制御
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : データベースのオープン制御
    '********************************************************************************
    Public Function DBOpen(ByRef cn As OleDbConnection, ByVal DataBaseName As String, _
                            ByVal DataBasePath As String, ByVal Sno As String) As Boolean
        ' Returns True only when both the lock and the connection are open. On failure the lock is
        ' released before returning False.
        Try
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" _
             & "Jet OLEDB:Database Password='<password>';Data Source=" & _
                                                   DataBasePath & "\" & DataBaseName & ".prm"
            ' The lock is taken before the connection opens. Callers that go through this lock
            ' therefore use the database one at a time until DBClose.
            Call DBLock(DataBasePath, DataBaseName, "Open")
            cn.Open()
        Catch
            DBOpen = False

            Call DBLock(DataBasePath, DataBaseName, "Close")
            Exit Function
        End Try

        DBOpen = True
    End Function

    '********************************************************************************
    '　機能　　　   : データベースのクローズ制御
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : データベースのクローズ制御
    '********************************************************************************
    Public Function DBClose(ByRef cn As OleDbConnection, ByVal Sno As String) As Boolean
        ' The lock is released only after the connection closes. If Close throws, False is
        ' returned and the lock stays held. Releasing uses only FileNum, not the ServerData path.
        Try
            cn.Close()
            DBClose = True
            Call DBLock(ServerData.DBPath, ServerData.DBName, "Close")

        Catch
            DBClose = False
        End Try
    End Function

    '********************************************************************************
    '　機能　　　   : レコード数の取得
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : 戻り値にレコード数を返す
    '********************************************************************************
    Public Function RecordCountGet(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
            ByRef dr As OleDbDataReader, ByVal DBName As String, ByVal TableName As String, _
            ByVal Where As String, ByRef RecordCount As Integer, ByVal Sno As String) As Boolean
        Dim SqlText As String

        ' Where is appended as raw SQL, and an empty string counts every row. Example: TableName
        ' "T" with Where "ID=1" gives SELECT COUNT(*) FROM T WHERE ID=1.
        Try
            SqlText = "SELECT COUNT(*) FROM "
            SqlText = SqlText & TableName
            If Where <> "" Then
                SqlText = SqlText & " WHERE " & Where
            End If
            cmd = New OleDbCommand(SqlText, cn)
            ' COUNT(*) comes back as an Object and is converted to Integer implicitly. On failure
            ' RecordCount keeps its previous value.
            RecordCount = cmd.ExecuteScalar()
        Catch
            RecordCountGet = False
            Exit Function
        End Try
        RecordCountGet = True
    End Function

    '********************************************************************************
    '　機能　　　   : テーブルの初期化
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : テーブルの初期化
    '********************************************************************************
    Public Function TableInit(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                ByRef dr As OleDbDataReader, ByVal DBName As String, ByVal TableName As String, _
                                                            ByVal Sno As String) As Boolean
        ' Removes every row but keeps the table and its columns.
        Try
            cmd = New OleDbCommand("DELETE FROM " & TableName, cn)
            cmd.ExecuteNonQuery()
        Catch
            TableInit = False
            Exit Function
        End Try
        TableInit = True
    End Function

    '********************************************************************************
    '　機能　　　   : レコードの削除
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : レコードの削除
    '********************************************************************************
    Public Function RecordDelete(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                ByRef dr As OleDbDataReader, ByVal DBName As String, ByVal TableName As String, _
                                    ByVal Where As String, ByVal Sno As String) As Boolean
        ' An empty Where deletes every row, the same as TableInit.
        Try
            If Where <> "" Then
                cmd = New OleDbCommand("DELETE FROM " & TableName & " WHERE " & Where, cn)
            Else
                cmd = New OleDbCommand("DELETE FROM " & TableName, cn)
            End If
            cmd.ExecuteNonQuery()
        Catch
            RecordDelete = False
            Exit Function
        End Try
        RecordDelete = True
    End Function
    '********************************************************************************
    '　機能　　　   : レコードの挿入
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : レコードの挿入
    '********************************************************************************
    Public Function RecordInsert(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                ByRef dr As OleDbDataReader, ByVal DBName As String, ByVal TableName As String, _
                ByVal Fields As String, ByVal Values As String, ByVal Sno As String) As Boolean
        ' Values is inserted as raw SQL, so text values need their own quotes. With no Fields,
        ' Values must cover every column in table order. Example: Fields "A,B" with Values
        ' "1,'x'".
        Try
            If Fields = "" Then
                cmd = New OleDbCommand("INSERT INTO " & TableName & " values(" & Values & ")", cn)
            Else
                cmd = New OleDbCommand("INSERT INTO " & TableName & " (" & Fields & ") values(" & Values & ")", cn)
            End If
            cmd.ExecuteNonQuery()
        Catch
            RecordInsert = False
            Exit Function
        End Try
        RecordInsert = True
    End Function
    '********************************************************************************
    '　機能　　　   : レコードの更新
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : レコードの更新
    '********************************************************************************
    Public Function RecordUpdate(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                ByRef dr As OleDbDataReader, ByVal DBName As String, ByVal TableName As String, _
                ByVal Where As String, ByVal SetValues As String, ByVal Values As String, ByVal Sno As String) As Boolean
        Try
            ' With no Where, the table is emptied and Values inserted as its only row, and
            ' SetValues is ignored. These are two separate commands, so a failed insert leaves the
            ' table empty.
            If Where = "" Then
                cmd = New OleDbCommand("DELETE FROM " & TableName, cn)
                cmd.ExecuteNonQuery()
                cmd = New OleDbCommand("INSERT INTO " & TableName & " values(" & Values & ")", cn)
                cmd.ExecuteNonQuery()
            Else
                ' With a Where, only SetValues is used, in the form Col=Val, and Values is
                ' ignored.
                cmd = New OleDbCommand("UPDATE " & TableName & " SET " & SetValues & " WHERE " & Where, cn)
                cmd.ExecuteNonQuery()
            End If
        Catch
            RecordUpdate = False
            Exit Function
        End Try
        RecordUpdate = True
    End Function
    '********************************************************************************
    '　機能　　　   : レコードの取得
    '　返り値 　  　: True:成功 False:失敗
    '　機能説明     : レコードの取得
    '********************************************************************************
    Public Function RecordGet(ByRef cn As OleDbConnection, ByRef cmd As OleDbCommand, _
                        ByRef dr As OleDbDataReader, ByVal DBName As String, _
                        ByVal TableName As String, ByVal Where As String, _
                        ByRef RecCnt As Integer, ByVal Sno As String) As Boolean
        Try
            ' RecCnt works as a cursor. At 0 the query runs and the reader is stored in dr, and
            ' later calls only advance that reader. So cmd, dr and RecCnt must be passed back
            ' unchanged between calls.
            If RecCnt = 0 Then
                If Where = "" Then
                    cmd = New OleDbCommand("SELECT * FROM " & TableName, cn)
                Else
                    cmd = New OleDbCommand("SELECT * FROM " & TableName & " WHERE " & Where, cn)
                End If
                dr = cmd.ExecuteReader()
            End If
            ' True does not mean a row was read, because the result of Read is not checked. RecCnt
            ' still rises past the last row.
            dr.Read()
            RecCnt = RecCnt + 1
        Catch
            RecordGet = False
            Exit Function
        End Try
        RecordGet = True
    End Function

    ' サブディレクトリを含めて再帰的にディレクトリを削除する
    Public Sub DeleteDirectory(ByVal dir As String)

        ' A missing folder is not an error; nothing is done.
        If Directory.Exists(dir) = False Then
            Return
        End If

        ' Delete(True) fails on read-only entries, so the whole tree has that flag cleared first.
        Dim dirInfo As New DirectoryInfo(dir)

        ' ReadOnly属性を解除する
        RemoveReadonlyAttribute(dirInfo)

        ' 削除する
        dirInfo.Delete(True)

    End Sub

    ''' <summary>
    ''' Walks the tree depth first. Setting Normal drops every other attribute too, such as Hidden,
    ''' but only on entries that were read-only.
    ''' </summary>
    Public Sub RemoveReadonlyAttribute(ByVal dirInfo As DirectoryInfo)

        ' 基のフォルダの属性を変更する
        If (dirInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            dirInfo.Attributes = FileAttributes.Normal
        End If

        ' 配下のファイルの属性を変更する
        For Each file As FileInfo In dirInfo.GetFiles()
            If (file.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                file.Attributes = FileAttributes.Normal
            End If
        Next

        ' 配下のフォルダの属性を再帰的に変更する
        For Each dir As DirectoryInfo In dirInfo.GetDirectories()
            RemoveReadonlyAttribute(dir)
        Next

    End Sub

End Module
