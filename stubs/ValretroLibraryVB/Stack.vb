' Stand-in for the maker's library ValretroLibraryVB (the stack model, its files and its analyses),
' which can't be had here. The analyses are a plain stand-in for the maker's structural analysis:
' they report the model and work out a few figures from it.
Imports System.IO
Imports System.Xml.Serialization

Namespace ValretroLibraryVB

    ''' <summary>A shape factor row: the factor from its elevation (ft).</summary>
    Public Class ClsShapeFactor
        Inherits ClsItem
        Public Property Factor As Double
    End Class

    Public Class ClsShapeFactors
        Inherits ClsInput
        Public Property Override_Riser As New Units.Boolean
        Public Property ShapeFactorCol As New ClsCollection(Of ClsShapeFactor)("Shape Factors")
        Public Sub New()
            Title = "Shape Factors"
        End Sub
        ''' <summary>Shape factors are entered when Override_Riser is set or rows are present.</summary>
        Public ReadOnly Property IsEntered As Boolean
            Get
                Return Override_Riser.Value OrElse ShapeFactorCol.HasItems
            End Get
        End Property
    End Class

    Public Class ClsDynMode
        Inherits ClsItem
        ''' <summary>Hz</summary>
        Public Property Frequency As Double
        <XmlIgnore> Public Property RisElems As List(Of ClsRisElem)
    End Class

    Public Class ClsVortex_STS16
        Public Property DynModeCol As New ClsCollection(Of ClsDynMode)("Modes")
    End Class

    Public Class ClsCodes
        Inherits ClsInput
        Public Property Code_Standard As String = ""
        Public Property Code_Stress As String = ""
        Public Property Code_Wind As String = ""
        Public Property Code_Vortex As String = ""
        Public Property Fatigue As String = ""
        Public Property Code_Seismic As String = ""
        <XmlIgnore> Public Property IsGuyed As Boolean
        Public Property Shape_Factors As New ClsShapeFactors
        <XmlIgnore> Public Property DictionaryVortex As New Dictionary(Of String, Object) From {{"Code_Vortex_STS16", New ClsVortex_STS16}}

        Public Sub New()
            Title = "Design Codes"
        End Sub

        ''' <summary>The standard combinations of the primary loads, for the stack's guyed, hot and pressure state.</summary>
        Public Function StdLoadCombinations(guyed As Boolean, hot As Boolean, pressure As Boolean, primary As ClsLoadPrimary_Collection) As ClsLoadCombo_Collection
            Dim combos As New ClsLoadCombo_Collection
            Dim extra = If(pressure, " + P", "") & If(hot, " + T", "") & If(guyed, " + Pt", "")
            For Each load In primary.Where(Function(p) p.Description <> "D" AndAlso p.Description.NotIn({"P", "T", "Pt"}))
                combos.Add(New ClsLoadCombo With {.Description = $"D{extra} + {load.Description}", .Elevation = combos.Count + 1})
            Next
            combos.Insert(0, New ClsLoadCombo With {.Description = $"D{extra}", .Elevation = 0})
            Return combos
        End Function
    End Class

    Public Class ClsDampFreq
        Inherits ClsItem
        Public Property Frequency As Double
        Public Property Damping As Double
    End Class

    Public Class ClsDampCriteria
        Inherits ClsInput
        Public Property Criteria_Struc As String = ""
        Public Property Criteria_Aero As String
        Public Property Vortex_Device As String = "None"
        Public Property NumOfModes As Integer = 1
        Public Property DampFreqCol As New ClsCollection(Of ClsDampFreq)("Damping")
        Public Sub New()
            Title = "Damping"
        End Sub
    End Class

    Public Class ClsSettings_Analysis
        Public Property InstallationTemperature As Double = 70
        Public Property LoadSteps As Integer
        Public Property Nonlinear As Boolean
        Public Property StaadPro As Boolean
        ''' <summary>ft</summary>
        Public Property Element_Size As Double = 10
        Public Property DirectionAngleIncrement As Double

        Public Shared ReadOnly Property HelpAnalysisType As String = "Standard analysis of the stack, or the lifting analysis."
        Public Shared ReadOnly Property HelpElemSize As String = "The longest element the stack is divided into."
        Public Shared ReadOnly Property HelpInstallTemp As String = "The ambient temperature at which the stack is installed."
        Public Shared ReadOnly Property HelpLoadSteps As String = "The number of load steps of a P-Delta analysis."
        Public Shared ReadOnly Property HelpLinear As String = "A linear (first order) analysis."
        Public Shared ReadOnly Property HelpNonLinear As String = "A P-Delta (second order) analysis, applied in load steps."
        Public Shared ReadOnly Property HelpDirIncrement As String = "The step of the wind direction between analyses."
        Public Shared ReadOnly Property HelpStaad As String = "Also write a STAAD.Pro model."

        Public Shared Function Help(Optional level As Integer = 1, Optional alignment As HorizontalAlignment = HorizontalAlignment.Left) As ClsOutput_Collection
            Dim o As New ClsOutput_Collection
            o.AddHdr(level, "Analysis Settings", "Analysis Settings")
            o.AddBlank()
            For Each line In {HelpAnalysisType, HelpElemSize, HelpInstallTemp, HelpLoadSteps, HelpLinear, HelpNonLinear, HelpDirIncrement}
                o.AddLine("<P>" & line)
            Next
            o.AddBlank()
            Return o
        End Function
    End Class

    ''' <summary>The lifting analysis inputs: the stack lies on two lugs and is lifted by them.</summary>
    Public Class ClsLift
        Inherits ClsInput
        ''' <summary>ft</summary>
        Public Property Lift_Lug_Elev As Double
        ''' <summary>ft</summary>
        Public Property Tail_Lug_Elev As Double
        Public Property Impact_Factor As Double = 1.5
        Public Sub New()
            Title = "Lifting Analysis"
        End Sub
    End Class

    Public Class ClsQuote
        Inherits ClsInput
        Public Property QuoteNo As String = ""
        Public Property QuoteBy As String = ""
        Public Property Client As String = ""
        Public Property Project As String = ""
    End Class

    Public Class ClsReferenceElevations
        Inherits ClsInput
        Public Property Grade_Elev As Double
        Public Property Base_Dist As Double
        Public Property Encl_Elev As Double
        Public Sub New()
            Title = "Reference Elevations"
        End Sub
    End Class

    Public Class ClsLoadCombo
        Inherits ClsItem
    End Class

    Public Class ClsLoadCombo_Collection
        Inherits ClsCollection(Of ClsLoadCombo)
        Public Property Automatic As Boolean = True
        Public Property StdLoadCombinations As ClsLoadCombo_Collection
        Public Sub New()
            MyBase.New("Load Combinations")
        End Sub
        Public Function Clone() As ClsLoadCombo_Collection
            Dim c As New ClsLoadCombo_Collection With {.Automatic = Automatic}
            c.AddRange(Me.Select(Function(x) New ClsLoadCombo With {.Description = x.Description, .Elevation = x.Elevation}))
            Return c
        End Function
    End Class

    Public Class ClsLoadPrimary
        Inherits ClsItem
    End Class

    Public Class ClsLoadPrimary_Collection
        Inherits ClsCollection(Of ClsLoadPrimary)
    End Class

    Public Class ClsConfig
        Public Property IsStatic As Boolean
        Public Property IsDynamic As Boolean
        Public Property DirectionStart As Double
        Public Property DirectionEnd As Double
        Public Property Name As String
        Public Property IsPressure As Boolean
        Public Sub New(isStatic As Boolean, isDynamic As Boolean, directionStart As Double, directionEnd As Double, name As String, isPressure As Boolean)
            Me.IsStatic = isStatic : Me.IsDynamic = isDynamic : Me.DirectionStart = directionStart : Me.DirectionEnd = directionEnd : Me.Name = name : Me.IsPressure = isPressure
        End Sub
    End Class

    ''' <summary>The finite element model of the riser: its elements and the restraints of its supports.</summary>
    Public Class ClsRisFEA
        Public Property Config As ClsConfig
        Public Property Elements As New List(Of ClsRisElem)
        Public Property Restraints As New ClsCollection(Of ClsSupport)("Restraints")
    End Class

    Public Class ClsRisFEA_Collection
        Inherits List(Of ClsRisFEA)
    End Class

    ''' <summary>Details > Lift Extraction: the part of the stack between two elevations (ft).</summary>
    Public Class LiftExtraction
        Inherits ClsInput
        Public Shared Property Extract As Boolean
        Private Shared _bottom As Double
        Private Shared _top As Double
        Public Property Bottom_Elev As Double
            Get
                Return _bottom
            End Get
            Set(value As Double)
                _bottom = value
            End Set
        End Property
        Public Property Top_Elev As Double
            Get
                Return _top
            End Get
            Set(value As Double)
                _top = value
            End Set
        End Property
        Public Sub New()
            Title = "Lift Extraction"
        End Sub
    End Class

    <XmlRoot("Stack")>
    Partial Public Class ClsStackSys
        Implements IValidation

        Public Property Riser As ClsRiser = New RiserUI
        Public Property Codes As New ClsCodes
        Public Property DampCriteria As New ClsDampCriteria
        Public Property Settings As New ClsSettings_Analysis
        Public Property Lift As New ClsLift
        Public Property LoadCombos As New ClsLoadCombo_Collection
        ''' <summary>Keeps LoadCombos.Automatic in the stack file, which holds only the rows of a list.</summary>
        Public Property LoadCombosAutomatic As Boolean
            Get
                Return LoadCombos.Automatic
            End Get
            Set(value As Boolean)
                LoadCombos.Automatic = value
            End Set
        End Property
        Public Property Quote As New ClsQuote
        Public Property DynModeCol As New ClsCollection(Of ClsDynMode)("Modes")
        Public Property DynMode_Vortex As New ClsDynMode
        <XmlIgnore> Public Property OutputRisers As New ClsOutput_Collection

        Public Sub New()
            DampCriteria.DampFreqCol.Add(New ClsDampFreq With {.Damping = 0.01})
        End Sub

        ''' <summary>The reference elevations are the program's; they are kept in the stack file.</summary>
        Public Property RefElevs As ClsReferenceElevations
            Get
                Return GlobalVars.RefElevs
            End Get
            Set(value As ClsReferenceElevations)
                GlobalVars.RefElevs = value
            End Set
        End Property

        Public ReadOnly Property IsGuyed As Boolean
            Get
                Return Riser IsNot Nothing AndAlso Riser.IsGuyed
            End Get
        End Property
        Public ReadOnly Property IsPressure As Boolean
            Get
                Return Riser IsNot Nothing AndAlso Riser.IsPressure
            End Get
        End Property
        ''' <summary>Hot when the design temperature is above the installation temperature.</summary>
        Public ReadOnly Property IsHot As Boolean
            Get
                Return Riser IsNot Nothing AndAlso Riser.Settings.Design_Temp > Settings.InstallationTemperature
            End Get
        End Property

        Public Function IsGap() As Boolean
            Return Riser IsNot Nothing AndAlso Riser.Supports.Any(Function(s) s.Gap > 0)
        End Function

        Public Function Clone() As ClsStackSys
            Dim c = ValretroClone.DeepClone(Me)
            c.OutputRisers = OutputRisers
            Return c
        End Function

#Region "File"
        ''' <summary>"WRITE" writes the stack to FileMgmt.CurrentFileName, "READ" reads it from there.</summary>
        Public Sub FileIOTop(mode As String)
            Dim serializer As New XmlSerializer(GetType(ClsStackSys))
            If UCase(mode) = "WRITE" Then
                Dim stack = If(LiftExtraction.Extract, Extracted(New LiftExtraction), Me)
                Using w As New StreamWriter(FileMgmt.CurrentFileName)
                    serializer.Serialize(w, stack)
                End Using
            Else
                Dim read As ClsStackSys
                Using r As New StreamReader(FileMgmt.CurrentFileName)
                    read = CType(serializer.Deserialize(r), ClsStackSys)
                End Using
                For Each p In GetType(ClsStackSys).GetProperties.Where(Function(x) x.CanWrite AndAlso x.GetCustomAttributes(GetType(XmlIgnoreAttribute), True).Length = 0)
                    p.SetValue(Me, p.GetValue(read))
                Next
            End If
        End Sub

        ''' <summary>A copy holding only the part of the stack between the extraction's elevations, its bottom at 0.</summary>
        Private Function Extracted(part As LiftExtraction) As ClsStackSys
            Dim c = Clone()
            Dim bottom = part.Bottom_Elev, top = part.Top_Elev
            For Each p In c.Riser.GetType.GetProperties.Where(Function(x) x.CanWrite AndAlso TypeOf x.GetValue(c.Riser) Is Collections.IList AndAlso x.Name <> NameOf(ClsDims.Courses))
                Dim list = CType(p.GetValue(c.Riser), Collections.IList)
                For i = list.Count - 1 To 0 Step -1
                    Dim item = TryCast(list(i), ClsItem)
                    If item Is Nothing Then Continue For
                    If item.Elevation < bottom OrElse item.Elevation > top Then list.RemoveAt(i) Else item.Elevation -= bottom
                Next
            Next
            Dim courseBottom = 0.0
            For Each course In c.Riser.Dims.Sorted
                Dim courseTop = course.Elevation
                If courseTop <= bottom OrElse courseBottom >= top Then c.Riser.Dims.Courses.Remove(course) Else course.Elevation = Math.Min(courseTop, top) - bottom
                courseBottom = courseTop
            Next
            Return c
        End Function
#End Region

#Region "Analysis"
        ''' <summary>The steel weight (lb) of the shell, nominal or corroded.</summary>
        Public Function ShellWeight(corroded As Boolean) As Double
            If Riser Is Nothing Then Return 0
            Dim density = If(Riser.RisMatls.HasItems, Riser.RisMatls(0).Density, 0.2836)
            Dim bottom = 0.0, w = 0.0
            For Each c In Riser.Dims.Sorted
                Dim t = c.Thickness - If(corroded, c.Corrosion, 0)
                w += Math.PI * (c.Diameter - t) * t * (c.Elevation - bottom) * 12 * density
                bottom = c.Elevation
            Next
            Return w
        End Function

        Private Function ModelReport(title As String, corroded As Boolean) As ClsOutput_Collection
            Dim o As New ClsOutput_Collection
            o.AddHdr(0, title, title, FileMgmt.CurrentFileName)
            For Each info As ClsSettingsInput In {New CompanyInfo, New ProjectInfo}
                info.Load()
                For Each p In UserInputEditor.EditableProperties(info.GetType).Where(Function(x) CStr(x.GetValue(info)) <> "")
                    o.AddLine($"{p.Name}: {p.GetValue(info)}")
                Next
            Next
            o.AddBlank()
            o.AddLine($"Stack height: {Riser.Ht:0.###} ft")
            Dim i = 1
            For Each c In Riser.Dims.Sorted
                o.AddLine($"Shell course {i}: top elevation {c.Elevation:0.###} ft, diameter {c.Diameter:0.###} in, thickness {c.Thickness:0.####} in, corrosion {c.Corrosion:0.####} in")
                i += 1
            Next
            o.AddLine($"Supports: {Riser.Supports.Count}")
            o.AddLine($"Guyed: {If(IsGuyed, $"Yes ({Riser.GuySys.NumGuys} guys)", "No")}")
            o.AddLine(If(Settings.Nonlinear, $"Analysis: P-Delta with {Settings.LoadSteps} load steps", "Analysis: Linear"))
            o.AddLine($"Element size: {Settings.Element_Size:0.###} ft")
            Riser.SequenceAll(True, True, True, False, True, Settings.Element_Size)
            o.AddLine($"Elements: {Riser.RisElems.Count}")
            o.AddLine($"Shell steel weight{If(corroded, " (corroded)", "")}: {ShellWeight(corroded):0} lb")
            Return o
        End Function

        Public Function AnalysisMain(designInstall As Boolean, retirement As Boolean) As ClsOutput_Collection
            Dim o = ModelReport("Stack Analysis", retirement)
            If designInstall Then o.AddLine("Installation temperature taken as the design temperature.")
            o.AddBlank()
            Return o
        End Function

        Public Function AnalysisRetirement() As ClsOutput_Collection
            Return AnalysisMain(False, True)
        End Function

        ''' <summary>The stack lying on its two lugs: the lug reactions of its factored weight.</summary>
        Public Function AnalysisLift() As ClsOutput_Collection
            Dim o = ModelReport("Stack Lifting Analysis", False)
            Dim w = ShellWeight(False) * Lift.Impact_Factor
            Dim span = Lift.Lift_Lug_Elev - Lift.Tail_Lug_Elev
            Dim centre = Riser.Ht / 2
            If Math.Abs(span) > 0.000001 Then
                Dim lugLift = w * (centre - Lift.Tail_Lug_Elev) / span
                o.AddLine($"Lift lug reaction: {lugLift:0} lb, tail lug reaction: {w - lugLift:0} lb (impact factor {Lift.Impact_Factor})")
            Else
                o.AddLine("The lift and tail lugs are at the same elevation: enter the lifting inputs.")
            End If
            o.AddBlank()
            Return o
        End Function

        Public Function FEA_Setup(config As ClsConfig, mode As Object, pressure As Boolean) As ClsRisFEA
            If Riser Is Nothing Then Return Nothing
            Riser.SequenceAll(True, True, True, False, True, Settings.Element_Size)
            Dim fea As New ClsRisFEA With {.Config = config, .Elements = Riser.RisElems}
            fea.Restraints.AddRange(Riser.Supports)
            Return fea
        End Function

        ''' <summary>The primary loads the stack carries: dead and wind, and pressure, thermal and guy pretension where they apply.</summary>
        Public Function Loads_Primary(CalcType As Integer, OutFile As String, FEA As ClsRisFEA, FEA_Dyn As ClsRisFEA, FEA_Col As ClsRisFEA_Collection, Mode As Object, FEA_Pressure As ClsRisFEA, Out As ClsOutput_Collection) As ClsLoadPrimary_Collection
            Dim loads As New ClsLoadPrimary_Collection
            Dim names As New List(Of String) From {"D", "W", "E"}
            If IsPressure Then names.Add("P")
            If IsHot Then names.Add("T")
            If IsGuyed Then names.Add("Pt")
            For Each n In names
                loads.Add(New ClsLoadPrimary With {.Description = n})
            Next
            Return loads
        End Function
#End Region

        Public Function Validate() As List(Of CustomErrorType) Implements IValidation.Validate
            Return ValidationClass.ValidateStack(Me)
        End Function
    End Class

End Namespace
