' Turns text into a render object for the print preview, using a style grid kept on the shared
' controls. ApplyFontStyle stores that grid, and LoadRenderObject reads it when it appends text,
' so the font must be applied first.
#Region " Imports "

Imports System.Collections.Specialized 'StringCollection
Imports System.Data.SqlClient
Imports System.Drawing.Printing


Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Smo.Agent


#End Region

#Region " Namespace Imports "

Imports C1.C1Preview
Imports S1PrintPreviewControl

#End Region

Partial Friend NotInheritable Class PrintPreviewForm
	Inherits Form

	Private Sub ApplyFontStyle(ByVal fontKind As enFonts, ByVal enabled As Boolean)

		' The style is kept on the shared controls so that later LoadRenderObject calls pick it
		' up.
		Me._controls.StyleGrid = PrintPreviewPane.GetFontStyle(Me._controls.PrintDocumentMain, fontKind, 357, 307)

	End Sub

	Friend Function LoadRenderObject(ByVal text As String) As RenderObject
		Dim methodName As String = LanguageRegistry.DecodeString(757235933, 4)
		' If the text compares as empty or an error is caught, the caller gets this empty object
		' rather than Nothing.
		Dim result As RenderObject = New RenderEmpty

		Try
			PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149209004, 1), PrintPreviewBuilder2.DecodeString(1710164333, 6), LanguageRegistry.DecodeString(757235934, 7))

			' A comparison result of zero means the text matched, so nothing is appended.
			Dim isEmpty As Boolean = PrintPreviewBuilder2.CompareStrings(text, LanguageRegistry.DecodeString(757235931, 2), False, 793, 802) = 0
			If isEmpty Then
				Return result
			End If

			result = DatabaseReportPrinter.AppendSourceText(Me._controls.RenderSourceCode, text, Me._controls.StyleGrid, 751, 712)
		Catch ex As Exception
			ApplicationRolePrinter.RecordError(ex, 427, 412)
			PrintGlobals.LogError(ex, methodName)
		End Try
		Return result
	End Function


End Class
