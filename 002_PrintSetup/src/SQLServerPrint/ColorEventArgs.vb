Imports PrintSetup
Imports System.ComponentModel

Namespace Global.SQLServerPrint
    ''' <summary>
    ''' Event data for one picked color, set only through the constructor.
    ''' </summary>
    Public Class ColorEventArgs
        Inherits EventArgs

        Private m_color As Color

        Public Sub New( _
            ByVal newcolor As Color)
            m_color = newcolor
        End Sub

        ''' <summary>
        ''' Read-only, so no handler can change the color other handlers see.
        ''' </summary>
        Public ReadOnly Property color() As Color
            Get
                Return m_color
            End Get
        End Property
    End Class
End Namespace
