' Stands in for SMO's dependency discovery (Microsoft.SqlServer.Management.Smo), worked out from the catalogue's objects.
Namespace Microsoft.SqlServer.Management.Smo

    Public Enum DependencyType
        Parents
        Children
    End Enum

    Public Class DependencyNode
        Friend Sub New(urn As Urn)
            Me.Urn = urn
        End Sub

        Public ReadOnly Property Urn As Urn
    End Class

    Public Class DependencyCollectionNode : Inherits DependencyNode
        Friend Sub New(urn As Urn)
            MyBase.New(urn)
        End Sub
    End Class

    Public Class DependencyCollection : Inherits List(Of DependencyCollectionNode) : End Class

    ' The objects started from and those found from them, the found ones in walking order.
    Public Class DependencyTree
        Friend ReadOnly Found As New List(Of SqlSmoObject)
        Friend Roots As Integer

        Public ReadOnly Property Count As Integer
            Get
                Return Roots + Found.Count
            End Get
        End Property
    End Class

    ' Parents of an object are what it uses: tables its foreign keys reference, the user types, defaults and rules of
    ' its columns, and the objects its text names. Children are the objects that have it among their parents.
    Public Class DependencyWalker
        Public Function DiscoverDependencies(objects As SqlSmoObject(), dependencyType As DependencyType) As DependencyTree
            Dim tree As New DependencyTree With {.Roots = objects.Length}
            Dim seen As New HashSet(Of SqlSmoObject)(objects)
            For Each o In objects
                Visit(o, dependencyType, tree, seen)
            Next
            Return tree
        End Function

        Private Sub Visit(o As SqlSmoObject, kind As DependencyType, tree As DependencyTree, seen As HashSet(Of SqlSmoObject))
            For Each d In If(kind = DependencyType.Parents, ParentsOf(o), ChildrenOf(o))
                If seen.Add(d) Then
                    Visit(d, kind, tree, seen)
                    tree.Found.Add(d)
                End If
            Next
        End Sub

        Public Function WalkDependencies(tree As DependencyTree) As DependencyCollection
            Dim nodes As New DependencyCollection
            nodes.AddRange(tree.Found.Select(Function(o) New DependencyCollectionNode(o.Urn)))
            Return nodes
        End Function

        Private Shared Function Candidates(db As Database) As IEnumerable(Of NamedSmoObject)
            If db Is Nothing Then Return Enumerable.Empty(Of NamedSmoObject)()
            Return db.Descendants().OfType(Of NamedSmoObject)().Where(Function(o) TypeOf o Is ScriptSchemaObjectBase OrElse TypeOf o Is Trigger)
        End Function

        Private Shared Function ParentsOf(o As SqlSmoObject) As List(Of SqlSmoObject)
            Dim db = o.Ancestor(Of Database)()
            Dim found As New List(Of SqlSmoObject)
            Dim table = TryCast(o, Table)
            If table IsNot Nothing Then
                For Each key As ForeignKey In table.ForeignKeys
                    found.Add(db.Tables(key.ReferencedTable))
                Next
                For Each c As Column In table.Columns
                    found.Add(db.UserDefinedDataTypes(c.DataType?.Name))
                    found.Add(db.Defaults(c.Default))
                    found.Add(db.Rules(c.Rule))
                Next
            End If
            Dim type = TryCast(o, UserDefinedDataType)
            If type IsNot Nothing Then
                found.Add(db.Defaults(type.Default))
                found.Add(db.Rules(type.Rule))
            End If
            Dim text = String.Concat(o.GetType().GetProperty("TextHeader")?.GetValue(o), " ", o.GetType().GetProperty("TextBody")?.GetValue(o))
            found.AddRange(Candidates(db).Where(Function(c) Regex.IsMatch(text, "\b" & Regex.Escape(c.Name) & "\b", RegexOptions.IgnoreCase)))
            Return found.Where(Function(d) d IsNot Nothing AndAlso d IsNot o).Distinct().ToList()
        End Function

        Private Shared Function ChildrenOf(o As SqlSmoObject) As List(Of SqlSmoObject)
            Return Candidates(o.Ancestor(Of Database)()).Where(Function(c) c IsNot o AndAlso ParentsOf(c).Contains(o)).Cast(Of SqlSmoObject)().ToList()
        End Function
    End Class

    Public Class Scripter : Inherits DependencyWalker
        Public Sub New(svr As Server)
        End Sub
    End Class

End Namespace
