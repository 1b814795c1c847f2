' Stand-in for ComponentOne's document/preview component: units, sizes and enumerations.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace C1.C1Preview

    ''' <summary>Unit types; 6 and 10 are the numbers the code writes for points and centimetres.</summary>
    Public Enum UnitTypeEnum
        Inch = 1
        Mm = 2
        Twip = 3
        Twips = 3
        Point = 6
        Cm = 10
    End Enum

    Public Enum AlignHorzEnum
        Left = 0
        Center = 1
        Right = 2
        Justify = 3
    End Enum

    Public Enum AlignVertEnum
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    Public Enum BreakEnum
        None = 0
        Page = 1
    End Enum

    Public Enum BusyStateEnum
        Ready = 0
    End Enum

    Public Enum FlowAlignEnum
        Center = 1
    End Enum

    Public Enum MeasurementDeviceEnum
        Screen = 1
    End Enum

    Public Enum SplitBehaviorEnum
        SplitIfNeeded = 1
        SplitIfLarge = 2
    End Enum

    Public Enum TableHeaderEnum
        Page = 1
    End Enum

    Public Enum TableSizingModeEnum
        Fixed = 1
        Auto = 2
    End Enum

    Public Enum StorageType
        Memory = 0
        TempFile = 1
    End Enum

    ''' <summary>
    ''' A length: a number in a unit (no unit: the document's unit), a percentage, Auto or Empty.
    ''' </summary>
    Public Structure Unit
        Private Enum Kind As Byte
            Empty
            Value
            Percent
            Auto
        End Enum

        Private Shared ReadOnly s_Pattern As New Regex("^([+-]?(?:\d+\.?\d*|\.\d+)(?:e[+-]?\d+)?)\s*([a-z%]*)$")

        Public Shared ReadOnly Empty As Unit

        Private ReadOnly _value As Double
        Private ReadOnly _units As UnitTypeEnum
        Private ReadOnly _kind As Kind

        Public Sub New(ByVal value As Double, ByVal units As UnitTypeEnum)
            _value = value
            _units = units
            _kind = Kind.Value
        End Sub

        ''' <summary>Reads "1in", "2cm", "10mm", "12pt", "20tw", "50%", "auto" or a number; other text reads as Auto.</summary>
        Public Sub New(ByVal text As String)
            Dim t As String = If(text, "").Trim().ToLowerInvariant()
            If t = "" Then Return
            _kind = Kind.Auto
            Dim m As Match = s_Pattern.Match(t)
            If Not m.Success Then Return
            _value = Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
            _kind = Kind.Value
            Select Case m.Groups(2).Value
                Case ""
                Case "in" : _units = UnitTypeEnum.Inch
                Case "cm" : _units = UnitTypeEnum.Cm
                Case "mm" : _units = UnitTypeEnum.Mm
                Case "pt" : _units = UnitTypeEnum.Point
                Case "tw", "twip", "twips" : _units = UnitTypeEnum.Twip
                Case "%" : _kind = Kind.Percent
                Case Else
                    _value = 0
                    _kind = Kind.Auto
            End Select
        End Sub

        ''' <summary>The length in the given unit; 0 for Empty, Auto and percentages.</summary>
        Public Function ConvertUnit(ByVal units As UnitTypeEnum) As Double
            If _kind <> Kind.Value Then Return 0
            If _units = 0 Then Return _value
            Return _value * InchesPer(_units) / InchesPer(units)
        End Function

        ''' <summary>The length in points, a number without a unit being in documentUnit.</summary>
        Friend Function ToPoints(ByVal documentUnit As UnitTypeEnum) As Double
            If _kind <> Kind.Value Then Return 0
            Return _value * InchesPer(If(_units = 0, documentUnit, _units)) * 72
        End Function

        Friend ReadOnly Property IsLength As Boolean
            Get
                Return _kind = Kind.Value
            End Get
        End Property

        Friend Shared Function InchesPer(ByVal units As UnitTypeEnum) As Double
            Select Case units
                Case UnitTypeEnum.Cm : Return 1 / 2.54
                Case UnitTypeEnum.Mm : Return 1 / 25.4
                Case UnitTypeEnum.Point : Return 1 / 72
                Case UnitTypeEnum.Twip : Return 1 / 1440
                Case Else : Return 1
            End Select
        End Function

        Public Shared Widening Operator CType(ByVal text As String) As Unit
            Return New Unit(text)
        End Operator

        Public Shared Widening Operator CType(ByVal value As Double) As Unit
            Return New Unit(value, 0)
        End Operator

        Public Shared Widening Operator CType(ByVal value As Integer) As Unit
            Return New Unit(value, 0)
        End Operator
    End Structure

    Public Structure UnitPoint
        Private ReadOnly _x As Unit
        Private ReadOnly _y As Unit

        Public Sub New(ByVal x As Unit, ByVal y As Unit)
            _x = x
            _y = y
        End Sub
    End Structure

    Public Structure SizeD
        Private ReadOnly _width As Double
        Private ReadOnly _height As Double

        Friend Sub New(ByVal width As Double, ByVal height As Double)
            _width = width
            _height = height
        End Sub

        Public ReadOnly Property Width As Double
            Get
                Return _width
            End Get
        End Property

        Public ReadOnly Property Height As Double
            Get
                Return _height
            End Get
        End Property
    End Structure

End Namespace
