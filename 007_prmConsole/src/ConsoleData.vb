' Holds the console program's shared message texts, value-name constants and process-wide state in
' one module, so every form and routine reaches them by bare name without creating an instance.
' The Msg constants hold Japanese dialog texts. The Reg constants are value names used alongside
' one key path. The public fields start at their type defaults (0, False, Nothing) until other
' code assigns them. Each ServerData table array is declared beside an Integer count field, and
' the Work-suffixed pairs mirror the main pairs with the same element types.
Option Explicit On

Module ConsoleData
Public Const Title As String = "prmConsole"
''' <summary>
''' The text says no database exists at the given location and the program will end; vbCrLf splits
''' it into two lines when shown.
''' </summary>
Public Const Msg1 As String = "指定されたところにデータベースは存在しません。" & vbCrLf & "プログラムを終了します。"
''' <summary>
''' Msg2 to Msg4 all concern the data count passing the warning display count: Msg2 asks whether to
''' continue, Msg3 asks the same question in advance, and Msg4 reports that processing was stopped
''' at that point.
''' </summary>
Public Const Msg2 As String = "データ数が警告表示数を上回りました。" & vbCrLf & "システムがオーバーフローする危険性があります。" & vbCrLf & "継続しますか？"
Public Const Msg3 As String = "データ数が警告表示数を上回る場合、システムがオーバーフローする危険性があります。" & vbCrLf & "その場合でも処理を継続しますか？"
Public Const Msg4 As String = "データ数が警告表示数を上回りましたので処理をそこで中止しました。"
Public Const Msg5 As String = "部署が指定されていません。"
Public Const Msg6 As String = "ユーザが指定されていません。"
Public Const Msg7 As String = "操作種別の指定が正しくありません。"
Public Const Msg8 As String = "データは表示されていません。"
Public Const Msg9 As String = "ファイル出力中にエラーが発生しました。"
Public Const Msg10 As String = "削除したデータは戻せません。削除しますか？"
''' <summary>
''' Asks for an integer value of 1 or more.
''' </summary>
Public Const Msg11 As String = "1以上の整数値を入力して下さい。"
Public Const Msg12 As String = "入力に誤りがあります。"
Public Const Msg13 As String = "パラメータを設定しました。"

''' <summary>
''' Msg14 to Msg22 cover registration input: a duplicate or missing section name, a missing user,
''' machine, process or program name, an undefined program name, a success notice and an error
''' during registration.
''' </summary>
Public Const Msg14 As String = "部署名が重複しています。"
Public Const Msg15 As String = "部署名が入力されていません。"
Public Const Msg16 As String = "登録しました。"
Public Const Msg17 As String = "ユーザを指定して下さい。"
Public Const Msg18 As String = "マシンを指定して下さい。"
Public Const Msg19 As String = "プロセス名を指定して下さい。"
Public Const Msg20 As String = "プログラム名を指定して下さい。"
Public Const Msg21 As String = "入力されたプログラム名は未定義です。"
Public Const Msg22 As String = "登録中にエラーが発生しました。"

''' <summary>
''' Value names for a window's position and size.
''' </summary>
Public Const RegTop As String = "Top"
Public Const RegLeft As String = "Left"
Public Const RegWidth As String = "Width"
Public Const RegHeight As String = "Height"

''' <summary>
''' Has the form of a registry subkey path. It is relative, so the hive is chosen by whatever code
''' opens it.
''' </summary>
Public Const RegConsoleKey As String = "Software\ProcessRunningMonitor\Console"
Public Const RegWarningCount As String = "WarningCount"
Public Const RegTouroku As String = "Touroku"

Public Const RegDispIndex As String = "DispIndex"
Public Const RegDispToY As String = "DispToY"
Public Const RegDispToM As String = "DispToM"
Public Const RegDispFromY As String = "DispFromY"
Public Const RegDispFromM As String = "DispFromM"
Public Const RegCalcY As String = "CalcY"
Public Const RegCalcM As String = "CalcM"

Public Const RegDBPath As String = "DBPath"

