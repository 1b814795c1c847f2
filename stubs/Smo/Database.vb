' Stands in for SMO's database and its principals, schemas and files (Microsoft.SqlServer.Management.Smo).
Namespace Microsoft.SqlServer.Management.Smo

    Public Enum CompatibilityLevel
        Version80 = 80
        Version90 = 90
        Version100 = 100
        Version110 = 110
    End Enum

    <Flags> Public Enum DatabaseStatus
        Normal = 1
    End Enum

    <Flags> Public Enum DatabaseObjectTypes
        Schema = 1
    End Enum

    Public Enum SortOrder
        Name
    End Enum

    Public Enum FileGrowthType
        KB
        Percent
        None
    End Enum

    Public NotInheritable Class Database
        Inherits NamedSmoObject

        Public Property Owner As String
        Public Property Version As Integer
        Public Property CompatibilityLevel As CompatibilityLevel
        Public Property Status As DatabaseStatus = DatabaseStatus.Normal
        Public Property IsAccessible As Boolean = True
        Public Property IsSystemObject As Boolean
        Public Property DatabaseOptions As New DatabaseOptions
        Public ReadOnly Property FileGroups As New FileGroupCollection
        Public ReadOnly Property LogFiles As New LogFileCollection
        Public ReadOnly Property Users As New UserCollection
        Public ReadOnly Property Roles As New DatabaseRoleCollection
        Public ReadOnly Property ApplicationRoles As New ApplicationRoleCollection
        Public ReadOnly Property Schemas As New SchemaCollection
        Public ReadOnly Property Tables As New TableCollection
        Public ReadOnly Property Views As New ViewCollection
        Public ReadOnly Property StoredProcedures As New StoredProcedureCollection
        Public ReadOnly Property UserDefinedFunctions As New UserDefinedFunctionCollection
        Public ReadOnly Property UserDefinedDataTypes As New UserDefinedDataTypeCollection
        Public ReadOnly Property Defaults As New DefaultCollection
        Public ReadOnly Property Rules As New RuleCollection
        Public ReadOnly Property Triggers As New DatabaseDdlTriggerCollection
        Public ReadOnly Property Assemblies As New SqlAssemblyCollection
        Public ReadOnly Property FullTextCatalogs As New FullTextCatalogCollection
        Public ReadOnly Property PartitionFunctions As New PartitionFunctionCollection
        Public ReadOnly Property PartitionSchemes As New PartitionSchemeCollection
        Public ReadOnly Property SymmetricKeys As New SymmetricKeyCollection

        Public Function EnumDatabasePermissions() As DatabasePermissionInfo()
            Return PermissionsOf(Of DatabasePermissionInfo)()
        End Function

        ' One row per object of the asked types (by type name), sorted by name.
        Public Function EnumObjects(types As DatabaseObjectTypes, order As SortOrder) As DataTable
            Dim table As New DataTable
            table.Columns.Add("DatabaseObjectTypes")
            table.Columns.Add("Schema")
            table.Columns.Add("Name")
            table.Columns.Add("Urn")
            Dim kind As DatabaseObjectTypes
            For Each o In Descendants().OfType(Of NamedSmoObject)().OrderBy(Function(x) x.Name, StringComparer.OrdinalIgnoreCase)
                If [Enum].TryParse(o.GetType().Name, kind) AndAlso types.HasFlag(kind) Then
                    table.Rows.Add(kind.ToString(), If(TryCast(o, ScriptSchemaObjectBase)?.Schema, ""), o.Name, o.Urn.Value)
                End If
            Next
            Return table
        End Function

        ' The stand-in runs no T-SQL: the result is one empty table.
        Public Function ExecuteWithResults(sqlCommand As String) As DataSet
            Dim result As New DataSet
            result.Tables.Add()
            Return result
        End Function

        Public Sub Refresh()
        End Sub
    End Class

    Public NotInheritable Class Schema
        Inherits NamedSmoObject

        Public Property Parent As Database
        Public Property Owner As String

        Public Function EnumOwnedObjects() As Urn()
            Return Parent.Descendants().OfType(Of ScriptSchemaObjectBase)().Where(Function(o) String.Equals(o.Schema, Name, StringComparison.OrdinalIgnoreCase)).Select(Function(o) o.Urn).ToArray()
        End Function
    End Class

    Public NotInheritable Class User
        Inherits NamedSmoObject

        Public Property Parent As Database
        Public Property Login As String
        Public Property DefaultSchema As String

        ' The database roles that list this user among their members.
        Public Function EnumRoles() As StringCollection
            Dim list As New StringCollection
            For Each role In Parent.Roles.OfType(Of DatabaseRole)()
                If role.EnumMembers().Contains(Name) Then list.Add(role.Name)
            Next
            Return list
        End Function

        ' The objects of this database whose Owner is this user.
        Public Function EnumOwnedObjects() As Urn()
            Return Parent.Descendants().Where(Function(o) String.Equals(TryCast(o.GetType().GetProperty("Owner")?.GetValue(o), String), Name, StringComparison.OrdinalIgnoreCase)).Select(Function(o) o.Urn).ToArray()
        End Function
    End Class

    Public NotInheritable Class DatabaseRole
        Inherits NamedSmoObject

        Public Property Parent As Database
        ' The catalogue's comma-separated member names.
        Friend Property Members As String = ""

        Public Function EnumMembers() As StringCollection
            Return ServerRole.Names(Members)
        End Function
    End Class

    Public NotInheritable Class ApplicationRole : Inherits NamedSmoObject : Public Property Parent As Database : End Class
    Public NotInheritable Class SqlAssembly : Inherits NamedSmoObject : Public Property Parent As Database : End Class
    Public NotInheritable Class FullTextCatalog : Inherits NamedSmoObject : End Class
    Public NotInheritable Class PartitionFunction : Inherits NamedSmoObject : End Class
    Public NotInheritable Class PartitionScheme : Inherits NamedSmoObject : End Class
    Public NotInheritable Class SymmetricKey : Inherits NamedSmoObject : End Class

    Public NotInheritable Class DatabaseDdlTrigger
        Inherits NamedSmoObject

        Public Property Parent As Database
        Public Property IsSystemObject As Boolean
    End Class

    Public NotInheritable Class ExtendedProperty
        Inherits NamedSmoObject

        Public Property Value As Object
    End Class

    Public NotInheritable Class FileGroup
        Inherits NamedSmoObject

        Public Property [ReadOnly] As Boolean
        Public Property IsDefault As Boolean
        Public ReadOnly Property Files As New DataFileCollection
    End Class

    Public Class DatabaseFile
        Inherits NamedSmoObject

        Public Property Size As Double
        Public Property Growth As Double
        Public Property GrowthType As FileGrowthType
    End Class

    Public NotInheritable Class DataFile : Inherits DatabaseFile : End Class
    Public NotInheritable Class LogFile : Inherits DatabaseFile : End Class

End Namespace
