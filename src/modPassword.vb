''' <summary>
''' The share password is stored in GCFShares as Base64 of its UTF-8 text.
''' </summary>
Public Module modPassword

    Public Function EncodedPassword(ByVal plain As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(If(plain, "")))
    End Function

    Public Function PlainTextPassword(ByVal encoded As String) As String
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(If(encoded, "")))
    End Function

End Module
