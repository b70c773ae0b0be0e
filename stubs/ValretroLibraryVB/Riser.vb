' Stand-in for the maker's library ValretroLibraryVB (the riser and its parts), which can't be had here.
' Elevations are in ft, diameters, thicknesses and sizes in in, weights in lb.
Imports System.Xml.Serialization

Namespace ValretroLibraryVB

    ''' <summary>A shell course: from the course below (or 0) up to its top Elevation.</summary>
    Public Class ClsCourse
        Inherits ClsItem
        Public Property Diameter As Double
        Public Property Thickness As Double
        Public Property Corrosion As Double
        Public Overrides Function IsComplete() As Boolean
            Return Elevation > 0 AndAlso Diameter > 0 AndAlso Thickness > 0
        End Function
    End Class

    Public Class ClsDims
        Inherits ClsInput
        Public Property Courses As New ClsCollection(Of ClsCourse)("Shell Courses")

        Public Sub New()
            Title = "Stack Geometry"
        End Sub

        Public ReadOnly Property RiserHt As Double
            Get
                Return If(Courses.HasItems, Courses.Max(Function(c) c.Elevation), 0)
            End Get
        End Property

        Public ReadOnly Property IsComplete As Boolean
            Get
                Return Courses.HasItems AndAlso Not Courses.IsError
            End Get
        End Property

        ''' <summary>The courses from the bottom up.</summary>
        Public Function Sorted() As List(Of ClsCourse)
            Return Courses.OrderBy(Function(c) c.Elevation).ToList
        End Function

        ''' <summary>The course that holds an elevation, or Nothing above the top.</summary>
        Public Function CourseAt(elev As Double) As ClsCourse
            Return Sorted.FirstOrDefault(Function(c) elev <= c.Elevation + 0.000001)
        End Function

        Public Function FindOD(elev As Double, Optional elevOffset As Double = 0) As Units.Length
            Dim c = CourseAt(elev + elevOffset)
            Return New Units.Length(If(c Is Nothing, 0, c.Diameter))
        End Function

        Public Function FindThk(elev As Double, corroded As Boolean) As Units.Length
            Dim c = CourseAt(elev)
            Return New Units.Length(If(c Is Nothing, 0, c.Thickness - If(corroded, c.Corrosion, 0)))
        End Function

        Public Overrides Function Edit() As Boolean
            Return WPFUserInput.Edit(Courses, Title)
        End Function
    End Class

    Public Class ClsMaterial
        Inherits ClsItem
        Public Property Name As String = ""
        Public Property Eh As New Units.Stress
        Public Property Ec As New Units.Stress
        Public Property Fyc As New Units.Stress
        Public Property FyhValue As Double
        ''' <summary>lb/in³</summary>
        Public Property Density As Double = 0.2836
        Public Overrides Function IsComplete() As Boolean
            Return Eh.PSI > 0 AndAlso Ec.PSI > 0 AndAlso Fyc.PSI > 0 AndAlso FyhValue > 0
        End Function
    End Class

    Public Class ClsGuySet
        Inherits ClsItem
        Public Property Radius As Double
        Public Property Cable_Dia As Double
        Public Property Pretension As Double
    End Class

    Public Class ClsGuySys
        Inherits ClsInput
        Public Property GuysPerSet As Integer = 3
        Public Property Symmetrical As Boolean = True
        Public Property DirectionAngleIncrement As Double
        Public Property InstallationTemperature As Double = 70
        Public Property GuySets As New ClsCollection(Of ClsGuySet)("Guy Sets")
        Public Property DMSets As New ClsCollection(Of ClsAttachment)("Deadman Sets")

        Public Sub New()
            Title = "Guy Wires"
        End Sub

        Public Function NumGuys() As Integer
            Return GuySets.Count * GuysPerSet
        End Function
    End Class

    Public Class ClsSupport
        Inherits ClsItem
        Public Property Type As String = "Fixed"
        ''' <summary>in; a support with a gap restrains only once the stack has moved that far.</summary>
        Public Property Gap As Double
    End Class

    Public Class Stiffener
        Inherits ClsAttachment
    End Class

    Public Class ClsStiffener_Collection
        Inherits ClsCollection(Of Stiffener)
        Public Sub New()
            MyBase.New("Stiffening Rings")
        End Sub
        ''' <summary>Orders the rings from the top down and ties them to this collection for the stress code.</summary>
        Public Sub Setup(stressCode As String, sort As Boolean, setParents As Boolean)
            If sort Then SortDescending()
            If setParents Then ForEach(Sub(r) r.Parent = Me)
        End Sub
    End Class

    ''' <summary>The ladders, edited in one window with the platforms.</summary>
    Public Class ClsLadders
        Inherits ClsCollection(Of ClsAttachment)
        <XmlIgnore> Public Property Platforms As ClsCollection(Of ClsAttachment)
        Public Sub New()
            MyBase.New("Ladders")
        End Sub
        Public Overrides Function Edit() As Boolean
            Return WPFUserInput.Edit(New LaddersAndPlatforms With {.Ladders = Me, .Platforms = Platforms}, "Ladders and Platforms")
        End Function
    End Class

    Public Class LaddersAndPlatforms
        Public Property Ladders As ClsLadders
        Public Property Platforms As ClsCollection(Of ClsAttachment)
    End Class

    Public Class ClsPressure
        Inherits ClsItem
        ''' <summary>psi</summary>
        Public Property Pressure As Double
    End Class

    Public Class ClsBaseplate
        Inherits ClsInput
        Public Property BaseplateType As String = "None"
        Public Property OD As New Units.Length
        Public Property ID As New Units.Length
        Public Property Dbc As New Units.Length
        Public Property Dbh As New Units.Length
        Public Property Dbolt As New Units.Length
        Public Property Nbolt As New Units.Number
        Public Property Pw As Double
        Public Property Pl As Double
        Public Property Pt As Double
        Public Property Pdh As Double
        Public Property Max_Shear As Double
        Public Property Max_Tension As Double
        Public Property Max_Comp_Stress As Double
    End Class

    Public Class ClsSupportChair
        Inherits ClsInput
        Public Property SupportChairType As String = "None"
        Public Property Height As Double
        Public Property Gusset_Thk As Double
    End Class

    Public Class ClsFlare
        Inherits ClsInput
        Public Property Type As String = "NONE"
        Public Property Weight As Double
        Public Property Diameter As Double
        Public Property Length As Double
    End Class

    Public Class ClsFloor
        Inherits ClsInput
        Public Property IsFloor As Boolean
        Public Property Elevation As Double
        Public Property Thickness As Double
    End Class

    Public Class ClsLiner
        Inherits ClsInput
        Public Property Include As New Units.Boolean
        Public Property Thickness As Double
        Public Property Material As String = ""
    End Class

    Public Class ClsRiserSettings
        Inherits ClsInput
        ''' <summary>°F</summary>
        Public Property Design_Temp As Double = 70
    End Class

    Public Class ClsDampPad
        Inherits ClsInput
        Public Property Pad_Thk As Double
        Public Property Wash_Thk As Double
    End Class

    ''' <summary>One element of the riser as the analysis divides it.</summary>
    Public Class ClsRisElem
        Public Property Elev_Bot As Double
        Public Property Elev_Top As Double
        Public Property OD As Double
        Public Property Thk As Double
    End Class

    <XmlInclude(GetType(RiserSys)), XmlInclude(GetType(RiserUI))>
    Public Class ClsRiser
        Inherits ClsInput
        Public Property Include As New Units.Boolean(True)
        Public Property Dims As New ClsDims
        Public Property RisMatls As New ClsCollection(Of ClsMaterial)("Materials")
        Public Property GuySys As New ClsGuySys
        Public Property StiffVerticals As New ClsCollection(Of ClsAttachment)("Vertical Stiffeners")
        Public Property StiffRings As New ClsStiffener_Collection
        Public Property Supports As New ClsCollection(Of ClsSupport)("Supports")
        Public Property Ladders As New ClsLadders
        Public Property Platforms As New ClsCollection(Of ClsAttachment)("Platforms")
        Public Property Piping As New ClsCollection(Of ClsAttachment)("Piping")
        Public Property Refractory As New ClsCollection(Of ClsAttachment)("Refractory / Insulation")
        Public Property Jackets As New ClsCollection(Of ClsAttachment)("Jackets")
        Public Property ExtLoads As New ClsCollection(Of ClsAttachment)("External Point Loads")
        Public Property GenAttachUni As New ClsCollection(Of ClsAttachment)("Uniform Attachments")
        Public Property GenAttachConc As New ClsCollection(Of ClsAttachment)("Concentrated Attachments")
        Public Property BreachCol As New ClsCollection(Of ClsAttachment)("Breach (Rectangular)")
        Public Property NozzleCol As New ClsCollection(Of ClsAttachment)("Nozzles (Round)")
        Public Property StrucFlanges As New ClsCollection(Of ClsAttachment)("Structural Flanges")
        Public Property FieldWelds As New ClsCollection(Of ClsAttachment)("Field Welds")
        Public Property Pressures As New ClsCollection(Of ClsPressure)("Internal Pressure")
        Public Property Baseplate As New ClsBaseplate
        Public Property SupportChair As New ClsSupportChair
        Public Property Flare As New ClsFlare
        Public Property Floor As New ClsFloor
        Public Property Liner As New ClsLiner
        Public Property Settings As New ClsRiserSettings
        Public Property DampPad As New ClsDampPad
        <XmlIgnore> Public Property RisElems As New List(Of ClsRisElem)

        Public Sub New()
            Title = "Riser"
            Ladders.Platforms = Platforms
        End Sub

        Public ReadOnly Property RiserStiffRings As ClsStiffener_Collection
            Get
                Return StiffRings
            End Get
        End Property

        Public ReadOnly Property Ht As Double
            Get
                Return Dims.RiserHt
            End Get
        End Property

        Public ReadOnly Property IsGuyed As Boolean
            Get
                Return GuySys.NumGuys > 0
            End Get
        End Property

        Public ReadOnly Property IsPressure As Boolean
            Get
                Return Pressures.Count > 0
            End Get
        End Property

        ''' <summary>Divides the shell into elements no longer than the element size (ft), breaking at each course.</summary>
        Public Sub SequenceAll(geometry As Boolean, loads As Boolean, supports As Boolean, validate As Boolean, elements As Boolean, Optional elementSize As Double = 10)
            RisElems = New List(Of ClsRisElem)
            Dim bottom = 0.0
            For Each c In Dims.Sorted
                Dim n = Math.Max(1, CInt(Math.Ceiling((c.Elevation - bottom) / Math.Max(elementSize, 0.1) - 0.000001)))
                Dim l = (c.Elevation - bottom) / n
                For i = 0 To n - 1
                    RisElems.Add(New ClsRisElem With {.Elev_Bot = bottom + i * l, .Elev_Top = bottom + (i + 1) * l, .OD = c.Diameter, .Thk = c.Thickness})
                Next
                bottom = c.Elevation
            Next
        End Sub
    End Class

    ''' <summary>The riser with its section calculations.</summary>
    Public Class RiserSys
        Inherits ClsRiser

        ''' <summary>
        ''' Fills both collections with the ring at elev1 (corroded and nominal thickness) cut into
        ''' small rectangles; True when there was a shell there.
        ''' </summary>
        Public Function Shell_Composite_Elev1(elev1 As Double, elev2 As Double, corroded As ClsRectangle_Collection, nominal As ClsRectangle_Collection) As Boolean
            Dim c = Dims.CourseAt(elev1)
            If c Is Nothing Then Return False
            corroded.AddRing(c.Diameter, c.Thickness - c.Corrosion)
            nominal.AddRing(c.Diameter, c.Thickness)
            Return True
        End Function
    End Class

    ''' <summary>The riser as the main window edits it.</summary>
    Public Class RiserUI
        Inherits RiserSys
    End Class

End Namespace
