' Keeps a label and a schema/data XML document pair, applies print settings from a path after
' marking user options dirty, and reads one attribute value from an XML file on disk.
Imports System.Xml

Partial Friend NotInheritable Class WeakObjectTracker
#Region "Constructor"
    ''' <summary>
    ''' Each instance gets its own empty schema and data documents and a decoded label, which Save
    ''' later passes to the logger.
    ''' </summary>
    Public Sub New()
        Me.documents.label = LanguageRegistry.DecodeString(757238630, 0)
        Me.documents.schemaDocument = New XmlDocument
        Me.documents.dataDocument = New XmlDocument
    End Sub
#End Region

#Region "Function Tool"
    Private documents As DatabaseReportPrinter.XmlDocumentPair

    Friend Delegate Sub ChangeHandler(ByVal part1 As String, ByVal part2 As String, ByVal part3 As String, ByVal part4 As String)

    Friend Event Changed As ChangeHandler

    Private Function SelectNode(document As XmlDocument, xpath As String) As XmlNode
        Return ObjectAccessors.SelectXmlNode(document, xpath, 49, 124)
    End Function

    ''' <summary>
    ''' The options are flagged dirty before ConfigurePrintSettings runs. Any exception is logged
    ''' under methodName, and True is still returned.
    ''' </summary>
    Friend Function Save(path As String, value As String) As Boolean
        Dim methodName As String = LanguageRegistry.DecodeString(757235934, 7)
        Try
            PrintGlobals.Logger.Record(Me.documents.label, ObjectPrintPreview.DecodeString(273803664, 7), LanguageRegistry.DecodeString(757235931, 2))
            PrintGlobals.UserOptions._isDirty = True
            PrintGlobals.UserOptions.ConfigurePrintSettings(path)
        Catch ex As Exception
            PrintGlobals.LogError(ex, methodName)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Loads a fresh document for every call, so nothing is cached between reads.
    ''' </summary>
    Friend Function ExtractValue(path As String) As String
        Dim document As New XmlDocument
        Try
            UtilityModule.LoadDocument(document, path, 399, 413)
            ' A selected node that is not an XmlElement fails this cast, and the Catch below
            ' handles it.
            Dim element = CType(Me.SelectNode(document, LanguageRegistry.DecodeString(757238254, 4)), XmlElement)
            If RolePrinter.HasXmlAttribute(element, ObjectPrintPreview.DecodeResourceString(676699293, 0), 505, 442) = True Then
                ' The attribute value passes through NormalizeValue first, then NormalizeText.
                Return TraceLogger.NormalizeText(ReportWriter.NormalizeValue(ImageResources.GetAttributeValue(UserPrintReport.GetAttributeNode(ViewPrinter.GetXmlAttributes(element, 679, 687), ObjectPrintPreview.DecodeResourceString(676699289, 4), 299, 319), 50, 32), 964, 937), 173, 249)
            End If
        Catch ex As Exception
            MsgBox(String.Format(ObjectPrintPreview.DecodeString(273803704, 0), path, ex.ToString()), MsgBoxStyle.Critical)
            ' A failed read returns the same decoded string that Save uses as its method name.
            Return LanguageRegistry.DecodeString(757235934, 7)
        End Try
        Return LanguageRegistry.DecodeString(757235929, 0)
    End Function
#End Region

End Class
