' Dialog for analysis settings: it loads the shared StackSys settings into the controls, checks
' and clamps what the user enters, then runs either a standard or a lifting analysis. The analysis
' runs in a modal WPFProgress window, and its output is shown through ViewAnalysis. Validation
' flags (IsLiftAnalysis, DisableLiftValidation, DisableWPFOnlyValidation) are set when the dialog
' opens, when the analysis type changes and when it closes, because the validation run by
' CheckWarnings depends on them. The warning list is rebuilt from ValidationClass each time, and
' each entry is a button that opens the matching edit and then rebuilds the list.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports ValretroLibraryVB

Public Class WPFSettings
    ''' <summary>
    ''' The constructor replaces this initial instance with StackSys.Settings, so the controls read
    ''' from and write to that object.
    ''' </summary>
    Private Property Settings As ClsSettings_Analysis = New ClsSettings_Analysis
    ''' <summary>
    ''' IsGuyed and IsGap are captured once in the constructor and decide the default step count,
    ''' which analysis options are allowed and whether the direction panel shows.
    ''' </summary>
    Private Property IsGuyed As Boolean
    Private Property IsGap As Boolean
    Private Property RisersLiftClone As ClsLift
    ''' <summary>
    ''' Errors already shown in the warning list, used to hide near-duplicates; it is cleared on
    ''' every rebuild.
    ''' </summary>
    Private errorsAdded As New List(Of CustomErrorType)

    Private ReadOnly Property Riser As ClsRiser
        Get
            Return StackSys.Riser
        End Get
    End Property

    Private Sub Settings_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Loaded

        Try
            With Settings

                StkSteps.Visibility = If(LicenseLevel = "Demo", Visibility.Collapsed, Visibility.Visible)
                StkDir.Visibility = If(LicenseLevel = "Demo", Visibility.Collapsed, Visibility.Visible)

                Label1.Text = "Minimum Element Size (" & Unit.Length.Ft_m_3places.Units & ")"


                ' The stored size is in the length unit where 3 m reads as 9.8425 (3 / 0.3048). A
                ' default of 10 is swapped to 3 m in metric, and a default of 3 m is swapped to 10
                ' in English, so each unit system shows a round default.
                If UnitsGlobal = "METRIC" And .Element_Size.IsEqual(10, 0.01) Then
                    .Element_Size = Unit.Length.Ft_m_3places.GetValFromForm("3")
                ElseIf UnitsGlobal = "ENGLISH" And .Element_Size.IsEqual(9.84251968503937, 0.01) Then
                    .Element_Size = 10
                End If

                TxtES.Text = Unit.Length.Ft_m_3places.SendStrToForm(.Element_Size, False, False)

                Dim GuysPerSet = Riser.GuySys.GuysPerSet
                ' For example, 3 guys per set gives 360 / 12 = 30, so the list offers 15, 30 and
                ' 60, and the label reads 0 to 120 degrees.
                Dim Increment = 360 / (GuysPerSet * 4)

                DirCombo.Items.Add("1")
                DirCombo.Items.Add("2")

                If Riser.GuySys.Symmetrical Then

                    DirCombo.Items.Add(Increment / 2)
                    DirCombo.Items.Add(Increment)
                    DirCombo.Items.Add(Increment * 2)

                    ' A zero increment means it was never set, so the symmetric default is used.
                    If .DirectionAngleIncrement.IsZero(0.0001) Then
                        .DirectionAngleIncrement = Increment
                    End If

                    DirLbl.Text = $"Varies from 0 to {360 / GuysPerSet} Deg by this increment"
                Else

                    DirCombo.Items.Add("5")
                    DirCombo.Items.Add("10")
                    DirCombo.Items.Add("15")
                    DirCombo.Items.Add("20")
                    DirCombo.Items.Add("25")
                    DirCombo.Items.Add("30")
                    DirCombo.Items.Add("35")
                    DirCombo.Items.Add("45")

                    If .DirectionAngleIncrement.IsZero(0.0001) Then
                        .DirectionAngleIncrement = 10
                    End If
                    DirLbl.Text = "Varies from 0 to 360 Deg by this increment"

                End If

                DirCombo.Text = .DirectionAngleIncrement

                TxtInstTemp.Text = Unit.Temperature.SendStrToForm(.InstallationTemperature, False, False)

                Tmplbl.Text = Unit.Temperature.Units

                ' A zero step count is treated as unset: one step with gaps, otherwise ten.
                If .LoadSteps = 0 Then
                    .LoadSteps = If(IsGap, 1, 10)
                End If

                TxtSteps.Text = .LoadSteps

                ' AndAlso binds tighter than OrElse. P-Delta is therefore preselected for a guyed
                ' stack without gaps, or for an unguyed nonlinear stack without gaps. Any gap
                ' forces Linear and disables P-Delta.
                optPDelta.IsChecked = IsGuyed AndAlso IsGap = False OrElse (IsGuyed = False AndAlso .Nonlinear AndAlso IsGap = False)
                optPDelta.IsEnabled = Not IsGap

                optLinear.IsChecked = (IsGuyed = False AndAlso .Nonlinear = False) OrElse IsGap

                ' The direction increment only applies to guyed stacks, so its panel is hidden
                ' otherwise.
                If IsGuyed = False Then
                    TxtSteps.Text = .LoadSteps
                    StkDir.Visibility = Visibility.Collapsed

                End If

                ChkStaadPro.Visibility = If(Valretro_ApplicationInfo.ShowValretroMasterUser, Visibility.Visible, Visibility.Collapsed)

                AnalysisTypeComboBox.ToolTip = ClsSettings_Analysis.HelpAnalysisType

                TxtES.ToolTip = ClsSettings_Analysis.HelpElemSize
                TxtInstTemp.ToolTip = ClsSettings_Analysis.HelpInstallTemp
                TxtSteps.ToolTip = ClsSettings_Analysis.HelpLoadSteps
                optLinear.ToolTip = ClsSettings_Analysis.HelpLinear
                optPDelta.ToolTip = ClsSettings_Analysis.HelpNonLinear
                DirCombo.ToolTip = ClsSettings_Analysis.HelpDirIncrement
                ChkStaadPro.ToolTip = ClsSettings_Analysis.HelpStaad

            End With
        Catch ex As Exception
            WPFError.ShowMessage(ex)
        End Try

    End Sub

    Private Sub BtnAnalysis_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BtnAnalysis.Click

        ' Index 0 is the standard analysis; any other index runs the lifting analysis.
        If AnalysisTypeComboBox.SelectedIndex = 0 Then
            AnalysisStandard()
        Else
            AnalysisLifting()
        End If

    End Sub

    Private Sub BtnViewLastAnalysis_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles BtnViewLastAnalysis.Click
        ' The flag is raised only while ViewAnalysis runs for the stored output.
        IsLastAnalysis = True
        ViewAnalysis("BribeLor Calculations", Last_Out, False, "", Nothing)
        IsLastAnalysis = False
    End Sub

    Private Sub AnalysisStandard()

        Try
            With Settings

                .Element_Size = Unit.Length.Ft_m_3places.GetValFromForm(TxtES.Text)
                ' A non-positive size is replaced by the unit system's default. 9.84 is the stored
                ' value that displays as about 3 m.
                If .Element_Size <= 0 Then
                    If UnitsGlobal = "ENGLISH" Then
                        ValretroBox.Show("Minimum Element size must be greater than zero.  This value has been reset to 10 ft.", "", MessageBoxButton.OK, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
                        .Element_Size = 10
                    Else
                        ValretroBox.Show("Minimum Element size must be greater than zero.  This value has been reset to 3 m.", "", MessageBoxButton.OK, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
                        .Element_Size = 9.84
                    End If
                End If
                .InstallationTemperature = Unit.Temperature.GetValFromForm(TxtInstTemp.Text)

                Riser.GuySys.InstallationTemperature = .InstallationTemperature

                ' A high temperature only triggers a warning; the value is still kept and already
                ' copied to the guy system.
                If .InstallationTemperature > 150 Then
                    ValretroBox.Show("The installation temperature is intended to be an ambient temperature.  The value entered appears to be extremely high and could give errors in the results, please verify.", "", MessageBoxButton.OK, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
                End If

                .DirectionAngleIncrement = ValretroFunctions.StrVal((DirCombo.Text))

                If .DirectionAngleIncrement <= 0 Then
                    ValretroBox.Show("The direction increment can not be less than or equal to zero.  It will be set to 30 degrees", "", MessageBoxButton.OK, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
                    .DirectionAngleIncrement = 30
                End If
                Riser.GuySys.DirectionAngleIncrement = .DirectionAngleIncrement

                ' This is set here only to decide how the steps are read; the stored Nonlinear is
                ' overwritten from optPDelta below.
                .Nonlinear = Not optLinear.IsChecked.GetValueOrDefault

                If .Nonlinear Then
                    ' Convert.ToInt32 rounds halves to even, so an entry of 2.5 becomes 2 and 3.5
                    ' becomes 4.
                    .LoadSteps = Convert.ToInt32(ValretroFunctions.StrVal(TxtSteps.Text))
                    ' The step count is capped at 20, and a count below 1 becomes 10, as for a guyed stack.
                    If .LoadSteps > 20 Then
                        .LoadSteps = 20
                        ValretroBox.Show("The maximum number of loads steps is 20, so the value has been changed to 20.", "", MessageBoxButton.OK, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
                    ElseIf .LoadSteps < 1 Then
                        .LoadSteps = 10
                        ValretroBox.Show("The number of load steps must be at least 1, so the value has been changed to 10.", "", MessageBoxButton.OK, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
                    End If
                Else
                    ' Linear analysis ignores the text box and uses one step with gaps, otherwise
                    ' ten.
                    .LoadSteps = If(IsGap, 1, 10)
                End If

                .Nonlinear = optPDelta.IsChecked.GetValueOrDefault
                .StaadPro = ChkStaadPro.IsChecked.GetValueOrDefault

            End With

            Dim Error_Messages As New List(Of String)
            ' IsError gathers every message before returning. On error, Return leaves before
            ' Me.Close, so the dialog stays open for correction.
            If IsError(Error_Messages) Then
                ValretroBox.Show(Error_Messages.Aggregate("", Function(current, message) current & message & vbCrLf & vbCrLf), "Error", MessageBoxButton.OK, MessageBoxImage.None, MessageBoxResult.None, "Yes", "No", "Cancel")
                Return
            Else


                ' The dialog is hidden while the modal progress window runs, and it is closed at
                ' the end whether the run succeeds or throws.
                Hide()
                ' Damper pad and retirement options only take effect for the master user; everyone
                ' else gets False.
                Dim DampPad = Valretro_ApplicationInfo.ShowValretroMasterUser AndAlso ChkDampPad.IsChecked.GetValueOrDefault
                Dim Retirement = Valretro_ApplicationInfo.ShowValretroMasterUser AndAlso ChkRetirement.IsChecked.GetValueOrDefault

                If Valretro_ApplicationInfo.ShowValretroMasterUser Then
                    PerformanceLogger.Enabled = ChkBatchProcess.IsChecked
                End If

                Progress = New WPFProgress With {.DampPadEst = DampPad, .Retirement = Retirement, .StackSys = StackSys, .StartBGWorker = True}
                Progress.ShowDialog()

                ' Progress.Output is read after ShowDialog returns, so it holds the finished run's
                ' result.
                Last_Out = Progress.Output
                BatchGenerateReport()
                ViewAnalysis("BribeLor Calculations", Last_Out, False, "", Nothing)
            End If

        Catch ex As Exception
            WPFError.ShowMessage(ex)
        End Try

        Me.Close()

    End Sub

    Private Sub AnalysisLifting()

        ' Unlike the standard path, this runs without IsError checks or exception handling.
        Hide()
        If Valretro_ApplicationInfo.ShowValretroMasterUser Then
            PerformanceLogger.Enabled = ChkBatchProcess.IsChecked
        End If
        Progress = New WPFProgress With {.StackSys = StackSys, .LiftAnal = True, .StartBGWorker = True}
        Progress.ShowDialog()

        Last_Out = Progress.Output
        BatchGenerateReport()
        ViewAnalysis("BribeLor Lifting Analysis", Last_Out, False, "", Nothing)
        Me.Close()


    End Sub

    Private Sub BatchGenerateReport()
        ' The If yields a nullable Boolean. Unchecked, indeterminate and non-master cases all skip
        ' the report.
        If If(Valretro_ApplicationInfo.ShowValretroMasterUser, ChkBatchProcess.IsChecked, False) Then
            ' The report path is the current file name with "\Processed" removed.
            BatchTools.GenerateReport(CurrentFileName.Replace("\Processed", ""), Last_Out)
        End If
    End Sub

    Private Sub OptPDelta_OptLinear_CheckedChanged(sender As Object, e As EventArgs) Handles optLinear.Checked, optPDelta.Checked
        ' The load steps panel stays visible for guyed stacks and otherwise follows the P-Delta
        ' option.
        StkSteps.Visibility = If(IsGuyed, True, optPDelta.IsChecked).ToVisibility
    End Sub

    Public Sub New(liftingAnalysis As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ValretroToolBox.Visibility = If(Valretro_ApplicationInfo.ShowValretroMasterUser, Visibility.Visible, Visibility.Collapsed)


        ' Lift and WPF-only validation are on only for a lifting analysis, because CheckWarnings
        ' below validates under these flags.
        If liftingAnalysis Then

            DisableLiftValidation = False
            DisableWPFOnlyValidation = False

        Else

            DisableLiftValidation = True
            DisableWPFOnlyValidation = True

        End If

        IsGuyed = StackSys.IsGuyed
        IsGap = StackSys.IsGap()
        Settings = StackSys.Settings
        ' CheckWarnings runs before the lift input grid is added, so the first list reflects the
        ' flags set just above.
        CheckWarnings()

        DataContext = StackSys.Lift
        GridUC.Children.Add(New UCUserInput(StackSys.Lift, "Parameters", "Description", "Value", "Units", True, True, True, True, 10))

        If liftingAnalysis Then
            ' Selecting index 1 raises SelectionChanged, which swaps the panels and rebuilds the
            ' warnings for the lift case.
            AnalysisTypeComboBox.SelectedIndex = 1
        End If

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Shared Sub Edit(Optional liftingAnalysis As Boolean = False)
        ' The flag stays set for the whole modal session and is cleared only after the dialog
        ' closes.
        IsLiftAnalysis = liftingAnalysis 'For Lift Validation
        ' The null-conditional skips sequencing when no riser exists.
        StackSys.Riser?.SequenceAll(False, False, False, True, False)
        Dim SettingsDialog As New WPFSettings(liftingAnalysis)
        SettingsDialog.ShowDialog()
        IsLiftAnalysis = False
    End Sub

#Region "Warnings"


    ''' <summary>
    ''' Keeps each warning button's click delegate so CheckWarnings can detach it before discarding
    ''' the buttons.
    ''' </summary>
    Dim ClickHandlers As New Dictionary(Of ToggleButton, RoutedEventHandler)

    ''' <summary>
    ''' Counters is ByRef and only advances when an item is actually added, so the visible numbering
    ''' stays contiguous across both severity passes.
    ''' </summary>
    Private Sub CheckWarningItem(errorItem As CustomErrorType, ByRef Counters As Integer)
        Dim Severity = errorItem.Severity
        Dim Message = errorItem.ValidationMessage
        Dim scriptMessage = $"{Counters.ToString}. {Severity.ToString}: {Message}"
        ' Red errors are drawn in red; every other severity is drawn in dark goldenrod.
        Dim foreColor As SolidColorBrush = If(Severity = ValretroLibraryVB.Severity.Red, Brushes.Red, Brushes.DarkGoldenrod)
        Dim textControl As TextBlock = New TextBlock With {.Text = scriptMessage}

        WPFHelpers.UpdateScriptText(textControl)

        Dim toggleButton As New ToggleButton With {
            .Content = textControl,
            .Foreground = foreColor}


        ' An item is treated as a duplicate when severity, message and source type match, and the
        ' source is either the same object or shares its Parent with the earlier source. A
        ' duplicate creates a button that is never shown.
        If Not errorsAdded.Any(Function(current) current.Severity = errorItem.Severity AndAlso current.ValidationMessage = errorItem.ValidationMessage AndAlso current.Source.GetType = errorItem.Source.GetType AndAlso ' If the same parent is in the error.
                    If(current.Source IsNot errorItem.Source, CType(current.Source, IParent)?.Parent Is CType(errorItem.Source, IParent)?.Parent, True)) Then

            errorsAdded.Add(errorItem)
            ' The lambda captures errorItem, so each button invokes its own edit delegate.
            Dim del As RoutedEventHandler = Sub(sender, eventArgs) UpdateCheckWarnings(errorItem.Edit)
            ClickHandlers.Add(toggleButton, del)
            AddHandler toggleButton.Click, del

            Warnings.Children.Add(toggleButton)

            Counters += 1
        End If


    End Sub

    Private Sub UpdateCheckWarnings(editError As CustomErrorType.EditDelegate)

        ' The edit runs first, and the list is then rebuilt so the warnings reflect the change.
        editError.Invoke
        CheckWarnings()

    End Sub

    Private Sub CheckWarnings()

        ' Rebuilding starts from empty; every button and tracked error from the previous pass is
        ' dropped.
        Warnings.Children.Clear()
        errorsAdded.Clear()

        'Remove Ghost CLick Events
        For Each pair In ClickHandlers
            RemoveHandler pair.Key.Click, pair.Value
        Next
        ClickHandlers.Clear()

        ValidationClass.ValidateMaster(New IValidation() {StackSys})

        Dim Counters As Integer = 1
        ' Red errors are listed first, then all other severities; only global validation errors
        ' appear.
        For Each errorItem In ValidationClass.AllErrors.Where(Function(x) x.Severity = Severity.Red AndAlso x.GlobalValidation)
            CheckWarningItem(errorItem, Counters)
        Next
        For Each errorItem In ValidationClass.AllErrors.Where(Function(x) x.Severity <> Severity.Red AndAlso x.GlobalValidation)
            CheckWarningItem(errorItem, Counters)
        Next

        ' The placeholder appears only when there are no global errors at all.
        If ValidationClass.AllErrors.Where(Function(x) x.GlobalValidation).Count = 0 Then
            If Not Warnings.Children.OfType(Of TextBlock).Any(Function(tb) tb.Text = "No Current Issues") Then
                Dim InputTextBl = New TextBlock With {
                    .Text = "No Current Issues",
                    .HorizontalAlignment = HorizontalAlignment.Center
                }
                Warnings.Children.Add(InputTextBl)
            End If
        End If

        ' The class diagnostics appear only for the master user with ChkShowClasses checked, after
        ' the warnings.
        If Valretro_ApplicationInfo.ShowValretroMasterUser Then
            If ChkShowClasses.IsChecked Then
                Dim eval = New TextBlock With {.Text = $"Evaluated Classes ({ValidationClass.SearchedClassCounter}):"}
                Warnings.Children.Add(eval)

                Dim noParent = New TextBlock With {.Text = $"No Parent ({ValidationClass.NoParentCounter}):"}
                Warnings.Children.Add(noParent)

                For Each className In ValidationClass.SearchedClasses
                    Dim textBlock = New TextBlock With {.Text = className}
                    WPFHelpers.UpdateScriptText(textBlock)
                    Warnings.Children.Add(textBlock)
                Next
            End If
        End If
    End Sub

    Private Function IsError(ByRef Error_Messages As List(Of String)) As Boolean

        Dim Err_Found As Boolean = False

        ' An empty material list and a material with a non-positive property are reported
        ' separately; Or evaluates every property check.
        If Riser.RisMatls.Count = 0 Then
            Error_Messages.Add("Material has not been entered.")
            Err_Found = True
        ElseIf Riser.RisMatls.Any(Function(Matl) Matl.Eh.PSI <= 0 Or Matl.Ec.PSI <= 0 Or Matl.FyhValue <= 0 Or Matl.Fyc.PSI <= 0) Then
            Error_Messages.Add("Material properties are missing.")
            Err_Found = True
        End If

        If Riser.NozzleCol.IsError Then
            Error_Messages.Add("Nozzle Data is incomplete.")
            Err_Found = True
        End If

        ' A gap stack with P-Delta selected is rejected, matching the load handler, which disables
        ' that option when gaps exist.
        If IsGap Then
            If optPDelta.IsChecked Then
                Error_Messages.Add("When Gap(s) present must perform Linear analysis.")
                Err_Found = True
            End If
        End If

        ' This combination is rejected whichever analysis option is chosen.
        If IsGap AndAlso IsGuyed Then
            Error_Messages.Add("It is not possible to analyze a stack with both Guy Wires and Gaps.")
            Err_Found = True
        End If


        Return Err_Found

    End Function


#End Region

#Region "WPF-Specific Limiters"

    Private Sub TxtES_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles TxtES.PreviewKeyDown
        ' The element size accepts decimals but no sign, while the temperature below may be
        ' negative and the steps are whole numbers.
        TextBoxValidator.DoubleNoSign(sender, e)
    End Sub

    Private Sub TxtSteps_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles TxtSteps.PreviewKeyDown
        TextBoxValidator.IntegerSign(sender, e)
    End Sub

    Private Sub TxtInstTemp_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles TxtInstTemp.PreviewKeyDown
        TextBoxValidator.DoubleSign(sender, e)
    End Sub

#End Region

#Region "Help"

    Private Sub BtnHelp_Click(sender As Object, e As RoutedEventArgs) Handles BtnHelp.Click

        Dim HelpOutput As ClsOutput_Collection

        ' The help follows the selected analysis type: settings help for standard, the lift's own
        ' help otherwise.
        If AnalysisTypeComboBox.SelectedIndex = 0 Then
            HelpOutput = ClsSettings_Analysis.Help(0, HorizontalAlignment.Center)
        Else
            HelpOutput = StackSys.Lift.Help(0, HorizontalAlignment.Center)
        End If

        ' The title ends in a space, so this reads "BribeLor Analysis Settings Help".
        ViewHelp($"{Me.Title}Analysis Settings Help", HelpOutput)

    End Sub


#End Region

#Region "Valretro Toolbox Updates"
    Private Sub ChkShowClasses_Click(sender As Object, e As RoutedEventArgs) Handles ChkShowClasses.Click
        CheckWarnings()
    End Sub


    Private Sub UpdateValretroToolItems()

        ' The damper pad and retirement options are only read by the standard analysis, so they
        ' are hidden for lifting.
        If IsLiftAnalysis Then
            ChkDampPad.Visibility = Visibility.Collapsed
            ChkRetirement.Visibility = Visibility.Collapsed
            ChkShowClasses.Visibility = Visibility.Visible
            ChkBatchProcess.Visibility = Visibility.Visible
        Else
            ChkDampPad.Visibility = Visibility.Visible
            ChkRetirement.Visibility = Visibility.Visible
            ChkShowClasses.Visibility = Visibility.Visible
            ChkBatchProcess.Visibility = Visibility.Visible
        End If

    End Sub

    Private Sub AnalysisTypeComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles AnalysisTypeComboBox.SelectionChanged

        ' SelectionChanged can fire during InitializeComponent before these named elements exist;
        ' the check skips that early call.
        If StandardAnalysis IsNot Nothing AndAlso GridUC IsNot Nothing Then
            Dim AnalysisIsStandard = AnalysisTypeComboBox.SelectedIndex = 0

            ' The three flags follow the selection in the same way the constructor sets them, so
            ' CheckWarnings below validates for the chosen type.
            IsLiftAnalysis = Not AnalysisIsStandard
            DisableLiftValidation = AnalysisIsStandard
            DisableWPFOnlyValidation = AnalysisIsStandard

            StandardAnalysis.Visibility = AnalysisIsStandard.ToVisibility
            GridUC.Visibility = (Not AnalysisIsStandard).ToVisibility
            UpdateValretroToolItems()
            CheckWarnings()
        End If
    End Sub

    Private Sub WPFSettings_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' On close, lift validation is left disabled and WPF-only validation enabled, whichever
        ' type was selected.
        DisableLiftValidation = True
        DisableWPFOnlyValidation = False
    End Sub
#End Region

End Class
