Module DBStringFunction
    '=============DB文字列操作==============
    Public Function MidB(ByVal str As String, _
                         ByVal Start As Integer, _
                         Optional ByVal Length As Integer = Nothing) As String
        If str = "" Then
            Return ""
        End If
        Dim Strbytelength As Integer = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(str) - Start + 1
        If Length = Nothing OrElse Strbytelength < Length Then
            Length = Strbytelength
        End If
        Dim Encode = System.Text.Encoding.GetEncoding("Shift-JIS")
        Dim Buffer(Length - 1) As Byte
        System.Array.Copy(Encode.GetBytes(str), Start - 1, Buffer, 0, Length)
        Dim result As String = Encode.GetString(Buffer)
        If Asc(Right(result, 1)) = 0 Then
            result = result.Substring(0, result.Length - 1)
        End If
        Dim check As Integer = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(result) - Start + 1
        If Length = check - 1 Then
            Return result.Substring(0, result.Length - 1)
        End If
        Return result
    End Function
    Public Function LenB(ByVal strValue As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strValue)
    End Function
End Module
