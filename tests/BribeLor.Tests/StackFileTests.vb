Imports System.IO

Public Class StackFileTests

    ''' <summary>
    ''' Writes the stack to a file of the given name in the test home and reads it back into the
    ''' global StackSys, which it returns; the result is the object read from the file, not Stack,
    ''' so the asserts test what survived the file.
    ''' </summary>
    Private Shared Function WriteAndRead(Stack As ClsStackSys, Name As String) As ClsStackSys
        FileMgmt.CurrentFileName = Path.Combine(TestHome.Folder, Name)
        Stack.FileIOTop("WRITE")
        GlobalBribeLor.ReadStackSys()
        Return GlobalBribeLor.StackSys
    End Function

    <Fact>
    Public Sub StackWrittenIsReadBackWithItsValues()
        Dim S As New ClsStackSys
        S.Codes.Code_Stress = "EURO"
        S.Settings.InstallationTemperature = 55
        S.Settings.LoadSteps = 7
        S.Settings.Nonlinear = True
        S.Settings.Element_Size = 5
        S.DampCriteria.Vortex_Device = "Tuned Mass Damper"
        S.DampCriteria.DampFreqCol(0).Damping = 0.05
        Dim R = S.Riser
        R.Dims.Courses.Add(New ClsCourse With {.Elevation = 50, .Diameter = 36, .Thickness = 0.375, .Corrosion = 0.0625})
        R.RisMatls.Add(New ClsMaterial With {.Name = "SA-516", .Eh = New Units.Stress(29000000)})
        R.Supports.Add(New ClsSupport With {.Type = "Pinned", .Gap = 0.5})
        R.GuySys.GuySets.Add(New ClsGuySet With {.Elevation = 40, .Radius = 35})
        R.Jackets.Add(New ClsAttachment With {.Elevation = 10, .Weight = 200})
        R.Baseplate.BaseplateType = "Ring"
        R.Baseplate.Nbolt.Value = 8
        R.Flare.Type = "Utility"
        R.Liner.Include.Value = True
        R.Floor.IsFloor = True
        S.RefElevs = New ClsReferenceElevations With {.Grade_Elev = 3}
        S.LoadCombos.Automatic = False
        S.LoadCombos.Add(New ClsLoadCombo With {.Description = "D + W"})
        S.Codes.Shape_Factors.ShapeFactorCol.Add(New ClsShapeFactor With {.Elevation = 20, .Factor = 1.2})

        Dim Back = WriteAndRead(S, "RoundTrip.stk")

        Dim B = Back.Riser
        Assert.IsType(Of RiserUI)(B)
        Assert.Equal("EURO", Back.Codes.Code_Stress)
        Assert.Equal({55, 7, 5}, {Back.Settings.InstallationTemperature, Back.Settings.LoadSteps, Back.Settings.Element_Size})
        Assert.True(Back.Settings.Nonlinear)
        Assert.Equal("Tuned Mass Damper", Back.DampCriteria.Vortex_Device)
        Assert.Equal(0.05, Back.DampCriteria.DampFreqCol.Single.Damping)
        ' Elevation 25 lies inside the only course, which ends at 50, so the diameter, the
        ' thickness and Ht all come from that course.
        Assert.Equal({50, 36, 0.375, 0.0625}, {B.Ht, B.Dims.FindOD(25).Inches.Value, B.Dims.FindThk(25, False).Inches.Value, B.Dims.Courses(0).Corrosion})
        Assert.Equal(29000000.0, B.RisMatls.Single.Eh.PSI)
        Assert.Equal(0.5, B.Supports.Single.Gap)
        Assert.True(B.IsGuyed)
        Assert.Equal(200.0, B.Jackets.Single.Weight)
        Assert.Equal({"Ring", "8", "Utility"}, {B.Baseplate.BaseplateType, B.Baseplate.Nbolt.Value.ToString, B.Flare.Type})
        Assert.True(B.Liner.Include.Value AndAlso B.Floor.IsFloor)
        ' After reading, the grade elevation is checked on GlobalVars.RefElevs rather than on
        ' Back.
        Assert.Equal(3.0, GlobalVars.RefElevs.Grade_Elev)
        Assert.False(Back.LoadCombos.Automatic)
        Assert.Equal("D + W", Back.LoadCombos.Single.Description)
        Assert.True(Back.Codes.Shape_Factors.IsEntered)
        Assert.Equal(1.2, Back.Codes.Shape_Factors.ShapeFactorCol.Single.Factor)
    End Sub

    <Fact>
    Public Sub LiftExtractionWritesOnlyThePartBetweenTheElevations()
        Dim S As New ClsStackSys
        ' Courses end at 40, 70 and 100 and platforms sit at 20 and 80; only the part from 40 to
        ' 90 should be written, with elevations measured from 40.
        For Each Top In {40, 70, 100}
            S.Riser.Dims.Courses.Add(New ClsCourse With {.Elevation = Top, .Diameter = 60, .Thickness = 0.5})
        Next
        S.Riser.Platforms.Add(New ClsAttachment With {.Elevation = 20})
        S.Riser.Platforms.Add(New ClsAttachment With {.Elevation = 80})
        Dim Part As New LiftExtraction With {.Bottom_Elev = 40, .Top_Elev = 90}

        ' Extract is shared, so it is switched off in Finally and later writes are whole stacks
        ' again.
        LiftExtraction.Extract = True
        Try
            WriteAndRead(S, "Lift.stk")
        Finally
            LiftExtraction.Extract = False
        End Try

        Dim B = GlobalBribeLor.StackSys.Riser
        ' The course ending at 40 is dropped, 70 becomes 70 - 40 = 30, and the course ending at
        ' 100 is cut at 90, giving 90 - 40 = 50; the platform at 20 falls below the part and 80
        ' becomes 40.
        Assert.Equal({30.0, 50}, B.Dims.Courses.Select(Function(c) c.Elevation))
        Assert.Equal(40.0, B.Platforms.Single.Elevation)
    End Sub

    <Fact>
    Public Sub MissingFileOrOneThatIsNoStackThrows()
        FileMgmt.CurrentFileName = Path.Combine(TestHome.Folder, "Missing.stk")
        ' A missing file throws FileNotFoundException, while readable XML whose root is not a
        ' stack throws InvalidOperationException.
        Assert.Throws(Of FileNotFoundException)(Sub() GlobalBribeLor.ReadStackSys())

        FileMgmt.CurrentFileName = Path.Combine(TestHome.Folder, "NoStack.stk")
        File.WriteAllText(FileMgmt.CurrentFileName, "<Drawing><Line/></Drawing>")
        Assert.Throws(Of InvalidOperationException)(Sub() GlobalBribeLor.ReadStackSys())
    End Sub

    <Fact>
    Public Sub ShippedDemoStacksRead()
        ' The demo stacks are read from the test assembly's output folder, not the test home, so
        ' they must be present there.
        FileMgmt.CurrentFileName = Path.Combine(AppContext.BaseDirectory, "Demo.stk")
        GlobalBribeLor.ReadStackSys()
        Assert.False(GlobalBribeLor.StackSys.IsGuyed)
        Assert.Equal(100.0, GlobalBribeLor.StackSys.Riser.Ht)

        FileMgmt.CurrentFileName = Path.Combine(AppContext.BaseDirectory, "Demo_Guy.stk")
        GlobalBribeLor.ReadStackSys()
        Assert.True(GlobalBribeLor.StackSys.IsGuyed)
    End Sub

End Class
