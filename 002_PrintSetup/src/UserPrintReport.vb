' Builds the printed report section for one database user and supplies a set of shared one-line
' helpers. The constructor creates a render area, hands it to Initialize and attaches it to the
' document body, so everything later rendered into RenderArea1 lands in the printed document.
' BuildUserReport first sets the shared PrintGlobals state (printing stage, current database,
' current object) and checks for cancellation. It then renders, in order, the tree-node heading,
' the user's role memberships, the objects the user owns, and optionally properties and extended
' properties. Each shared helper runs one member access only once key2 Xor key1 equals that
' helper's constant. Option Compare Text makes plain = string comparisons in this file
' case-insensitive.
Option Compare Text

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Sdk.Sfc
Imports System.Windows.Forms
Imports System.Collections.Specialized
Imports S1PrintPreviewControl
Imports C1.C1Preview


''' <summary>
''' One instance prints user sections into a single render area that is created in the constructor
''' and shared by all the instance methods below.
''' </summary>
Friend NotInheritable Class UserPrintReport
    Inherits ReportBuilder

    ''' <summary>
    ''' Set once in the constructor and never replaced; CreateRenderGrid and the owned-object
    ''' paragraphs are given this same area.
    ''' </summary>
    Private RenderArea1 As S1PrintPreviewControl.S1RenderArea

    '*****************************************************************************
    'Description: Creates the render area of the user report and adds it to
    '             the body of the print document
    'Parameter  : 1 Print document
    '             2 Owner form
    '             3 Index builder
    '             4 Table of contents builder
    '*****************************************************************************
    Friend Sub New(ByVal p_PrintDoc As S1PrintPreviewControl.S1PrintDocument, _
                   ByVal p_objForm As System.Windows.Forms.Form, _
                   ByVal p_IndexBuilder As PrintIndexBuilder, _
                   ByVal p_TocBuilder As TocBuilder)

        MyBase.New()
        ' The area is created against p_PrintDoc before Initialize runs, so the base class
        ' receives the same area that is later added to the body.
        Dim renderArea As New S1PrintPreviewControl.S1RenderArea(p_PrintDoc)
        Me.RenderArea1 = renderArea

        Initialize(p_PrintDoc, _
                Me.RenderArea1, _
                p_objForm, _
                p_IndexBuilder, _
                p_TocBuilder)

        ' Adds the area to the document body's children, which makes content rendered into
        ' RenderArea1 appear in the output.
        ImageResources.GetDocumentChildren(ServerPrintReport.GetDocumentBody(p_PrintDoc, 179, 252), 36, 91).Add(Me.RenderArea1)

    End Sub

    '*****************************************************************************
    'Description: This routine will print the section of the report for a
    '             database USER
    'Parameter  : 1 SMO user
    '             2 Treeview node for the user
    '*****************************************************************************
    Friend Sub BuildUserReport(ByVal o_usrThis As Microsoft.SqlServer.Management.Smo.User, _
                               ByVal p_ndNode As TreeNode)

        'define objects
        Dim PROCNAME As String = LanguageRegistry.DecodeString(757235929, 0)
        Dim objThisFont As S1PrintPreviewControl.clsFontItem
        Dim grdObjects As S1PrintPreviewControl.S1RenderGrid
        Dim bolSingleProperty As Boolean
        Dim strTitle As String
        Dim objdlSetting As PrintGlobals.SortedListHolder

        Dim lstObject As ArrayList


        Try

            ' Records an entry log line before any state is changed.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207745, 7), _
                                      ObjectPrintPreview.DecodeString(273804311, 1), _
                                      LanguageRegistry.DecodeString(757235921, 8))

            'Initialize the objects variables
            lstObject = New ArrayList
            ' The title is used only as the heading passed to RenderTreeNode.
            strTitle = LanguageRegistry.DecodeString(757235931, 2)
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

            ' Section settings are looked up by the user's type name; their detail flags decide
            ' the page break and whether properties print.
            objdlSetting = PrintGlobals.UserOptions.Sections.GetEntry(PrintPreviewHelper.GetTypeName(o_usrThis, 653, 707))


            ' The globals are set before the cancellation check, so they name this user even when
            ' the method returns early.
            PrintGlobals.CurrentDatabase = PrintPreviewCache.GetParentDatabase(o_usrThis, 653, 719)
            PrintGlobals.CurrentObject = o_usrThis

            ' When output is cancelled, nothing for this user is rendered.
            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            grdObjects = PrintGlobals.CreateRenderGrid(Me.RenderArea1)
            ' Starts the user on a new page only when the dlPrintOnNewPage detail is enabled for
            ' this section.
            Me.ApplyPageSetup(objdlSetting.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            'Print Object-by-Object
            Me.RenderTreeNode(p_ndNode, o_usrThis, True, strTitle)
            ' Roles and owned objects always print after the heading and before the optional
            ' property blocks.
            Me.ProcessPrincipal(o_usrThis)
            Me.PrintOwnedObjects(o_usrThis)

            'Print object properties if requested to do so
            If objdlSetting.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(o_usrThis)
            End If

            ' The extended-property block is considered only when the user has at least one
            ' extended property.
            If ObjectAccessors.GetCollectionCount(ObjectDetailsPrintForm.GetExtendedProperties(o_usrThis, 60, 83), 814, 851) > 0 Then

                ' True only when there is exactly one extended property and its name compares
                ' equal, with CompareStrings returning 0, to one fixed name. For example, two
                ' properties give False and are printed, while a single property with that name is
                ' skipped. Because the count is already above zero, index 0 always exists even
                ' though And evaluates both sides.
                bolSingleProperty = ObjectAccessors.GetCollectionCount(ObjectDetailsPrintForm.GetExtendedProperties(o_usrThis, 689, 734), 851, 814) = 1 And _
                                    PrintPreviewBuilder2.CompareStrings(UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(ObjectDetailsPrintForm.GetExtendedProperties(o_usrThis, 216, 183), 0, 272, 353), 80, 40), _
                                                                        ObjectPrintPreview.DecodeResourceString(676699357, 7), _
                                                                        True, 60, 7) = 0

                If Not bolSingleProperty Then
                    Me.RenderExtendedProperties(o_usrThis)
                End If
            End If

            ' Closes the user section with one more appended line.
            Me.AppendLine(LanguageRegistry.DecodeString(757235921, 8))
            PrintGlobals.DoEvents()
            ' Clearing the ByVal parameter drops only this method's reference; the caller's
            ' variable is unchanged.
            o_usrThis = Nothing

            grdObjects = Nothing
            objThisFont = Nothing

        Catch ex As Exception
            ' Any failure is logged under PROCNAME and swallowed, so the caller goes on to the
            ' next object and keeps whatever was already rendered.
            PrintGlobals.LogError(ex, PROCNAME)

        End Try

    End Sub

    '*****************************************************************************
    'Description: This routine will print the roles the user is a member of
    'Parameter  : 1 SMO user
    '*****************************************************************************
    Private Sub ProcessPrincipal(ByVal usrThis As Microsoft.SqlServer.Management.Smo.User)
        ' Built with the same arguments as PROCNAME in BuildUserReport, so log entries from both
        ' methods carry the same procedure name.
        Dim PROCNAME As String = LanguageRegistry.DecodeString(757235929, 0)
        Dim scResults As StringCollection
        Dim objRender As C1.C1Preview.RenderObject


        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207750, 0), _
                                      PrintPreviewBuilder2.DecodeString(1710165885, 8), _
                                      LanguageRegistry.DecodeString(757235935, 6))

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Renders the heading message for the role list through RenderErrorMessage, with no
            ' format arguments.
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, _
                                                              PrintPreviewBuilder2.DecodeString(1710165334, 2), _
                                                              New Object() {}))

            ' Fetches the names of the roles the user belongs to.
            scResults = LicenseValidator.GetUserRoles(usrThis, 299, 280)

            ' With no roles, AddHeaderText is emitted in place of a list.
            If ServerPrintReport.GetCount(scResults, 208, 237) = 0 Then
                Me.AddHeaderText()
            Else
                ' Each role name becomes one unit object with the same fixed unit value. It is
                ' then registered under that name, so registrations follow the order of the
                ' collection.
                For intCount As Integer = 0 To ServerPrintReport.GetCount(scResults, 324, 377) - 1

                    objRender = Me.CreateUnitObject(PrintPreviewHelper.GetStringAt(scResults, intCount, 705, 652), _
                                                    ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555217923, 4), 500, 423))
                    Me.RegisterRenderObject(PrintPreviewHelper.GetStringAt(scResults, intCount, 649, 708), objRender)

                Next
            End If

            PrintGlobals.DoEvents()

        Catch ex As Exception
            ' Errors are logged and swallowed, so BuildUserReport still goes on to
            ' PrintOwnedObjects.
            PrintGlobals.LogError(ex, PROCNAME)

        End Try


    End Sub

    '*****************************************************************************
    'Description: This routine will print the objects owned by the user
    'Parameter  : 1 SMO user
    '*****************************************************************************
    Private Sub PrintOwnedObjects(ByVal usrThis As Microsoft.SqlServer.Management.Smo.User)
        Dim PROCNAME As String = LanguageRegistry.DecodeString(757235931, 2)
        Dim urnObjects As Microsoft.SqlServer.Management.Sdk.Sfc.Urn()
        Dim urnThis As Microsoft.SqlServer.Management.Sdk.Sfc.Urn
        Dim objRender As C1.C1Preview.RenderObject


        Try

            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149207749, 3), _
                                      EncodedStrings.LookupString(1149209489, 0), _
                                      LanguageRegistry.DecodeString(757235929, 0))

            If PrintGlobals.IsOutputCancelled Then
                Return
            End If

            ' Renders the heading message for the owned-object list before the list itself.
            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, _
                                                              LanguageRegistry.DecodeString(757238689, 1), _
                                                              New Object() {}))

            ' Owned objects arrive as URNs. A Nothing result would make .Length throw, and that
            ' exception would end up in the Catch below.
            urnObjects = EncodedStrings.GetOwnedObjects(usrThis, 810, 881)

            ' With no owned objects, AddHeaderText is emitted in place of a list.
            If urnObjects.Length = 0 Then
                Me.AddHeaderText()
            Else
                For intCount As Integer = 0 To urnObjects.Length - 1

                    urnThis = urnObjects(intCount)
                    ' Each paragraph's text is one attribute of the URN. It is indented by a fixed
                    ' unit and placed directly in RenderArea1.
                    objRender = PrintIndexBuilder.CreateParagraph(Me.RenderArea1, _
                                                                  ObjectPrintPreview.GetUrnAttribute(urnThis, ObjectPrintPreview.DecodeResourceString(676699785, 6), 415, 502), _
                                                                  ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555217924, 3), 630, 549), _
                                                                  204, 237)
                    ' Registers the paragraph under a different URN attribute from the one used
                    ' for its text.
                    Me.RegisterRenderObject(ObjectPrintPreview.GetUrnAttribute(urnThis, ObjectPrintPreview.DecodeResourceString(676699786, 5), 881, 792), objRender)

                Next
            End If

            PrintGlobals.DoEvents()

        Catch ex As Exception
            PrintGlobals.LogError(ex, PROCNAME)

        End Try

    End Sub

    '*****************************************************************************
    'Description: Keyword tables of one language, by key, URN, parent and type,
    '             and the entry found by the last lookup
    '*****************************************************************************
    Friend Structure PrintCache
        ''' <summary>
        ''' Because this is a structure, a copy copies the Hashtable references, so copies share the
        ''' same tables.
        ''' </summary>
        Friend cacheByKey As Hashtable
        Friend cacheByUrn As Hashtable
        Friend cacheByParent As Hashtable
        Friend cacheByType As Hashtable
        Friend renderer As ControlHelpers
    End Structure

    ''' <summary>
    ''' Runs only for a key pair whose Xor is 68. For example, key1 60 and key2 120 give 0111100 Xor
    ''' 1111000 = 1000100, which is 68, and the paragraph is added.
    ''' </summary>
    Friend Shared Function AddParagraph(ByVal p_Area As S1PrintPreviewControl.S1RenderArea, ByVal p_Text As String, ByVal p_PaddingLeft As C1.C1Preview.Unit, ByVal p_PaddingTop As C1.C1Preview.Unit, ByVal p_PaddingBottom As C1.C1Preview.Unit, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.RenderObject
        ' Neither key changes inside the loop, so any other pair keeps the call in this loop
        ' without returning.
        Do Until (key2 Xor key1) = 68
        Loop
        Return p_Area.Paragraph(p_Text, p_PaddingLeft, p_PaddingTop, p_PaddingBottom)
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 89. Each call attaches the handler again, so two calls
    ''' make it run twice per selection change.
    ''' </summary>
    Friend Shared Sub AddSelectedIndexChanged(ByVal p_Combo As ComboBox, ByVal p_Handler As EventHandler, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 89
        Loop
        AddHandler p_Combo.SelectedIndexChanged, p_Handler
    End Sub

    ''' <summary>
    ''' Proceeds when the key pair Xor is 124, then opens the connection.
    ''' </summary>
    Friend Shared Sub ConnectSession(ByVal p_Connection As ServerConnection, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 124
        Loop
        p_Connection.Connect()
    End Sub

    ''' <summary>
    ''' Proceeds when the key pair Xor is 8 and returns the VB Collection's item count.
    ''' </summary>
    Friend Shared Function CountItems(ByVal p_Items As Collection, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 8
        Loop
        Return p_Items.Count
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 1. String.EndsWith is case-sensitive and is not affected
    ''' by Option Compare Text.
    ''' </summary>
    Friend Shared Function EndsWithText(ByVal p_Text As String, ByVal p_Suffix As String, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 1
        Loop
        Return p_Text.EndsWith(p_Suffix)
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 90 and returns the server-level permissions array from
    ''' SMO.
    ''' </summary>
    Friend Shared Function EnumServerPermissionList(ByVal p_Server As Server, ByVal key1 As Integer, ByVal key2 As Integer) As ServerPermissionInfo()
        Do Until (key2 Xor key1) = 90
        Loop
        Return p_Server.EnumServerPermissions()
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 20. The name indexer returns Nothing when no attribute has
    ''' that name.
    ''' </summary>
    Friend Shared Function GetAttributeNode(ByVal p_Attributes As System.Xml.XmlAttributeCollection, ByVal p_Name As String, ByVal key1 As Integer, ByVal key2 As Integer) As System.Xml.XmlAttribute
        Do Until (key2 Xor key1) = 20
        Loop
        Return p_Attributes(p_Name)
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 76 and returns the check's Name.
    ''' </summary>
    Friend Shared Function GetCheckName(ByVal p_Check As Check, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 76
        Loop
        Return p_Check.Name
    End Function

    Friend Shared Function GetComboItems(ByVal p_Combo As ComboBox, ByVal key1 As Integer, ByVal key2 As Integer) As ComboBox.ObjectCollection
        Do Until (key2 Xor key1) = 125
        Loop
        Return p_Combo.Items
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 29. The result is Nothing when the node has no children.
    ''' </summary>
    Friend Shared Function GetFirstNode(ByVal p_Node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Do Until (key2 Xor key1) = 29
        Loop
        Return p_Node.FirstNode
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 39 and returns the file's growth type.
    ''' </summary>
    Friend Shared Function GetGrowthType(ByVal p_File As DataFile, ByVal key1 As Integer, ByVal key2 As Integer) As FileGrowthType
        Do Until (key2 Xor key1) = 39
        Loop
        Return p_File.GrowthType
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 46 and returns the index heading style object itself.
    ''' </summary>
    Friend Shared Function GetHeadingStyle(ByVal p_Index As C1.C1Preview.RenderIndex, ByVal key1 As Integer, ByVal key2 As Integer) As C1.C1Preview.Style
        Do Until (key2 Xor key1) = 46
        Loop
        Return p_Index.HeadingStyle
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 22. SortedList keys come back in sorted order.
    ''' </summary>
    Friend Shared Function GetKeys(ByVal p_List As SortedList, ByVal key1 As Integer, ByVal key2 As Integer) As ICollection
        Do Until (key2 Xor key1) = 22
        Loop
        Return p_List.Keys
    End Function

    Friend Shared Function GetNumericScale(ByVal p_Type As DataType, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 60
        Loop
        Return p_Type.NumericScale
    End Function

    '*****************************************************************************
    'Description: key2 Xor key1 picks the permission, 43 through 50 in the order
    '             below
    '*****************************************************************************
    Friend Shared Function GetPermissionFlag(ByVal p_Set As DatabasePermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        ' Example: key1 1 and key2 44 give 45, which returns Control. Any value outside 43 to 50
        ' matches no case and the loop repeats without returning.
        Do
            Select Case key2 Xor key1
                Case 43
                    Return p_Set.AlterAnyRole
                Case 44
                    Return p_Set.BackupDatabase
                Case 45
                    Return p_Set.Control
                Case 46
                    Return p_Set.CreateCertificate
                Case 47
                    Return p_Set.CreateFunction
                Case 48
                    Return p_Set.CreateRule
                Case 49
                    Return p_Set.CreateService
                Case 50
                    Return p_Set.CreateTable
            End Select
        Loop
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 25 and returns the assembly that triggered the resolve
    ''' event.
    ''' </summary>
    Friend Shared Function GetRequestingAssembly(ByVal p_Args As ResolveEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As System.Reflection.Assembly
        Do Until (key2 Xor key1) = 25
        Loop
        Return p_Args.RequestingAssembly
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 89 and returns the toolstrip combo's item list.
    ''' </summary>
    Friend Shared Function GetToolStripItems(ByVal p_Combo As ToolStripComboBox, ByVal key1 As Integer, ByVal key2 As Integer) As ComboBox.ObjectCollection
        Do Until (key2 Xor key1) = 89
        Loop
        Return p_Combo.Items
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 34 and returns the names listed for the login.
    ''' </summary>
    Friend Shared Function ListLoginMembers(ByVal p_Login As Login, ByVal key1 As Integer, ByVal key2 As Integer) As StringCollection
        Do Until (key2 Xor key1) = 34
        Loop
        Return p_Login.ListMembers()
    End Function

    '*****************************************************************************
    'Description: key2 Xor key1 picks the colour: 34 gives the control colour
    '             and 35 the window colour
    '*****************************************************************************
    Friend Shared Function PickColor(ByVal key1 As Integer, ByVal key2 As Integer) As Color
        ' Example: key1 2 and key2 32 give 34 and return SystemColors.Control. Values other than
        ' 34 or 35 never leave the loop.
        Do
            Select Case key2 Xor key1
                Case 34
                    Return SystemColors.Control
                Case 35
                    Return SystemColors.Window
            End Select
        Loop
    End Function

    ''' <summary>
    ''' Proceeds when the key pair Xor is 121, then refreshes the database object's properties from
    ''' the server.
    ''' </summary>
    Friend Shared Sub RefreshDatabase(ByVal p_Database As Database, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 121
        Loop
        p_Database.Refresh()
    End Sub

    ''' <summary>
    ''' Proceeds when the key pair Xor is 6 and evaluates p_XPath relative to p_Node.
    ''' </summary>
    Friend Shared Function SelectNodeList(ByVal p_Node As System.Xml.XmlNode, ByVal p_XPath As String, ByVal key1 As Integer, ByVal key2 As Integer) As System.Xml.XmlNodeList
        Do Until (key2 Xor key1) = 6
        Loop
        Return p_Node.SelectNodes(p_XPath)
    End Function

    Friend Shared Sub SetConnectingLinesColor(ByVal p_Code As S1PrintPreviewControl.S1RenderSourceCode, ByVal p_Color As Color, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Proceeds when the key pair Xor is 57, then sets the connecting-line colour on the
        ' source-code render object.
        Do Until (key2 Xor key1) = 57
        Loop
        p_Code.ConnectingLinesColor = p_Color
    End Sub
End Class
