' Stands in for SMO's schema objects: tables, views, columns, keys, code objects and types (Microsoft.SqlServer.Management.Smo).
Namespace Microsoft.SqlServer.Management.Smo

    Public Enum SqlDataType
        None
        [Char]
        NChar
        VarChar
        VarCharMax
        NVarChar
        NVarCharMax
        NText
        VarBinary
        VarBinaryMax
        [Decimal]
        Numeric
    End Enum

    Public Enum IndexKeyType
        None
        DriPrimaryKey
        DriUniqueKey
    End Enum

    ' Made from a type as written in T-SQL: "int", "nvarchar(50)", "varchar(max)", "decimal(10,2)", or a user type's name.
    Public Class DataType
        Friend Sub New(text As String)
            Dim open = text.IndexOf("("c)
            Name = If(open < 0, text, text.Substring(0, open)).Trim()
            Dim args = If(open < 0, New String() {}, text.Substring(open + 1).TrimEnd(")"c, " "c).Split(","c).Select(Function(a) a.Trim()).ToArray())
            Dim isMax = args.Length = 1 AndAlso args(0).Equals("max", StringComparison.OrdinalIgnoreCase)
            Dim kind As SqlDataType
            If [Enum].TryParse(Name & If(isMax, "Max", ""), True, kind) Then SqlDataType = kind
            If isMax Then
                MaximumLength = -1
            ElseIf args.Length > 0 AndAlso (kind = SqlDataType.Decimal OrElse kind = SqlDataType.Numeric) Then
                NumericPrecision = CInt(args(0))
                NumericScale = If(args.Length > 1, CInt(args(1)), 0)
            ElseIf args.Length > 0 Then
                MaximumLength = CInt(args(0))
            End If
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property SqlDataType As SqlDataType
        Public ReadOnly Property MaximumLength As Integer
        Public ReadOnly Property NumericPrecision As Integer
        Public ReadOnly Property NumericScale As Integer
    End Class

    Public Class TableViewTableTypeBase
        Inherits ScriptSchemaObjectBase
    End Class

    Public Class TableViewBase
        Inherits TableViewTableTypeBase

        Public Property Parent As Database
        Public Property IsSystemObject As Boolean
        Public ReadOnly Property Columns As New ColumnCollection
        Public ReadOnly Property Indexes As New IndexCollection
        Public ReadOnly Property Triggers As New TriggerCollection
    End Class

    Public NotInheritable Class Table
        Inherits TableViewBase

        Public ReadOnly Property ForeignKeys As New ForeignKeyCollection
        Public ReadOnly Property Checks As New CheckCollection
    End Class

    Public NotInheritable Class View
        Inherits TableViewBase

        Public Property TextHeader As String
        Public Property TextBody As String
    End Class

    Public NotInheritable Class Column
        Inherits NamedSmoObject

        Public Property Parent As SqlSmoObject
        Public Property DataType As DataType
        Public Property Nullable As Boolean
        Public Property Identity As Boolean
        Public Property NotForReplication As Boolean
        Public Property IsPersisted As Boolean
        Public Property Computed As Boolean
        Public Property RowGuidCol As Boolean
        ' Names of the bound default and rule.
        Public Property [Default] As String = ""
        Public Property Rule As String = ""
        Public Property DefaultConstraint As DefaultConstraint

        ' The column's position in its table, from 1.
        Public ReadOnly Property ID As Integer
            Get
                Return DirectCast(Parent, TableViewBase).Columns.Items.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property InPrimaryKey As Boolean
            Get
                Return DirectCast(Parent, TableViewBase).Indexes.OfType(Of Index)().Any(Function(i) i.IndexKeyType = IndexKeyType.DriPrimaryKey AndAlso i.IndexedColumns(Name) IsNot Nothing)
            End Get
        End Property

        Public ReadOnly Property IsForeignKey As Boolean
            Get
                Dim owner = TryCast(Parent, Table)
                Return owner IsNot Nothing AndAlso owner.ForeignKeys.OfType(Of ForeignKey)().Any(Function(k) k.Columns(Name) IsNot Nothing)
            End Get
        End Property
    End Class

    Public NotInheritable Class DefaultConstraint
        Inherits NamedSmoObject

        Public Property Text As String
    End Class

    Public NotInheritable Class Index
        Inherits NamedSmoObject

        Public Property IndexKeyType As IndexKeyType
        Public Property IsClustered As Boolean
        Public ReadOnly Property IndexedColumns As New IndexedColumnCollection
    End Class

    Public NotInheritable Class IndexedColumn : Inherits NamedSmoObject : End Class

    Public NotInheritable Class ForeignKey
        Inherits NamedSmoObject

        Public Property ReferencedTable As String
        Public Property ReferencedKey As String
        Public Property IsChecked As Boolean = True
        Public Property IsEnabled As Boolean = True
        Public ReadOnly Property Columns As New ForeignKeyColumnCollection
    End Class

    Public NotInheritable Class ForeignKeyColumn : Inherits NamedSmoObject : End Class

    Public NotInheritable Class Check
        Inherits NamedSmoObject

        Public Property Text As String
        Public Property IsEnabled As Boolean
        Public Property IsChecked As Boolean
        Public Property CreateDate As Date
        Public Property DateLastModified As Date
    End Class

    Public NotInheritable Class Trigger
        Inherits NamedSmoObject

        Public Property TextHeader As String
        Public Property TextBody As String
        Public Property IsEnabled As Boolean
        Public Property Insert As Boolean
        Public Property Update As Boolean
        Public Property Delete As Boolean
    End Class

    Public NotInheritable Class StoredProcedure
        Inherits ScriptSchemaObjectBase

        Public Property Parent As Database
        Public Property IsSystemObject As Boolean
        Public Property TextHeader As String
        Public Property TextBody As String

        ' The procedure's definition, from the catalogue's header and body.
        Public Function Script() As StringCollection
            Dim result As New StringCollection
            result.Add(TextHeader & TextBody)
            Return result
        End Function
    End Class

    Public NotInheritable Class UserDefinedFunction
        Inherits ScriptSchemaObjectBase

        Public Property Parent As Database
        Public Property IsSystemObject As Boolean
        Public Property TextHeader As String
        Public Property TextBody As String
        Public ReadOnly Property Parameters As New UserDefinedFunctionParameterCollection
    End Class

    Public Class ParameterBase
        Inherits NamedSmoObject

        Public Property DataType As DataType
    End Class

    Public Class Parameter
        Inherits ParameterBase

        Public Property DefaultValue As String = ""
    End Class

    Public NotInheritable Class UserDefinedFunctionParameter : Inherits Parameter : End Class

    Public NotInheritable Class UserDefinedDataType
        Inherits ScriptSchemaObjectBase

        Public Property Parent As Database
        ' Names of the bound default and rule.
        Public Property [Default] As String = ""
        Public Property Rule As String = ""

        ' The columns of this database whose type is this one.
        Public Function EnumBoundColumns() As SqlSmoObject()
            Return Parent.Descendants().OfType(Of Column)().Where(Function(c) c.DataType IsNot Nothing AndAlso String.Equals(c.DataType.Name, Name, StringComparison.OrdinalIgnoreCase)).ToArray()
        End Function
    End Class

    Public Class DefaultRuleBase
        Inherits ScriptSchemaObjectBase

        Public Property Parent As Database
        Public Property TextHeader As String
        Public Property TextBody As String

        Private Function IsBound(boundName As String) As Boolean
            Return String.Equals(boundName, Name, StringComparison.OrdinalIgnoreCase)
        End Function

        ' The columns, and the user types, that this default or rule is bound to.
        Public Function EnumBoundColumns() As SqlSmoObject()
            Return Parent.Descendants().OfType(Of Column)().Where(Function(c) IsBound(If(TypeOf Me Is Rule, c.Rule, c.Default))).ToArray()
        End Function

        Public Function EnumBoundDataTypes() As SqlSmoObject()
            Return Parent.UserDefinedDataTypes.OfType(Of UserDefinedDataType)().Where(Function(t) IsBound(If(TypeOf Me Is Rule, t.Rule, t.Default))).ToArray()
        End Function
    End Class

    Public NotInheritable Class [Default] : Inherits DefaultRuleBase : End Class
    Public NotInheritable Class Rule : Inherits DefaultRuleBase : End Class

End Namespace
