' Thin shared wrappers that each forward one call to a Windows Forms, C1 preview, SQL Server SMO
' or runtime member, with every call gated by a pair of integer keys. Each wrapper computes key2
' Xor key1 and compares the result with its own constant. Neither key changes inside the loop, so
' a matching pair falls through at once and any other pair spins forever on the calling thread.
' Two wrappers use the XOR result to choose which member to read instead. The shared constructor
' runs once, before the first use of any of these members.
Imports System.Reflection
Imports System.Security
Imports C1.C1Preview
Imports Microsoft.SqlServer.Management.Smo

Friend NotInheritable Class ControlHelpers
    Friend Title As String
    Friend Priority As Integer
    Friend RetryCount As Integer
    Friend IsEnabled As Boolean
    Friend IsVisible As Boolean
    Friend IsLocked As Boolean
    Friend IsBusy As Boolean
    Friend IsClosed As Boolean

    Public Sub New()
    End Sub

    <SecuritySafeCritical>
    Shared Sub New()
        ' The language runs this exactly once per application domain, before the first shared or
        ' instance member is used, so this registration always happens before any wrapper below
        ' runs.
        ApplicationRolePrinter.RegisterResourceResolver()
    End Sub

    <SecuritySafeCritical>
    Friend Shared Function GetInnerException(ByVal ex As Exception, ByVal key1 As Integer, ByVal key2 As Integer) As Exception
        ' Example: key1 = 16 and key2 = 32 give 48, so the loop exits at once; any pair whose XOR
        ' is not 48 never returns. The result is Nothing when the exception has no inner
        ' exception.
        Do Until (key2 Xor key1) = 48
        Loop
        Return ex.InnerException
    End Function

    <SecuritySafeCritical>
    Friend Shared Function InvokeByName(ByVal target As Object, ByVal procName As String, ByVal callType As CallType, ByVal args As Object(), ByVal key1 As Integer, ByVal key2 As Integer) As Object
        ' Callers must pass keys whose XOR is 122; the wrapper then forwards to the late-bound
        ' call.
        Do Until (key2 Xor key1) = 122
        Loop
        ' CallByName looks up procName on the runtime type of target, and callType selects a
        ' method call, a property get or a property set. A missing member surfaces as an exception
        ' from the call itself.
        Return CallByName(target, procName, callType, args)
    End Function

    <SecuritySafeCritical>
    Friend Shared Function GetOwnAssembly(ByVal key1 As Integer, ByVal key2 As Integer) As Assembly
        Do Until (key2 Xor key1) = 29
        Loop
        ' Returns the assembly that holds this class, whichever assembly made the call.
        Return Assembly.GetExecutingAssembly()
    End Function

    <SecuritySafeCritical>
    Friend Shared Function FormatText(ByVal format As String, ByVal arg As Object, ByVal key1 As Integer, ByVal key2 As Integer) As String
        Do Until (key2 Xor key1) = 40
        Loop
        ' Only a {0} placeholder can be filled, because just one argument is passed; a higher
        ' index throws FormatException.
        Return String.Format(format, arg)
    End Function

    <SecuritySafeCritical>
    Friend Shared Function AddToDate(ByVal interval As String, ByVal number As Double, ByVal dateValue As Object, ByVal key1 As Integer, ByVal key2 As Integer) As DateTime
        Do Until (key2 Xor key1) = 77
        Loop
        ' DateAdd reads interval as a Visual Basic interval code and converts dateValue to a date
        ' before adding number.
        Return DateAdd(interval, number, dateValue)
    End Function

    <SecuritySafeCritical>
    Friend Shared Function GetControlHandle(ByVal control As Control, ByVal key1 As Integer, ByVal key2 As Integer) As IntPtr
        Do Until (key2 Xor key1) = 50
        Loop
        ' Reading Handle creates the native window if it does not exist yet, so this call can
        ' force handle creation.
        Return control.Handle
    End Function

    <SecuritySafeCritical>
    Friend Shared Function ReadColorChannel(ByRef color As Color, ByVal key1 As Integer, ByVal key2 As Integer) As Byte
        ' The XOR result selects the channel: 25 reads green and 26 reads blue. Example: key1 = 8
        ' and key2 = 17 give 25, so G is returned. Any other value loops forever. The color is
        ' passed ByRef but is only read.
        Do
            Select Case key2 Xor key1
                Case 25
                    Return color.G
                Case 26
                    Return color.B
            End Select
        Loop
    End Function

    <SecuritySafeCritical>
    Friend Shared Function ClipboardHasText(ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        Do Until (key2 Xor key1) = 52
        Loop
        ' Windows Forms clipboard access requires the calling thread to be single-threaded
        ' apartment.
        Return Clipboard.ContainsText()
    End Function

    <SecuritySafeCritical>
    Friend Shared Function GetPropertyName(ByVal prop As [Property], ByVal key1 As Integer, ByVal key2 As Integer) As String
        ' The gate constant 73 is shared with GetDependencyCount, so one key pair unlocks both
        ' wrappers.
        Do Until (key2 Xor key1) = 73
        Loop
        Return prop.Name
    End Function

    <SecuritySafeCritical>
    Friend Shared Function GetDependencyCount(ByVal tree As DependencyTree, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        Do Until (key2 Xor key1) = 73
        Loop
        Return tree.Count
    End Function

    <SecuritySafeCritical>
    Friend Shared Sub SetButtonAutoSizeMode(ByVal button As Button, ByVal mode As AutoSizeMode, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 25
        Loop
        button.AutoSizeMode = mode
    End Sub

    <SecuritySafeCritical>
    Friend Shared Sub SetFormTitle(ByVal form As Form, ByVal text As String, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 102
        Loop
        form.Text = text
    End Sub

    <SecuritySafeCritical>
    Friend Shared Function GetLogFiles(ByVal database As Database, ByVal key1 As Integer, ByVal key2 As Integer) As LogFileCollection
        Do Until (key2 Xor key1) = 34
        Loop
        Return database.LogFiles
    End Function

    <SecuritySafeCritical>
    Friend Shared Function HasServerPermission(ByVal permissions As ServerPermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
        ' Each XOR result from 87 through 93 selects one permission flag; any other value never
        ' returns. Example: key1 = 64 and key2 = 26 give 90, which returns ConnectSql.
        Do
            Select Case key2 Xor key1
                Case 87
                    Return permissions.AlterAnyCredential
                Case 88
                    Return permissions.AlterAnyEventNotification
                Case 89
                    Return permissions.AlterAnyLogin
                Case 90
                    Return permissions.ConnectSql
                Case 91
                    Return permissions.CreateAnyDatabase
                Case 92
                    Return permissions.Shutdown
                Case 93
                    Return permissions.ViewAnyDatabase
            End Select
        Loop
    End Function

    <SecuritySafeCritical>
    Friend Shared Function GetTableByName(ByVal tables As TableCollection, ByVal name As String, ByVal key1 As Integer, ByVal key2 As Integer) As Table
        Do Until (key2 Xor key1) = 83
        Loop
        ' The table is looked up through the collection's name indexer.
        Return tables(name)
    End Function

    <SecuritySafeCritical>
    Friend Shared Sub SetControlDock(ByVal control As Control, ByVal dock As DockStyle, ByVal key1 As Integer, ByVal key2 As Integer)
        ' A constant of 0 means any equal pair passes, for example key1 = key2 = 7.
        Do Until (key2 Xor key1) = 0
        Loop
        control.Dock = dock
    End Sub

    <SecuritySafeCritical>
    Friend Shared Function GetCheckLastModified(ByVal check As Check, ByVal key1 As Integer, ByVal key2 As Integer) As DateTime
        Do Until (key2 Xor key1) = 99
        Loop
        Return check.DateLastModified
    End Function

    <SecuritySafeCritical>
    Friend Shared Sub SetExportFileName(ByVal preview As S1PrintPreviewControl.S1PrintPreviewControl, ByVal fileName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Sets the file name the preview control uses when exporting.
        Do Until (key2 Xor key1) = 52
        Loop
        preview.ExportFileName = fileName
    End Sub

    <SecuritySafeCritical>
    Friend Shared Function GetColumnStyles(ByVal panel As TableLayoutPanel, ByVal key1 As Integer, ByVal key2 As Integer) As TableLayoutColumnStyleCollection
        Do Until (key2 Xor key1) = 120
        Loop
        Return panel.ColumnStyles
    End Function

    <SecuritySafeCritical>
    Friend Shared Function AddRowStyle(ByVal styles As TableLayoutRowStyleCollection, ByVal style As RowStyle, ByVal key1 As Integer, ByVal key2 As Integer) As Integer
        ' Gate constant 119; a matching pair lets the style be appended.
        Do Until (key2 Xor key1) = 119
        Loop
        ' Add returns the zero-based index at which the new row style was placed.
        Return styles.Add(style)
    End Function

    <SecuritySafeCritical>
    Friend Shared Sub SetItemSize(ByVal item As ToolStripItem, ByVal size As Size, ByVal key1 As Integer, ByVal key2 As Integer)
        ' The size is applied to the tool strip item once the gate passes with an XOR of 114.
        Do Until (key2 Xor key1) = 114
        Loop
        item.Size = size
    End Sub

    <SecuritySafeCritical>
    Friend Shared Sub SetShortcutKeys(ByVal item As ToolStripMenuItem, ByVal keys As Keys, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 23
        Loop
        item.ShortcutKeys = keys
    End Sub

    <SecuritySafeCritical>
    Friend Shared Sub SetHostSize(ByVal host As ToolStripControlHost, ByVal size As Size, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Gate constant 20; the hosted control's size is set through its host item.
        Do Until (key2 Xor key1) = 20
        Loop
        host.Size = size
    End Sub

    <SecuritySafeCritical>
    Friend Shared Sub SetPanelAutoSize(ByVal panel As Panel, ByVal autoSize As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 43
        Loop
        panel.AutoSize = autoSize
    End Sub

    <SecuritySafeCritical>
    Friend Shared Sub SetToolStripDock(ByVal strip As ToolStrip, ByVal dock As DockStyle, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Gate constant 65; unlike SetControlDock, which passes on equal keys, this wrapper needs
        ' two different keys.
        Do Until (key2 Xor key1) = 65
        Loop
        strip.Dock = dock
    End Sub

    <SecuritySafeCritical>
    Friend Shared Function GetTreeEventNode(ByVal args As TreeViewEventArgs, ByVal key1 As Integer, ByVal key2 As Integer) As TreeNode
        Do Until (key2 Xor key1) = 72
        Loop
        ' Returns the node that raised the tree view event.
        Return args.Node
    End Function

    <SecuritySafeCritical>
    Friend Shared Sub ClearTreeNodes(ByVal nodes As TreeNodeCollection, ByVal key1 As Integer, ByVal key2 As Integer)
        ' The constant 33 is shared with SetRenderHeight, so one key pair clears nodes and sets
        ' render heights.
        Do Until (key2 Xor key1) = 33
        Loop
        ' Clear removes every node in the collection, including their child nodes.
        nodes.Clear()
    End Sub

    <SecuritySafeCritical>
    Friend Shared Sub SetRenderHeight(ByVal renderObject As RenderObject, ByVal height As Unit, ByVal key1 As Integer, ByVal key2 As Integer)
        Do Until (key2 Xor key1) = 33
        Loop
        ' The height is a C1 Unit, so the caller's value keeps its own measurement unit.
        renderObject.Height = height
    End Sub

    <SecuritySafeCritical>
    Friend Shared Sub SetRenderImageName(ByVal image As RenderImage, ByVal imageName As String, ByVal key1 As Integer, ByVal key2 As Integer)
        ' Gate constant 32 must match before the image name is assigned.
        Do Until (key2 Xor key1) = 32
        Loop
        image.ImageName = imageName
    End Sub
End Class
