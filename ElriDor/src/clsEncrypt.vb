''' <summary>
''' Stand-in, not the program's own class: the Godmode rows of the Settings table hold the code's own hidden
''' strings, and nothing here decodes them. DecryptData always raises an error, so its callers' error handlers
''' report it and the administrator login refuses.
''' </summary>
Public Class clsEncrypt

    Public Function DecryptData(ByVal encryptedText As String, ByVal key As String) As String
        Throw New NotSupportedException("The stored password cannot be decoded here.")
    End Function

End Class
