' Stand-in for the maker's library ValretroLibraryVB (units), which can't be had here.
' Values are stored in imperial units; a UnitType converts them for the form in use
' (GlobalVars.UnitsGlobal "ENGLISH" or "METRIC").
Imports System.Globalization

Namespace ValretroLibraryVB

    Public Module PublicUnits

    Public Class UnitType
        Public ReadOnly Property English As String
        Public ReadOnly Property Metric As String
        Public ReadOnly Property Factor As Double
        Public ReadOnly Property Offset As Double
        Public ReadOnly Property Places As Integer

        Public Sub New(english As String, metric As String, factor As Double, places As Integer, Optional offset As Double = 0)
            Me.English = english : Me.Metric = metric : Me.Factor = factor : Me.Places = places : Me.Offset = offset
        End Sub

        Private Shared ReadOnly Property IsMetric As Boolean
            Get
                Return GlobalVars.UnitsGlobal = "METRIC"
            End Get
        End Property

        Public ReadOnly Property Units As String
            Get
                Return If(IsMetric, Metric, English)
            End Get
        End Property

        ''' <summary>Converts a stored (imperial) value to the unit shown.</summary>
        Public Function ToForm(value As Double) As Double
            Return If(IsMetric, (value + Offset) * Factor, value)
        End Function

        ''' <summary>The value in the unit shown, with up to Places decimals.</summary>
        Public Function SendStrToForm(value As Double, Optional showUnits As Boolean = False, Optional groupDigits As Boolean = False) As String
            Dim text = Math.Round(ToForm(value), Places).ToString(If(groupDigits, "#,0.", "0.") & New String("#"c, Places), CultureInfo.InvariantCulture)
            Return If(showUnits, $"{text} {Units}", text)
        End Function

        ''' <summary>Reads a value typed in the unit shown and returns it stored (imperial).</summary>
        Public Function GetValFromForm(text As String) As Double
            Dim value = ValretroFunctions.StrVal(text)
            Return If(IsMetric, value / Factor - Offset, value)
        End Function
    End Class

    Public Class Unit
        Public Shared ReadOnly Temperature As New UnitType("°F", "°C", 5 / 9, 1, -32)
        Public Class Length
            Public Shared ReadOnly Ft_m_3places As New UnitType("ft", "m", 0.3048, 3)
            Public Shared ReadOnly In_mm As New UnitType("in", "mm", 25.4, 3)
        End Class
        Public Class Elevation
            Public Shared ReadOnly Flex3 As New UnitType("ft", "m", 0.3048, 3)
        End Class
        Public Class Angular
            Public Class Degrees
                Public Shared ReadOnly Places2 As New UnitType("Deg", "Deg", 1, 2)
            End Class
        End Class
        Public Class Area
            Public Shared ReadOnly In_Cm As New UnitType("in²", "cm²", 6.4516, 3)
        End Class
        Public Class MomOfInertia
            Public Shared ReadOnly In_Cm As New UnitType("in⁴", "cm⁴", 41.6231426, 3)
        End Class
        Public Class Volume
            Public Shared ReadOnly In_Cm As New UnitType("in³", "cm³", 16.387064, 3)
        End Class
    End Class

    End Module

    Public Module PublicConst
        Public Enum uiTypes
            Elevation
            Length
            Text
        End Enum
    End Module

    Namespace Units
        ''' <summary>A Yes/No input.</summary>
        Public Class [Boolean]
            Public Property Value As System.Boolean
            Public Sub New()
            End Sub
            Public Sub New(value As System.Boolean)
                Me.Value = value
            End Sub
            Public Shared Widening Operator CType(b As [Boolean]) As System.Boolean
                Return b IsNot Nothing AndAlso b.Value
            End Operator
            Public Overrides Function ToString() As String
                Return Value.ToString
            End Function
        End Class

        Public Class Number
            Public Property Value As Double
            Public Sub New()
            End Sub
            Public Sub New(value As Double)
                Me.Value = value
            End Sub
            Public Overrides Function ToString() As String
                Return Value.ToString(CultureInfo.InvariantCulture)
            End Function
        End Class

        ''' <summary>A length kept in inches.</summary>
        Public Class Length
            Public Property Inches As New Number
            Public Sub New()
            End Sub
            Public Sub New(inches As Double)
                Me.Inches.Value = inches
            End Sub
            Public Overrides Function ToString() As String
                Return Inches.ToString
            End Function
        End Class

        ''' <summary>A stress or modulus kept in psi.</summary>
        Public Class Stress
            Public Property PSI As Double
            Public Sub New()
            End Sub
            Public Sub New(psi As Double)
                Me.PSI = psi
            End Sub
            Public Overrides Function ToString() As String
                Return PSI.ToString(CultureInfo.InvariantCulture)
            End Function
        End Class
    End Namespace

End Namespace
