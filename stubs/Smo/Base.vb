' Stands in for SMO's base classes, collections and property lists (Microsoft.SqlServer.Management.Smo).
Namespace Microsoft.SqlServer.Management.Smo

    Public Enum SqlSmoState
        Existing
    End Enum

    Public MustInherit Class SmoObjectBase
        Public ReadOnly Property State As SqlSmoState = SqlSmoState.Existing
    End Class

    Public MustInherit Class SqlSmoObject
        Inherits SmoObjectBase

        Friend ParentObject As SqlSmoObject
        ' Catalogue attributes that name no property of the object: listed among its Properties.
        Friend ReadOnly Extra As New List(Of [Property])
        Friend ReadOnly Property Permissions As New List(Of PermissionInfo)

        ' The object's scalar public properties, then the catalogue's extra attributes.
        Public ReadOnly Property Properties As SqlPropertyCollection
            Get
                Dim list As New SqlPropertyCollection
                For Each p In Me.GetType().GetProperties()
                    Dim t = p.PropertyType
                    If p.GetIndexParameters().Length = 0 AndAlso p.DeclaringType IsNot GetType(SmoObjectBase) AndAlso
                       (t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Date) OrElse t Is GetType(Object)) Then
                        list.Items.Add(New [Property](p.Name, p.GetValue(Me)))
                    End If
                Next
                list.Items.AddRange(Extra)
                Return list
            End Get
        End Property

        Public ReadOnly Property Urn As Urn
            Get
                Dim level = Me.GetType().Name & UrnKeys()
                Return New Urn(If(ParentObject Is Nothing, level, ParentObject.Urn.Value & "/" & level))
            End Get
        End Property

        Friend Overridable Function UrnKeys() As String
            Return ""
        End Function

        Friend Shared Function Quote(text As String) As String
            Return "'" & If(text, "").Replace("'", "''") & "'"
        End Function

        Friend Function Ancestor(Of T As SqlSmoObject)() As T
            Dim o As SqlSmoObject = Me
            Do While o IsNot Nothing AndAlso Not TypeOf o Is T
                o = o.ParentObject
            Loop
            Return DirectCast(o, T)
        End Function

        ' Every object in the collections below this one, depth first.
        Friend Iterator Function Descendants() As IEnumerable(Of SqlSmoObject)
            For Each p In Me.GetType().GetProperties()
                If GetType(SmoCollectionBase).IsAssignableFrom(p.PropertyType) Then
                    For Each child In DirectCast(p.GetValue(Me), IEnumerable).OfType(Of SqlSmoObject)()
                        Yield child
                        For Each d In child.Descendants()
                            Yield d
                        Next
                    Next
                End If
            Next
        End Function

        Friend Function PermissionsOf(Of T As PermissionInfo)() As T()
            Dim list = Permissions.OfType(Of T)().ToArray()
            For Each p In list
                p.Securable = Me
            Next
            Return list
        End Function
    End Class

    Public Class NamedSmoObject
        Inherits SqlSmoObject

        Public Property Name As String
        Public ReadOnly Property ExtendedProperties As New ExtendedPropertyCollection

        Public Function EnumObjectPermissions() As ObjectPermissionInfo()
            Return PermissionsOf(Of ObjectPermissionInfo)()
        End Function

        Friend Overrides Function UrnKeys() As String
            Return "[@Name=" & Quote(Name) & "]"
        End Function

        Public Overrides Function ToString() As String
            Return "[" & Name & "]"
        End Function
    End Class

    Public Class ScriptSchemaObjectBase
        Inherits NamedSmoObject

        Public Property Schema As String = "dbo"

        Friend Overrides Function UrnKeys() As String
            Return "[@Name=" & Quote(Name) & " and @Schema=" & Quote(Schema) & "]"
        End Function

        Public Overrides Function ToString() As String
            Return "[" & Schema & "].[" & Name & "]"
        End Function
    End Class

    ' Old SMO's non-generic collection base.
    Public MustInherit Class SmoCollectionBase
        Implements IEnumerable

        Friend ReadOnly Items As New ArrayList

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    ' Items keep the catalogue's order; a name is looked up ignoring case, and a missing one gives Nothing.
    Public MustInherit Class SmoCollectionBase(Of TObject, TParent)
        Inherits SmoCollectionBase

        Default Public ReadOnly Property Item(index As Integer) As TObject
            Get
                Return DirectCast(Items(index), TObject)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As TObject
            Get
                For Each o In Items.OfType(Of NamedSmoObject)()
                    If String.Equals(o.Name, name, StringComparison.OrdinalIgnoreCase) Then Return DirectCast(CObj(o), TObject)
                Next
                Return Nothing
            End Get
        End Property

        Friend Sub Add(item As TObject)
            Items.Add(item)
        End Sub
    End Class

    Public Class [Property]
        Friend Sub New(name As String, value As Object)
            Me.Name = name
            Me.Value = value
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object

        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
    End Class

    Public Class PropertyCollection
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of [Property])

        Default Public ReadOnly Property Item(index As Integer) As [Property]
            Get
                Return Items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As [Property]
            Get
                Return Items.First(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public NotInheritable Class SqlPropertyCollection
        Inherits PropertyCollection
    End Class

End Namespace
