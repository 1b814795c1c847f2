' Renders the details of a SQL Server assembly, taken from a metadata tree, into a print preview
' document, and adds a set of shared helpers that each wrap one property read, property write or
' call. The constructor creates a single render area, passes it to the base Initialize and appends
' it to the document body. PrintObjectReport then fills that area in a fixed order: title,
' properties, extended properties, dependencies and permissions. Each section is gated by the
' section options in PrintGlobals and by its cancellation flag. Every helper first checks that
' key2 Xor key1 equals its own constant and only then does its one action. Option Compare Text
' makes the string comparisons here, such as the extended property name test, case-insensitive.
Option Compare Text

Imports Microsoft.ExceptionMessageBox
Imports System.Drawing.Printing
Imports S1PrintPreviewControl
Imports C1.C1Preview
Imports System.Globalization.CultureInfo
Imports C1.C1Report
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Friend NotInheritable Class ReportPreviewBuilder : Inherits ReportBuilder

    ''' <summary>
    ''' Holds the render area created in the constructor, which every section written by
    ''' PrintObjectReport is added to.
    ''' </summary>
    Private renderHolder As RolePrintPreview.RenderHolder

    ' Contruye un Sql Server DIM
    Friend Sub New(ByVal printDocument As S1PrintDocument, ByVal ownerForm As Form, ByVal indexBuilder As PrintIndexBuilder, ByVal tocBuilder As TocBuilder)

        ' The render area has to exist before Initialize, because Initialize is given it as the
        ' target area.
        With renderHolder
            ' Creo un nuevo RenderArea
            .RenderArea = New S1RenderArea(printDocument)
        End With

        ' Initialize runs before the area is added to the body, so the base class is set up for
        ' this document and area before any content can reach the preview.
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

        ' This is the name recorded by LogError if any step below throws.
        Const sProcName As String = "PrintDIMObject"

        Dim cItem As PrintGlobals.SortedListHolder
        Dim sObjSQL As String
        Dim sPrintTitle As String
        Dim rgGRID As S1PrintPreviewControl.S1RenderGrid
        Dim aInfoToPrint As System.Collections.ArrayList


        Try

            PrintGlobals.Logger.Record("PrintDIMObj", "Imprimiendo objeto", LanguageRegistry.DecodeString(757235930, 3))

            ' Inicio el arreglo de propiedades a imprimir
            aInfoToPrint = New System.Collections.ArrayList

            ' The title is passed to RenderTreeNode as the heading for the object name.
            sPrintTitle = "Assembly"
            sObjSQL = "sp_helpassembly"

            ' Checked again after each stage, so once IsOutputCancelled is true the remaining sections
            ' are skipped and the page stays partial.
            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' Sets shared state in PrintGlobals, which code outside this method can read while the
            ' object details are printed.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' Obtengo el item para este objeto
            cItem = PrintGlobals.UserOptions.Sections.GetEntry(TypeName(oAssembly))

            ' Seteo la base de datos actual
            PrintGlobals.CurrentDatabase = oAssembly.Parent
            ' Seteo el objeto actual
            PrintGlobals.CurrentObject = oAssembly

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' Obtengo el grid
            rgGRID = PrintGlobals.CreateRenderGrid(renderHolder.RenderArea)

            ' Imprimo propiedades y dependencias en el Page pasado
            Call ApplyPageSetup(cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            ' Nombre del objeto
            Call RenderTreeNode(oNode, CObj(oAssembly), True, sPrintTitle)

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' Propiedades
            If cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                ' Paso las propiedades desde la coleccion de propiedades del objeto
                Call RenderProperties(oAssembly)
            End If

            ' Any exception while reading or printing extended properties is swallowed here, so a
            ' failure in that section does not stop dependencies and permissions from printing.
            Try
                ' Obtengo las extended properties
                If oAssembly.ExtendedProperties.Count > 0 Then
                    ' If there is exactly one extended property and its name matches the decoded
                    ' resource string, case-insensitively, nothing is printed. Otherwise the
                    ' properties are printed only if that detail is enabled and output is not
                    ' cancelled.
                    If oAssembly.ExtendedProperties.Count = 1 And oAssembly.ExtendedProperties(0).Name = ObjectPrintPreview.DecodeResourceString(676699352, 2) Then
                    ' Propiedades extendidas
                    ElseIf cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                        Call RenderExtendedProperties(oAssembly)
                    End If
                End If
            Catch ex As System.Exception
            End Try

            ' Dependencias
            If cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not PrintGlobals.IsOutputCancelled Then
                ' Like the other optional sections, this runs only if its detail level is enabled
                ' and IsOutputCancelled is false.
                Call RenderDependencies(oAssembly)
            End If

            ' Permisos
            If cItem.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintSecurables) And Not PrintGlobals.IsOutputCancelled Then
                ' The permission list comes from SMO's EnumObjectPermissions on the assembly.
                Call RenderPermissionList(oAssembly.EnumObjectPermissions())
            End If

            PrintGlobals.DoEvents()
            ' Appends the same decoded string that was passed to the logger at the start.
            Call AppendLine(LanguageRegistry.DecodeString(757235930, 3))
            oAssembly = Nothing

            rgGRID = Nothing
            Call AppendLine("sp_helpassembly")

        Catch ex As System.Exception
            ' The error is logged under sProcName and not rethrown, so the caller gets no sign
            ' that the page is incomplete.
            PrintGlobals.LogError(ex, sProcName)
        End Try

        Exit Sub

    End Sub

    Friend Shared Function AddParagraph(ByVal area As S1RenderArea, ByVal text As String, ByVal textStyle As Style, ByVal paddingTop As Unit, ByVal paddingBottom As Unit, ByVal key1 As Integer, ByVal key2 As Integer) As RenderObject
        ' The keys never change inside the loop, so it either ends at once or never ends. Callers
        ' must pass keys whose Xor is 6, for example key1 = 3 and key2 = 5.
        Do Until (key2 Xor key1) = 6
        Loop
        Return area.Paragraph(text, textStyle, paddingTop, paddingBottom)
    End Function

    Friend Shared Sub AppendNewLine(ByVal code As S1RenderSourceCode, ByVal key1 As Integer, ByVal key2 As Integer)
        ' The call returns only when key2 Xor key1 is 68. With any other pair it never returns.
        Do Until (key2 Xor key1) = 68
        Loop
        code.NewLine()
    End Sub

    Friend Shared Function GetAttributes(ByVal node As System.Xml.XmlNode, ByVal key1 As Integer, ByVal key2 As Integer) As System.Xml.XmlAttributeCollection
        Do Until (key2 Xor key1) = 85
        Loop
        Return node.Attributes
    End Function

    ''' <summary>
    ''' The same key rule applies with 119. When the keys match, it returns the tree node's check
    ''' state.
    ''' </summary>
    Friend Shared Function GetChecked(ByVal node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 119
        Loop
        Return node.Checked
    End Function

    Friend Shared Function GetColumns(ByVal table As Table, ByVal key1 As Integer, ByVal key2 As Integer) As ColumnCollection
        Do Until (key2 Xor key1) = 15
        Loop
        Return table.Columns
    End Function

    Friend Shared Function GetContextMenuStrip(ByVal target As Control, ByVal key1 As Integer, ByVal key2 As Integer) As ContextMenuStrip
        Do Until (key2 Xor key1) = 60
        Loop
        Return target.ContextMenuStrip
    End Function

    ''' <summary>
    ''' Needs key2 Xor key1 = 83 before it asks SMO for the login's database mappings.
    ''' </summary>
    Friend Shared Function GetDatabaseMappings(ByVal login As Login, ByVal key1 As Integer, ByVal key2 As Integer) As DatabaseMapping()
        Do Until (key2 Xor key1) = 83
        Loop
        Return login.EnumDatabaseMappings()
    End Function

    Friend Shared Function GetNodeText(ByVal node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 102
        Loop
        Return node.Text
    End Function

    Friend Shared Function GetPadding(ByVal source As Style, ByVal key1 As Integer, ByVal key2 As Integer) As Offsets
        Do Until (key2 Xor key1) = 99
        Loop
        Return source.Padding
    End Function

    Friend Shared Function GetProperties(ByVal options As DatabaseOptions, ByVal key1 As Integer, ByVal key2 As Integer) As SqlPropertyCollection
        Do Until (key2 Xor key1) = 78
        Loop
        Return options.Properties
    End Function

    ''' <summary>
    ''' Overloads the inherited instance property GetStyle with the keyed Shared form the
    ''' report classes call.
    ''' </summary>
    Friend Shared Overloads Function GetStyle(ByVal target As RenderObject, ByVal key1 As Integer, ByVal key2 As Integer) As Style
        Do Until (key2 Xor key1) = 64
        Loop
        Return target.Style
    End Function

    Friend Shared Function GetTextColor(ByVal source As Style, ByVal key1 As Integer, ByVal key2 As Integer) As Color
        Do Until (key2 Xor key1) = 116
        Loop
        Return source.TextColor
    End Function

    ''' <summary>
    ''' rank is 1-based, as UBound requires. For example, an array declared (2, 3) gives 3 for rank
    ''' 2.
    ''' </summary>
    Friend Shared Function GetUpperBound(ByVal items As Array, ByVal rank As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 82
        Loop
        Return UBound(items, rank)
    End Function

    ''' <summary>
    ''' key2 Xor key1 picks the setting: 38 sets AllowPrint and 39 Landscape.
    ''' </summary>
    Friend Shared Sub SetAllowPrint(ByVal preview As S1PrintPreviewControl.S1PrintPreviewControl, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        ' The Select picks the setting from the key pair. For example, key1 = 32 and key2 = 7 give
        ' 39, which sets Landscape. Any result other than 38 or 39 matches no case, so the loop
        ' never exits.
        Do
            Select Case key2 Xor key1
                Case 38
                    preview.AllowPrint = value
                    Return
                Case 39
                    preview.Landscape = value
                    Return
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Sets the line number increment of the source code block only when key2 Xor key1 is 24.
    ''' </summary>
    Friend Shared Sub SetLineNumberIncrement(ByVal code As S1RenderSourceCode, ByVal value As Decimal, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 24
        Loop
        code.LineNumberIncrement = value
    End Sub

    Friend Shared Sub SetNavigationPanel(ByVal preview As S1PrintPreviewControl.S1PrintPreviewControl, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 19
        Loop
        preview.NavigationPanel = value
    End Sub

    Friend Shared Sub SetPaperKind(ByVal preview As S1PrintPreviewControl.S1PrintPreviewControl, ByVal value As PaperKind, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Expects 39, the same value that selects Landscape in SetAllowPrint, and then sets the
        ' paper kind.
        Do Until (key2 Xor key1) = 39
        Loop
        preview.PaperKInd = value
    End Sub

    ''' <summary>
    ''' Needs key2 Xor key1 = 97. ShowDialog opens the form modally, so this call blocks until the
    ''' dialog closes and returns its result.
    ''' </summary>
    Friend Shared Function ShowDialogResult(ByVal dialog As Form, ByVal key1 As Integer, ByVal key2 As Integer) As DialogResult
        Do Until (key2 Xor key1) = 97
        Loop
        Return dialog.ShowDialog()
    End Function
End Class
