Imports System.Reflection
Imports PrintSetup

Public Class LicenceTests
    Private Shared ReadOnly Version As Version = PrintSetup.My.MyProject.Application.Info.Version
    ''' <summary>Made up: the accepted product code and the running version, with checksums that no check computed.</summary>
    Private Shared ReadOnly MadeUp As String = "22BE-0001-" & String.Format("{0:X2}{1:X2}", Version.Major, Version.Minor) & "-4F2A-9D31"

    <Fact>
    Public Sub RegistrationDialogRefusesEmptyFieldsAndMadeUpSerial()
        StartProgram()
        Using form As New ProductKeyForm()
            form.Show()
            Application.DoEvents()
            Assert.Equal("Please enter the name of the licensed user.", Answer(form, "", "1234"))
            Assert.Equal("Please enter the serial number.", Answer(form, "Jane Example", ""))
            Assert.Equal("The serial number is not valid.", Answer(form, "Jane Example", MadeUp))
            Assert.True(form.Visible)
        End Using
        Assert.False(PrintGlobals.UserOptions.Connection.IsRegistered)
        Assert.Equal("", PrintGlobals.UserOptions.Connection.SerialNumber)
    End Sub

    <Fact>
    Public Sub ReportsClearTheRegisteredFlagForAMadeUpSerial()
        Dim doc = NewDocument()
        With PrintGlobals.UserOptions.Connection
            .UserName = "Jane Example"
            .SerialNumber = MadeUp
            .IsRegistered = True
        End With
        Try
            Using output As New ExportOptions()
                Dim report As New TablePrintReport(doc, output, New PrintIndexBuilder(), New TocBuilder(New TreeView()))
            End Using
            Assert.False(PrintGlobals.UserOptions.Connection.IsRegistered)
        Finally
            PrintGlobals.UserOptions.Connection.UserName = ""
            PrintGlobals.UserOptions.Connection.SerialNumber = ""
            PrintGlobals.UserOptions.Connection.IsRegistered = False
        End Try
    End Sub

    <Fact>
    Public Sub UpgradesBreakingARuleAreRefused()
        StartProgram()
        ' Each previous key breaks one rule only: a listed product code, four parts, none empty.
        Dim upgrade As MethodInfo = GetType(ProductKeyForm).GetMethod("ValidateUpgrade", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using form As New ProductKeyForm()
            For Each previous As String In New String() {"1234-0001-0002-0003", "12FE-0001-0002", "12FE-0001--0003"}
                Dim args As Object() = {"Jane Example", previous, CType(7000, PrintGlobals.PRODUCT_CODES)}
                Assert.False(CBool(upgrade.Invoke(form, args)), previous)
                Assert.Equal(PrintGlobals.PRODUCT_CODES.PRODUCT_CODE_NONE, args(2))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Presses the dialog's OK with these entries and returns the text of the message box it answers with,
    ''' closing the box (Mono's box keeps its text in msgbox_text).
    ''' </summary>
    Private Shared Function Answer(ByVal form As ProductKeyForm, ByVal name As String, ByVal serial As String) As String
        Dim boxType As Type = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic)
        Dim text As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If open.GetType() Is boxType Then
                                           text = CStr(boxType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open))
                                           open.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        form.KeyTextBox.Text = name
        form.SerialTextBox.Text = serial
        timer.Start()
        Try
            form.OkButton.PerformClick()
        Finally
            timer.Dispose()
        End Try
        Return text
    End Function
End Class
