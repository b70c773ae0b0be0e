' Runs one stack analysis in batch mode. The file name is checked, the system is read through
' GlobalBribeLor, and a lift, retirement or main analysis fills OutputRisers. The results are then
' written back, and a report is made unless TestBatchReport is set.
' BatchTools.IsBatchProcessPassed records whether the batch run succeeded, and
' UnitTestBatchPerformAnalysis returns the shared OutputRisers afterwards.
Imports ValretroLibraryVB
Public Module GlobalVariables
    Public Property TestBatchReport As Boolean = False

    Public Function UnitTestBatchPerformAnalysis(fileName As String) As ClsOutput_Collection
        BatchPerformAnalysisLocal(fileName)
        Return GlobalBribeLor.StackSys.OutputRisers
    End Function

    Public Sub BatchPerformAnalysisLocal(fileName As String)
        Try
            ' An empty name, or one that is only ".STK" in any case, fails without reading
            ' anything.
            If fileName.Length <= 0 Or fileName.ToUpper = ".STK" Then
                BatchTools.IsBatchProcessPassed = False
            Else
                BatchTools.IsBatchProcessPassed = True
                FileMgmt.CurrentFileName = fileName
                GlobalBribeLor.ReadStackSys()

                If GlobalVars.IsLiftAnalysis Then
                    GlobalBribeLor.StackSys.Settings.StaadPro = False
                    GlobalBribeLor.StackSys.OutputRisers = GlobalBribeLor.StackSys.AnalysisLift
                Else
                    CType(GlobalBribeLor.StackSys.Riser, RiserUI)?.RiserStiffRings.Setup(GlobalBribeLor.StackSys.Codes.Code_Stress, True, True)

                    Dim DesignInstall As Boolean = False
                    Dim IsRetirement As Boolean = False
                    ' The trimmed, uppercased temperature "DP" selects design-install main
                    ' analysis and "RT" selects retirement; any other value runs plain main
                    ' analysis.
                    If UCase(GlobalBribeLor.StackSys.Settings.InstallationTemperature.ToString.Trim) = "DP" Then DesignInstall = True
                    If UCase(GlobalBribeLor.StackSys.Settings.InstallationTemperature.ToString.Trim) = "RT" Then IsRetirement = True

                    GlobalBribeLor.StackSys.Settings.StaadPro = False
                    If GlobalBribeLor.StackSys.Riser.IsGuyed Then
                        GlobalBribeLor.StackSys.Settings.Nonlinear = True
                        ' Guyed risers force nonlinear analysis, using 10 load steps when fewer
                        ' than 1 are set.
                        If GlobalBribeLor.StackSys.Settings.LoadSteps < 1 Then GlobalBribeLor.StackSys.Settings.LoadSteps = 10
                    End If

                    If IsRetirement Then GlobalBribeLor.StackSys.OutputRisers = GlobalBribeLor.StackSys.AnalysisRetirement Else GlobalBribeLor.StackSys.OutputRisers = GlobalBribeLor.StackSys.AnalysisMain(DesignInstall, False)
                End If

                GlobalBribeLor.StackSys.FileIOTop("WRITE")

                If Not TestBatchReport Then
                    BatchTools.GenerateReport(fileName, GlobalBribeLor.StackSys.OutputRisers)
                End If
            End If
        Catch ex As Exception
            ' Any exception only marks the batch as failed.
            BatchTools.IsBatchProcessPassed = False
        End Try

    End Sub

End Module
