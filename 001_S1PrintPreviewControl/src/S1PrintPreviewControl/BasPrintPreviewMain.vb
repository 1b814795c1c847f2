' Shared helpers for the print preview: module-wide state (a trace logger, an initialization flag,
' the graphics used for printing and a culture), pattern checks on strings, substring extraction,
' character remapping and error logging. Fixed text and patterns come from clsFonts.DecryptString
' calls rather than literals. Option Compare Text makes the InStr searches below case-insensitive.
Option Compare Text

Imports System.Globalization
Imports System.Text.RegularExpressions
Imports PreviewHelpers

Namespace S1PrintPreviewControl
Public Module BasPrintPreviewMain
    Friend Workspace As New TraceLogger
    Friend IsInitialized As Boolean
    Friend PrintGraphics As Graphics
    ''' <summary>
    ''' Resolved once, when the module is first used, and then shared by every caller.
    ''' </summary>
    Friend Culture As CultureInfo = clsFonts.GetCulture(clsFonts.DecryptString(2079971311, 2))
    Friend Declare Function ShellExecuteA Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Function IsAlpha(ByVal strToCheck As String) As Boolean
        ' The function returns True only when the pattern finds no match anywhere in the input,
        ' and a new Regex is built on every call.
        Dim objAlphaPattern As New Regex(clsFonts.DecryptString(2079971296, 5))
        Return Not objAlphaPattern.IsMatch(strToCheck)
    End Function

    Function IsAlphaNumeric(ByVal strToCheck As String) As Boolean
        Dim objAlphaPattern As New Regex(clsFonts.DecryptString(2079971313, 8))
        Return Not objAlphaPattern.IsMatch(strToCheck)
    End Function

    Friend Sub ReportError(ByVal pErr As Exception, ByVal strLogFileName As String)
        Dim strLogFile As String = strLogFileName
        ' Only Nothing triggers the default log name; an empty string is passed on unchanged.
        If strLogFileName Is Nothing Then
            strLogFile = clsFonts.DecryptString(2079971275, 5)
        End If
        Dim objErrorLog As New ErrorReport
        objErrorLog.WriteError(pErr, strLogFile)
        objErrorLog.Dispose()
    End Sub

    Friend Function SubstringBetween(ByRef strString1 As String, ByRef strString2 As String) As String
        Dim lngLastPos As Integer
        lngLastPos = InStr(1, strString1, strString2)
        If lngLastPos = 0 Then
            Return clsFonts.DecryptString(2079971274, 4)
        End If
        ' The function returns the text after the first match. For example, "abc=def" with "="
        ' gives position 4, start 5 and length 3, so "def"; Mid stops at the string end if the
        ' length overshoots.
        Return Mid(strString1, Len(strString2) + lngLastPos, Len(strString1) - lngLastPos)
    End Function

    Friend Function SubstringBefore(ByRef strString1 As String, ByRef strString2 As String) As String
        Dim lngLastPos As Integer
        lngLastPos = InStr(1, strString1, strString2)
        If lngLastPos = 0 Then
            Return clsFonts.DecryptString(2079971273, 7)
        Else
            ' For example, "abc=def" with "=" gives position 4, so Mid takes 3 characters: "abc".
            Return Mid(strString1, 1, lngLastPos - 1)
        End If
    End Function

    Friend Function RemoveSpaces(ByVal strText As String) As String
        Dim strResult As String = clsFonts.DecryptString(2079971276, 2)
        Dim chrCurrent As Char = Nothing
        Dim intLength As Integer = Len(strText)
        Dim intCode As Integer
        ' Each character is checked on its own. Codes 192–217 drop by 127, 218–243 by 121 and
        ' 244–253 by 196, so 200 becomes 73. All other codes are copied unchanged.
        For intIndex As Integer = 1 To intLength
            chrCurrent = CChar(Mid(strText, intIndex, 1))
            intCode = Asc(chrCurrent)
            Select Case intCode
                Case 192 To 217
                    chrCurrent = Chr(Asc(chrCurrent) - 127)
                Case 218 To 243
                    chrCurrent = Chr(Asc(chrCurrent) - 121)
                Case 244 To 253
                    chrCurrent = Chr(Asc(chrCurrent) - 196)
                Case 32
                    chrCurrent = " "c
            End Select
            strResult &= chrCurrent
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' Members start at 1, so a variable left at its default of 0 matches no named member.
    ''' </summary>
    Enum LineConnectionType
        None = 1
        Open = 2
        Close = 3
        OpenClose = 4
        Continuous = 5
    End Enum

    Enum enOutlineKind
        ConnectingLine = 1
        Open = 2
        Closed = 3
        EndOutline = 4
        None = 5
        OutlineArrow = 6
    End Enum

End Module
End Namespace
