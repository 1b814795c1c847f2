Option Compare Text
Option Explicit On
Option Infer On
Option Strict On 'On

Imports System.Collections
Imports System.Windows.Forms

Imports C1.C1Preview
Imports C1.C1Report

Imports Microsoft.Win32

Imports S1PrintPreviewControl

Imports Microsoft
Imports Microsoft.SqlServer
Imports Microsoft.SqlServer.Management
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

''' <summary>
''' Prints a single server role into the render area that the constructor adds to the preview
''' document.
''' </summary>
Friend NotInheritable Class RolePrinter
    Inherits ReportBuilder

    Private areaHolder As RolePrintPreview.RenderHolder

    'Función: New
    'Objetivo: Constructor
    'Parámetros: Doc: Documento a donde se van a añadir las páginas
    '                Frm: Formulario de reporteo
    '                oParamSrv: Parámetros sobre el reporteo
    Friend Sub New(ByVal Doc As S1PrintPreviewControl.S1PrintDocument, _
                                    ByVal Frm As System.Windows.Forms.Form, _
                    ByVal oParamSrv As PrintIndexBuilder, _
                    ByVal oGeneradorSQL As TocBuilder)

        ' The render area must exist before Initialize, which receives it.
        areaHolder.RenderArea = New S1PrintPreviewControl.S1RenderArea(Doc)
        Initialize(Doc, areaHolder.RenderArea, Frm, oParamSrv, oGeneradorSQL)

        'Añadimos el area de render al documento de preview
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(Doc, 731, 660), 752, 655).Add(areaHolder.RenderArea)
    End Sub

    'Función: PrintServerRole
    'Objetivo: Generar el informe de un rol de servidor
    'Parámetros: dbSLRole: Rol de servidor
    '                ContainerNode: Carpeta del treeview que contendrá el rol
    Friend Sub PrintServerRole(ByVal dbSLRole As Microsoft.SqlServer.Management.Smo.ServerRole, ByVal ContainerNode As TreeNode)
        Dim SourceProc As String = LanguageRegistry.DecodeString(757235930, 3)
        Dim rfHeasderStyle As S1RenderGrid
        Dim paramsDetails As PrintGlobals.SortedListHolder
        Dim style As clsFontItem
        Dim strTitle As String

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207277, 4), ObjectPrintPreview.DecodeString(273804309, 3), LanguageRegistry.DecodeString(757235929, 0))
            Dim htSLpermisos As New ArrayList

            strTitle = LanguageRegistry.DecodeString(757235921, 8)
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

            'Obtener los parámetros del informe
            paramsDetails = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(dbSLRole, 1013, 955))

            PrintGlobals.CurrentDatabase = Nothing
            PrintGlobals.CurrentObject = dbSLRole
            ' Returning here leaves CurrentDatabase and CurrentObject as just set, prints
            ' nothing, and skips DoEvents.
            If PrintGlobals.IsOutputCancelled Then Exit Sub

            rfHeasderStyle = PrintGlobals.CreateRenderGrid(areaHolder.RenderArea)

            'Si hay que imprimir el objeto en una nueva página
            Call ApplyPageSetup(paramsDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            Call RenderTreeNode(ContainerNode, dbSLRole, True, strTitle)

            'Si hay que añadir los roles que forman parte de este rol
            If paramsDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintMembers) And (Not PrintGlobals.IsOutputCancelled) Then
                ' IsOutputCancelled is checked again because the member list is skipped if it has
                ' become true since the first check; And still evaluates both sides.
                Call AddServerRoleMember(dbSLRole)
            End If

            'Añadimos las propiedades
            If paramsDetails.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Call RenderProperties(dbSLRole)
            End If

            Call AppendLine(LanguageRegistry.DecodeString(757235935, 6))
            PrintGlobals.DoEvents()
            ' Clearing a ByVal parameter affects only this local copy, not the caller's
            ' reference.
            dbSLRole = Nothing

            rfHeasderStyle = Nothing

            style = Nothing
            Call AppendLine(LanguageRegistry.DecodeString(757235932, 5))

        Catch ex As Exception
            ' Errors are logged and not rethrown, so the caller gets no signal; the remaining
            ' steps, including DoEvents, are skipped.
            PrintGlobals.LogError(ex, SourceProc)
        End Try

    End Sub

    'Función: AddServerRoleMember
    'Objetivo: Añadir al informe los miembros de un rol de servidor
    'Parámetros: dbLoginRole: Rol de servidor del cual hay que imprimir el listado de miembros
    Private Sub AddServerRoleMember(ByVal dbLoginRole As ServerRole)
        Dim memberRolesBD As Collections.Specialized.StringCollection
        Dim numberRoles As Integer
        Dim rofBanner As RenderObject
        Dim row As Integer
        Dim SourceProc As String = LanguageRegistry.DecodeString(757235928, 1)

        Try
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207275, 2), PrintPreviewBuilder2.DecodeString(1710165944, 3), LanguageRegistry.DecodeString(757235933, 4))
            If PrintGlobals.IsOutputCancelled Then Exit Sub

            Call RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238067, 6), New Object() {}))

            memberRolesBD = ViewPrinter.GetRoleMembers(dbLoginRole, 955, 944)

            'Obtenemos si existen miembros
            If ServerPrintReport.GetCount(memberRolesBD, 694, 651) = 0 Then
                ' An empty member list gets this text instead of any member rows.
                Call AddHeaderText()
            Else
                ' Upper bound of the loop is one less than the member count, for example 3
                ' members give rows 0 to 2; an empty list never gets here.
                numberRoles = ServerPrintReport.GetCount(memberRolesBD, 545, 540) - 1
                For row = 0 To numberRoles
                    rofBanner = CreateUnitObject(PrintPreviewHelper.GetStringAt(memberRolesBD, row, 133, 200), ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555217925, 2), 943, 1020))

                    ' Each member's render object is registered under that member's own string
                    ' from the same row.
                    Call RegisterRenderObject(PrintPreviewHelper.GetStringAt(memberRolesBD, row, 677, 744), rofBanner)
                Next
            End If

            ' Only reached when every member was added without an exception.
            PrintGlobals.DoEvents()
        Catch ex As Exception
            PrintGlobals.LogError(ex, SourceProc)
        End Try
    End Sub

    Friend Shared Sub AddResizeHandler(ByVal box As TextBox, ByVal handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 93
        Loop
        AddHandler box.TextChanged, handler
    End Sub

    Friend Shared Function AddTreeNode(ByVal nodes As TreeNodeCollection, ByVal key As String, ByVal text As String, ByVal imageIndex As Integer, ByVal selectedImageIndex As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Do Until (key2 Xor key1) = 27
        Loop
        Return nodes.Add(key, text, imageIndex, selectedImageIndex)
    End Function

    Friend Shared Function EnumerateOwnedObjects(ByVal owner As Schema, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Sdk.Sfc.Urn()
        Do Until (key2 Xor key1) = 72
        Loop
        Return owner.EnumOwnedObjects()
    End Function

    Friend Shared Function GetAssemblyInfo(ByVal application As Microsoft.VisualBasic.ApplicationServices.ApplicationBase, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo
        Do Until (key2 Xor key1) = 123
        Loop
        Return application.Info
    End Function

    ''' <summary>
    ''' key2 Xor key1 picks the flag: 57 reads Computed and 58 RowGuidCol.
    ''' </summary>
    Friend Shared Function GetColumnFlag(ByVal column As Column, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do
            Select Case key2 Xor key1
                Case 57
                    Return column.Computed
                Case 58
                    Return column.RowGuidCol
            End Select
        Loop
    End Function

    ''' <summary>
    ''' key2 Xor key1 picks the permission, 23 through 27 in the order below.
    ''' </summary>
    Friend Shared Function GetDatabasePermission(ByVal permissions As DatabasePermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do
            Select Case key2 Xor key1
                Case 23
                    Return permissions.AlterAnyDataspace
                Case 24
                    Return permissions.AlterAnyRoute
                Case 25
                    Return permissions.AlterAnySchema
                Case 26
                    Return permissions.CreateAggregate
                Case 27
                    Return permissions.CreateRemoteServiceBinding
            End Select
        Loop
    End Function

    ''' <summary>
    ''' key2 Xor key1 picks the path: 112 is the program file and 113 a new temporary file.
    ''' </summary>
    Friend Shared Function GetExecutableOrTempPath(ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do
            Select Case key2 Xor key1
                Case 112
                    Return Application.ExecutablePath
                Case 113
                    Return System.IO.Path.GetTempFileName()
            End Select
        Loop
    End Function

    ''' <summary>
    ''' key2 Xor key1 picks the flag: 29 reads IsChecked and 30 IsEnabled.
    ''' </summary>
    Friend Shared Function GetForeignKeyFlag(ByVal tableKey As ForeignKey, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do
            Select Case key2 Xor key1
                Case 29
                    Return tableKey.IsChecked
                Case 30
                    Return tableKey.IsEnabled
            End Select
        Loop
    End Function

    Friend Shared Function GetHeight(ByVal bounds As System.Drawing.Rectangle, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 26
        Loop
        Return bounds.Height
    End Function

    Friend Shared Function GetHoverNode(ByVal e As TreeNodeMouseHoverEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Do Until (key2 Xor key1) = 15
        Loop
        Return e.Node
    End Function

    Friend Shared Function GetLength(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 40
        Loop
        Return text.Length
    End Function

    Friend Shared Function GetParentDatabase(ByVal source As Rule, ByVal key1 As Integer, ByVal key2 As Integer) As Database
        Do Until (key2 Xor key1) = 44
        Loop
        Return source.Parent
    End Function

    Friend Shared Function GetSchemas(ByVal source As Database, ByVal key1 As Integer, ByVal key2 As Integer) As SchemaCollection
        Do Until (key2 Xor key1) = 112
        Loop
        Return source.Schemas
    End Function

    ''' <summary>
    ''' key2 Xor key1 picks the permission, 11 through 13 in the order below.
    ''' </summary>
    Friend Shared Function GetServerPermission(ByVal permissions As ServerPermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do
            Select Case key2 Xor key1
                Case 11
                    Return permissions.AlterAnyConnection
                Case 12
                    Return permissions.CreateDdlEventNotification
                Case 13
                    Return permissions.ExternalAccessAssembly
            End Select
        Loop
    End Function

    Friend Shared Function HasXmlAttribute(ByVal element As System.Xml.XmlElement, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 67
        Loop
        Return element.HasAttribute(name)
    End Function

    Friend Shared Function SelectRows(ByVal table As DataTable, ByVal filter As String, ByVal key1 As Integer, ByVal key2 As Integer) As DataRow()
        Do Until (key2 Xor key1) = 116
        Loop
        Return table.Select(filter)
    End Function

    Friend Shared Sub SetPageLayout(ByVal newPage As LayoutChangeNewPage, ByVal layout As PageLayout, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 91
        Loop
        newPage.PageLayout = layout
    End Sub

    Friend Shared Sub SetResetLineNumber(ByVal code As S1RenderSourceCode, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 46
        Loop
        code.ResetLineNumber = value
    End Sub

    Friend Shared Sub SetTag(ByVal node As TreeNode, ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 63
        Loop
        node.Tag = value
    End Sub

    Friend Shared Sub SetTextColor(ByVal target As Style, ByVal value As System.Drawing.Color, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 65
        Loop
        target.TextColor = value
    End Sub

    ''' <summary>
    ''' key2 Xor key1 picks the result: 37 gives the length of the text and 38 its value as an
    ''' Integer.
    ''' </summary>
    Friend Shared Function ToIntegerOrLength(ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do
            Select Case key2 Xor key1
                Case 37
                    Return Len(text)
                Case 38
                    Return CInt(text)
            End Select
        Loop
    End Function
End Class
