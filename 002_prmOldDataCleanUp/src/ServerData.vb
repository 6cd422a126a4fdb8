''' <summary>
''' Holds program-wide state as module-level fields. These are constants naming the settings key and
''' its entries, path and name fields that main fills in at start-up, and the timer settings that
''' main reloads on every loop pass. Each record structure comes with an array table, a separate
''' count field and a single work record of the same type. The count is not derived from the array's
''' length, so the two are kept in step by whatever code fills the table. As public module fields,
''' all of these are readable and writable from every module in the program.
''' </summary>
Module ServerData

    Public Const Ext As String = "prm"

    Public Title1 As String

    Public Const RegKey As String = "Software\ProcessRunningMonitor\Server"
    Public Const RegIP As String = "IPAddress"
    Public Const RegPort As String = "PortNo"
    Public Const regMode As String = "Mode"
    Public RegWk As String
    'Database
    Public ApPath As String
    Public DBPath As String
    Public DBFullPath As String
    Public DBName As String
    Public PortNo As String
    Public Mode As String

    'DB
    Public Structure AccessInfo_Str

        Public JobId As String
        Public wDate As Date
        Public UserName As String
        Public MachineName As String
        Public ProcessName As String
        Public IR1 As Integer
        Public IR2 As Integer
        Public BR As Boolean
        Public DR As Date
        Public SR1 As String
        Public SR2 As String
        Public TargetSection As String
    End Structure
    Public AccessInfoTbl() As AccessInfo_Str
    Public AccessInfoTblCount As Integer
    Public AccessInfoWk As AccessInfo_Str

    Public Structure SectionInfo_STR
        Public SectionID As Integer
        Public SectionName As String
        Public ParentSectionID As Integer
        Public IR As Integer
        Public BR As Boolean
        Public SR As String
    End Structure
    Public SectionInfoTbl() As SectionInfo_STR
    Public SectionInfoCnt As Integer
    Public SectionInfoWk As SectionInfo_STR

    Public Structure UserInfo_STR
        Public UserID As Integer
        Public UserName As String
        Public SectionCode As Integer
        Public UserRealName As String
        Public IR As Integer
        Public BR As Boolean
        Public SR As String
    End Structure
    Public UserInfoTbl() As UserInfo_STR
    Public UserInfoCnt As Integer
    Public UserInfowk As UserInfo_STR

    Public Structure MachineInfo_STR
        Public MachineID As Integer
        Public MachineName As String
        Public SectionCode As Integer
        Public MachineRealName As String
        Public IR As Integer
        Public BR As Boolean
        Public SR As String
    End Structure
    Public MachineInfoTbl() As MachineInfo_STR
    Public MachineInfoCnt As Integer
    Public MachineInfowk As MachineInfo_STR

    Public Structure ProcessInfo_STR

        Public ProcessName As String
        Public ProcessRealName As String
        Public IR As Integer
        Public BR As Boolean
        Public SR As String
    End Structure
    Public ProcessInfoTbl() As ProcessInfo_STR
    Public ProcessInfoCnt As Integer
    Public ProcessInfowk As ProcessInfo_STR

    Public TimerTime As Integer
    Public TimerDay As Integer
    Public TimerMonth As Integer
    Public Const RegTimerTime As String = "RegTimerTime"
    Public Const RegTimerDay As String = "RegTimerDay"
    Public Const RegTimerMonth As String = "RegTimerMonth"

End Module
