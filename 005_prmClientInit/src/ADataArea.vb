''' <summary>
''' Declares shared module-level state: registry value names paired with variables for an error
''' flag, its set time and an interval, plus send records counted by SendArrayCnt.
''' </summary>
Module ADataArea
	Public Const RegErrTimer As String = "ErrFlag"
	Public Errtimer As Boolean
	Public Const RegErrTime As String = "ErrTime"
	Public ErrTime As Date          'エラーレジストリにエラーがセットされた日時を示す変数
	Public Const RegIntvl As String = "Intvl"
	Public Intvl As Integer
	Public Mode As String
	Public CmdData() As String
	Public CmdCnt As Integer
	Public SendArray() As LogFmt_STR		'データ送信レコードの保管場所
	Public SendArrayCnt As Integer ' SendArray Index
	Public FileExistingFlag As Boolean  'ファイル有無フラグ

	Public YMD As String

    Public HMS As String

    Public QQ As String
End Module
