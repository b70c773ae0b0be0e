Imports System.IO

''' <summary>
''' xUnit makes a new instance for each test, so the constructor and Dispose run around every test
''' and the shared global flags do not carry over from one test to the next.
''' </summary>
Public Class BatchTests
    Implements IDisposable

    Public Sub New()
        TestHome.Use()
        ' ReportIsWrittenBesideTheStack turns this off again before it looks for the report file.
        GlobalVariables.TestBatchReport = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        GlobalVariables.TestBatchReport = False
        ' Reset here because LiftAnalysisRunsTheLiftingAnalysisWithStaadProOff turns this shared
        ' global flag on.
        GlobalVars.IsLiftAnalysis = False
    End Sub

    <Fact>
    Public Sub GoodFilePassesAndItsOutputCarriesTheFilesValues()
        ' NameOf keeps each section equal to its class name, and the output is expected to show
        ' these values on its Company and Project lines.
        Settings.SetValue(NameOf(CompanyInfo), "Company", "Acme Stacks")
        Settings.SetValue(NameOf(ProjectInfo), "Project", "Unit 7")
        Dim Output = GlobalVariables.UnitTestBatchPerformAnalysis(TestHome.DemoCopy("Demo.stk", "Good.stk"))

        Assert.True(BatchTools.IsBatchProcessPassed)
        Dim Text = Output.ToText
        Assert.Contains("Stack height: 100 ft", Text)
        Assert.Contains("top elevation 70 ft, diameter 60 in, thickness 0.375 in", Text)
        Assert.Contains("Guyed: No", Text)
        Assert.Contains("Analysis: Linear", Text)
        Assert.Contains("Company: Acme Stacks", Text)
        Assert.Contains("Project: Unit 7", Text)
    End Sub

    <Theory>
    <InlineData("")>
    <InlineData(".stk")>
    Public Sub NameThatIsNoFileFailsWithoutReading(Name As String)
        ' The current stack, file name and passed flag are set first, so the asserts show that the
        ' call cleared the flag but left the loaded stack and name as they were.
        Dim Current As New ClsStackSys
        GlobalBribeLor.StackSys = Current
        FileMgmt.CurrentFileName = "Current.stk"
        BatchTools.IsBatchProcessPassed = True

        GlobalVariables.BatchPerformAnalysisLocal(Name)

        Assert.False(BatchTools.IsBatchProcessPassed)
        ' Assert.Same needs the same object, not just an equal one, so no other stack was read in
        ' to replace it.
        Assert.Same(Current, GlobalBribeLor.StackSys)
        Assert.Equal("Current.stk", FileMgmt.CurrentFileName)
    End Sub

    <Fact>
    Public Sub MissingFileFails()
        ' The path is inside the test home, but the file is never created.
        GlobalVariables.BatchPerformAnalysisLocal(Path.Combine(TestHome.Folder, "NoSuchStack.stk"))

        Assert.False(BatchTools.IsBatchProcessPassed)
    End Sub

    <Fact>
    Public Sub GuyedFileWithoutLoadStepsRunsPDeltaWithTenSteps()
        ' The guyed demo is read, set to no load steps and linear, and written back, so the batch
        ' run reads these values from the file.
        FileMgmt.CurrentFileName = TestHome.DemoCopy("Demo_Guy.stk", "Guyed.stk")
        GlobalBribeLor.ReadStackSys()
        GlobalBribeLor.StackSys.Settings.LoadSteps = 0
        GlobalBribeLor.StackSys.Settings.Nonlinear = False
        GlobalBribeLor.StackSys.FileIOTop("WRITE")

        Dim Output = GlobalVariables.UnitTestBatchPerformAnalysis(FileMgmt.CurrentFileName)

        Assert.True(BatchTools.IsBatchProcessPassed)
        ' After the run, the global stack holds the settings the run used: nonlinear with ten load
        ' steps.
        Assert.True(GlobalBribeLor.StackSys.Settings.Nonlinear)
        Assert.Equal(10, GlobalBribeLor.StackSys.Settings.LoadSteps)
        Assert.Contains("Analysis: P-Delta with 10 load steps", Output.ToText)
    End Sub

    <Fact>
    Public Sub LiftAnalysisRunsTheLiftingAnalysisWithStaadProOff()
        FileMgmt.CurrentFileName = TestHome.DemoCopy("Demo.stk", "Lift.stk")
        GlobalBribeLor.ReadStackSys()
        ' This is written into the file as on, so the check after the run shows that the lift
        ' analysis turned it off.
        GlobalBribeLor.StackSys.Settings.StaadPro = True
        GlobalBribeLor.StackSys.FileIOTop("WRITE")
        GlobalVars.IsLiftAnalysis = True

        Dim Output = GlobalVariables.UnitTestBatchPerformAnalysis(FileMgmt.CurrentFileName)

        Assert.True(BatchTools.IsBatchProcessPassed)
        Assert.Equal("Stack Lifting Analysis", Output.First.Text)
        Assert.False(GlobalBribeLor.StackSys.Settings.StaadPro)
    End Sub

    <Fact>
    Public Sub ReportIsWrittenBesideTheStack()
        ' This is off for this test only, because the next test's instance sets it again in the
        ' constructor.
        GlobalVariables.TestBatchReport = False
        Dim Stack = TestHome.DemoCopy("Demo.stk", "Report.stk")

        GlobalVariables.BatchPerformAnalysisLocal(Stack)

        ' The report is found through ReportFileName for the same stack path that was analysed.
        Assert.Contains("Stack height: 100 ft", File.ReadAllText(BatchTools.ReportFileName(Stack)))
    End Sub

End Class
