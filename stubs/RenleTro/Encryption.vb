' Stand-in for the maker's string hashing helper (RenleTro.Utility.EncryptStringSHA256). A Module,
' so a file or project that imports RenleTro.Utility calls it unqualified.
Imports System.Security.Cryptography
Imports System.Text

Namespace RenleTro.Utility

    Public Module Encryption
        ''' <summary>The SHA-256 of the text's UTF-8 bytes, as lowercase hex.</summary>
        Public Function EncryptStringSHA256(text As String) As String
            Using sha As SHA256 = SHA256.Create()
                Dim hash As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(If(text, String.Empty)))
                Dim sb As New StringBuilder(hash.Length * 2)
                For Each b As Byte In hash
                    sb.Append(b.ToString("x2"))
                Next
                Return sb.ToString()
            End Using
        End Function
    End Module

End Namespace
