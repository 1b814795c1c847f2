Imports PrintSetup
Imports System.ComponentModel

Namespace Global.SQLServerPrint
    ''' <summary>
    ''' Event data for one picked color, set only through the constructor.
    ''' </summary>
    Public Class ColorEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Set only by the constructor; the class has no other writer, so the value is fixed for
        ''' the object's lifetime.
        ''' </summary>
        Private m_color As Color

        Public Sub New( _
            ByVal newcolor As Color)
            m_color = newcolor
        End Sub

        ''' <summary>
        ''' Read-only, so no handler can change the color other handlers see.
        ''' </summary>
        Public ReadOnly Property color() As Color
            Get
                Return m_color
            End Get
        End Property

        ''' <summary>
        ''' Returns a boxed value type as a copy, as late-bound code does before storing it.
        ''' </summary>
        Friend Shared Function BoxedValueOf(ByVal value As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Object
            ' The loop has an empty body, so it ends at once when key2 Xor key1 equals 105 and
            ' otherwise spins forever without returning. Example: key1 = 100, key2 = 13 gives 105
            ' and the method proceeds. Every helper below opens with this same guard, each with
            ' its own required value.
            Do Until (key2 Xor key1) = 105
            Loop
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function

        ''' <summary>
        ''' Clears the Visual Basic Err object, as the end of a Catch block does.
        ''' </summary>
        Friend Shared Sub ClearVbError(ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 103
            Loop
            ' Runs only after the guard passes with key2 Xor key1 equal to 103.
            Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError()
        End Sub

        ''' <summary>
        ''' The guard requires key2 Xor key1 to equal 120; a null node then fails on the Collapse
        ''' call with a NullReferenceException.
        ''' </summary>
        Friend Shared Sub CollapseNode(ByVal node As TreeNode, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 120
            Loop
            node.Collapse()
        End Sub

        ''' <summary>
        ''' Only the Name of the passed data type is read, after the guard value 94 is met.
        ''' </summary>
        Friend Shared Function GetDataTypeName(ByVal dataType As Microsoft.SqlServer.Management.Smo.UserDefinedDataType, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 94
            Loop
            Return dataType.Name
        End Function

        ''' <summary>
        ''' Returns the source's own ExtendedProperties collection, so changes made through the
        ''' result affect that object.
        ''' </summary>
        Friend Shared Function GetExtendedProperties(ByVal source As Microsoft.SqlServer.Management.Smo.DefaultRuleBase, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.ExtendedPropertyCollection
            Do Until (key2 Xor key1) = 110
            Loop
            Return source.ExtendedProperties
        End Function

        ''' <summary>
        ''' Reads the font item's Name once the keys combine to 117.
        ''' </summary>
        Friend Shared Function GetFontName(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal key1 As Integer, ByVal key2 As Integer) As String
            Do Until (key2 Xor key1) = 117
            Loop
            Return fontItem.Name
        End Function

        ''' <summary>
        ''' The keys must combine to 125, and index must be valid for the collection's indexer.
        ''' </summary>
        Friend Shared Function GetForeignKeyColumn(ByVal columns As Microsoft.SqlServer.Management.Smo.ForeignKeyColumnCollection, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.ForeignKeyColumn
            Do Until (key2 Xor key1) = 125
            Loop
            Return columns(index)
        End Function

        ''' <summary>
        ''' The keys must combine to 9; an index outside 0 to Count - 1 makes the ArrayList indexer
        ''' throw ArgumentOutOfRangeException.
        ''' </summary>
        Friend Shared Function GetItemAt(ByVal list As ArrayList, ByVal index As Integer, ByVal key1 As Integer, ByVal key2 As Integer) As Object
            Do Until (key2 Xor key1) = 9
            Loop
            Return list(index)
        End Function

        ''' <summary>
        ''' Hands back the role's Parent database after the guard value 15 is met.
        ''' </summary>
        Friend Shared Function GetParentDatabase(ByVal role As Microsoft.SqlServer.Management.Smo.DatabaseRole, ByVal key1 As Integer, ByVal key2 As Integer) As Microsoft.SqlServer.Management.Smo.Database
            Do Until (key2 Xor key1) = 15
            Loop
            Return role.Parent
        End Function

        ''' <summary>
        ''' key2 Xor key1 picks the permission, 44 through 49 in the order below.
        ''' </summary>
        Friend Shared Function IsServerPermissionGranted(ByVal permissions As Microsoft.SqlServer.Management.Smo.ServerPermissionSet, ByVal key1 As Integer, ByVal key2 As Integer) As Boolean
            ' Unlike the other guards, this loop dispatches inside its body. A value outside 44 to
            ' 49 matches no Case, the loop repeats with unchanged keys, and the call never
            ' returns. Example: key1 = 40, key2 = 6 gives 46, which returns AlterSettings.
            Do
                Select Case key2 Xor key1
                    Case 44
                        Return permissions.AlterAnyDatabase
                    Case 45
                        Return permissions.AlterAnyEndpoint
                    Case 46
                        Return permissions.AlterSettings
                    Case 47
                        Return permissions.AlterTrace
                    Case 48
                        Return permissions.AuthenticateServer
                    Case 49
                        Return permissions.ControlServer
                End Select
            Loop
        End Function

        ''' <summary>
        ''' IIf is an ordinary function call, so both truePart and falsePart are already evaluated
        ''' before it runs, whichever one condition selects.
        ''' </summary>
        Friend Shared Function SelectIf(ByVal condition As Boolean, ByVal truePart As Object, ByVal falsePart As Object, ByVal key1 As Integer, ByVal key2 As Integer) As Object
            Do Until (key2 Xor key1) = 78
            Loop
            Return IIf(condition, truePart, falsePart)
        End Function

        ''' <summary>
        ''' The keys must combine to 114; the new Top is written directly with no range check.
        ''' </summary>
        Friend Shared Sub SetControlTop(ByVal target As Control, ByVal value As Integer, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 114
            Loop
            target.Top = value
        End Sub

        ''' <summary>
        ''' The keys must combine to 80 before Italic is set on the passed font item.
        ''' </summary>
        Friend Shared Sub SetItalic(ByVal fontItem As S1PrintPreviewControl.clsFontItem, ByVal value As Boolean, ByVal key1 As Integer, ByVal key2 As Integer)
            Do Until (key2 Xor key1) = 80
            Loop
            fontItem.Italic = value
        End Sub
    End Class
End Namespace
