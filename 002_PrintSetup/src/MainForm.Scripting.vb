' Walks a tree of nodes depth-first and sends the object stored in each node's Tag to a printer
' class chosen for its kind. The choice is made by SMO type, or by NodeType text for databases and
' servers. Every printer gets the same print document, export options, index builder and table of
' contents from _formState. A shared ByRef counter numbers the visited nodes and drives the
' progress display. A failure on one node is logged and stops the walk below that node only.
Option Compare Text

Partial Friend NotInheritable Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Visits node before its children, so count rises in pre-order across the whole walk. If the
    ''' caller passes count = 0 for a root with children A and B, and A has a child A1, the progress
    ''' values are root 1, A 2, A1 3, B 4. Callers read count afterwards to learn how many nodes
    ''' were attempted.
    ''' </summary>
    Friend Sub ScriptTreeNodes(ByVal node As System.Windows.Forms.TreeNode, ByRef count As Int32)

        ' The routine label is computed once so the Catch block can log it even if the failure
        ' comes after the entry log call.
        Dim strRoutine As String = LanguageRegistry.DecodeString(757235935, 6)


        Try

            ' Records entry into this routine for each node visited, including every recursive
            ' call.
            PrintGlobals.Logger.Record(EncodedStrings.LookupString(1149208982, 3), ObjectPrintPreview.DecodeString(273801508, 7), LanguageRegistry.DecodeString(757235935, 6))

            Dim o As TreeNode

            Dim blnTable As Boolean

            ' Each node must carry its AnchorSettings in Tag. A Tag of another type makes this
            ' cast throw, which sends control to the Catch block before any printing or recursion
            ' happens.
            Dim settings As PrintGlobals.AnchorSettings = CType(node.Tag, PrintGlobals.AnchorSettings)
            ' Anchor is cleared on every visit before any printer runs, so a value set on an
            ' earlier visit is not carried into this one.
            settings.Anchor = Nothing
            ' The counter is bumped before printing, so progress counts nodes that were reached,
            ' whether or not their printing later fails.
            count = count + 1
            GetExportOptions().SetProgress(count)
            ' The type tests run top to bottom and the first match wins. Every matching branch
            ' jumps to LastNex1, so later tests are skipped for that node.
            blnTable = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.Table)
            If blnTable = True Then

                ' The With block creates one printer per node. Printing goes through the shared
                ' _formState objects, so index and contents entries pile up across the walk rather
                ' than starting fresh for each node.
                With New TablePrintReport(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .WriteTableDetails(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.Table), node)
                End With

                ' Set after the printer returns. If WriteTableDetails throws, the flag is left
                ' unchanged and the exception is caught below.
                PrintGlobals.ShowFooters = True
                ' Jumps past the remaining tests straight to the child recursion. Without it,
                ' control would fall into the later type checks.
                GoTo LastNex1
            End If

            Dim blnView As Boolean

            blnView = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.View)
            If blnView = True Then

                With New ViewPrinter(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintViewDetails(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.View), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If

            Dim blnSP As Boolean

            blnSP = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.StoredProcedure)
            If blnSP = True Then

                ' Unlike the other matching branches, this one leaves PrintGlobals.ShowFooters as
                ' it was.
                With New ObjectPrintPreview(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintStoredProcedure(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.StoredProcedure), node)
                End With

                GoTo LastNex1
            End If

            Dim blnAR As Boolean

            blnAR = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.ApplicationRole)
            If blnAR = True Then

                With New ApplicationRolePrinter(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintApplicationRole(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.ApplicationRole), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If

            Dim blnDBR As Boolean

            blnDBR = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.DatabaseRole)
            If blnDBR = True Then

                With New RolePrintPreview(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintRole(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.DatabaseRole), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If
            Dim blnUDF As Boolean

            blnUDF = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.UserDefinedFunction)
            If blnUDF = True Then

                ' User-defined functions go to the same constructor signature as every other
                ' printer. Only the class and method differ per object kind.
                With New ObjectDetailsPrintForm(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintUserFunction(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.UserDefinedFunction), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If

            Dim blnDDLT As Boolean

            blnDDLT = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.DatabaseDdlTrigger)
            If blnDDLT = True Then

                With New ObjectDetailsPrinter(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintObjectDetails(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.DatabaseDdlTrigger), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If
            Dim blnSA As Boolean

            blnSA = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.SqlAssembly)
            If blnSA = True Then

                With New ReportPreviewBuilder(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintObjectReport(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.SqlAssembly), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If


            Dim blnUDDT As Boolean

            blnUDDT = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.UserDefinedDataType)
            If blnUDDT = True Then

                With New PrintPreviewBuilder2(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintUserDataType(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.UserDefinedDataType), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If
            Dim blnR As Boolean

            blnR = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.Rule)
            If blnR = True Then

                With New PrintPreviewBuilder(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintRuleDetails(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.Rule), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If
            Dim blnD As Boolean

            ' The brackets are needed because Default is a Visual Basic keyword. They let the SMO
            ' class named Default be used as a type here.
            blnD = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.[Default])
            If blnD = True Then

                With New PrintPreviewPane(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintSelectedObject(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.[Default]), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If


            Dim blnU As Boolean

            blnU = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.User)
            If blnU = True Then

                With New UserPrintReport(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .BuildUserReport(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.User), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If

            Dim blnS As Boolean

            blnS = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.Schema)
            If blnS = True Then
                With New SchemaPrintReport(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintSchemaObject(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.Schema), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If


            Dim blnL As Boolean

            blnL = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.Login)
            If blnL = True Then

                With New ReportWriter(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .WriteLoginReport(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.Login), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If
            Dim blnSR As Boolean

            blnSR = (TypeOf settings.SmoObject Is Microsoft.SqlServer.Management.Smo.ServerRole)
            If blnSR = True Then

                With New RolePrinter(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    .PrintServerRole(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.ServerRole), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If

            ' Databases and servers are tested only after every SMO type test has failed. An
            ' object that matches an earlier type is never handled here, whatever its NodeType
            ' says.
            Dim blnDB As Boolean

            ' Database and server nodes are matched by their NodeType text rather than by SMO
            ' type. Because of Option Compare Text, this comparison ignores case.
            blnDB = settings.NodeType = LanguageRegistry.DecodeString(757240446, 7)
            If blnDB = True Then


                With New DatabaseReportPrinter(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    ' This cast assumes that a NodeType match means SmoObject really is a
                    ' Database. If it is not, the cast throws and the exception is handled like
                    ' any other failure on this node.
                    .PrintDatabase(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.Database), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If

            Dim blnSV As Boolean

            ' As with the database test, a non-matching NodeType just falls through to the label
            ' with nothing printed.
            blnSV = settings.NodeType = LanguageRegistry.DecodeString(757240542, 3)
            If blnSV = True Then

                With New ServerPrintReport(_formState.printDocument, GetExportOptions(), _formState.IndexBuilder, _formState.TableOfContents)
                    ' Same assumption as the database branch: SmoObject must be a Server when the
                    ' NodeType text matches.
                    .PrintObjectDetails(CType(settings.SmoObject, Microsoft.SqlServer.Management.Smo.Server), node)
                End With

                PrintGlobals.ShowFooters = True

                GoTo LastNex1
            End If

' Reached by every branch that printed something, and also by nodes that matched no test. Those
' nodes print nothing, but their children are still visited.
LastNex1:

            ' The same count variable is passed down ByRef, so children continue the numbering
            ' from where their parent left it. This loop sits inside the Try, so an exception in a
            ' child's own call is caught in that call and the loop moves on to the next sibling.
            For Each o In node.Nodes
                Me.ScriptTreeNodes(o, count)
            Next

        Catch ex As Exception

            ' The exception is logged and not rethrown, so the caller goes on with this node's
            ' siblings. This node's children are skipped if the failure happened before or during
            ' its printing.
            PrintGlobals.LogError(ex, strRoutine)

        End Try

    End Sub

End Class
