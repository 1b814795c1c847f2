Imports System.DirectoryServices
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Text
Imports System.Security.Cryptography
Imports System.io
Imports C1.C1Report
Imports Microsoft.ExceptionMessageBox

Friend NotInheritable Class ObjectAccessors

    Structure DecryptionParams
        Friend Owner As DocumentModel
        Friend Index As Integer
        Friend Label As String
        Friend Password As String
        Friend Salt As String
    End Structure


    Structure PreviewState
        Friend ReportTitle As String
        Friend PrintDocument As S1PrintPreviewControl.S1PrintDocument
        Friend Toc As C1.C1Preview.RenderToc
        Friend NavigationTree As TreeView
        Friend SectionList As SortedList
    End Structure

    ''' <summary>
    ''' The key must be 16, 24 or 32 bytes, and cipherText must be Base64 or a FormatException is
    ''' thrown.
    ''' </summary>
    Friend Shared Function DecryptString(ByVal cipherText As String, ByVal key As Byte(), ByVal salt As String, ByVal initVector As String) As String
        ' The IV must be exactly 16 ASCII characters to match the default block size, or
        ' CreateDecryptor throws. Non-ASCII characters become question marks.
        Dim ivBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
        Dim saltBytes As Byte() = Encoding.ASCII.GetBytes(salt)
        Dim cipherBytes As Byte() = Convert.FromBase64String(cipherText)

        ' Declare variables used to decrypt data
        Dim rijndael As RijndaelManaged = Nothing
        Dim decryptor As ICryptoTransform = Nothing
        Dim cryptoStream As CryptoStream = Nothing
        Dim memoryStream As MemoryStream

        ' Initialize RijndaelManaged object used to decrypt data
        rijndael = New RijndaelManaged
        ' Padding stays at the PKCS7 default, so the read removes it. A wrong key or IV usually
        ' ends in a CryptographicException.
        rijndael.Mode = CipherMode.CBC

        ' Initialize decryptor object used to decrypt data
        decryptor = rijndael.CreateDecryptor(key, ivBytes)

        ' Initialize memory stream to hold the encrypted data
        memoryStream = New MemoryStream(cipherBytes)

        ' Initialize crypto stream used to decrypt data
        cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

        ' Declare byte array used to hold decrypted data
        Dim plainBytes(cipherBytes.Length) As Byte

        ' Decrypt data
        Dim byteCount As Integer =
          cryptoStream.Read(plainBytes, 0, plainBytes.Length)

        ' Close memory and crypto streams
        memoryStream.Close()
        cryptoStream.Close()

        ' Return decrypted data as String
        Dim plainText As String = System.Text.Encoding.UTF8.GetString(plainBytes, 0, byteCount)
        Return plainText
    End Function
End Class
