Option Compare Text

Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' The report part of ViewPrinter: one view in its own render area, one section per detail level
''' the user has enabled, in the order of the other report classes.
''' </summary>
Partial Friend Class ViewPrinter

    Friend Sub New(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal outputForm As Form, ByVal index As PrintIndexBuilder, ByVal contents As TocBuilder)
        Dim area As New S1PrintPreviewControl.S1RenderArea(document)

        ' Initialize receives the area before it is added to the document body.
        Me.Initialize(document, area, outputForm, index, contents)
        document.Body.Children.Add(area)
    End Sub

    Friend Sub PrintViewDetails(ByVal view As View, ByVal node As TreeNode)
        Dim section As PrintGlobals.SortedListHolder
        Dim description As String = ""

        Try
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            section = PrintGlobals.UserOptions.Sections.GetEntry(TypeName(view))
            PrintGlobals.CurrentDatabase = view.Parent
            PrintGlobals.CurrentObject = view

            Me.ApplyPageSetup(section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))
            Me.RenderTreeNode(node, view, True, description)

            If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderProperties(view)
            End If

            If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                ' As in the other report classes, a lone property of this name is left out.
                If view.ExtendedProperties.Count > 0 AndAlso Not (view.ExtendedProperties.Count = 1 And view.ExtendedProperties(0).Name = ObjectPrintPreview.DecodeResourceString(676699355, 1)) Then
                    Me.RenderExtendedProperties(view)
                End If
            End If

            ' TextHeader and TextBody together give the complete view text.
            If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintScript) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderSourceScript(view.TextHeader & view.TextBody, True)
            End If

            If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintPermissions) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderPermissionList(view.EnumObjectPermissions())
            End If

            If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not PrintGlobals.IsOutputCancelled Then
                Me.RenderDependencies(view)
            End If

            PrintGlobals.DoEvents()
        Catch ex As Exception
            PrintGlobals.LogError(ex, TypeName(Me))
        End Try
    End Sub

End Class
