' Stands in for SMO's server-level objects (Microsoft.SqlServer.Management.Smo): a server read from a catalogue file.
Namespace Microsoft.SqlServer.Management.Smo

    Public NotInheritable Class Server
        Inherits SqlSmoObject

        ' The name is the catalogue file's path.
        Public Sub New(name As String)
            Me.New(New ServerConnection(name))
        End Sub

        Public Sub New(serverConnection As ServerConnection)
            ConnectionContext = serverConnection
            serverConnection.Connect()
            Dim document As New XmlDocument
            document.Load(serverConnection.ServerInstance)
            Catalogue.Fill(Me, document.DocumentElement)
        End Sub

        Public ReadOnly Property ConnectionContext As ServerConnection
        Public ReadOnly Property Name As String
            Get
                Return ConnectionContext.ServerInstance
            End Get
        End Property
        Public ReadOnly Property Databases As New DatabaseCollection
        Public ReadOnly Property Logins As New LoginCollection
        Public ReadOnly Property Roles As New ServerRoleCollection
        Public ReadOnly Property Credentials As New CredentialCollection
        Public ReadOnly Property LinkedServers As New LinkedServerCollection
        Public ReadOnly Property BackupDevices As New BackupDeviceCollection
        Public ReadOnly Property Triggers As New ServerDdlTriggerCollection
        Public Property Configuration As New Configuration
        Public Property Information As New Information
        Public Property Settings As New Settings
        Public Property UserOptions As New UserOptions
        Friend ReadOnly Property Processes As New List(Of Process)

        Friend Overrides Function UrnKeys() As String
            Return "[@Name=" & Quote(Name) & "]"
        End Function

        Public Function EnumServerPermissions() As ServerPermissionInfo()
            Return PermissionsOf(Of ServerPermissionInfo)()
        End Function

        ' One row a process of the catalogue, one column an attribute.
        Public Function EnumProcesses() As DataTable
            Dim table As New DataTable
            For Each entry In Processes
                Dim row = table.Rows.Add()
                For Each attribute In entry.Extra
                    If Not table.Columns.Contains(attribute.Name) Then table.Columns.Add(attribute.Name)
                    row(attribute.Name) = attribute.Value
                Next
            Next
            Return table
        End Function

        ' Fields are not fetched ahead: every property is already read from the catalogue.
        Public Sub SetDefaultInitFields(typeObject As Type, ParamArray fields As String())
        End Sub

        Public Sub SetDefaultInitFields(typeObject As Type, allFields As Boolean)
        End Sub

        Public Sub Refresh()
        End Sub
    End Class

    ' Objects whose only content is their Properties (the catalogue's attributes).
    Public NotInheritable Class Information : Inherits SqlSmoObject : End Class
    Public NotInheritable Class Settings : Inherits SqlSmoObject : End Class
    Public NotInheritable Class UserOptions : Inherits SqlSmoObject : End Class
    Public NotInheritable Class DatabaseOptions : Inherits SqlSmoObject : End Class

    Public Class Configuration
        Public ReadOnly Property Properties As New ConfigPropertyCollection
    End Class

    Public NotInheritable Class ConfigProperty
        Public Property DisplayName As String
        Public Property Description As String
        Public Property ConfigValue As Integer
        Public Property RunValue As Integer
        Public Property Minimum As Integer
        Public Property Maximum As Integer
        Public Property IsAdvanced As Boolean
        Public Property IsDynamic As Boolean
    End Class

    Public NotInheritable Class Login
        Inherits NamedSmoObject

        Public Property Parent As Server

        ' The databases with a user for this login.
        Public Function EnumDatabaseMappings() As DatabaseMapping()
            Return (From db In Parent.Databases.OfType(Of Database)()
                    From u In db.Users.OfType(Of User)()
                    Where String.Equals(u.Login, Name, StringComparison.OrdinalIgnoreCase)
                    Select New DatabaseMapping(db.Name, u.Name)).ToArray()
        End Function

        ' The server roles this login is a member of.
        Public Function ListMembers() As StringCollection
            Dim list As New StringCollection
            For Each role In Parent.Roles.OfType(Of ServerRole)()
                If role.EnumServerRoleMembers().Contains(Name) Then list.Add(role.Name)
            Next
            Return list
        End Function
    End Class

    Public NotInheritable Class DatabaseMapping
        Friend Sub New(dbName As String, userName As String)
            Me.DBName = dbName
            Me.UserName = userName
        End Sub

        Public ReadOnly Property DBName As String
        Public ReadOnly Property UserName As String
    End Class

    Public NotInheritable Class ServerRole
        Inherits NamedSmoObject

        ' The catalogue's comma-separated member names.
        Friend Property Members As String = ""

        Public Function EnumServerRoleMembers() As StringCollection
            Return Names(Members)
        End Function

        Friend Shared Function Names(list As String) As StringCollection
            Dim result As New StringCollection
            result.AddRange(list.Split(","c).Select(Function(n) n.Trim()).Where(Function(n) n <> "").ToArray())
            Return result
        End Function
    End Class

    ' A process the catalogue lists: its attributes are kept among its Properties.
    Public NotInheritable Class Process : Inherits SqlSmoObject : End Class

    Public NotInheritable Class Credential : Inherits NamedSmoObject : End Class
    Public NotInheritable Class LinkedServer : Inherits NamedSmoObject : End Class
    Public NotInheritable Class BackupDevice : Inherits NamedSmoObject : End Class
    Public NotInheritable Class ServerDdlTrigger : Inherits NamedSmoObject : End Class

End Namespace
