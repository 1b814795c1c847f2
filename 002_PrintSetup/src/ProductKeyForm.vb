Option Strict On
Option Explicit On

Friend Class ProductKeyForm

    Friend Delegate Sub ProgressDelegate(ByVal F As ProductKeyForm)
    Friend Delegate Sub ValidationDelegate(ByVal F As ProductKeyForm)
    Friend Delegate Sub CompletionDelegate(ByVal FileName As String)

    Friend Event Progress As ProgressDelegate
    Friend Event Validation As ValidationDelegate
    Friend Event Completion As CompletionDelegate

    Private WithEvents ReportOwner As DocumentModel

    Private ItemCount As Integer
    Private ReportTitle As String
    Private HelpText As String
    Private FileName As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim strEndUser As String = Trim(Me.KeyTextBox.Text)
        Dim strText As String = Trim(Me.SerialTextBox.Text)
        Dim strPrevious As String
        Dim eUpgrade As PrintGlobals.PRODUCT_CODES

        If Trim(Me.KeyTextBox.Text) = "" Then
            MsgBox("Please enter the name of the licensed user.", MsgBoxStyle.OkOnly)
            Me.KeyTextBox.Focus()
            Exit Sub
        End If

        If strText = "" Then
            MsgBox("Please enter the serial number.", MsgBoxStyle.OkOnly)
            Me.SerialTextBox.Focus()
            Exit Sub
        End If

        Dim eResult As PrintGlobals.PRODUCT_CODES = CType(ValidateSerialNumber(strEndUser, strText), PrintGlobals.PRODUCT_CODES)

        Select Case eResult
            Case PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_NONE
                MsgBox("The serial number is not valid.", MsgBoxStyle.OkOnly)
                Me.SerialTextBox.Focus()

            Case PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012

                With PrintGlobals.UserOptions
                    .Connection.SerialNumber = strText
                    .Connection.UserName = strEndUser
                    .Connection.IsRegistered = True
                    .Connection.RegisteredVersion = "2012"
                End With

                MsgBox(My.Application.Info.Title & " - Registration was successful.", MsgBoxStyle.OkOnly)
                Me.Close()

            Case PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2012_UPGRADE
                strPrevious = Trim(Me.ProductKeyTextBox.Text)

                If strPrevious = "" Then
                    Me.ProductKeyTextBox.Focus()
                ElseIf ValidateUpgrade(strEndUser, strPrevious, eUpgrade) Then

                    With PrintGlobals.UserOptions
                        .Connection.SerialNumber = strText
                        .Connection.UserName = strEndUser
                        .Connection.IsRegistered = True
                        .Connection.RegisteredVersion = strPrevious
                    End With

                    MsgBox(My.Application.Info.Title & " - Registration was successful.", MsgBoxStyle.OkOnly)
                    Me.Close()
                Else
                    MsgBox("The previous product key is not valid.", MsgBoxStyle.OkOnly)
                    Me.ProductKeyTextBox.Focus()
                End If

        End Select

    End Sub

    Private Function ValidateUpgrade(ByVal strEndUser As String, ByVal strPreviousKey As String, ByRef eCode As PrintGlobals.PRODUCT_CODES) As Boolean
        Dim objLicense As New LicenseValidator()
        Dim strParts As String() = Nothing
        Dim blnFound As Boolean = False
        Dim lngCode As Long

        Try
            strParts = strPreviousKey.Split(New Char() {"-"c})
            lngCode = CLng("&H" & strParts(0))
        Catch ex As Exception
        End Try

        If strParts IsNot Nothing AndAlso strParts.Length >= 4 Then
            For intIndex As Integer = 0 To PrintGlobals.ProductCodes.Length - 1
                If lngCode = PrintGlobals.ProductCodes(intIndex) And Not (strParts(1) = "") And Not (strParts(2) = "") And Not (strParts(3) = "") Then
                    blnFound = True
                    Exit For
                End If
            Next
        End If

        If blnFound Then
            eCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_SQLServerPrint2008_UPGRADE
        Else
            eCode = PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_NONE
        End If

        Return blnFound
    End Function

    Private Function ValidateSerialNumber(ByVal strEndUser As String, ByVal strSerial As String) As Integer
        Dim blnMatch As Boolean
        Dim bytKey As Byte()
        Dim strNames As String()
        Dim chrUser As Char()
        Dim chrName As Char()
        Dim strParts As String()
        Dim strVersion As String
        Dim intMajor As Integer
        Dim intMinor As Integer

        ItemCount = 0
        CheckSerialNumber(strEndUser, strSerial)

        blnMatch = False
        bytKey = PrintGlobals.KeyBytes
        strNames = PrintGlobals.GetDefaultNames()
        chrUser = strEndUser.ToCharArray()

        For intName As Integer = 0 To strNames.Length - 1
            ' A name that cannot be decrypted (a hidden string's placeholder) counts as a blocked
            ' name: the check answers 0, not valid.
            Try
                chrName = ObjectAccessors.DecryptString(strNames(intName), bytKey, PrintGlobals.ProductTitle, PrintGlobals.ProductVersion).ToCharArray()
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is System.Security.Cryptography.CryptographicException
                Return 0
            End Try

            If chrName.Length = Len(strEndUser) Then
                blnMatch = True
                For intChar As Integer = 0 To chrName.Length - 1
                    If chrUser(intChar) <> chrName(intChar) Then
                        blnMatch = False
                    End If
                Next
            End If
        Next

        If blnMatch Then
            Return 0
        End If

        If ReportTitle Is Nothing Then
            Return 0
        End If

        strParts = ReportTitle.Split(New Char() {"-"c})

        If strParts.Length <> 5 Then
            Return 0
        End If

        strVersion = strParts(2)

        If Len(strVersion) <> 4 Then
            Return 0
        End If

        intMajor = Integer.Parse(strVersion.Substring(0, 2), Globalization.NumberStyles.HexNumber)
        intMinor = Integer.Parse(strVersion.Substring(2), Globalization.NumberStyles.HexNumber)

        If intMajor = My.Application.Info.Version.Major And intMinor = My.Application.Info.Version.Minor Then
            Return ItemCount
        End If

        Return 0
    End Function

    Private Sub CheckSerialNumber(ByVal strEndUser As String, ByVal strSerial As String)
        Dim objLicense As New LicenseValidator()

        ReportOwner = New DocumentModel()
        ReportOwner.Validate(strEndUser, strSerial)

        ReportOwner = Nothing
    End Sub

    Private Sub ReportOwner_ErrorOccurred(ByRef Value As String) Handles ReportOwner.ErrorOccurred
        ReportTitle = Value
    End Sub

    Private Sub ReportOwner_PageRender(ByRef Value As Short) Handles ReportOwner.PageRender
        HelpText = Value.ToString()
    End Sub

    Private Sub ReportOwner_MessageReceived(ByRef Value As String) Handles ReportOwner.MessageReceived
        FileName = Value
    End Sub

    Private Sub ReportOwner_RefreshRequested(ByRef Value As PrintGlobals.PRODUCT_CODES) Handles ReportOwner.RefreshRequested
        ItemCount = CInt(Value)
    End Sub

    Private Sub FocusKeyTextBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.KeyTextBox.Focus()
    End Sub

    Private Function FetchControlInfo() As String

        Return String.Format("{0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)

    End Function

    Private Sub ProductKeyForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        PrintGlobals.MessageCatalog.ApplyFormAccess(PrintGlobals.enFORM_IDS.FORM_REGISTER, Me, True)

        Me.Text = PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_REGISTER, "Title", New Object() {My.Application.Info.Title, FetchControlInfo()})

        Me.InfoLabel.Text = PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.FORM_REGISTER, "lblLegalHal", New Object() {FetchControlInfo()})
    End Sub

End Class
