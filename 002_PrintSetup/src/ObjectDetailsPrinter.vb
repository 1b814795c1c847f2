' Renders the detail section for a database DDL trigger into a print preview document, using
' shared print state held in PrintGlobals. The constructor creates one render area, hands it to
' the ReportBuilder base through Initialize and attaches it to the document body.
' PrintObjectDetails then sets the global current object and renders the tree node, then the
' script, properties and extended properties, each gated by the detail options for the trigger's
' type. A set of shared helpers wraps single property reads and writes behind key pairs whose XOR
' selects the action. With Option Compare Text, the `=` string comparisons here ignore case.
Option Compare Text

Imports System.Runtime.InteropServices
Imports C1.C1Preview
Imports Microsoft.SqlServer.Management.Smo
Imports SQLServerPrint

Friend NotInheritable Class ObjectDetailsPrinter
    Inherits ReportBuilder

    Private RenderData As RolePrintPreview.RenderHolder

    ''' <summary>
    ''' Creates the render area before calling Initialize, so the base class receives the same area
    ''' that is then added to the document body's children.
    ''' </summary>
    Friend Sub New(ByVal Document As S1PrintPreviewControl.S1PrintDocument, ByVal OwnerForm As Form, ByVal IndexBuilder As PrintIndexBuilder, ByVal Toc As TocBuilder)
        RenderData.RenderArea = New S1PrintPreviewControl.S1RenderArea(Document)
        Me.Initialize(Document, RenderData.RenderArea, OwnerForm, IndexBuilder, Toc)
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(Document, 219, 148), 580, 571).Add(RenderData.RenderArea)
    End Sub


    ''' <summary>
    ''' Exceptions are logged under ProcName and swallowed, so the caller gets no error and the
    ''' output may stop partway.
    ''' </summary>
    Friend Sub PrintObjectDetails(ByVal Trigger As DatabaseDdlTrigger, ByVal Node As TreeNode)

        Dim ThisDetailLevel As PrintGlobals.SortedListHolder
        Dim TempFileName As String
        Dim FileParts() As String
        Dim ProcName As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim FontItem As S1PrintPreviewControl.clsFontItem
        Dim ThisGrid As S1PrintPreviewControl.S1RenderGrid
        Dim File As ArrayList

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207788, 5), ObjectPrintPreview.DecodeString(273804308, 2), LanguageRegistry.DecodeString(757235929, 0))

            File = New ArrayList
            TempFileName = LanguageRegistry.DecodeString(757235929, 0)

            ' Nothing is rendered while IsOutputCancelled is set; the sub returns before the page
            ' setup or any global state changes.
            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            ' Global state is set before any rendering, so the helpers called below see this
            ' trigger and its parent database as current.
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS
            ' The detail options are looked up by the trigger's type name, so all objects of one
            ' type share the same section settings.
            ThisDetailLevel = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(Trigger, 322, 268))

            PrintGlobals.CurrentDatabase = Trigger.Parent
            PrintGlobals.CurrentObject = Trigger
            ThisGrid = PrintGlobals.CreateRenderGrid(RenderData.RenderArea)

            ' Page setup runs first, so a page break requested by the print-on-new-page option
            ' comes before the node heading.
            Me.ApplyPageSetup(ThisDetailLevel.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))
            Me.RenderTreeNode(Node, Trigger, True, TempFileName)

            ' VB And evaluates both operands. The script prints only when the option is on and
            ' IsOutputCancelled is false.
            If ThisDetailLevel.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintScript) And Not PrintGlobals.IsOutputCancelled Then

                ' The script is printed only when the text of one trigger property does not
                ' compare equal to a fixed value.
                If Not (PrintPreviewBuilder2.CompareStrings(My.MyComputer.GetPropertyText(ObjectAccessors.GetPropertyByName(TablePrintReport.GetProperties(Trigger, 887, 768), EncodedStrings.LookupString(1149208887, 1), 379, 293), 743, 760), LanguageRegistry.DecodeString(757235935, 6), True, 537, 546) = 0) Then

                    ' Splits a second property's text on "/". For example, "a/b/c/d" gives four
                    ' parts, and the fourth part ("d") is the one passed on.
                    FileParts = clsMessages.SplitString(My.MyComputer.GetPropertyText(ObjectAccessors.GetPropertyByName(TablePrintReport.GetProperties(Trigger, 292, 339), EncodedStrings.LookupString(1149208881, 7), 289, 383), 496, 495), New Char() {"/"c}, 238, 175)

                    ' If there are fewer than four parts, no script is printed and no error is
                    ' raised.
                    If FileParts.Length >= 4 Then
                        Me.PrintScriptText(PrintGlobals.ExtractBetween(FileParts(3), ObjectPrintPreview.DecodeResourceString(676698771, 7)))
                    End If

                End If

            End If

            ' Properties depend only on their detail flag. This check does not test
            ' IsOutputCancelled.
            If ThisDetailLevel.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Call Me.RenderProperties(Trigger)
            End If

            If ThisDetailLevel.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintExtendedProperties) And Not PrintGlobals.IsOutputCancelled Then

                ' Because `And` does not short-circuit, this outer count check is what keeps the
                ' index-0 lookup on the next line within range.
                If ObjectAccessors.GetCollectionCount(LanguageRegistry.GetExtendedProperties(Trigger, 83, 122), 421, 472) > 0 Then

                    ' Rendering is skipped only when there is exactly one extended property and
                    ' its name matches a fixed value, compared without regard to case. With two
                    ' properties, or one with another name, the extended properties are rendered.
                    If Not (ObjectAccessors.GetCollectionCount(LanguageRegistry.GetExtendedProperties(Trigger, 92, 117), 634, 519) = 1 And ViewPrinter.GetExtendedProperty(LanguageRegistry.GetExtendedProperties(Trigger, 439, 414), 0, 889, 776).Name = ObjectPrintPreview.DecodeResourceString(676699357, 7)) Then
                        Call Me.RenderExtendedProperties(Trigger)
                    End If

                End If

            End If

            PrintGlobals.DoEvents()
            ThisGrid = Nothing
            FontItem = Nothing
            ' Appends a closing line after every section that was allowed to render.
            Me.AppendLine(LanguageRegistry.DecodeString(757235932, 5))

        Catch ex As Exception
            PrintGlobals.LogError(ex, ProcName)
        End Try

    End Sub


    ''' <summary>
    ''' Writes a message block from the OUTPUT_LAYOUT form, then the script as source code. Like the
    ''' caller, it logs and swallows exceptions.
    ''' </summary>
    Private Sub PrintScriptText(ByVal ScriptText As String)

        Dim ProcName As String = LanguageRegistry.DecodeString(757235928, 1)
        Dim FirstText As String
        Dim SecondText As String

        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207777, 8), EncodedStrings.LookupString(1149207148, 0), LanguageRegistry.DecodeString(757235928, 1))

            FirstText = LanguageRegistry.DecodeString(757235921, 8)
            SecondText = LanguageRegistry.DecodeString(757235933, 4)

            If PrintGlobals.IsOutputCancelled Then
                Exit Sub
            End If

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, ObjectPrintPreview.DecodeResourceString(676699626, 2), New Object() {}))
            Me.RenderSourceScript(ScriptText, True)

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, ProcName)
        End Try

    End Sub


    ''' <summary>
    ''' Auto layout lets the runtime order the fields as it likes, so this structure can't be passed
    ''' to unmanaged code by layout.
    ''' </summary>
    <StructLayout(LayoutKind.Auto)>
    Friend Structure PrintState
        Friend sType As String
        Friend sKeywords As String
        Friend xmlMessages As System.Xml.XmlDocument
        Friend xmlTypes As System.Xml.XmlDocument
        Friend xmlKeywords As System.Xml.XmlDocument
        Friend bFirstByte() As Byte
        Friend bSecondByte() As Byte
    End Structure

    ''' <summary>
    ''' Loops until key2 Xor key1 is 17 or 19. For example, key1=5 and key2=20 give 17, which wires
    ''' Click, while key1=1 and key2=18 give 19, which wires TextChanged. With any other pair the
    ''' loop never exits.
    ''' </summary>
    Friend Shared Sub BindControlHandler(ByVal control As Control, ByVal handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        ' 17 wires the handler to Click (buttons), 19 to TextChanged (combos, typed or picked).
        Do
            Select Case key2 Xor key1
                Case 17
                    AddHandler control.Click, handler
                    Return
                Case 19
                    AddHandler control.TextChanged, handler
                    Return
            End Select
        Loop
    End Sub

    ''' <summary>
    ''' Each getter and setter below spins until key2 Xor key1 equals its own constant, then
    ''' performs one property access. Callers must pass a matching pair, or the call never returns.
    ''' </summary>
    Friend Shared Function GetAssemblyVersion(ByVal info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo, ByVal key1 As Integer, ByVal key2 As Integer) As Version
        Do Until (key2 Xor key1) = 105
        Loop
        Return info.Version
    End Function

    Friend Shared Function GetFileSize(ByVal file As DataFile, ByVal key1 As Integer, ByVal key2 As Integer) As Double
        Do Until (key2 Xor key1) = 66
        Loop
        Return file.Size
    End Function

    Friend Shared Function GetFontItem(ByVal items As S1PrintPreviewControl.clsFontItems, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As S1PrintPreviewControl.clsFontItem
        Do Until (key2 Xor key1) = 66
        Loop
        Return items(name)
    End Function

    Friend Shared Function GetFontSize(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal key1 As Integer, ByVal key2 As Integer) As Single
        Do Until (key2 Xor key1) = 126
        Loop
        Return fontItem.Size
    End Function

    Friend Shared Function GetIndexedColumnName(ByVal column As IndexedColumn, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 81
        Loop
        Return column.Name
    End Function

    Friend Shared Function GetPageLayout(ByVal document As C1PrintDocument, ByVal key1 As Integer, ByVal key2 As Integer) As PageLayout
        Do Until (key2 Xor key1) = 28
        Loop
        Return document.PageLayout
    End Function

    Friend Shared Function GetRectangleX(ByVal bounds As Rectangle, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 114
        Loop
        Return bounds.X
    End Function

    ''' <summary>
    ''' key1=1 and key2=72 give 73, which reads AdministerBulkOperations, and 74 reads
    ''' AlterAnyLinkedServer. Any other result loops forever.
    ''' </summary>
    Friend Shared Function GetServerPermission(ByVal permissions As ServerPermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do
            Select Case key2 Xor key1
                Case 73
                    Return permissions.AdministerBulkOperations
                Case 74
                    Return permissions.AlterAnyLinkedServer
            End Select
        Loop
    End Function

    Friend Shared Function GetTextHeader(ByVal rule As Rule, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 117
        Loop
        Return rule.TextHeader
    End Function

    ''' <summary>
    ''' Delegates to the VB Replace function. The count argument limits how many replacements are
    ''' made, and compare sets whether the match ignores case.
    ''' </summary>
    Friend Shared Function ReplaceText(ByVal text As String, ByVal find As String, ByVal replacement As String, ByVal start As Integer, ByVal count As Integer, ByVal compare As CompareMethod, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 18
        Loop
        Return Replace(text, find, replacement, start, count, compare)
    End Function

    Friend Shared Sub SetDocumentCreator(ByVal info As DocumentInfo, ByVal creator As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 91
        Loop
        info.Creator = creator
    End Sub

    Friend Shared Sub SetFontName(ByVal textStyle As Style, ByVal fontName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 65
        Loop
        textStyle.FontName = fontName
    End Sub

    Friend Shared Sub SetIndentLevel(ByVal code As S1PrintPreviewControl.S1RenderSourceCode, ByVal level As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 35
        Loop
        code.CurrentIndentLevel = level
    End Sub

    ''' <summary>
    ''' Assigns the value directly. ProgressBar raises an exception if the value falls outside its
    ''' Minimum to Maximum range.
    ''' </summary>
    Friend Shared Sub SetProgressValue(ByVal bar As ProgressBar, ByVal value As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 90
        Loop
        bar.Value = value
    End Sub
End Class
