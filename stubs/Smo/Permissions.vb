' Stands in for SMO's permission lists (Microsoft.SqlServer.Management.Smo): the catalogue's grants, denials and their grantees.
Namespace Microsoft.SqlServer.Management.Smo

    Public Enum PermissionState
        Deny
        Grant
        GrantWithGrant
    End Enum

    ' What a permission is on, after the securable's type name.
    Public Enum ObjectClass
        ObjectOrColumn
        Server
        Database
        Schema
        Login
        ServerRole
        User
        DatabaseRole
        ApplicationRole
        SqlAssembly
    End Enum

    Public Enum PrincipalType
        Login
        ServerRole
        User
        DatabaseRole
        ApplicationRole
    End Enum

    Public Class PermissionInfo
        Friend Securable As SqlSmoObject

        Public Property Grantee As String
        Public Property Grantor As String
        Public Property PermissionState As PermissionState

        Public ReadOnly Property ObjectClass As ObjectClass
            Get
                Dim kind As ObjectClass
                Return If([Enum].TryParse(Securable.GetType().Name, kind), kind, ObjectClass.ObjectOrColumn)
            End Get
        End Property

        ' Found among the principals of the securable's database, then of its server.
        Public ReadOnly Property GranteeType As PrincipalType
            Get
                Dim db = Securable.Ancestor(Of Database)()
                If db IsNot Nothing Then
                    If db.Roles(Grantee) IsNot Nothing Then Return PrincipalType.DatabaseRole
                    If db.ApplicationRoles(Grantee) IsNot Nothing Then Return PrincipalType.ApplicationRole
                    If db.Users(Grantee) IsNot Nothing Then Return PrincipalType.User
                End If
                Return If(Securable.Ancestor(Of Server)().Roles(Grantee) IsNot Nothing, PrincipalType.ServerRole, PrincipalType.Login)
            End Get
        End Property
    End Class

    Public Class ObjectPermissionInfo : Inherits PermissionInfo : Public Property PermissionType As ObjectPermissionSet : End Class
    Public Class DatabasePermissionInfo : Inherits PermissionInfo : Public Property PermissionType As DatabasePermissionSet : End Class
    Public Class ServerPermissionInfo : Inherits PermissionInfo : Public Property PermissionType As ServerPermissionSet : End Class

    ' Made from a comma-separated list of permission names; each sets the Boolean property of that name.
    Public MustInherit Class PermissionSetBase
        Private ReadOnly Names As New List(Of String)

        Protected Sub New(text As String)
            For Each name In text.Split(","c).Select(Function(n) n.Trim())
                Names.Add(name)
                Me.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)?.SetValue(Me, True)
            Next
        End Sub

        Public Overrides Function ToString() As String
            Return String.Join(", ", Names)
        End Function
    End Class

    Public NotInheritable Class ObjectPermissionSet
        Inherits PermissionSetBase

        Friend Sub New(text As String)
            MyBase.New(text)
        End Sub
    End Class

    Public NotInheritable Class ServerPermissionSet
        Inherits PermissionSetBase

        Friend Sub New(text As String)
            MyBase.New(text)
        End Sub

        Public Property AdministerBulkOperations As Boolean
        Public Property AlterAnyConnection As Boolean
        Public Property AlterAnyDatabase As Boolean
        Public Property AlterAnyEndpoint As Boolean
        Public Property AlterSettings As Boolean
        Public Property AlterTrace As Boolean
        Public Property AuthenticateServer As Boolean
        Public Property ControlServer As Boolean
        Public Property AlterAnyCredential As Boolean
        Public Property AlterAnyEventNotification As Boolean
        Public Property AlterAnyLinkedServer As Boolean
        Public Property AlterAnyLogin As Boolean
        Public Property AlterResources As Boolean
        Public Property AlterServerState As Boolean
        Public Property ConnectSql As Boolean
        Public Property CreateAnyDatabase As Boolean
        Public Property CreateDdlEventNotification As Boolean
        Public Property CreateEndpoint As Boolean
        Public Property ExternalAccessAssembly As Boolean
        Public Property Shutdown As Boolean
        Public Property ViewAnyDatabase As Boolean
        Public Property ViewAnyDefinition As Boolean
        Public Property ViewServerState As Boolean
    End Class

    Public NotInheritable Class DatabasePermissionSet
        Inherits PermissionSetBase

        Friend Sub New(text As String)
            MyBase.New(text)
        End Sub

        Public Property Alter As Boolean
        Public Property AlterAnyApplicationRole As Boolean
        Public Property AlterAnyDataspace As Boolean
        Public Property AlterAnyRole As Boolean
        Public Property AlterAnyRoute As Boolean
        Public Property AlterAnySchema As Boolean
        Public Property BackupDatabase As Boolean
        Public Property Control As Boolean
        Public Property CreateAggregate As Boolean
        Public Property CreateCertificate As Boolean
        Public Property CreateFunction As Boolean
        Public Property CreateRemoteServiceBinding As Boolean
        Public Property CreateRule As Boolean
        Public Property CreateService As Boolean
        Public Property CreateTable As Boolean
        Public Property AlterAnyAssembly As Boolean
        Public Property AlterAnyAsymmetricKey As Boolean
        Public Property AlterAnyCertificate As Boolean
        Public Property AlterAnyContract As Boolean
        Public Property AlterAnyDatabaseDdlTrigger As Boolean
        Public Property AlterAnyDatabaseEventNotification As Boolean
        Public Property AlterAnyFulltextCatalog As Boolean
        Public Property AlterAnyMessageType As Boolean
        Public Property AlterAnyRemoteServiceBinding As Boolean
        Public Property AlterAnyService As Boolean
        Public Property AlterAnySymmetricKey As Boolean
        Public Property AlterAnyUser As Boolean
        Public Property Authenticate As Boolean
        Public Property BackupLog As Boolean
        Public Property Checkpoint As Boolean
        Public Property Connect As Boolean
        Public Property ConnectReplication As Boolean
        Public Property CreateAssembly As Boolean
        Public Property CreateAsymmetricKey As Boolean
        Public Property CreateContract As Boolean
        Public Property CreateDatabase As Boolean
        Public Property CreateDatabaseDdlEventNotification As Boolean
        Public Property CreateDefault As Boolean
        Public Property CreateFulltextCatalog As Boolean
        Public Property CreateMessageType As Boolean
        Public Property CreateProcedure As Boolean
        Public Property CreateQueue As Boolean
        Public Property CreateRole As Boolean
        Public Property CreateRoute As Boolean
        Public Property CreateSchema As Boolean
        Public Property CreateSymmetricKey As Boolean
        Public Property CreateSynonym As Boolean
        Public Property CreateType As Boolean
        Public Property CreateView As Boolean
        Public Property CreateXmlSchemaCollection As Boolean
        Public Property Delete As Boolean
        Public Property Execute As Boolean
        Public Property Insert As Boolean
        Public Property References As Boolean
        Public Property [Select] As Boolean
        Public Property Showplan As Boolean
        Public Property SubscribeQueryNotifications As Boolean
        Public Property TakeOwnership As Boolean
        Public Property Update As Boolean
        Public Property ViewDatabaseState As Boolean
        Public Property ViewDefinition As Boolean
    End Class

End Namespace
