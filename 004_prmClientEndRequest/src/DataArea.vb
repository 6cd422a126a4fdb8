''' <summary>
''' Holds the constants and module-level variables that the program's modules read and write
''' directly. The string constants are value names stored under the key path RegKey, either in the
''' shared .sreg settings file or in the current user's registry. The mutable fields are
''' process-wide state that keeps its type default (Nothing, 0 or False) until some code assigns it,
''' so the order of assignments across modules decides what each reader sees.
''' </summary>
Module DataArea

    ''' <summary>
    ''' Used both as a relative file stem, so GetReg and SetReg read
    ''' CommonApplicationData\Software\ProcessRunningMonitor\Client.sreg, and as a subkey path under
    ''' HKEY_CURRENT_USER for the X variants.
    ''' </summary>
    Public Const RegKey As String = "Software\ProcessRunningMonitor\Client"
    ''' <summary>
    ''' Value name of the end-request flag: frmEndReq sets it to "1" when prmWatcher is running and
    ''' "0" otherwise, then waits until it is no longer "1".
    ''' </summary>
    Public Const EndRequest As String = "EndRequest"
    Public Const RegUrgency As String = "Urgency"
    Public Const RegClientParam As String = "ClientParameter"

    ''' <summary>
    ''' One log record of five fields; LogFmt, LogDSFmt and each element of LogFmtTbl use this
    ''' layout.
    ''' </summary>
    Structure LogFmt_STR
        Dim JobId As String                 '①ジョブID
        Dim wDate As DateTime               '②開始・中断・終了日時
        Dim UserName As String             '③実行ユーザ
        Dim MachineName As String          '④実行マシン
        Dim ProcessName As String           '⑧プロセス名
    End Structure

    Public RegWk As String
    Public RegPath As String
    Public Const RegWatchFirst As String = "WatchFirst"
    Public Const RegWatchIntvl As String = "WatchIntvl"
    Public Const RegSendIntvl As String = "SendIntvl"
    Public Const RegWatchMethod As String = "WatchMethod"
    Public ClientParam As String

    ''' <summary>
    ''' frmEndReq clears these three values, together with both end-request flags, just before the
    ''' program ends.
    ''' </summary>
    Public Const RegMode As String = "Mode"
    Public Const RegIP As String = "IPAddress"
    Public Const RegPort As String = "PortNo"

    Public IP As String                 'IPアドレス
    Public Port As String               'ポート番号
    ''' <summary>
    ''' Port holds the port number as text and PortNo holds it as an Integer; code that assigns one
    ''' has to keep the other in step.
    ''' </summary>
    Public PortNo As Integer            'ポート番号

    Public EndFlag As Boolean
    Public ProceedFlag As Boolean       '処理続行フラグ
    Public WkFlag As Boolean            '更新フラグ
    Public SendErrFlag As Boolean       '送信エラーフラグ

    Public UserName As String             '実行ユーザー(AP起動ユーザー)
    Public MachineName As String          '実行マシン(AP稼働マシン)

    Public TargetFileName As String     '監視対象ファイル名
    Public TargetFilePath As String     '監視対象ファイルパス
    Public TargetDirectory As String    'ターゲットファイル存在フォルダ
    Public WorkFilePath As String       'Watcher稼働中ファイルパス
    Public ProcessInfoFilePath As String  'プロセス情報ファイルパス

    Public BaseDate As Integer          '基準年月日
    Public BaseTime As Integer          '基準時刻
    Public BaseSeqNo As Integer         '基準通番

    Public BaseNow As DateTime          '基準日時

    Public CurrentDate As Integer       '年月日
    Public CurrentTime As Integer       '時刻

    Public CurrentSeqNo As Integer      '通番

    Public ApPath As String             'Watcher　パス

    Public Urgency As String            '送信間隔
    Public UrgencyV As String
    Public StabIntvl As Integer         '安定監視間隔
    Public StabLoopCnt As Integer       '安定監視ループ回数

    Public Configwk As String

    Public EndIntvl As Integer          '終了要求監視間隔
    Public KickLoop As Integer

    Public DSSLoopCnt As Integer
    Public DSSEndFlag As Boolean
    Public DriveSensorPath As String
    Public DRExistFlag As Boolean


    Public Sub1Path As String

    Public LogFmt As LogFmt_STR
    Public LogFmtTbl() As LogFmt_STR
    Public LogWk() As String

    Public LogDSFmt As LogFmt_STR

    Public ExeString As String          '起動AP文字列
    Public WkNow As DateTime            '現在時刻
    Public WatchFlag As Boolean
    Public OSVersion As Integer
    Public Const Above6 As Integer = 6

    ''' <summary>
    ''' Each RunTbl array is declared without bounds, so it is Nothing until it is ReDim'd, and it
    ''' has a count field declared beside it.
    ''' </summary>
    Public RunTbl1() As String          '基本起動アプリテーブル
    Public RunTblCount1 As Integer      'Running Table 1 count
    Public RunTbl2() As String          'テスト
    Public RunTblCount2 As Integer      'Running Table 2 count
    Public RunTblDef1() As String       'OS Defined Excluded AP table
    Public RunTblCountDef1 As Integer
    Public RunTblDef2() As String       'OS Defined Excluded AP table
    Public RunTblCountDef2 As Integer
    Public RunTblAp() As String         'current aplication
    Public RunTblCountAp As Integer

    Public WatchFirst As String
    Public WatchIntvl As Integer        '監視間隔
    Public SendIntvl As Integer         '送信間隔
    Public WatchMethod As Boolean

    Public SendResult As Boolean        '送信結果

    Public Sub1EndFlag As Boolean       '監視終了フラグ
    Public Sub1LoopCnt As Integer       '監視終了確認用カウンター


End Module
