Imports System.Xml

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Friend NotInheritable Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Items As New ArrayList
    Private Document As New XmlDocument

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
