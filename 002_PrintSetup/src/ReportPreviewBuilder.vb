Option Compare Text

Imports Microsoft.ExceptionMessageBox
Imports System.Drawing.Printing
Imports S1PrintPreviewControl
Imports C1.C1Preview
Imports System.Globalization.CultureInfo
Imports C1.C1Report
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

''' <summary>
''' Builds one printable page for a single SqlAssembly, with each section switched on by the user's
''' detail levels for that object type.
''' </summary>
Friend NotInheritable Class ReportPreviewBuilder : Inherits ReportBuilder

    Private renderHolder As RolePrintPreview.RenderHolder

    ' Contruye un Sql Server DIM
    Friend Sub New(ByVal printDocument As S1PrintDocument, ByVal ownerForm As Form, ByVal indexBuilder As PrintIndexBuilder, ByVal tocBuilder As TocBuilder)

        With renderHolder
            ' Creo un nuevo RenderArea
            .RenderArea = New S1RenderArea(printDocument)
        End With

        ' Must run after RenderArea is assigned, because it receives renderHolder.RenderArea.
        Initialize(printDocument, renderHolder.RenderArea, ownerForm, indexBuilder, tocBuilder)

        ' Lo agrego
        printDocument.Body.Children.Add(CType(renderHolder.RenderArea, C1.C1Preview.RenderObject))

    End Sub

    '------------------------------------------------------------------------------
    ' Procedure:    Sub PrintObjectReport
    ' Description:  Imprime el objeto desde un arbol de metadatos.
    '------------------------------------------------------------------------------
    Friend Sub PrintObjectReport(ByVal oAssembly As SqlAssembly, _
                    ByVal oNode As System.Windows.Forms.TreeNode)

        ' Passed to LogError so logged failures name this routine.
        Const sProcName As String = "PrintDIMObject"

        Dim cItem As PrintGlobals.SortedListHolder
        Dim sObjSQL As String
        Dim sPrintTitle As String
        Dim rgGRID As S1PrintPreviewControl.S1RenderGrid
        Dim aInfoToPrint As System.Collections.ArrayList


        Try

            PrintGlobals.Logger.Ⴗ("PrintDIMObj", "Imprimiendo objeto", LanguageRegistry.DecodeString(757235930, 3))

            ' Inicio el arreglo de propiedades a imprimir
            aInfoToPrint = New System.Collections.ArrayList

            sPrintTitle = "Assembly"
            sObjSQL = "sp_helpassembly"

            ' Checked again after each stage, so once IsConnected is true the remaining sections
            ' are skipped and the page stays partial.
            If PrintGlobals.IsConnected Then
                Exit Sub
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Obtengo el item para este objeto
            cItem = PrintGlobals.UserOptions.ci.Ⴍ(TypeName(oAssembly))

            ' Seteo la base de datos actual
            PrintGlobals.CurrentDatabase = oAssembly.Parent
            ' Seteo el objeto actual
            PrintGlobals.CurrentObject = oAssembly

            If PrintGlobals.IsConnected Then
                Exit Sub
            End If

            ' Obtengo el grid
            rgGRID = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)

            ' Imprimo propiedades y dependencias en el Page pasado
            Call ApplyPageSetup(cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            ' Nombre del objeto
            Call RenderTreeNode(oNode, CObj(oAssembly), True, sPrintTitle)

            If PrintGlobals.IsConnected Then
                Exit Sub
            End If

            ' Propiedades
            If cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                ' Paso las propiedades desde la coleccion de propiedades del objeto
                Call RenderProperties(oAssembly)
            End If

            ' Any failure while reading extended properties is swallowed, so dependencies and
            ' permissions still print.
            Try
                ' Obtengo las extended properties
                If oAssembly.ExtendedProperties.Count > 0 Then
                    ' When that single named property is the only extended property, the
                    ' extended-properties section is left out.
                    If oAssembly.ExtendedProperties.Count = 1 And oAssembly.ExtendedProperties(0).Name = ObjectPrintPreview.DecodeResourceString(676699352, 2) Then
                    ' Propiedades extendidas
                    ElseIf cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsConnected Then
                        Call RenderExtendedProperties(oAssembly)
                    End If
                End If
            Catch ex As System.Exception
            End Try

            ' Dependencias
            If cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not PrintGlobals.IsConnected Then
                ' Like the other optional sections, this runs only if its detail level is enabled
                ' and IsConnected is false.
                Call RenderDependencies(oAssembly)
            End If

            ' Permisos
            If cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintSecurables) And Not PrintGlobals.IsConnected Then
                Call RenderPermissionList(oAssembly.EnumObjectPermissions())
            End If

            PrintGlobals.InitializeSettings()
            Call AppendLine(LanguageRegistry.DecodeString(757235930, 3))
            oAssembly = Nothing

            rgGRID = Nothing
            Call AppendLine("sp_helpassembly")

        Catch ex As System.Exception
            ' Errors are logged, not rethrown, so whatever was rendered before the failure stays
            ' in the document.
            PrintGlobals.LogError(ex, sProcName)
        End Try

        Exit Sub

    End Sub
End Class
