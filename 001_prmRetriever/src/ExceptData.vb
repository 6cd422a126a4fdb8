Module ExceptData
    ''' <summary>
    ''' Declared without bounds, so it is Nothing until something allocates it.
    ''' </summary>
    Public Excepttbl() As String    '除外テーブルID格納配列
    Public ExceptCnt As Integer     '除外テーブル数 カウンタ

    '除外端末
    Public Const RegExceptTxt = "ExceptionText"
    Public ExceptTxt As String
End Module
