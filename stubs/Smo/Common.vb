' Stands in for SMO's connection classes (Microsoft.SqlServer.Management.Common); the server instance is a catalogue file's path.
Namespace Microsoft.SqlServer.Management.Common

    Public Class ConnectionSettings
        Public Property ServerInstance As String
        Public Property LoginSecure As Boolean = True
        Public Property Login As String
        Public Property Password As String
    End Class

    Public MustInherit Class ConnectionManager
        Inherits ConnectionSettings

        Public ReadOnly Property IsOpen As Boolean

        ' Connecting finds the catalogue file; a path with no file fails as an unreachable server does.
        Public Sub Connect()
            If Not System.IO.File.Exists(ServerInstance) Then
                Throw New ConnectionFailureException("Failed to connect to server " & ServerInstance & ".")
            End If
            _IsOpen = True
        End Sub

        Public Sub Disconnect()
            _IsOpen = False
        End Sub
    End Class

    Public NotInheritable Class ServerConnection
        Inherits ConnectionManager

        Public Sub New(serverInstance As String)
            Me.ServerInstance = serverInstance
        End Sub
    End Class

    Public Class ConnectionFailureException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace

Namespace Microsoft.SqlServer.Management.Sdk.Sfc

    ' An object's path from the server down, e.g. Server[@Name='x']/Database[@Name='y']/Table[@Name='t' and @Schema='dbo'].
    Public Class Urn
        Public Sub New(value As String)
            Me.Value = value
        End Sub

        Public ReadOnly Property Value As String

        Private ReadOnly Property LastLevel As String
            Get
                Dim quoted As Boolean, start As Integer
                For i = 0 To Value.Length - 1
                    If Value(i) = "'"c Then quoted = Not quoted
                    If Value(i) = "/"c AndAlso Not quoted Then start = i + 1
                Next
                Return Value.Substring(start)
            End Get
        End Property

        Public ReadOnly Property Type As String
            Get
                Dim level = LastLevel
                Return If(level.Contains("["), level.Substring(0, level.IndexOf("["c)), level)
            End Get
        End Property

        Public Function GetAttribute(attributeName As String) As String
            For Each m As Match In Regex.Matches(LastLevel, "@(\w+)='((?:[^']|'')*)'")
                If String.Equals(m.Groups(1).Value, attributeName, StringComparison.OrdinalIgnoreCase) Then Return m.Groups(2).Value.Replace("''", "'")
            Next
            Return Nothing
        End Function
    End Class

End Namespace
