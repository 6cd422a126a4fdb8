' Stand-in for Crypt2, the licence routine of frmReg's registration (暗号処理), which is not in
' this repository. It makes no key: it returns empty texts, which no typed password (never empty
' there) can equal, so every registration is refused and the console runs as a trial.
Module Crypt
    Public Sub Crypt2(ByVal Name As String, ByRef Key As String, ByRef Dtl As String,
                      ByRef N1 As Long, ByRef N2 As Long, ByRef N3 As Long,
                      ByRef N4 As Long, ByRef N5 As Long, ByRef N6 As Long)
        Key = ""
        Dtl = ""
    End Sub
End Module
