Option Compare Text

Imports Microsoft.SqlServer.Management.Smo

''' <summary>
''' Lays out one user-defined function in the shared render area, one section per detail level the
''' user has enabled.
''' </summary>
Friend NotInheritable Class ObjectDetailsPrintForm
    Inherits ReportBuilder

    ''' <summary>
    ''' Holds the render area that every method of this class draws into. The constructor sets it,
    ''' and the print methods add grids and sections to it.
    ''' </summary>
    Private holder As RolePrintPreview.RenderHolder

#Region "Constructors - Initialization"

    ' *******************************************************************
    '
    '   New
    '
    ' *******************************************************************
    Friend Sub New(ByVal document As S1PrintPreviewControl.S1PrintDocument, ByVal parentForm As Form, ByVal indexBuilder As PrintIndexBuilder, ByVal tocBuilder As TocBuilder)

        Dim area As S1PrintPreviewControl.S1RenderArea

        ' The new area is bound to the same document that Initialize and the body insertion below
        ' use.
        area = New S1PrintPreviewControl.S1RenderArea(document)

        ' The render area is created before Initialize, which receives it, and is only then added
        ' to the document body.
        holder.RenderArea = area

        Me.Initialize(document, holder.RenderArea, parentForm, indexBuilder, tocBuilder)

        ' Only after this call does anything rendered into the area become part of the document
        ' body.
        document.Body.Children.Add(holder.RenderArea)

    End Sub

#End Region

