' Stands in for SMO's typed collections (Microsoft.SqlServer.Management.Smo); the catalogue reader fills them.
Namespace Microsoft.SqlServer.Management.Smo

    Public NotInheritable Class DatabaseCollection : Inherits SmoCollectionBase(Of Database, Server) : End Class
    Public NotInheritable Class LoginCollection : Inherits SmoCollectionBase(Of Login, Server) : End Class
    Public NotInheritable Class ServerRoleCollection : Inherits SmoCollectionBase(Of ServerRole, Server) : End Class
    Public NotInheritable Class CredentialCollection : Inherits SmoCollectionBase(Of Credential, Server) : End Class
    Public NotInheritable Class LinkedServerCollection : Inherits SmoCollectionBase(Of LinkedServer, Server) : End Class
    Public NotInheritable Class BackupDeviceCollection : Inherits SmoCollectionBase(Of BackupDevice, Server) : End Class
    Public NotInheritable Class ServerDdlTriggerCollection : Inherits SmoCollectionBase(Of ServerDdlTrigger, Server) : End Class
    Public NotInheritable Class ConfigPropertyCollection : Inherits SmoCollectionBase(Of ConfigProperty, Configuration) : End Class
    Public NotInheritable Class FileGroupCollection : Inherits SmoCollectionBase(Of FileGroup, Database) : End Class
    Public NotInheritable Class DataFileCollection : Inherits SmoCollectionBase(Of DataFile, FileGroup) : End Class
    Public NotInheritable Class LogFileCollection : Inherits SmoCollectionBase(Of LogFile, Database) : End Class
    Public NotInheritable Class UserCollection : Inherits SmoCollectionBase(Of User, Database) : End Class
    Public NotInheritable Class DatabaseRoleCollection : Inherits SmoCollectionBase(Of DatabaseRole, Database) : End Class
    Public NotInheritable Class ApplicationRoleCollection : Inherits SmoCollectionBase(Of ApplicationRole, Database) : End Class
    Public NotInheritable Class SchemaCollection : Inherits SmoCollectionBase(Of Schema, Database) : End Class
    Public NotInheritable Class TableCollection : Inherits SmoCollectionBase(Of Table, Database) : End Class
    Public NotInheritable Class ViewCollection : Inherits SmoCollectionBase(Of View, Database) : End Class
    Public NotInheritable Class StoredProcedureCollection : Inherits SmoCollectionBase(Of StoredProcedure, Database) : End Class
    Public NotInheritable Class UserDefinedFunctionCollection : Inherits SmoCollectionBase(Of UserDefinedFunction, Database) : End Class
    Public NotInheritable Class UserDefinedDataTypeCollection : Inherits SmoCollectionBase(Of UserDefinedDataType, Database) : End Class
    Public NotInheritable Class DefaultCollection : Inherits SmoCollectionBase(Of [Default], Database) : End Class
    Public NotInheritable Class RuleCollection : Inherits SmoCollectionBase(Of Rule, Database) : End Class
    Public NotInheritable Class DatabaseDdlTriggerCollection : Inherits SmoCollectionBase(Of DatabaseDdlTrigger, Database) : End Class
    Public NotInheritable Class SqlAssemblyCollection : Inherits SmoCollectionBase(Of SqlAssembly, Database) : End Class
    Public NotInheritable Class FullTextCatalogCollection : Inherits SmoCollectionBase(Of FullTextCatalog, Database) : End Class
    Public NotInheritable Class PartitionFunctionCollection : Inherits SmoCollectionBase(Of PartitionFunction, Database) : End Class
    Public NotInheritable Class PartitionSchemeCollection : Inherits SmoCollectionBase(Of PartitionScheme, Database) : End Class
    Public NotInheritable Class SymmetricKeyCollection : Inherits SmoCollectionBase(Of SymmetricKey, Database) : End Class
    Public NotInheritable Class ExtendedPropertyCollection : Inherits SmoCollectionBase(Of ExtendedProperty, SqlSmoObject) : End Class
    Public NotInheritable Class ColumnCollection : Inherits SmoCollectionBase(Of Column, SqlSmoObject) : End Class
    Public NotInheritable Class IndexCollection : Inherits SmoCollectionBase(Of Index, SqlSmoObject) : End Class
    Public NotInheritable Class IndexedColumnCollection : Inherits SmoCollectionBase(Of IndexedColumn, Index) : End Class
    Public NotInheritable Class TriggerCollection : Inherits SmoCollectionBase(Of Trigger, SqlSmoObject) : End Class
    Public NotInheritable Class CheckCollection : Inherits SmoCollectionBase(Of Check, SqlSmoObject) : End Class
    Public NotInheritable Class ForeignKeyCollection : Inherits SmoCollectionBase(Of ForeignKey, Table) : End Class
    Public NotInheritable Class ForeignKeyColumnCollection : Inherits SmoCollectionBase(Of ForeignKeyColumn, ForeignKey) : End Class
    Public NotInheritable Class UserDefinedFunctionParameterCollection : Inherits SmoCollectionBase(Of UserDefinedFunctionParameter, UserDefinedFunction) : End Class

End Namespace
