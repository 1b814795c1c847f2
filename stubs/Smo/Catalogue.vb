' Stands in for SQL Server's own catalogue: fills a Server's objects from an XML file by reflection.
Namespace Microsoft.SqlServer.Management.Smo

    ' Element name = stand-in type, attribute = property (converted to its type), child element = an item of the
    ' parent's collection of that type, or else the parent's property of that type. An element naming no type, or
    ' fitting nowhere in its parent, is skipped with its content; an attribute naming no property is kept among the
    ' object's Properties; an attribute naming a read-only property is skipped.
    Friend Module Catalogue
        Private Const Members As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

        Friend Sub Fill(target As Object, element As XmlElement)
            For Each attribute As XmlAttribute In element.Attributes
                Dim p = target.GetType().GetProperty(attribute.Name, Members Or BindingFlags.IgnoreCase)
                If p Is Nothing Then
                    If TypeOf target Is SqlSmoObject Then DirectCast(target, SqlSmoObject).Extra.Add(New [Property](attribute.Name, attribute.Value))
                ElseIf p.CanWrite Then
                    p.SetValue(target, ConvertText(attribute.Value, p.PropertyType))
                End If
            Next
            For Each child In element.ChildNodes.OfType(Of XmlElement)()
                Dim t = GetType(Catalogue).Assembly.GetType(GetType(Server).Namespace & "." & child.Name, False, True)
                If t Is Nothing OrElse Not t.IsPublic OrElse t.IsAbstract OrElse t.GetConstructor(Members, Nothing, Type.EmptyTypes, Nothing) Is Nothing Then Continue For
                Dim item = Activator.CreateInstance(t, True)
                If TypeOf item Is SqlSmoObject Then
                    DirectCast(item, SqlSmoObject).ParentObject = TryCast(target, SqlSmoObject)
                    Dim parent = t.GetProperty("Parent")
                    If parent IsNot Nothing AndAlso parent.CanWrite AndAlso parent.PropertyType.IsInstanceOfType(target) Then parent.SetValue(item, target)
                End If
                Fill(item, child)
                Place(target, item)
            Next
        End Sub

        Private Sub Place(target As Object, item As Object)
            Dim properties = target.GetType().GetProperties(Members).Where(Function(p) p.GetIndexParameters().Length = 0).ToArray()
            For Each p In properties
                Dim add = p.PropertyType.GetMethod("Add", Members, Nothing, {item.GetType()}, Nothing)
                If add IsNot Nothing Then
                    add.Invoke(p.GetValue(target), {item})
                    Return
                End If
            Next
            For Each p In properties
                If p.CanWrite AndAlso p.Name <> "Parent" AndAlso p.PropertyType IsNot GetType(Object) AndAlso p.PropertyType.IsInstanceOfType(item) Then
                    p.SetValue(target, item)
                    Return
                End If
            Next
        End Sub

        ' Text, numbers, booleans, dates and enum names convert as usual; other types are made from the text.
        Private Function ConvertText(text As String, t As Type) As Object
            If t Is GetType(String) OrElse t Is GetType(Object) Then Return text
            If t.IsEnum Then Return [Enum].Parse(t, text, True)
            If GetType(IConvertible).IsAssignableFrom(t) Then Return Convert.ChangeType(text, t, CultureInfo.InvariantCulture)
            Return Activator.CreateInstance(t, Members, Nothing, New Object() {text}, Nothing)
        End Function
    End Module

End Namespace
