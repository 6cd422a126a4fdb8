''' <summary>
''' Holds values shared across the program: the name of the end-request setting, a log record
''' layout, and flags, a port and counters that other code reads and writes.
''' </summary>
Module RetrieverData
    Public Const Endrequest = "EndRequest"
    Public Structure LogFmt_STR
        Public JobId As String          'プロセスID
        Public wDate As DateTime        '日付
        Public UserName As String      'ユーザ名
        Public MachineName As String   'マシン名
        Public ProcessName As String   'プロセス名
    End Structure
    '↑Structureはメソッド内では利用できないので、Moduleレベルとする。

    Public Port As Integer
    Public EndFlag As Boolean
    Public ProceedFlag As Boolean
    Public LogWk() As String
    Public ProceedCounter As Integer
End Module
