''' <summary>
''' Both constants have no declared type, so each takes the type String from its value.
''' </summary>
Module CleanUpData
    '********************************************************************************
    '　参照・更新   ：BSystem3*.vb
    '********************************************************************************
    ' CleanUp終了処理 パラメータ
    Public Const RegCleanUpEndRequest = "CleanUpEndRequerst"
    Public Const RegCleanUpworking = "CleanUpworking"
End Module