#Region "Report Functions"
    ' *******************************************************************
    '
    '   PrintUserFunction
    '
    ' *******************************************************************
    Friend Sub PrintUserFunction(ByVal userFunction As UserDefinedFunction, ByVal node As TreeNode)

        ' procName is the label passed to LogError in the Catch block, so failures in this method
        ' can be told apart in the log.
        Dim procName As String = LanguageRegistry.DecodeString(757235934, 7)

        Dim section As PrintGlobals.SortedListHolder

        Dim fontItem As S1PrintPreviewControl.clsFontItem
        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim items As ArrayList
        Dim objectType As String
        Dim objectTypes As String

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207728, 7), ObjectPrintPreview.DecodeString(273804308, 2), LanguageRegistry.DecodeString(757235930, 3))

            items = New ArrayList

            ' objectType is handed to RenderTreeNode further down.
            objectType = LanguageRegistry.DecodeString(757235928, 1)
            objectTypes = LanguageRegistry.DecodeString(757235935, 6)

            ' This first cancel check returns before CurrentPrinting, CurrentDatabase or
            ' CurrentObject are changed, so a cancelled run leaves those globals untouched.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Marks the current stage as object details for the shared printing state.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

            ' Options are keyed by the runtime type name of the SMO object, so every
            ' UserDefinedFunction shares one entry.
            section = PrintGlobals.UserOptions.Sections.GetEntry(TypeName(userFunction))

            ' These globals are set before any of the rendering calls below.
            PrintGlobals.CurrentDatabase = userFunction.Parent

            ' CurrentObject is set together with CurrentDatabase, so code that reads these globals
            ' sees the function and its parent database as a matching pair.
            PrintGlobals.CurrentObject = userFunction

            ' IsOutputCancelled is checked again between stages, so the work stops at the next check
            ' once it turns True.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            grid = PrintGlobals.CreateRenderGrid(holder.RenderArea)

            ' Starts the function on a new page only when the user enabled that detail level.
            Me.ApplyPageSetup(section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            ' The tree node entry is rendered before every detail section, so it comes ahead of
            ' properties, script, parameters, permissions and dependencies.
            Me.RenderTreeNode(node, userFunction, True, objectType)

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(userFunction)
            End If

            ' Errors while reading extended properties are ignored, so the later sections still
            ' print.
            Try
                ' The Count > 0 test keeps the index 0 access below from running on an empty
                ' collection. VB's And evaluates both operands, so it does not guard on its own.
                If userFunction.ExtendedProperties.Count > 0 Then
                    ' With Option Compare Text this name test ignores case; a lone property with
                    ' this name is not printed.
                    If Not (userFunction.ExtendedProperties.Count = 1 And userFunction.ExtendedProperties(0).Name = ObjectPrintPreview.DecodeResourceString(676699355, 1)) Then
                        ' And evaluates both sides here, so IsOutputCancelled is read even when
                        ' the detail level is off. The result is the same either way.
                        If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then
                            Me.RenderExtendedProperties(userFunction)
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            ' TextHeader and TextBody are joined to give the complete function text.
            If userFunction.Properties(EncodedStrings.LookupString(1149208886, 0)).ToString() <> LanguageRegistry.DecodeString(757235934, 7) Then
                ' The script goes through PrintScript, which renders its own heading first and
                ' returns early if output is cancelled.
                Me.PrintScript(userFunction.TextHeader & userFunction.TextBody)
            End If

            ' System functions get a parameter table; other functions get permissions and
            ' dependencies instead.
            If userFunction.IsSystemObject Then
                Me.PrintFunctionParameters(userFunction)
            Else
                If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintPermissions) And Not PrintGlobals.IsOutputCancelled Then
                    ' EnumObjectPermissions returns an array of permission entries for the
                    ' function. RenderPermissionList draws them.
                    Me.RenderPermissionList(userFunction.EnumObjectPermissions())
                End If

                If section.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintDependencies) And Not PrintGlobals.IsOutputCancelled Then
                    Me.RenderDependencies(userFunction)
                End If
            End If

            Me.AppendLine(LanguageRegistry.DecodeString(757235932, 5))
            PrintGlobals.DoEvents()
            ' userFunction is passed ByVal, so clearing it drops only this method's reference. The
            ' caller's variable is unchanged.
            userFunction = Nothing

            grid = Nothing
            fontItem = Nothing

            Me.AppendLine(LanguageRegistry.DecodeString(757235921, 8))
        Catch ex As Exception
            ' Errors are logged under procName and not rethrown, so the caller carries on.
            PrintGlobals.LogError(ex, procName)
        End Try

    End Sub

    ' *******************************************************************
    '
    '   PrintFunctionParameters
    '
    ' *******************************************************************
    Friend Sub PrintFunctionParameters(ByVal userFunction As UserDefinedFunction)

        ' The LogError call in the Catch block records failures under procName.
        Dim procName As String = LanguageRegistry.DecodeString(757235934, 7)

        Dim grid As S1PrintPreviewControl.S1RenderGrid
        Dim currentGrid As S1PrintPreviewControl.S1RenderGrid
        Dim param As Parameter
        Dim valueText As String
        Dim fontItem As S1PrintPreviewControl.clsFontItem
        Dim sorted As System.Collections.SortedList
        Dim caption As String
        Dim typeText As String
        Dim baseTypeName As String

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207734, 1), EncodedStrings.LookupString(1149207688, 0), LanguageRegistry.DecodeString(757235929, 0))

            sorted = New SortedList

            caption = LanguageRegistry.DecodeString(757235921, 8)

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' The heading is drawn through the base class's RenderErrorMessage, using an
            ' OUTPUT_LAYOUT form message, before the grid is created.
            MyBase.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, LanguageRegistry.DecodeString(757238673, 6)))

            grid = PrintGlobals.CreateRenderGrid(holder.RenderArea)

            ' currentGrid refers to the same grid object, so every cell and row added through it
            ' ends up in grid, which is added to the area after the loop.
            currentGrid = grid

            ' valueText and typeText are overwritten for each parameter in the loop, so these
            ' starting values matter only when there are no parameters.
            valueText = LanguageRegistry.DecodeString(757235932, 5)

            typeText = LanguageRegistry.DecodeString(757235931, 2)

            ' Each parameter adds its name cell, its type and default cells, then a new grid row.
            For Each param In userFunction.Parameters

                PrintPreviewHelper.AppendCellText(currentGrid, New String() {param.Name}, 497, 456)

                ' A form message is shown unless the parameter's DefaultValue differs from the
                ' value compared below.
                valueText = PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ViewPrinter.ResolveText(1555217287, 8))

                If param.DefaultValue <> LanguageRegistry.DecodeString(757235934, 7) Then
                    valueText = param.DefaultValue
                End If

                ' typeText and baseTypeName both start as the type name. Only typeText may get the
                ' length suffix, and baseTypeName stays bare for the comparison.
                typeText = param.DataType.Name
                baseTypeName = param.DataType.Name

                ' Option Compare Text makes these type-name tests ignore case; only these three
                ' types get MaximumLength appended.
                If baseTypeName = ViewPrinter.ResolveText(1555217403, 8) OrElse baseTypeName = LanguageRegistry.DecodeString(757238666, 8) OrElse baseTypeName = LanguageRegistry.DecodeString(757238653, 1) Then
                    ' The maximum length is placed between two resolved strings. For example, a
                    ' matching type with MaximumLength 50 gives the type name, the first string,
                    ' "50", then the second string.
                    typeText = typeText & ViewPrinter.ResolveText(1555218124, 3) & param.DataType.MaximumLength.ToString & PrintPreviewBuilder2.DecodeString(1710164082, 6)
                End If

                ' The type cell and the default cell are added together, after the name cell from
                ' earlier in the loop, so each row holds three columns.
                PrintPreviewHelper.AppendCellText(currentGrid, New String() {typeText, valueText}, 749, 724)

                ' A new grid row is inserted after each parameter, so the next parameter's cells
                ' start on a fresh row.
                PrintPreviewBuilder2.InsertGridRow(currentGrid, 731, 765)
            Next

            ' The grid joins the render area only after every row is filled; an exception in the
            ' loop leaves it out.
            holder.RenderArea.Children.Add(grid)
            PrintGlobals.DoEvents()

            currentGrid = Nothing
            PrintGlobals.DoEvents()

            grid = Nothing
            fontItem = Nothing

            Me.AppendLine(LanguageRegistry.DecodeString(757235931, 2))
        Catch ex As Exception
            ' The error is logged and not rethrown, so PrintUserFunction carries on with the
            ' caller's work after a failed parameter table.
            PrintGlobals.LogError(ex, procName)
        End Try

    End Sub

    ' *******************************************************************
    '
    '   PrintScript
    '
    ' *******************************************************************
    Private Sub PrintScript(ByVal script As String)

        ' procName labels errors from this method in LogError.
        Dim procName As String = LanguageRegistry.DecodeString(757235928, 1)

        Dim objectType As String
        Dim caption As String

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207731, 4), EncodedStrings.LookupString(1149207146, 6), LanguageRegistry.DecodeString(757235934, 7))

            objectType = LanguageRegistry.DecodeString(757235930, 3)
            caption = LanguageRegistry.DecodeString(757235921, 8)

            ' A cancelled run returns before the heading, so no heading is left without its
            ' script.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            MyBase.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699629, 5)))

            ' The heading above is rendered first, so it precedes the script text.
            Me.RenderSourceScript(script, True)
            PrintGlobals.DoEvents()
        Catch ex As Exception
            PrintGlobals.LogError(ex, procName)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' The state fields of MainForm.
    ''' </summary>
    Friend Structure MainFormControls
        ''' <summary>
        ''' This is a value type, so assigning it to another variable or passing it ByVal copies
        ''' every field. A change made to such a copy, for example to isPrinting, does not reach the
        ''' original.
        ''' </summary>
        Friend PrintDocument As S1PrintPreviewControl.S1PrintDocument
        Friend PreviewControl As S1PrintPreviewControl.S1PrintPreviewControl
        Friend IndexBuilder As PrintIndexBuilder
        Friend TableOfContents As TocBuilder
        Friend Document As System.Xml.XmlDocument
        Friend Items As ArrayList
        Friend fontList As PrintPreviewForm
        Friend gridRenderState As QueryForm
        Friend SettingsForm As Form
        Friend selectedNode As TreeNode
        Friend isPrinting As Boolean
        Friend IsLoading As Boolean
        Friend IsUpdating As Boolean
        Friend ProductCode As PrintGlobals.PRODUCT_CODES
        Friend FileName As String
        Friend PortNumber As String
        Friend SearchText As String
    End Structure

    ''' <summary>
    ''' The shared helpers below each start with an empty Do Until loop on key1 Xor key2. Since
    ''' neither key changes inside the loop, a call returns only when the pair meets that helper's
    ''' target. Here the target is 7: for example, key1 = 2 and key2 = 5 give 010 Xor 101 = 111,
    ''' which is 7.
    ''' </summary>
    Friend Shared Sub AddValidatingHandler(ByVal control As Control, ByVal handler As System.ComponentModel.CancelEventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 7
        Loop
        ' A handler attached to Validating can set e.Cancel to True, which keeps focus on the
        ' control until its value passes.
        AddHandler control.Validating, handler
    End Sub

    Friend Shared Function EnumPermissions(ByVal schema As Schema, ByVal key1 As Integer, ByVal key2 As Integer) As ObjectPermissionInfo()
        ' Callers must pass keys whose Xor is 38, for example 32 and 6.
        Do Until (key2 Xor key1) = 38
        Loop
        Return schema.EnumObjectPermissions()
    End Function

    ''' <summary>
    ''' Despite its name, this helper returns control.Enabled and does nothing else to the control.
    ''' Its key pair must Xor to 40, for example 32 and 8.
    ''' </summary>
    Friend Shared Function FocusOrGetEnabled(ByVal control As Control, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 40
        Loop
        Return control.Enabled
    End Function

    Friend Shared Function GetExtendedProperties(ByVal user As User, ByVal key1 As Integer, ByVal key2 As Integer) As ExtendedPropertyCollection
        ' Callers must pass keys whose Xor is 111, for example 96 and 15.
        Do Until (key2 Xor key1) = 111
        Loop
        Return user.ExtendedProperties
    End Function

    Friend Shared Function GetFiles(ByVal fileGroup As FileGroup, ByVal key1 As Integer, ByVal key2 As Integer) As DataFileCollection
        ' Callers must pass keys whose Xor is 106, for example 96 and 10.
        Do Until (key2 Xor key1) = 106
        Loop
        Return fileGroup.Files
    End Function

    Friend Shared Function GetGrowth(ByVal file As DataFile, ByVal key1 As Integer, ByVal key2 As Integer) As Double
        Do Until (key2 Xor key1) = 83
        Loop
        ' SMO reports Growth as a Double. Whether it is a percentage or a size depends on the
        ' file's GrowthType, which this helper does not read. Its key pair must Xor to 83, for
        ' example 80 and 3.
        Return file.Growth
    End Function

    Friend Shared Function GetSortedValue(ByVal list As SortedList, ByVal key As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Object
        Do Until (key2 Xor key1) = 121
        Loop
        ' SortedList's indexer returns Nothing for a key that is absent and throws for a Nothing
        ' key. This call needs keys that Xor to 121, for example 112 and 9.
        Return list(key)
    End Function

    Friend Shared Function GetSqlDataType(ByVal dataType As DataType, ByVal key1 As Integer, ByVal key2 As Integer) As SqlDataType
        ' Same key rule as AddValidatingHandler: the Xor must be 7.
        Do Until (key2 Xor key1) = 7
        Loop
        Return dataType.SqlDataType
    End Function

    Friend Shared Function PadRightText(ByVal text As String, ByVal width As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 38
        Loop
        ' PadRight adds spaces on the right up to width. For example, "ab" with width 5 gives "ab"
        ' followed by three spaces, and a string already longer than width is returned unchanged.
        ' The keys must Xor to 38.
        Return text.PadRight(width)
    End Function

    Friend Shared Sub RenderLine(ByVal area As S1PrintPreviewControl.S1RenderArea, ByVal color As Color, ByVal thickness As C1.C1Preview.Unit, ByVal paddingTop As C1.C1Preview.Unit, ByVal paddingBottom As C1.C1Preview.Unit, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Callers must pass keys whose Xor is 25, for example 16 and 9.
        Do Until (key2 Xor key1) = 25
        Loop
        area.RenderLine(color, thickness, paddingTop, paddingBottom)
    End Sub

    Friend Shared Sub SetImage(ByVal target As C1.C1Preview.RenderImage, ByVal image As Image, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Callers must pass keys whose Xor is 124, for example 120 and 4.
        Do Until (key2 Xor key1) = 124
        Loop
        target.Image = image
    End Sub

    Friend Shared Sub SetWidth(ByVal settings As C1.C1Preview.C1PageSettings, ByVal width As C1.C1Preview.Unit, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Callers must pass keys whose Xor is 75, for example 64 and 11.
        Do Until (key2 Xor key1) = 75
        Loop
        settings.Width = width
    End Sub

    Friend Shared Sub ShowOrRefresh(ByVal form As Form, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 93
        Loop
        ' An already visible form is redrawn in place. A hidden form is shown instead, so calling
        ' this twice leaves one visible form. The keys must Xor to 93, for example 80 and 13.
        If form.Visible Then
            form.Refresh()
        Else
            form.Show()
        End If
    End Sub

    Friend Shared Function ToText(ByVal smoObject As SqlSmoObject, ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' Callers must pass keys whose Xor is 19, for example 16 and 3.
        Do Until (key2 Xor key1) = 19
        Loop
        Return smoObject.ToString()
    End Function

    Friend Shared Function TrimEndChars(ByVal text As String, ByVal trimChars() As Char, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 118
        Loop
        ' TrimEnd removes any trailing run of the given characters, in any order, and leaves inner
        ' occurrences alone. The keys must Xor to 118, for example 112 and 6.
        Return text.TrimEnd(trimChars)
    End Function
End Class
