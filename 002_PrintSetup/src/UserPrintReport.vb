Option Compare Text

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Sdk.Sfc
Imports System.Windows.Forms
Imports System.Collections.Specialized
Imports S1PrintPreviewControl
Imports C1.C1Preview


''' <summary>
''' Prints one database user's section of the report. All of its content goes into the single
''' render area that the constructor adds to the document body.
''' </summary>
Friend NotInheritable Class UserPrintReport
    Inherits ReportBuilder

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
        Dim renderArea As New S1PrintPreviewControl.S1RenderArea(p_PrintDoc)
        Me.RenderArea1 = renderArea

        ' The base builder gets the same render area that is added to the body below, so base
        ' helpers and this class write into one area.
        Initialize(p_PrintDoc, _
                Me.RenderArea1, _
                p_objForm, _
                p_IndexBuilder, _
                p_TocBuilder)

        ' The area is added once, here. Every later call to BuildUserReport appends to that
        ' same area and does not create a new one.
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

            PrintGlobals.Logger.Write(EncodedStrings.LookupString(1149207745, 7), _
                                      ObjectPrintPreview.DecodeString(273804311, 1), _
                                      LanguageRegistry.DecodeString(757235921, 8))

            'Initialize the objects variables
            lstObject = New ArrayList
            strTitle = LanguageRegistry.DecodeString(757235931, 2)
            PrintGlobals.CurrentPrinting = PrintGlobals.enPrinting.PRINTING_OBJECT_DETAILS

            objdlSetting = PrintGlobals.UserOptions.Sections.GetSection(PrintPreviewHelper.GetTypeName(o_usrThis, 653, 707))


            ' The current database and object are stored globally before any rendering, so the
            ' helper calls below can read them.
            PrintGlobals.CurrentDatabase = PrintPreviewCache.GetParentDatabase(o_usrThis, 653, 719)
            PrintGlobals.CurrentObject = o_usrThis

            If PrintGlobals.IsConnected Then
                Return
            End If

            grdObjects = PrintGlobals.CreateRenderGrid(Me.RenderArea1)
            ' Page setup depends on the print-on-new-page option and is applied before any
            ' content is rendered for this user.
            Me.ApplyPageSetup(objdlSetting.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintOnNewPage))

            'Print Object-by-Object
            Me.RenderTreeNode(p_ndNode, o_usrThis, True, strTitle)
            Me.ProcessPrincipal(o_usrThis)
            Me.PrintOwnedObjects(o_usrThis)

            'Print object properties if requested to do so
            If objdlSetting.IsDetailEnabled(PrintGlobals.enDetailLevel.dlPrintProperties) Then
                Me.RenderProperties(o_usrThis)
            End If

            ' The count check runs first because the next statement reads extended property 0.
            ' That statement uses And rather than AndAlso, so both sides are always evaluated.
            If ObjectAccessors.GetCollectionCount(ObjectDetailsPrintForm.GetExtendedProperties(o_usrThis, 60, 83), 814, 851) > 0 Then

                ' This is true only when there is exactly one extended property and its name
                ' compares equal to a fixed name. With two or more properties, the whole list
                ' is always printed.
                bolSingleProperty = ObjectAccessors.GetCollectionCount(ObjectDetailsPrintForm.GetExtendedProperties(o_usrThis, 689, 734), 851, 814) = 1 And _
                                    PrintPreviewBuilder2.CompareStrings(UtilityModule.GetObjectName(ViewPrinter.GetExtendedProperty(ObjectDetailsPrintForm.GetExtendedProperties(o_usrThis, 216, 183), 0, 272, 353), 80, 40), _
                                                                        ObjectPrintPreview.DecodeResourceString(676699357, 7), _
                                                                        True, 60, 7) = 0

                If Not bolSingleProperty Then
                    Me.RenderExtendedProperties(o_usrThis)
                End If
            End If

            Me.AppendLine(LanguageRegistry.DecodeString(757235921, 8))
            PrintGlobals.InitializeSettings()
            o_usrThis = Nothing

            grdObjects = Nothing
            objThisFont = Nothing

        Catch ex As Exception
            PrintGlobals.LogError(ex, PROCNAME)

        End Try

    End Sub

    '*****************************************************************************
    'Description: This routine will print the roles the user is a member of
    'Parameter  : 1 SMO user
    '*****************************************************************************
    Private Sub ProcessPrincipal(ByVal usrThis As Microsoft.SqlServer.Management.Smo.User)
        Dim PROCNAME As String = LanguageRegistry.DecodeString(757235929, 0)
        Dim scResults As StringCollection
        Dim objRender As C1.C1Preview.RenderObject


        Try

            PrintGlobals.Logger.Write(EncodedStrings.LookupString(1149207750, 0), _
                                      PrintPreviewBuilder2.DecodeString(1710165885, 8), _
                                      LanguageRegistry.DecodeString(757235935, 6))

            If PrintGlobals.IsConnected Then
                Return
            End If

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, _
                                                              PrintPreviewBuilder2.DecodeString(1710165334, 2), _
                                                              New Object() {}))

            scResults = LicenseValidator.GetUserRoles(usrThis, 299, 280)

            ' When the user has no roles, header text is added instead of role rows.
            If ServerPrintReport.GetCount(scResults, 208, 237) = 0 Then
                Me.AddHeaderText()
            Else
                For intCount As Integer = 0 To ServerPrintReport.GetCount(scResults, 324, 377) - 1

                    ' Each role name becomes one unit object and is registered under the same
                    ' role name.
                    objRender = Me.CreateUnitObject(PrintPreviewHelper.GetStringAt(scResults, intCount, 705, 652), _
                                                    ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555217923, 4), 500, 423))
                    Me.RegisterRenderObject(PrintPreviewHelper.GetStringAt(scResults, intCount, 649, 708), objRender)

                Next
            End If

            PrintGlobals.InitializeSettings()

        Catch ex As Exception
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

            PrintGlobals.Logger.Write(EncodedStrings.LookupString(1149207749, 3), _
                                      EncodedStrings.LookupString(1149209489, 0), _
                                      LanguageRegistry.DecodeString(757235929, 0))

            If PrintGlobals.IsConnected Then
                Return
            End If

            Me.RenderErrorMessage(PrintGlobals.GetFormMessage(PrintGlobals.enFORM_IDS.OUTPUT_LAYOUT, _
                                                              LanguageRegistry.DecodeString(757238689, 1), _
                                                              New Object() {}))

            urnObjects = EncodedStrings.GetOwnedObjects(usrThis, 810, 881)

            ' When there are no owned objects, header text is added instead of rows.
            If urnObjects.Length = 0 Then
                Me.AddHeaderText()
            Else
                For intCount As Integer = 0 To urnObjects.Length - 1

                    urnThis = urnObjects(intCount)
                    ' The paragraph's text and the key registered for it come from two
                    ' different attributes of the same URN.
                    objRender = PrintIndexBuilder.CreateParagraph(Me.RenderArea1, _
                                                                  ObjectPrintPreview.GetUrnAttribute(urnThis, ObjectPrintPreview.DecodeResourceString(676699785, 6), 415, 502), _
                                                                  ApplicationRolePrinter.ToUnit(ViewPrinter.ResolveText(1555217924, 3), 630, 549), _
                                                                  204, 237)
                    Me.RegisterRenderObject(ObjectPrintPreview.GetUrnAttribute(urnThis, ObjectPrintPreview.DecodeResourceString(676699786, 5), 881, 792), objRender)

                Next
            End If

            PrintGlobals.InitializeSettings()

        Catch ex As Exception
            PrintGlobals.LogError(ex, PROCNAME)

        End Try

    End Sub

End Class
