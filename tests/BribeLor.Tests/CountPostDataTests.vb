Imports System.IO

''' <summary>
''' Each test posts the counters and checks one comma-separated field of the posted line, after
''' setting only the parts of the stack that feed that field.
''' </summary>
Public Class CountPostDataTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from a fresh ClsStackSys in
    ''' the global slot, with the test home already set up for the post file.
    ''' </summary>
    Public Sub New()
        TestHome.Use()
        GlobalBribeLor.StackSys = New ClsStackSys
    End Sub

    ''' <summary>Posts the counters as the program does at exit, and reads back the line posted.</summary>
    Private Shared Function Post() As String()
        Dim Counters As New ClsCountPostData
        Counters.CounterPostData()
        ' Only the last line is read, so lines posted by earlier tests do not matter; field i of
        ' the split line is counter i + 1.
        Return File.ReadAllLines(SecurityLibrary.PostFileName).Last.Split(","c)
    End Function

    <Theory>
    <InlineData(45.6, "203046")>
    <InlineData(1000, "203999")>
    Public Sub Counter1IsGuyedSupportsAndHeight(Height As Double, Expected As String)
        Dim R = GlobalBribeLor.StackSys.Riser
        R.Dims.Courses.Add(New ClsCourse With {.Elevation = Height, .Diameter = 36, .Thickness = 0.25})
        ' One guy set at half the height plus three supports; the two cases differ only in the
        ' height, so any difference between the expected strings comes from height alone.
        R.GuySys.GuySets.Add(New ClsGuySet With {.Elevation = Height / 2})
        For i = 1 To 3
            R.Supports.Add(New ClsSupport)
        Next

        Assert.Equal(Expected, Post()(0))
    End Sub

    <Theory>
    <InlineData("Code_Std_EuroCode", "EURO", "Code_Wind_EURO", "Code_Vortex_Euro", "Code_Fatigue_Euro", "Code_Seismic_Euro", "906807069")>
    <InlineData("Unknown", "Unknown", "Unknown", "Unknown", "Unknown", "Unknown", "000000000")>
    Public Sub Counter2IsTheCodes(Standard As String, Stress As String, Wind As String, Vortex As String, Fatigue As String, Seismic As String, Expected As String)
        ' Setting all six codes to Unknown must give a counter of all zeros.
        With GlobalBribeLor.StackSys.Codes
            .Code_Standard = Standard
            .Code_Stress = Stress
            .Code_Wind = Wind
            .Code_Vortex = Vortex
            .Fatigue = Fatigue
            .Code_Seismic = Seismic
        End With

        Assert.Equal(Expected, Post()(1))
    End Sub

    <Fact>
    Public Sub Counter3IsTheDamper()
        With GlobalBribeLor.StackSys.DampCriteria
            .Vortex_Device = "Tuned Mass Damper"
            .NumOfModes = 3
            ' DampFreqCol(0) is indexed without adding an entry, so a new stack already holds at
            ' least one.
            .DampFreqCol(0).Damping = 0.05
        End With

        Assert.Equal("20030050", Post()(2))
    End Sub

    <Fact>
    Public Sub Counters4And5MarkEachPartPresentOrAbsent()
        Dim R = GlobalBribeLor.StackSys.Riser
        R.Pressures.Add(New ClsPressure With {.Pressure = 5})
        R.BreachCol.Add(New ClsAttachment)
        R.Flare.Type = "Utility"
        R.StrucFlanges.Add(New ClsAttachment)
        R.Platforms.Add(New ClsAttachment)
        R.StiffVerticals.Add(New ClsAttachment)
        R.Refractory.Add(New ClsAttachment)
        GlobalVars.UnitsGlobal = "METRIC"
        ' UnitsGlobal is shared global state, so it is put back to ENGLISH in Finally even when an
        ' assert fails.
        Try
            Dim Line = Post()
            Assert.Equal("121212121", Line(3))
            Assert.StartsWith("12112", Line(4))
        Finally
            GlobalVars.UnitsGlobal = "ENGLISH"
        End Try
    End Sub

End Class
