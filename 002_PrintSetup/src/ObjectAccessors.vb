' Shared helpers that each wrap one library call, plus a routine that decrypts text. The library
' calls cover SQL Server management objects, Windows Forms controls, the C1 preview and report
' objects, XML and the file system. Each wrapper takes two integer keys and first waits until key2
' Xor key1 equals a constant of its own, then makes the call and returns its result unchanged. No
' state is shared between members. Two structures bundle related values: decryption inputs with
' their owning document, and the objects of one report preview.
Imports System.DirectoryServices
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Text
Imports System.Security.Cryptography
Imports System.io
Imports C1.C1Report
Imports Microsoft.ExceptionMessageBox

Friend NotInheritable Class ObjectAccessors

    ''' <summary>
    ''' Groups a password and salt with the DocumentModel, index and label they belong to.
    ''' </summary>
    Structure DecryptionParams
        Friend Owner As DocumentModel
        Friend Index As Integer
        Friend Label As String
        Friend Password As String
        Friend Salt As String
    End Structure


    ''' <summary>
    ''' Holds the pieces of one report preview together: the document being built, its table of
    ''' contents, the TreeView used to navigate it and a sorted list of sections.
    ''' </summary>
    Structure PreviewState
        Friend ReportTitle As String
        Friend PrintDocument As S1PrintPreviewControl.S1PrintDocument
        Friend Toc As C1.C1Preview.RenderToc
        Friend NavigationTree As TreeView
        Friend SectionList As SortedList
    End Structure

    ''' <summary>
    ''' cipherText must be Base64, or FromBase64String throws FormatException. The key must be a
    ''' valid AES length (16, 24 or 32 bytes), and initVector must give 16 ASCII bytes for the
    ''' default 128-bit block, or CreateDecryptor throws.
    ''' </summary>
    Friend Shared Function DecryptString(ByVal cipherText As String, ByVal key As Byte(), ByVal salt As String, ByVal initVector As String) As String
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
        ' CBC with the default PKCS7 padding, so the padding is stripped during the read and the
        ' plaintext is shorter than the ciphertext.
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
        ' byteCount, not the buffer length, bounds the conversion. In VB the array size is an
        ' upper bound, so 32 cipher bytes give a 33-slot buffer, yet at most 31 plaintext bytes
        ' come back once padding is removed.
        Return plainText
    End Function

    ''' <summary>
    ''' Precondition: key2 Xor key1 must be 99, for example key1 = 1 and key2 = 98. The loop body is
    ''' empty and neither key changes, so any other pair keeps the call from returning.
    ''' </summary>
    Friend Shared Sub AddCheckedChangedHandler(ByVal button As RadioButton, ByVal handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 99
        Loop
        AddHandler button.CheckedChanged, handler
    End Sub

    Friend Shared Sub ApplyPageHeaderFooter(ByVal area As S1PrintPreviewControl.S1RenderArea, ByVal header As String, ByVal footer As String, ByVal columns As Integer, ByVal forceLandscape As Boolean, ByVal startNewPage As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 115
        Loop
        area.SetPageHeaderFooter(header, footer, columns, forceLandscape, startNewPage)
    End Sub

    ''' <summary>
    ''' key2 Xor key1 picks the check: 116 tests that the file exists, 117 that the text is empty.
    ''' </summary>
    Friend Shared Function CheckFileExists(ByVal path As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        ' Select Case has no Case Else, so an XOR result other than 116 or 117 repeats the loop
        ' without end.
        Do
            Select Case key2 Xor key1
                Case 116
                    Return File.Exists(path)
                Case 117
                    Return String.IsNullOrEmpty(path)
            End Select
        Loop
    End Function

    ''' <summary>
    ''' Returns the count only after key2 Xor key1 reaches 125; the same wait-then-call pattern as
    ''' above.
    ''' </summary>
    Friend Shared Function GetCollectionCount(ByVal collection As SmoCollectionBase, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 125
        Loop
        Return collection.Count
    End Function

    Friend Shared Function GetColumnName(ByVal column As Column, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 116
        Loop
        Return column.Name
    End Function

    ''' <summary>
    ''' Hands back the server's live DatabaseCollection itself, so callers see its contents rather
    ''' than a snapshot taken here.
    ''' </summary>
    Friend Shared Function GetDatabases(ByVal server As Server, ByVal key1 As Integer, ByVal key2 As Integer) As DatabaseCollection
        Do Until (key2 Xor key1) = 13
        Loop
        Return server.Databases
    End Function

    Friend Shared Function GetDataColumns(ByVal table As DataTable, ByVal key1 As Integer, ByVal key2 As Integer) As DataColumnCollection
        Do Until (key2 Xor key1) = 12
        Loop
        Return table.Columns
    End Function

    Friend Shared Function GetPrintDocument(ByVal area As S1PrintPreviewControl.S1RenderArea, ByVal key1 As Integer, ByVal key2 As Integer) As S1PrintPreviewControl.S1PrintDocument
        Do Until (key2 Xor key1) = 77
        Loop
        Return area.S1PrintDocument
    End Function

    ''' <summary>
    ''' Looks the property up by name through the collection's indexer; the keys must XOR to 94.
    ''' </summary>
    Friend Shared Function GetPropertyByName(ByVal properties As SqlPropertyCollection, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As [Property]
        Do Until (key2 Xor key1) = 94
        Loop
        Return properties(name)
    End Function

    ''' <summary>
    ''' Returns Nothing when the tree has no selected node.
    ''' </summary>
    Friend Shared Function GetSelectedTreeNode(ByVal tree As TreeView, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Do Until (key2 Xor key1) = 43
        Loop
        Return tree.SelectedNode
    End Function

    Friend Shared Function GetTempFolder(ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 102
        Loop
        ' Path.GetTempPath gives the current user's temporary folder, ending in a directory
        ' separator.
        Return Path.GetTempPath()
    End Function

    ''' <summary>
    ''' The text colour used when colour mode is off.
    ''' </summary>
    Friend Shared Function GetThemeColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        ' Returns a fixed colour, independent of any setting, once the keys XOR to 91.
        Do Until (key2 Xor key1) = 91
        Loop
        Return Color.Black
    End Function

    Friend Shared Function GetUserTypeExtendedProperties(ByVal dataType As UserDefinedDataType, ByVal key1 As Integer, ByVal key2 As Integer) As ExtendedPropertyCollection
        Do Until (key2 Xor key1) = 55
        Loop
        Return dataType.ExtendedProperties
    End Function

    Friend Shared Sub LoadRichTextFile(ByVal box As RichTextBox, ByVal path As String, ByVal fileType As RichTextBoxStreamType, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 81
        Loop
        ' RichTextBox.LoadFile throws if the file cannot be opened or its contents do not match
        ' fileType.
        box.LoadFile(path, fileType)
    End Sub

    Friend Shared Function SelectXmlNode(ByVal node As System.Xml.XmlNode, ByVal xpath As String, ByVal key1 As Integer, ByVal key2 As Integer) As System.Xml.XmlNode
        Do Until (key2 Xor key1) = 77
        Loop
        ' SelectSingleNode returns only the first match of xpath, or Nothing when nothing matches.
        Return node.SelectSingleNode(xpath)
    End Function

    Friend Shared Sub SetFontBold(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 100
        Loop
        fontItem.Bold = value
    End Sub

    Friend Shared Sub SetObjectY(ByVal target As C1.C1Preview.RenderObject, ByVal value As C1.C1Preview.Unit, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 85
        Loop
        ' The position is passed as a C1 Unit, so it carries its own measurement unit.
        target.Y = value
    End Sub

    Friend Shared Sub SetStyleFontSize(ByVal style As C1.C1Preview.Style, ByVal value As Single, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 71
        Loop
        ' The size is in points, as for a standard font size.
        style.FontSize = value
    End Sub

    Friend Shared Function ShowMessageBox(ByVal prompt As String, ByVal buttons As MsgBoxStyle, ByVal title As Object, ByVal key1 As Integer, ByVal key2 As Integer) As MsgBoxResult
        Do Until (key2 Xor key1) = 94
        Loop
        ' Returns the MsgBoxResult of the button the user pressed; the keys must XOR to 94.
        Return MsgBox(prompt, buttons, title)
    End Function
End Class