''' <summary>
''' Five column names for each of six grids, thirty in all; each string is identical to its
''' constant's name.
''' </summary>
Public Const RegdgvIchiranCol0 As String = "RegdgvIchiranCol0"
Public Const RegdgvIchiranCol1 As String = "RegdgvIchiranCol1"
Public Const RegdgvIchiranCol2 As String = "RegdgvIchiranCol2"
Public Const RegdgvIchiranCol3 As String = "RegdgvIchiranCol3"
Public Const RegdgvIchiranCol4 As String = "RegdgvIchiranCol4"
Public Const RegdgvUserCol0 As String = "RegdgvUserCol0"
Public Const RegdgvUserCol1 As String = "RegdgvUserCol1"
Public Const RegdgvUserCol2 As String = "RegdgvUserCol2"
Public Const RegdgvUserCol3 As String = "RegdgvUserCol3"
Public Const RegdgvUserCol4 As String = "RegdgvUserCol4"
Public Const RegdgvMachineCol0 As String = "RegdgvMachineCol0"
Public Const RegdgvMachineCol1 As String = "RegdgvMachineCol1"
Public Const RegdgvMachineCol2 As String = "RegdgvMachineCol2"
Public Const RegdgvMachineCol3 As String = "RegdgvMachineCol3"
Public Const RegdgvMachineCol4 As String = "RegdgvMachineCol4"
Public Const RegdgvFileCol0 As String = "RegdgvFileCol0"
Public Const RegdgvFileCol1 As String = "RegdgvFileCol1"
Public Const RegdgvFileCol2 As String = "RegdgvFileCol2"
Public Const RegdgvFileCol3 As String = "RegdgvFileCol3"
Public Const RegdgvFileCol4 As String = "RegdgvFileCol4"
Public Const RegdgvProgramCol0 As String = "RegdgvProgramCol0"
Public Const RegdgvProgramCol1 As String = "RegdgvProgramCol1"
Public Const RegdgvProgramCol2 As String = "RegdgvProgramCol2"
Public Const RegdgvProgramCol3 As String = "RegdgvProgramCol3"
Public Const RegdgvProgramCol4 As String = "RegdgvProgramCol4"
Public Const RegdgvOtherCol0 As String = "RegdgvOtherCol0"
Public Const RegdgvOtherCol1 As String = "RegdgvOtherCol1"
Public Const RegdgvOtherCol2 As String = "RegdgvOtherCol2"
Public Const RegdgvOtherCol3 As String = "RegdgvOtherCol3"
Public Const RegdgvOtherCol4 As String = "RegdgvOtherCol4"

Public ClientInstall As String

''' <summary>
''' Module fields are shared by every caller for the life of the process, so a change made by one
''' form is seen by all the others.
''' </summary>
Public WarningCount As Integer
Public StopSw As Boolean
Public StopFlag As Boolean
Public Touroku As Boolean
Public DispIndex As Integer
Public DispToY As Integer
Public DispToM As Integer
Public DispFromY As Integer
Public DispFromM As Integer
Public CalcY As Integer
Public CalcM As Integer
''' <summary>
''' An upper bound of 10 gives each of these five arrays 11 elements, indexed 0 through 10.
''' </summary>
Public DispIndexFp(10) As Integer
Public DispToYFp(10) As Integer
Public DispToMFp(10) As Integer
Public DispFromYFp(10) As Integer
Public DispFromMFp(10) As Integer
Public IchiranDisp As Integer
Public IUSort As Boolean
Public IMSort As Boolean
Public UserAssignKind As Integer
Public MachineAssignKind As Integer
Public PrinterAssignKind As Integer
Public OPUserAssignKind As Integer
Public OPMachineAssignKind As Integer
Public OPFlag As Boolean
Public SelectSection As String
Public SelectSectionID As Integer
Public SelectUser As String
Public SelectUserID As Integer
Public SectionAssign As String
Public MemberAssign As String
Public UserIchiranDisp As Integer
Public MachineIchiranDisp As Integer
Public OPIchiranDisp As Integer
Public OPUserIchiranDisp As Integer
Public OPMachineIchiranDisp As Integer
Public LoginIchirandisp As Integer
Public ProgramIchirandisp As Integer
Public DispCountI As Integer
Public DispCountU As Integer
Public DispCountM As Integer
Public DispCountF As Integer
Public DispCountO As Integer
Public DispCountP As Integer
Public Fdisp As Integer
Public Pdisp As Integer
Public Odisp As Integer
Public SQLUser As String
Public SQLMachine As String
''' <summary>
''' Declared without bounds, so the array stays Nothing until a ReDim. Indexing it before that
''' throws a NullReferenceException, while its count field already reads 0.
''' </summary>
Public MSectionInfotbl() As ServerData.SectionInfo_STR
Public MSectionInfoCnt As Integer
Public OPSectionInfoTbl() As ServerData.SectionInfo_STR
Public OPSectionInfoCnt As Integer

Public OPMSectionInfoTbl() As ServerData.SectionInfo_STR
Public OPMSectionInfoCnt As Integer
Public OPUserInfoTbl() As ServerData.UserInfo_STR
Public OPUserInfoCnt As Integer
Public OPMachineInfoTbl() As ServerData.MachineInfo_STR
Public OPMachineInfoCnt As Integer

Public DispDataS As Integer

Public PrintData As String

Public MemberEntryF As Integer
Public ControlTbl As Control_STR

''' <summary>
''' Work copies with the same element types as the operation and main user and machine tables; they
''' are likewise Nothing until dimensioned.
''' </summary>
Public OPUserInfoTblWork() As ServerData.UserInfo_STR
Public OPUserInfoCntWork As Integer
Public OPMachineInfoTblWork() As ServerData.MachineInfo_STR
Public OPMachineInfoCntWork As Integer
Public UserInfoTblWork() As ServerData.UserInfo_STR
Public UserInfoCntWork As Integer
Public MachineInfoTblWork() As ServerData.MachineInfo_STR
Public MachineInfoCntWork As Integer
Public ListSw As Boolean
Public HelpPath As String
''' <summary>
''' Dim members of a Structure are Public, so all five fields are reachable from outside the module.
''' Being a value type, ControlTbl is copied on assignment, and FirstAccessDate starts at
''' Date.MinValue.
''' </summary>
Public Structure Control_STR
    Dim FirstAccessDate As Date
    Dim RegFlag As Boolean
    Dim UName As String
    Dim PWD As String
    Dim ExpireFlag As Boolean
End Structure
End Module
