''' <summary>
''' The licence engine. Validate accepts a user name and serial only when LicenseValidator's own
''' checks accept them, and then reports what the serial holds through the ByRef events. A refused
''' serial raises no event, so the subscribers keep their reset values (product code 0).
''' </summary>
Friend Class DocumentModel

    ''' <summary>Raised with the accepted serial, whose third segment holds the version.</summary>
    Friend Event ErrorOccurred(ByRef version As String)
    ''' <summary>Raised with the user name the serial was accepted for.</summary>
    Friend Event MessageReceived(ByRef owner As String)
    ''' <summary>Raised with the product code held in the first segment of the serial.</summary>
    Friend Event RefreshRequested(ByRef productCode As PrintGlobals.PRODUCT_CODES)
    Friend Event PageRender(ByRef serial As Short)

    Friend Sub Validate(ByVal userName As String, ByVal serialNumber As String)
        Dim validator As New LicenseValidator()
        Dim productCode As PrintGlobals.PRODUCT_CODES

        Try
            ' The whole-key checksum, seeded with the user name as ConfigurePrintSettings does.
            If Not validator.VerifyLicenseKey(serialNumber, userName) Then
                Return
            End If
            ' The first segment is the product code in hex, read as ValidateUpgrade reads it.
            productCode = CType(CLng("&H" & serialNumber.Split(New Char() {"-"c})(0)), PrintGlobals.PRODUCT_CODES)
            ' The chained checksum over the segments and the user name must match as well.
            If Not validator.ActivateProduct(serialNumber, userName, userName, productCode) Then
                Return
            End If
        Catch ex As Exception
            ' A serial that cannot be read is refused like one that fails the checks.
            Return
        End Try

        RaiseEvent ErrorOccurred(serialNumber)
        RaiseEvent MessageReceived(userName)
        RaiseEvent RefreshRequested(productCode)
    End Sub

End Class
