Imports Microsoft.VisualBasic
Imports System.Text

Public Class CryptoHelper
    ''' <summary>
    ''' Each byte position i is XORed with Key(i Mod Key.Length), so the key repeats over longer
    ''' input, and both methods must use the same position for the same byte.
    ''' </summary>
    Private Shared Key() As Byte = New Byte() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
    Private Shared SecretString As String = "abcdefghijklmnopqrstuvwxyz0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    Public Shared Function EncryptString(ByVal str As String) As String
        Dim rtnStr As String = ""
        ' Encoding.Default is the system code page, so a string only round-trips if DecryptString
        ' runs under the same code page.
        Dim binary As Byte() = Encoding.Default.GetBytes(str)
        Dim i As Integer
        Try
            For i = 0 To UBound(binary)
                binary(i) = CType(binary(i) Xor Key(i Mod Key.Length), Byte)
                ' Each byte becomes two alphabet characters: the low digit comes first, then the
                ' high digit. For example, byte 100 with the 62-character alphabet gives 100 Mod
                ' 62 = 38 (position 39) and 100 \ 62 = 1 (position 2).
                rtnStr += Mid(SecretString, (binary(i) Mod Len(SecretString)) + 1, 1) + Mid(SecretString, (binary(i) \ Len(SecretString)) + 1, 1)
            Next
        Catch e As Exception
            ' Any exception yields an empty string rather than a partial result.
            rtnStr = ""
        End Try
        Return rtnStr
    End Function

    Public Shared Function DecryptString(ByVal str As String) As String
        Dim rtnStr As String = ""
        ' Input must hold whole character pairs.
        If str.Length Mod 2 = 1 Then Return ""
        Dim binary() As Byte
        binary = Nothing
        Dim count As Integer = 0
        Dim i, j As Integer
        Try
            For i = 1 To Len(str) Step 2
                ReDim Preserve binary(count)
                ' A character missing from the alphabet makes InStr return 0. A value outside 0 to
                ' 255 makes CType throw, and the Catch then returns an empty string.
                binary(count) = CType(InStr(1, SecretString, Mid(str, i, 1)) - 1 + (InStr(1, SecretString, Mid(str, i + 1, 1)) - 1) * Len(SecretString), Byte)
                count += 1
            Next
            ' For empty input, binary stays Nothing, so UBound throws and the result is an empty
            ' string.
            For j = 0 To UBound(binary)
                binary(j) = CType(binary(j) Xor Key(j Mod Key.Length), Byte)
            Next
            rtnStr = Encoding.Default.GetString(binary)
        Catch e As Exception
            rtnStr = ""
        End Try
        Return rtnStr
    End Function

End Class
