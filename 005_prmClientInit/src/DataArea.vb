''' <summary>
''' Declares the registry key path and value names under which client settings are stored, along
''' with the module-level globals shared by every form and module of the project. frmInit reads IP,
''' Port and Mode from here to fill its controls. It writes them, with WatchFirst, WatchIntvl,
''' SendIntvl and WatchMethod, under RegKey. Path, date-time, process-list and record globals
''' follow, and each array has its own count variable beside it.
''' </summary>
Module DataArea
    'レジストリ関連
    Public Const RegKey As String = "Software\ProcessRunningMonitor\Client"
    Public Const EndRequest As String = "EndRequest"
    Public Const RegUrgency As String = "Urgency"
    Public Const RegClientParam As String = "ClientParameter"

    Public RegWk As String      ' String型レジストリ用ワークエリア（用途によったら変える）
    Public RegPath As String    ' レジストリのHKLM配下のパス

    Public Const RegWatchFirst As String = "WatchFirst"
    Public Const RegWatchIntvl As String = "WatchIntvl"
    Public Const RegSendIntvl As String = "SendIntvl"
    Public Const RegWatchMethod As String = "WatchMethod"
    Public ClientParam As String        'Clientレジストリ内のパラメータ
    Public Const RegMode As String = "Mode"
    Public Const RegIP As String = "IPAddress"
    Public Const RegPort As String = "PortNo"

    Public IP As String       'IPアドレス
    ''' <summary>
    ''' Holds the port as typed text; frmInit checks it against 1 to 65535 and stores this string,
    ''' not PortNo.
    ''' </summary>
    Public Port As String       'ポート番号
    Public PortNo As Integer    'ポート番号
    Public EndFlag As Boolean
    Public ProceedFlag As Boolean
    Public WkFlag As Boolean
    Public Const Above6 As Integer = 6
    Public SendErrFlag As Boolean
    Public OSVersion As Integer

    Public UserName As String                       '動作しているユーザー名
    Public MachineName As String                    '動作しているマシン名
    Public TargetFileName As String                 'ログファイル
    Public TargetFilePath As String                 'ログファイルパス
    Public TargetDirectory As String                'ログ出力先一般資源（送信管理データ）　COMMON\User
    Public WorkFilePath As String                   'ワークファイル
    Public ProcessInfoFilePath As String            'プロセス情報ファイル

    Public BaseDate As Integer                      '基準となる年月日
    Public BaseTime As Integer                      '基準となる時分秒
    Public BaseSeqNo As Integer                     '連番（3桁）
    Public BaseNow As Date                          '基準日時
    Public CurrentDate As Integer                   'システム日付（6桁）
    Public CurrentTime As Integer                   'システム時間（6桁）
    Public CurrentSeqNo As Integer                  '連番（３桁）

    Public ApPath As String         ' 本アプリの格納場所

    Public Urgency As String                    '緊急度
    Public UrgencyV As String                   '緊急度（変数）

    Public StabIntvl As Integer         'スタブ機能インターバル
    Public StabLoopCnt As Integer
    Public Configwk As String           'Config.Txt 読込バッファ

    '2015/06/25 安定化遅延対策
    Public EndIntvl As Integer '（運用モード）終了処理インターバル設定値
    Public KickLoop As Integer  'cmd.exe起動後の待機時間
    Public DSSLoopCnt As Integer     'DriveSensor起動待ち用カウンタ
    Public DSSEndFlag As Boolean '(dss)終了フラグ
    Public DriveSensorPath As String  'DriveSensorの場所
    Public DRExistFlag As Boolean   '（検証モード）ドライブセンサー有無フラグ 2015/08/05

    Public Sub1Path As String


    '継続データ構造体
    Public LogFmt As LogFmt_STR
    Public LogFmtTbl() As LogFmt_STR
    Public LogWk() As String    'JOBINFOファイルの読込をログファイルと同じ方法にするため追加
    '（"JOBINFO_YYYYMMDD.txt"に格納するデータ)
    Public LogDSFmt As LogFmt_STR
    Public ExeString As String  '送信データ文字列

    Public WkNow As Date
    Public WatchFlag As Boolean     'Process監視モード
    ''' <summary>
    ''' Declared without bounds, each RunTbl array stays Nothing until sized with ReDim; its paired
    ''' Count variable sits beside it.
    ''' </summary>
    Public RunTbl1() As String      '起動プロセス一覧(configファイル)
    Public RunTblCount1 As Integer
    Public RunTbl2() As String      '起動プロセス一覧(ADATA/JOBINFOファイル)
    Public RunTblCount2 As Integer
    Public RunTblDef1() As String   '起動プロセス一覧(DEFAULT　RETRGｶｰﾈﾙ項目)
    Public RunTblCountDef1 As Integer
    Public RunTblDef2() As String   '起動プロセス一覧(DEFAULT　ASPPath項目)
    Public RunTblCountDef2 As Integer
    Public RunTblAp() As String   '起動プロセス一覧(自アプリバージョンファイル)
    Public RunTblCountAp As Integer

    '2015/04/30 GP対応 パラメータ変更
    Public WatchFirst As String
    ''' <summary>
    ''' Stored as integers but written as strings via ToString; the fallback values are "3" and
    ''' "30".
    ''' </summary>
    Public WatchIntvl As Integer
    Public SendIntvl As Integer
    ''' <summary>
    ''' The registry value is inverted relative to this flag: False (WMI) is saved as "Y", True as
    ''' "N", and the fallback is "N".
    ''' </summary>
    Public WatchMethod As Boolean       'True:GP(PV構造) False:WMI方式

    '2015/08/21 GP対応
    Public SendResult As Boolean    '送信結果

    '2016/08/04 スタブ対応
    Public Sub1EndFlag As Boolean
    Public Sub1LoopCnt As Integer

    ''' <summary>
    ''' Being a Structure, assigning a LogFmt_STR to another variable or array slot copies all five
    ''' fields; SendArray in ADataArea holds the same type.
    ''' </summary>
    Public Structure LogFmt_STR
        Public JobId As String
        Public wDate As Date
        Public UserName As String
        Public MachineName As String
        Public ProcessName As String
    End Structure
End Module
