' Code-behind for the main window of a stack design program. Every menu item and toolbar button
' opens an editor on one part of the shared model held in GlobalBribeLor.StackSys, reached through
' the R property for the riser. When an editor returns True, UpdateMainMenu recomputes every check
' mark from the model and redraws the 3D view. The constructor sets delegates and tooltips.
' Window_Loaded connects the 3D panels, then opens the start, demo or blank model and subscribes
' to panel events, which Window_Closed removes again. The code also shares state with the rest of
' the program through CurrentFileName, RefElevs and UnitsGlobal.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Threading
Imports ValretroLibraryVB
Imports LibGit2Sharp
Imports System.IO

Partial Public Class MainWindow
    ''' <summary>
    ''' One command instance for each window. Window_Loaded gives it the Alt+M gesture and binds it
    ''' to ValretroToolsShortcutPress, which toggles the tools menu.
    ''' </summary>
    Private ReadOnly Property NewCmd As New RoutedCommand

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Log entries mark the start and end of each phase of start-up and file loading, so the
        ' log shows where a slow or failed start stopped.
        ValretroLogAppend("Main-New Start")

        ' Add any initialization after the InitializeComponent() call.
        Me.DataContext = R

        ' These library-level delegates let shared library code call this window's Save As and
        ' plain save routines without holding a reference to the window.
        Valretro_ApplicationInfo.AppInfo.SaveAs = New Action(AddressOf SaveAsFile)
        Valretro_ApplicationInfo.AppInfo.SaveFileNew = New Action(AddressOf SaveFileNew)

        ' The 3D control calls back into the layers panel through this delegate whenever its layer
        ' collection changes, so the panel's bindings stay current.
        Eyeshot3D.UpdateLayerCollection = New UCEyeshot3D.DelegateUpdateLayerCollection(AddressOf EyeshotPanelLayers.UpdateBindings)
        Eyeshot3D.FontMultiplier = 0.1

        ' "MainWindow" is the settings key. WindowStateLoad in Window_Loaded and WindowSizeSave in
        ' MainWindow_Closing use the same key, so all three must stay identical or the saved size
        ' will not be found.
        WindowSizeLoad(Me, "MainWindow", 1000, 600)

        ' For master users the tools menu starts visible. ValretroToolsShortcutPress can hide or
        ' show it later.
        If Valretro_ApplicationInfo.IsValretroMasterUser Then
            ValretroToolsMenu.Visibility = Visibility.Visible
        End If
        ' The Ctrl+Shift+F handler is attached only for master users, so for other users the
        ' shortcut does nothing at all.
        If Valretro_ApplicationInfo.IsValretroMasterUser Then AddHandler MyBase.PreviewKeyDown, AddressOf MainWindow_PreviewKeyDown

        ' Tooltips are set in code rather than in markup. The toolbar buttons below repeat the
        ' text of the matching File menu items, so edit both when changing one.
        MenuFile.ToolTip = "The File menu contains the basic file operations such as Opening, Saving and Printing."
        MenuFileNew.ToolTip = "Create a New file, which will erase the current data."
        MenuFileOpen.ToolTip = "Open an existing input file on your computer Or network.  You will need to navigate to the current folder on your commputer in order to find the file."
        MenuFileSave.ToolTip = "Save the current data to a file.  This will save using the current file name And file location, And if no file name has been defined then the user will be prompted to specify the file location And file name."
        MenuFileSaveAs.ToolTip = "Save the current data to a file, And the user will be prompted to specify the file location And file name."
        MenuFileSetCurrent.ToolTip = "This will save the current file as the default file.  This means that when the application Is launched, then this default file will be opened when the application Is started."
        MenuFileRecentFiles.ToolTip =
            "Provides a list of a few of the most recent files that have been accessed by the software.  This makes it convenient to access recent files which the user has utilized.  Please note that if those recent files or folders and deleted, renamed or moved, then the applicaiton won't be able to find this file when selected and a warning would be provided to the user indicating that the file is no longer available."
        MenuFileCompanyInfo.ToolTip =
            "Enter the information for the company performing the calculations.  This is saved globally and will be used each time the software is opened.  If this data is changed, it will be changed for all subsequent calculations.  It is included in the header of the output report. "
        MenuFileProjectInfo.ToolTip = "The project information is shown on the header of the output report."
        MenuFilePrint.ToolTip =
            "Print menu that shows various options to print different windows and/or graphics that may be useful in presenting calculations to a 3rd party."
        MenuFilePrintDrawing.ToolTip =
            "Prints a 3D drawing of the overall stack, which will be the current 3D model that is displayed."
        MenuFilePrintWindow.ToolTip =
            "Prints the entire application window that includes all of the menu items, toolbars and graphics."
        MenuFilePrintGuyWire.ToolTip =
            "Prints the guy wire hardware, which is a single page that contains all of the cable lengths and hardware details needed to convey the guy wire construction to a 3rd party."
        MenuFilePrintBasePlate.ToolTip =
            "Prints the Baseplate model which shows a 3D representation of the baseplate and the critical dimensions and bolting details."
        MenuFileExit.ToolTip =
            "Closes the application.  The user will be prompted to ask if they would like to save any changes made to the file."
        ' Same text as MenuFileNew above.
        NewButton.ToolTip = "Create a New file, which will erase the current data."
        OpenButton.ToolTip =
            "Open an existing input file on your computer Or network.  You will need to navigate to the current folder on your commputer in order to find the file."
        SaveButton.ToolTip =
            "Save the current data to a file.  This will save using the current file name And file location, And if no file name has been defined then the user will be prompted to specify the file location And file name."

        ' Both menus take the same flag, so the riser settings and liner entries always show or
        ' hide together.
        MenuRiserSettings.VisibilityUpdate(Flags.Stack.StackLiners)
        MenuLiner.VisibilityUpdate(Flags.Stack.StackLiners)

        SaveButtonHelper.AddSaveOverRide(Me)

        ValretroLogAppend("Main-Create Eyeshot Control")
        ' Forces the design viewport to be created during construction, before Window_Loaded
        ' passes Eyeshot3D to EyeshotStack.EyeShotSetup and the panels.
        Eyeshot3D.VPDesign.CreateControl()

        ValretroLogAppend("Main-New End")
    End Sub


    ''' <summary>
    ''' Opens the file or folder whose path is on the clipboard. Modifiers are tested with bit
    ''' masks, so Ctrl+Shift+Alt+F also matches. This handler is only attached for master users.
    ''' </summary>
    Private Sub MainWindow_PreviewKeyDown(sender As Object, e As KeyEventArgs)
        If (Keyboard.Modifiers And ModifierKeys.Control) = ModifierKeys.Control AndAlso (Keyboard.Modifiers And ModifierKeys.Shift) = ModifierKeys.Shift AndAlso e.Key = Key.F Then
            ' The key is marked handled before the clipboard is checked, so the gesture never
            ' reaches other controls, even when it ends in an error box.
            e.Handled = True
            If Clipboard.ContainsText() Then
                ' Quotes around the path are removed. A copied path such as "C:\Jobs\a.stk" (with
                ' quotes) becomes C:\Jobs\a.stk.
                Dim launchString = Clipboard.GetText().Trim(""""c)
                ' A folder path is accepted as well as a file, and either one is handed to
                ' LoadFile through CurrentFileName.
                If File.Exists(launchString) Or Directory.Exists(launchString) Then
                    CurrentFileName = launchString
                    LoadFile()
                Else
                    ValretroBox.Show("Clipboard does not contain a valid file or folder path.", "Invalid Path")
                End If
            Else
                ValretroBox.Show("Clipboard does not contain text.", "Clipboard Empty")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing for non-master users even if the gesture fires. ValretroMasterVisible records
    ''' the new visibility.
    ''' </summary>
    Private Sub ValretroToolsShortcutPress(sender As Object, e As ExecutedRoutedEventArgs)
        If Valretro_ApplicationInfo.IsValretroMasterUser Then
            ValretroToolsMenu.Visibility = If(ValretroToolsMenu.Visibility = Visibility.Visible, Visibility.Collapsed, Visibility.Visible)
            Valretro_ApplicationInfo.ValretroMasterVisible = (ValretroToolsMenu.Visibility = Visibility.Visible)
        End If
    End Sub

    ''' <summary>
    ''' The order of steps matters. The 3D panels and the UpdateSliders delegate must be in place
    ''' before any LoadFile call below, because LoadFile invokes Eyeshot3D.UpdateSliders.
    ''' </summary>
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        ValretroLogAppend("Main-Loaded Start")

        ' Restores the window state under the same key used for size in the constructor. It runs
        ' here because the window now exists on screen.
        WindowStateLoad(Me, "MainWindow")


        '** Update Login Status 
        AddHandler SecurityLibrary.SecurityStatusChanged, AddressOf Setup_Demo
        Setup_Demo()

        ' The same Eyeshot3D instance is shared by the toolbar, the settings panel and the layers
        ' panel. The settings panel also gets the layers panel so it can reach it directly.
        EyeshotStack.EyeShotSetup(Eyeshot3D)

        EyeshotToolBar.Eyeshot3d = Eyeshot3D
        EyeshotStackPanelSettings.Eyeshot3d = Eyeshot3D
        EyeshotPanelLayers.Eyeshot3d = Eyeshot3D
        EyeshotStackPanelSettings.EyeshotPanelLayers = EyeshotPanelLayers

        ' LoadFile relies on this assignment. Eyeshot3D.UpdateSliders.Invoke would throw a
        ' NullReferenceException if a file were loaded before this line.
        Eyeshot3D.UpdateSliders = AddressOf EyeshotStackPanelSettings.UpdateSliders
        Eyeshot3D.MoveToolBarToRight()

        ' The branches below test CurrentFileName with File.Exists. When the file is missing they
        ' start a blank model through NewFile(False) instead of failing.
        GetStartFile("stk")
        ' Sets the title and check marks for the model that exists before any file is opened.
        UpdateMainMenu()

        ' SetupModules runs before SecurityLibrary.LicenseLevel and Flags.Stack.GuyWires are read
        ' below.
        SecurityLibrary.SetupModules()

        ' In demo mode the dialog chooses a sample. For Self, <exe folder>\Demo.stk is loaded,
        ' then CurrentFileName is set to <Desktop>\Demo.stk and SaveAsFile runs, so the copy on
        ' the desktop is the one being worked on. For Blank, CurrentFileName is "", File.Exists is
        ' False, and NewFile(False) starts an empty model.
        If SecurityLibrary.LicenseLevel = "Demo" Then
            ValretroLogAppend("MainWindowLoaded: LicenseLevel = LicenseLevels.Demo")
            Dim IsDemo As New WPFLimitedDemo
            Dim DemoFile = ""
            Dim filepath = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetEntryAssembly().Location)
            IsDemo.ShowDialog()
            If IsDemo.Self Then
                CurrentFileName = filepath & "\Demo.stk"
                DemoFile = "\Demo.stk"
            ElseIf IsDemo.Guy Then
                CurrentFileName = filepath & "\Demo_Guy.stk"
                DemoFile = "\Demo_Guy.stk"
            ElseIf IsDemo.Blank Then
                CurrentFileName = ""
            End If
            If System.IO.File.Exists(CurrentFileName) Then
                LoadFile()
                ' DemoFile begins with a backslash, so appending it to the desktop folder path
                ' gives a full file path.
                CurrentFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & DemoFile
                SaveAsFile()
            Else
                ' AskSaveProject is False because nothing has been entered yet that could need
                ' saving.
                NewFile(False)
            End If
        Else
            ' Outside demo mode the guy wire menu follows the licence flag. The tooltip is only
            ' replaced when that menu is disabled.
            MenuGuyWire.IsEnabled = Flags.Stack.GuyWires
            If MenuGuyWire.IsEnabled = False Then
                MenuGuyWire.ToolTip = "Must purchase the Pro version in order to use Guy Wires."
            End If


            ValretroLogAppend("Load Default File")
            If System.IO.File.Exists(CurrentFileName) Then
                LoadFile()
            Else
                NewFile(False)
            End If
        End If
        ' Any UnitsGlobal value other than "METRIC" or "ENGLISH" leaves both toggles unchecked.
        ButtonUnitMetric.IsChecked = UnitsGlobal = "METRIC"
        ButtonUnitImperial.IsChecked = UnitsGlobal = "ENGLISH"

        ' The binding is added for every user, but ValretroToolsShortcutPress ignores the gesture
        ' unless the user is a master user.
        NewCmd.InputGestures.Add(New KeyGesture(Key.M, ModifierKeys.Alt))

        CommandBindings.Add(New CommandBinding(NewCmd, AddressOf ValretroToolsShortcutPress))

        ' Choosing a recent file calls LoadFile, the same routine used by Open and start-up.
        MenuFileRecentFiles.BuildMenu(PreviousFiles, AddressOf LoadFile, "Recent Files")



        ' Each AddHandler here has a matching RemoveHandler in Window_Closed. Keep the two lists
        ' in step when adding panel events.
        AddHandler EyeshotStackPanelAnalysis.AnalysisMethod, AddressOf PerformAnalysis
        AddHandler EyeshotStackPanelSettings.ElevValueChangedMethod, AddressOf ElevValueChanged
        AddHandler EyeshotStackPanelSettings.ThkValueChangedMethod, AddressOf ThkValueChanged
        AddHandler EyeshotStackPanelSettings.MatValueChangedMethod, AddressOf MatValueChanged
        AddHandler EyeshotStackPanelSettings.DiaValueChangedMethod, AddressOf DiaValueChanged

        ' Model updates are switched on only after loading is complete. The batch tools switch
        ' them off while they run and on again afterwards.
        Eyeshot3D.ShowModelUpdates = True
        Eyeshot3D.Graphics_Refresh()

        ValretroLibraryVB.WPF2.UpdateStyle(FileToolbar)

    End Sub

    ''' <summary>
    ''' The security event and the panel events each keep a reference to this window until their
    ''' handlers are removed here.
    ''' </summary>
    Private Sub Window_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        RemoveHandler SecurityLibrary.SecurityStatusChanged, AddressOf Setup_Demo
        RemoveHandler EyeshotStackPanelAnalysis.AnalysisMethod, AddressOf PerformAnalysis
        RemoveHandler EyeshotStackPanelSettings.ElevValueChangedMethod, AddressOf ElevValueChanged
        RemoveHandler EyeshotStackPanelSettings.ThkValueChangedMethod, AddressOf ThkValueChanged
        RemoveHandler EyeshotStackPanelSettings.MatValueChangedMethod, AddressOf MatValueChanged
        RemoveHandler EyeshotStackPanelSettings.DiaValueChangedMethod, AddressOf DiaValueChanged

    End Sub

    ''' <summary>
    ''' Recomputes the title, the unit toggles and every check mark from the current model, then
    ''' redraws the stack. Any exception is shown to the user instead of being raised, so check
    ''' marks set before the failure remain as they were set.
    ''' </summary>
    Private Sub UpdateMainMenu(Optional ByVal GraphicsRefresh As Boolean = True)
        Try

            UpdateMainMenuTitle()

            ' These lines only ever set a toggle to checked. They never clear one.
            If ButtonUnitImperial.IsChecked = False AndAlso UnitsGlobal = "ENGLISH" Then ButtonUnitImperial.IsChecked = True
            If ButtonUnitMetric.IsChecked = False AndAlso UnitsGlobal = "METRIC" Then ButtonUnitMetric.IsChecked = True
            ' Without a riser the title and units are still refreshed, but the check marks and the
            ' redraw are skipped.
            If R Is Nothing Then Exit Sub


            ' Checked when a wind code name has been entered.
            MenuDesignCode.IsChecked = GlobalBribeLor.StackSys?.Codes.Code_Wind <> ""
            MenuLoadCombinations.IsChecked = True
            ' Checked when any of the three reference values is above zero. For example,
            ' Grade_Elev 0, Base_Dist 0 and Encl_Elev 5 gives True. All values at zero or below
            ' gives False.
            MenuReferenceElevation.IsChecked = RefElevs IsNot Nothing AndAlso (RefElevs.Grade_Elev > 0 Or RefElevs.Base_Dist > 0 Or RefElevs.Encl_Elev > 0)

            ' Checked when a structural damping criterion string is set or an aerodynamic
            ' criterion object exists.
            MenuDamping.IsChecked = GlobalBribeLor.StackSys.DampCriteria IsNot Nothing AndAlso (GlobalBribeLor.StackSys.DampCriteria.Criteria_Struc <> "" Or GlobalBribeLor.StackSys.DampCriteria.Criteria_Aero IsNot Nothing)
            MenuShapeFactors.IsChecked = If(GlobalBribeLor.StackSys.Codes Is Nothing, False, CBool(GlobalBribeLor.StackSys?.Codes.Shape_Factors.IsEntered))
            MenuInternalPressure.IsChecked = R.Pressures.Count > 0
            MenuStackGeometry.IsChecked = R.Dims.IsComplete
            MenuGuyWire.IsChecked = R.GuySys.NumGuys() > 0
            MenuMaterial.IsChecked = R.RisMatls.Count > 0
            MenuMaterials.IsChecked = R.RisMatls.Count > 0
            MenuVerticalStiffener.IsChecked = R.StiffVerticals.Count > 0
            MenuStiffeningRings.IsChecked = R.StiffRings.Count > 0

            ' The parent entries (stiffeners, general attachments, supports, field splices) are
            ' derived from child states or counts computed just above, so children must be
            ' evaluated first.
            MenuStiffeners.IsChecked = MenuVerticalStiffener.IsChecked OrElse MenuStiffeningRings.IsChecked

            MenuBoundaryConditions.IsChecked = R.Supports.Count > 0
            MenuLadderPlatform.IsChecked = R.Ladders.Count > 0 Or R.Platforms.Count > 0
            MenuPiping.IsChecked = R.Piping.Count > 0
            MenuRefractoryInsulation.IsChecked = R.Refractory.Count > 0
            MenuUniform.IsChecked = R.GenAttachUni.Count > 0
            MenuConcentrated.IsChecked = R.GenAttachConc.Count > 0
            MenuGeneralAttachments.IsChecked = R.GenAttachUni.Count + R.GenAttachConc.Count > 0
            MenuJacket.IsChecked = R.Jackets.Count > 0
            ' A flare counts as present only when its type is set and is neither "NONE" nor "0".
            MenuFlareTip.IsChecked = R.Flare IsNot Nothing AndAlso R.Flare.Type IsNot Nothing AndAlso R.Flare.Type <> "NONE" AndAlso R.Flare.Type <> "0"
            MenuExternalPointLoads.IsChecked = R.ExtLoads.Count > 0
            MenuLiner.IsChecked = CBool(GlobalBribeLor.StackSys.Riser.Liner.Include)

            MenuBreachRect.IsChecked = R.BreachCol.Count > 0
            MenuNozzleRound.IsChecked = R.NozzleCol.Count > 0
            MenuBaseplate.IsChecked = R.Baseplate.BaseplateType.NotIn({"None"})
            MenuSupportChair.IsChecked = R.SupportChair.SupportChairType.NotIn({"None"})
            ' The supports parent is checked when either a baseplate type or a support chair type
            ' other than "None" is chosen.
            MenuSupports.IsChecked = R.Baseplate.BaseplateType.NotIn({"None"}) Or R.SupportChair.SupportChairType.NotIn({"None"})
            MenuFloor.IsChecked = R.Floor.IsFloor
            MenuStructuralFlanges.IsChecked = R.StrucFlanges.Count > 0
            MenuFieldWelds.IsChecked = R.FieldWelds.Count > 0
            MenuFieldSplices.IsChecked = MenuStructuralFlanges.IsChecked OrElse MenuFieldWelds.IsChecked

            ValretroLogAppend("BribeLor.MainMenu.UpdateMainMenu R.StackDrawing Start")
            ' The stack is redrawn on every call, even when only the units changed, after all
            ' check marks have been updated.
            EyeshotStack.Eyeshot(Eyeshot3D)
            ValretroLogAppend("BribeLor.MainMenu.UpdateMainMenu R.StackDrawing Done")

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' R reads through GlobalBribeLor.StackSys on every access. After NewFile replaces the stack
    ''' system, R returns the new riser without being reassigned, and it throws if StackSys is
    ''' Nothing.
    ''' </summary>
    Private ReadOnly Property R As ClsRiser
        Get
            Return GlobalBribeLor.StackSys.Riser
        End Get
    End Property

    ''' <summary>
    ''' Master users also see the current git branch in upper case, for example "... - MAIN".
    ''' </summary>
    Private Sub UpdateMainMenuTitle()
        If Valretro_ApplicationInfo.IsValretroMasterUser Then
            Title = Valretro_ApplicationInfo.AppInfo.WindowTitleLong(Nothing) & " - " & GetGitBranch().ToUpper
        Else
            Title = Valretro_ApplicationInfo.AppInfo.WindowTitleLong(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Runs "git rev-parse --abbrev-ref HEAD" in the current working directory and returns the
    ''' trimmed branch name. Empty output gives "Unknown Branch". Any exception, such as git not
    ''' being found on the path, gives "Branch Not Found".
    ''' </summary>
    Private Function GetGitBranch() As String
        Try
            ' The working directory depends on how the program was started, not on the location of
            ' the executable.
            Dim repoPath = Directory.GetCurrentDirectory
            Dim psi As New ProcessStartInfo With {
            .FileName = "git",
            .Arguments = "rev-parse --abbrev-ref HEAD",
            .RedirectStandardOutput = True,
            .UseShellExecute = False,
            .CreateNoWindow = True,
            .WorkingDirectory = repoPath
        }

            Using gitProcess As Process = Process.Start(psi)
                ' Standard output is read to the end before WaitForExit. If it were read after, a
                ' full output pipe could leave both processes waiting.
                Dim branchName As String = gitProcess.StandardOutput.ReadToEnd().Trim()
                gitProcess.WaitForExit()

                Return If(String.IsNullOrEmpty(branchName), "Unknown Branch", branchName)
            End Using
        Catch ex As Exception
            Return "Branch Not Found"
        End Try
    End Function

    ''' <summary>
    ''' When ConfirmExit returns False, the close is cancelled and the window size is not saved.
    ''' Otherwise the size is stored and Application.Current.Shutdown ends the whole application.
    ''' </summary>
    Private Sub MainWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Try
            If Not ConfirmExit(AddressOf SaveFile) Then
                e.Cancel = True
                Exit Sub
            End If

            WindowSizeSave(Me, "MainWindow")
            Application.Current.Shutdown()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Builds one help document in menu order: application, File, Design, Geometry, Attachment,
    ''' Details and Analysis menus, then toolboxes and 3D graphics. Each model part supplies its own
    ''' Help block. The first argument of AddHdr follows the nesting used throughout: 0 for top
    ''' sections, 1 and 2 below them.
    ''' </summary>
    Sub DisplayHelp()
        ' This local R hides the property and falls back to a new ClsRiser when no riser exists,
        ' so the riser-level Help calls still have an object to read.
        Dim R As ClsRiser = If(GlobalBribeLor.StackSys.Riser, New ClsRiser)
        Dim Out As New ClsOutput_Collection

        Out.Add(Help.HelpApplication())
        Out.AddHdr(1, "Demo Limitations", "Demo Limitations")
        Out.AddURL("When in Demo mode the Following Limitations will be Applied: ", "https://help.example/solutions/articles/43000498270", "Click to View Limitations")
        Out.AddBlank()

        Out.AddHdr(0, "Menus", "Menus", "Common controls for entire application")
        Out.AddBlank()
        Out.AddLine("<P>The menu across the top, toolbar and graphic controls are the same thru-out the application, and so this is a common help section that covers these common controls.")

        Out.Add(Help.HelpFileMenu(1))

        Out.AddHdr(1, "Design Menu", "Design Menu")
        Out.AddBlank()
        Out.AddLine("<P>This is the menu where the user specifies all of the design codes for the stack.  The stress code, wind loading, vortex shedding, fatigue code. deflection and seismic codes. ")
        Out.AddBlank()

        Out.AddHdr(2, "Design Codes", "Design Codes")
        Out.AddBlank()
        Out.Add(GlobalBribeLor.StackSys.Codes.Help(3))
        Out.Add(GlobalBribeLor.StackSys.LoadCombos.Help(2))

        Out.Add(RefElevs.Help)
        Out.Add(GlobalBribeLor.StackSys.DampCriteria.Help)
        Out.Add(GlobalBribeLor.StackSys.Codes.Shape_Factors.Help)
        Out.Add(R.Pressures.Help)

        Out.AddHdr(1, "Geometry Menu", "Geometry Menu")
        Out.AddBlank()
        Out.AddLine("<P>The geometry menu contains most of the stack geometry inputs that affect the structural integrity of the stack.  This includes the stack cylinders, material, stiffeners and guy wires (if applicable).  The supports or boundary conditions are also specified in this menu.")
        Out.AddBlank()
        Out.Add(R.Dims.Help)
        Out.Add(R.RisMatls.Help)
        Out.Add(R.GuySys.Help)
        Out.Add(R.GuySys.GuySets.Help)
        Out.Add(R.GuySys.DMSets.Help)
        Out.Add(R.StiffVerticals.Help)
        ' A new Stiffener titled "Stiffening Ring" supplies the ring help text. R.StiffRings.Help
        ' is not called.
        Dim S As New Stiffener With {.Title = "Stiffening Ring"}
        Out.Add(S.Help)
        Out.Add(R.Supports.Help)

        Out.AddHdr(1, "Attachment Menu", "Attachment Menu")
        Out.AddBlank()
        Out.AddLine("<P>The attachment menu is where the user specifies most of the non-structural aspects of the stack.  Thes are appurtenances or attachments which add weight or wind area, but do not contribute to the structural stiffness of the stack.  ")
        Out.AddBlank()
        Out.Add(R.Ladders.Help)
        Out.Add(R.Platforms.Help)
        Out.Add(R.Piping.Help)
        Out.Add(R.Refractory.Help)
        Out.Add(R.Jackets.Help)
        Out.Add(R.Flare.Help)
        Out.Add(R.ExtLoads.Help)
        Out.Add(R.GenAttachConc.Help)
        Out.Add(R.GenAttachUni.Help)

        Out.AddHdr(1, "Details Menu", "Details Menu")
        Out.AddBlank()
        Out.AddLine("<P>The details menu is where you specify some of the important details of the stack, such as the breach, nozzles, baseplate, guy wire lugs (if applicable) and structural splices.  It is also where the user can break the stack up into a smaller file for a lifting anlaysis, by using the option Lift Extraction.")
        Out.AddBlank()
        Out.Add(R.BreachCol.Help)
        Out.Add(R.NozzleCol.Help)
        Out.Add(R.Baseplate.Help)
        ' A new LiftExtraction is created only to read its help text. The model is not touched.
        Dim LiftExtract As New LiftExtraction
        Out.Add(LiftExtract.Help)
        Out.Add(R.StrucFlanges.Help)
        Out.Add(R.FieldWelds.Help)

        Out.AddHdr(1, "Analysis Menu", "Analysis Menu")
        Out.AddBlank()
        Out.AddLine("<P>The analysis menu is where the user can analyze the stack that has been modeled.")
        Out.AddBlank()
        Out.Add(ClsSettings_Analysis.Help)

        Out.Add(Help.HelpMenu(1))

        Out.Add(Help.HelpToolBoxAll(0))


        Out.AddHdr(0, "3D Graphics", "3D Graphics")
        Out.AddImage("PanelStack", 100)
        Out.AddLine("<P>The panel on the right side of the screen is used to control the 3D Graphics and at the bottom of the panel is an option to Perform Analysis.")
        Out.AddBlank()

        Out.Add(Help.HelpEyeshotStackPanel(1))

        Out.AddBlank()
        ' The assembled collection is handed to ViewHelp under the program's string key.
        ViewHelp(NameOf(Strings.BribeLor), Out)
        Out = Nothing

    End Sub


    ''' <summary>
    ''' The signature matches the panel's AnalysisMethod event, so the panel button and the Analysis
    ''' menu (PerformAnal_Click) share this path. The lifting analysis passes True to the same
    ''' editor instead.
    ''' </summary>
    Sub PerformAnalysis(sender As Object, e As EventArgs)
        WPFSettings.Edit(False)
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button share this handler. The same applies to Open and Save
    ''' below.
    ''' </summary>
    Private Sub MenuFileNew_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileNew.Click, NewButton.Click
        NewFile()
    End Sub

    Private Sub MenuFileOpen_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileOpen.Click, OpenButton.Click
        ' Offers .stk files and passes LoadFile as the routine to run once a file is chosen.
        OpenFile("stk", NameOf(Strings.Stack), AddressOf LoadFile)
    End Sub

    Private Sub MenuFileSave_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileSave.Click, SaveButton.Click
        SaveFile()
    End Sub

    Private Sub MenuFileSaveAs_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileSaveAs.Click
        SaveAsFile()
    End Sub

    Private Sub MenuFileSetCurrent_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileSetCurrent.Click
        ' Receives both the Save As routine and the model's file routine, and registers
        ' CurrentFileName as the default start-up file.
        DefaultFileSave(CurrentFileName, "*.stk", NameOf(Defaults.DefaultFile), AddressOf SaveAsFile, AddressOf GlobalBribeLor.StackSys.FileIOTop)
    End Sub

    Private Sub MenuFileCompanyInfo_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileCompanyInfo.Click
        CompanyInfo.Edit()
    End Sub

    Private Sub MenuFileProjectInfo_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileProjectInfo.Click
        ProjectInfo.Edit()
    End Sub

    Private Sub MenuFilePrintDrawing_Click(sender As Object, e As RoutedEventArgs) Handles MenuFilePrintDrawing.Click
        Eyeshot3D.PrintGraphic()
    End Sub

    Private Sub MenuFilePrintWindow_Click(sender As Object, e As RoutedEventArgs) Handles MenuFilePrintWindow.Click
        Eyeshot3D.PrintWindow()
    End Sub

    Private Sub MenuFileExit_Click(sender As Object, e As RoutedEventArgs) Handles MenuFileExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces the whole stack system and the reference elevations, clears the file name,
    ''' refreshes the menus, then opens the stack geometry editor straight away. Start-up calls pass
    ''' False to skip the save prompt.
    ''' </summary>
    Private Sub NewFile(Optional ByVal AskSaveProject As Boolean = True)
        If AskSaveProject Then NewFileSave(AddressOf GlobalBribeLor.StackSys.FileIOTop, AddressOf SaveAsFile)

        Me.Cursor = Cursors.Wait

        GlobalBribeLor.StackSys = New ClsStackSys

        RefElevs = New ClsReferenceElevations

        CurrentFileName = ""

        UpdateMainMenu()

        Me.Cursor = Cursors.Arrow
        ' The geometry handler ignores its arguments, so Me and Nothing are enough to reuse it
        ' here.
        MenuStackGeometry_Click(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Callers set CurrentFileName first, as the Ctrl+Shift+F handler and start-up do. After
    ''' reading, it refreshes recent files, menus, graphics and sliders, in that order.
    ''' </summary>
    Private Sub LoadFile()
        ValretroLogAppend("Load File Start")
        Me.Cursor = Cursors.Wait

        GlobalBribeLor.ReadStackSys()
        MenuFileRecentFiles.UpdateRecentFiles()

        UpdateMainMenu()
        Eyeshot3D.GraphicsRefreshInstant()
        ' Needs the delegate that Window_Loaded assigns. Calling this before Window_Loaded would
        ' throw.
        Eyeshot3D.UpdateSliders.Invoke(Eyeshot3D)
        Me.Cursor = Cursors.Arrow
        ValretroLogAppend("Load File End")
    End Sub

    ''' <summary>
    ''' Writes the current model with FileIOTop("WRITE"). SaveFile, SaveAsFile, the library's
    ''' SaveFileNew delegate and the bug report form all pass through this routine.
    ''' </summary>
    Private Sub SaveFileNew()
        GlobalBribeLor.StackSys.FileIOTop("WRITE")
        MenuFileRecentFiles.UpdateRecentFiles()
        UpdateMainMenu()
    End Sub

    Private Sub SaveFile()
        ' Passes both the direct write and the Save As routine to SaveFileMaster.
        SaveFileMaster(AddressOf SaveFileNew, AddressOf SaveAsFile)
    End Sub

    Private Sub SaveAsFile()
        SaveAsFileMaster("stk", NameOf(Strings.Stack), AddressOf SaveFileNew)
    End Sub

    Private Sub MenuDesignCode_Click(ByVal eventSender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MenuDesignCode.Click
        Try
            ' Copies the guyed state onto the codes before the editor opens, so the editor sees
            ' the current guy wire setup.
            GlobalBribeLor.StackSys.Codes.IsGuyed = GlobalBribeLor.StackSys.IsGuyed

            If GlobalBribeLor.StackSys.Codes.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the standard load combinations from a trial analysis model, lets the user edit them,
    ''' then stores the result. For example, if Automatic is on and the user switches it off in the
    ''' editor, the freshly built set is edited and stored as the model's combinations.
    ''' </summary>
    Private Sub MenuLoadCombinations_Click(sender As Object, e As RoutedEventArgs) Handles MenuLoadCombinations.Click
        Try
            Dim out As ClsLoadCombo_Collection
            Dim Config As New ClsConfig(True, True, 0, 90, "Dummy", False)
            ' The riser is sequenced before FEA_Setup, so the trial analysis model is built from
            ' current geometry.
            R.SequenceAll(True, True, True, False, True)
            Dim FEA As ClsRisFEA = GlobalBribeLor.StackSys.FEA_Setup(Config, Nothing, False)
            ' Without restraints no combinations can be built, so the user is told to enter
            ' supports first and nothing changes.
            If FEA Is Nothing OrElse FEA.Restraints.HasItems = False Then
                ValretroBox.Show("Please specify the supports for the stack first, the support is needed in order to determine the appropriate load combinations for the stack.")
                Exit Sub
            End If
            Dim FEACol As New ClsRisFEA_Collection
            FEACol.Add(FEA)


            Dim PrimLoadCol As ClsLoadPrimary_Collection = GlobalBribeLor.StackSys.Loads_Primary(CalcType:=0, OutFile:="", FEA:=FEA, FEA_Dyn:=FEA,
                                                                                                  FEA_Col:=FEACol, Mode:=Nothing, FEA_Pressure:=Nothing, Out:=Nothing)
            Dim LoadCombos As ClsLoadCombo_Collection = GlobalBribeLor.StackSys.Codes.StdLoadCombinations(GlobalBribeLor.StackSys.IsGuyed, GlobalBribeLor.StackSys.IsHot, GlobalBribeLor.StackSys.IsPressure, PrimLoadCol)

            ' The standard set is kept as a separate clone, so edits to the working list do not
            ' change the reference copy.
            LoadCombos.StdLoadCombinations = LoadCombos.Clone()

            If GlobalBribeLor.StackSys.LoadCombos.Automatic Then
                out = LoadCombos
            Else
                out = GlobalBribeLor.StackSys.LoadCombos
                out.StdLoadCombinations = LoadCombos.Clone()
            End If
            out.Edit()

            ' In automatic mode only the flag is stored, not the computed list.
            If out.Automatic Then
                GlobalBribeLor.StackSys.LoadCombos.Automatic = True
            Else
                GlobalBribeLor.StackSys.LoadCombos = out
            End If


        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Public Sub MenuReferenceElevation_Click(ByVal eventSender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MenuReferenceElevation.Click
        Try
            If RefElevs.Edit() Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuDamping_Click(ByVal eventSender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MenuDamping.Click
        Try
            ' The STS16 vortex code shares the stack system's mode collection. Each mode is then
            ' given the riser's current elements before the damping editor opens.
            Dim VortexSTS16 As ClsVortex_STS16 = GlobalBribeLor.StackSys?.Codes.DictionaryVortex("Code_Vortex_STS16")
            VortexSTS16.DynModeCol = GlobalBribeLor.StackSys.DynModeCol

            ' Sequencing first makes sure R.RisElems reflects the current geometry before it is
            ' assigned to the modes.
            R.SequenceAll(True, False, False, False, True)
            ' The loop counts GlobalBribeLor.StackSys.DynModeCol but indexes
            ' VortexSTS16.DynModeCol. After the assignment above these are the same collection, so
            ' the bounds match.
            For i As Integer = 0 To GlobalBribeLor.StackSys.DynModeCol.Count - 1
                VortexSTS16.DynModeCol(i).RisElems = R.RisElems
            Next
            If GlobalBribeLor.StackSys.DampCriteria.Edit() Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuShapeFactors_Click(sender As Object, e As RoutedEventArgs) Handles MenuShapeFactors.Click
        Try
            If WPFUserInputAndDG.Edit(GlobalBribeLor.StackSys.Codes.Shape_Factors, GlobalBribeLor.StackSys.Codes.Shape_Factors.ShapeFactorCol,
                                      "Shape Factors", 500, 450) Then UpdateMainMenu()
            ' ShowUC follows Override_Riser after every edit, whether it was accepted or
            ' cancelled.
            GlobalBribeLor.StackSys.Codes.Shape_Factors.ShapeFactorCol.ShowUC = GlobalBribeLor.StackSys.Codes.Shape_Factors.Override_Riser.Value

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuInternalPressure_Click(sender As Object, e As RoutedEventArgs) Handles MenuInternalPressure.Click
        Try
            If R.Pressures.Edit() Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuRiserSettings_Click(sender As Object, e As RoutedEventArgs) Handles MenuRiserSettings.Click
        Try
            If R.Settings.Edit() Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuStackGeometry_Click(sender As Object, e As RoutedEventArgs) Handles MenuStackGeometry.Click
        Try
            ' Include is forced on while the geometry editor is open. The old value saved here is
            ' assigned back when Edit returns False.
            Dim RiserIncludeOld As Units.Boolean = R.Include

            R.Include.Value = True

            If R.Dims.Edit() Then
                ' The first material's elevation follows the riser height. For example, RiserHt 30
                ' sets RisMatls(0).Elevation to 30.
                If R.RisMatls.HasItems Then R.RisMatls(0).Elevation = R.Dims.RiserHt
                ' Editors that change the shape set EntitiesChanged before UpdateMainMenu, whose
                ' last step redraws the stack. Materials, piping and loads skip this flag.
                R.EntitiesChanged = True
                UpdateMainMenu()
            Else
                R.Include = RiserIncludeOld
            End If


        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuMaterial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles MenuMaterial.Click
        Try
            If R.RisMatls.Edit() Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuGuyWire_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles MenuGuyWire.Click
        Try
            If R.GuySys.Edit Then
                R.EntitiesChanged = True
                UpdateMainMenu()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuVerticalStiffener_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles MenuVerticalStiffener.Click
        Try
            If R.StiffVerticals.Edit Then
                R.EntitiesChanged = True
                UpdateMainMenu()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuStiffRing_Click(ByVal eventSender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MenuStiffeningRings.Click
        Try
            If R.StiffRings.Edit Then
                R.EntitiesChanged = True
                UpdateMainMenu()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuBoundaryConditions_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuBoundaryConditions.Click
        Try
            If R.Supports.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuLaddersAndPlatforms_Click(sender As Object, e As RoutedEventArgs) Handles MenuLadderPlatform.Click
        Try
            ' Only the ladders editor is opened, yet both the ladder and platform collections are
            ' flagged for redraw.
            If R.Ladders.Edit Then
                R.Ladders.EntitiesChanged = True
                R.Platforms.EntitiesChanged = True

                UpdateMainMenu()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuPiping_Click(sender As Object, e As RoutedEventArgs) Handles MenuPiping.Click
        Try
            If R.Piping.Edit() Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Sub MenuRefractoryInsulation_Click(ByVal Sender As System.Object, ByVal w As System.Windows.RoutedEventArgs) Handles MenuRefractoryInsulation.Click
        Try
            If R.Refractory.Edit() Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuJacket_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuJacket.Click
        Try
            If R.Jackets.Edit Then
                R.EntitiesChanged = True
                UpdateMainMenu()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuFlareTip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuFlareTip.Click
        ' There is no Try block here, so an exception from the flare editor is not routed through
        ' ShowMessage.
        If R.Flare.Edit Then
            R.EntitiesChanged = True
            UpdateMainMenu()
        End If
    End Sub

    Private Sub MenuExternalPointLoads_Click(sender As Object, e As RoutedEventArgs) Handles MenuExternalPointLoads.Click
        Try
            If R.ExtLoads.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuUniform_Click(sender As Object, e As EventArgs) Handles MenuUniform.Click
        Try
            If R.GenAttachUni.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuConcentrated_Click(sender As Object, e As EventArgs) Handles MenuConcentrated.Click
        Try
            If R.GenAttachConc.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub
    Private Sub MenuLiner_Click(sender As Object, e As RoutedEventArgs) Handles MenuLiner.Click
        ' Edits the liner in the larger riser editor at a fixed size. MenuValretroToolsTest3_Click
        ' does the same.
        If WPFRiser.Edit(GlobalBribeLor.StackSys.Riser.Liner, "Liner", 1500, 950) Then UpdateMainMenu()

    End Sub

    Private Sub MenuBreachRect_Click(sender As Object, e As EventArgs) Handles MenuBreachRect.Click
        Try
            If R.BreachCol.Edit Then
                R.EntitiesChanged = True
                UpdateMainMenu()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuNozRound_Click(sender As Object, e As EventArgs) Handles MenuNozzleRound.Click
        Try
            If R.NozzleCol.Edit Then
                R.EntitiesChanged = True
                UpdateMainMenu()
            End If

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuBasePlate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuBaseplate.Click
        Try
            ' A baseplate and a support chair cannot be used together. Yes clears the chair type
            ' and then opens the baseplate editor. No leaves the model unchanged and opens
            ' nothing. MenuSupportChair_Click mirrors this for the opposite case.
            If GlobalBribeLor.StackSys IsNot Nothing AndAlso R.SupportChair.SupportChairType <> "None" Then

                Dim Answer As MessageBoxResult = ValretroBox.Show("Baseplate and Support Chair cannot be used together. Remove Support Chair selections?", "Baseplate or Support Chair?", MessageBoxButton.YesNo)

                Select Case Answer
                    Case MessageBoxResult.Yes
                        R.SupportChair.SupportChairType = "None"
                    Case MessageBoxResult.No
                        Exit Sub
                End Select
            End If

            If R.Baseplate.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuSupportChair_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuSupportChair.Click
        Try
            If GlobalBribeLor.StackSys IsNot Nothing AndAlso R.Baseplate.BaseplateType <> "None" Then

                Dim Answer As MessageBoxResult = ValretroBox.Show("Baseplate and Support Chair cannot be used together. Remove Baseplate selections?", "Baseplate or Support Chair?", MessageBoxButton.YesNo)

                Select Case Answer
                    Case MessageBoxResult.Yes
                        R.Baseplate.BaseplateType = "None"
                    Case MessageBoxResult.No
                        Exit Sub
                End Select
            End If

            If R.SupportChair.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuLiftExtraction_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuLiftExtraction.Click
        Try
            Dim LiftExtraction As IUserInput = New LiftExtraction
            ' Nothing is extracted or saved unless the extraction input is accepted.
            If WPFUserInput.Edit(LiftExtraction, "Lift Extraction") Then

                ValretroLogAppend("Lift Extraction Start")

                ' Extract is True only around this save, so the extracted part is written. It is
                ' reset before the file is read back, or on an error.
                ValretroLibraryVB.LiftExtraction.Extract = True
                SaveAsFile()
                ValretroLogAppend("Lift Extraction Saved & Reloading File")
                ValretroLibraryVB.LiftExtraction.Extract = False
                System.Threading.Thread.Sleep(1000)

                ' Reads the saved file back with FileIOTop("READ"), the counterpart of the "WRITE"
                ' in SaveFileNew, so the window shows the extracted model.
                GlobalBribeLor.StackSys.FileIOTop("READ")
                ValretroLogAppend("Lift Extraction Done")
                UpdateMainMenu()
            End If

        Catch ex As Exception
            ' Clears the flag on failure too, so a later normal save does not write an extraction.
            ValretroLibraryVB.LiftExtraction.Extract = False
            ValretroLogAppend($"Lift Extraction Error: {ex.Message}")
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuStructFlanges_Click(sender As Object, e As EventArgs) Handles MenuStructuralFlanges.Click
        ' Both check marks are set before the editor opens and stay set even if Edit returns
        ' False. An accepted edit recomputes them from counts in UpdateMainMenu.
        MenuStructuralFlanges.IsChecked = True
        MenuFieldSplices.IsChecked = True

        Try
            If R.StrucFlanges.Edit Then UpdateMainMenu()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    Private Sub MenuFieldWelds_Click(sender As Object, e As EventArgs) Handles MenuFieldWelds.Click
        ' After an accepted edit the welds are sorted descending and the check marks are set
        ' directly. UpdateMainMenu is not called.
        If R.FieldWelds.Edit Then
            R.FieldWelds.SortDescending()

            MenuFieldWelds.IsChecked = True
            MenuFieldSplices.IsChecked = True
        End If
    End Sub

    Private Sub PerformAnal_Click(Sender As Object, e As RoutedEventArgs) Handles MenuPerformAnalysis.Click
        PerformAnalysis(Me, Nothing)
    End Sub


    Private Sub MenuViewLastAnalysis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuViewLastAnalysis.Click
        ' When Last_Out is Nothing, the null-conditional yields Nothing and the message branch
        ' runs. IsLastAnalysis is True only while the last output is being viewed.
        If MainMenuGlobal.Last_Out?.HasItems Then
            IsLastAnalysis = True
            ViewAnalysis("BribeLor Calculations", MainMenuGlobal.Last_Out)
            IsLastAnalysis = False
        Else
            ValretroBox.Show("No output file was found.  Please run analysis first.")
        End If
    End Sub

    Private Sub MenuLiftingAnalysis_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MenuLiftingAnalysis.Click
        ' The lifting analysis opens the same settings editor as PerformAnalysis, with True
        ' instead of False.
        WPFSettings.Edit(True)
    End Sub

    Private Sub MenuShellSectionProperties_Click(sender As Object, e As RoutedEventArgs) Handles MenuShellSectionProperties.Click
        ShellProps()
    End Sub

    Private Sub ShellProps()
        Try
            Dim ShellFrm As New WPFShellProps
            ShellFrm.Launch_Form()

        Catch ex As Exception
            ShowMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handler for SecurityStatusChanged. A change in security status only requires the title to be
    ''' rebuilt.
    ''' </summary>
    Sub Setup_Demo()
        UpdateMainMenuTitle()
    End Sub

    Private Sub MenuHelpManual_Click(sender As Object, e As RoutedEventArgs) Handles MenuHelpManual.Click
        DisplayHelp()
    End Sub

    Private Sub MenuHelpAbout_Click(sender As Object, e As RoutedEventArgs) Handles MenuHelpAbout.Click
        Dim AppAbout As New WPFAbout
        AppAbout.ShowDialog()
    End Sub

    Private Sub MenuHelpReportBug_Click(sender As Object, e As RoutedEventArgs) Handles MenuHelpReportBug.Click
        Dim bug As New WPFReportBug
        ' The bug report form receives the plain save routine so it can write the current model.
        bug.LaunchForm(AddressOf SaveFileNew)
        bug = Nothing
    End Sub

    Private Sub MenuHelpCheckUpdates_Click(sender As Object, e As RoutedEventArgs) Handles MenuHelpCheckUpdates.Click
        SecurityLibrary.CheckForUpdates(True)
    End Sub

    Private Sub MenuHelpRevisionHistory_Click(sender As Object, e As RoutedEventArgs) Handles MenuHelpRevisionHistory.Click
        WPFOutput.ViewRevisions(StackVersionHistory.GetVersionHistory)
    End Sub

    Private Sub MenuHelpTeamViewer_Click(sender As Object, e As RoutedEventArgs) Handles MenuHelpTeamViewer.Click
        OpenTeamviewer()
    End Sub

    Private Sub MenuValretroToolsBatchTools_Click(sender As Object, e As RoutedEventArgs) Handles MenuValretroToolsBatchTools.Click
        ' Graphics updates are paused for the whole batch over .stk files and resumed afterwards.
        ' The analysis routine is supplied through BatchTools.BatchPerformAnalysis.
        Eyeshot3D.ShowModelUpdates = False '** Turn off graphics updating
        BatchTools.BatchPerformAnalysis = AddressOf GlobalVariables.BatchPerformAnalysisLocal
        BatchToolProcess("*.stk")
        Eyeshot3D.ShowModelUpdates = True
    End Sub

    Private Sub MenuValretroToolsBatchToolsPostProcessing_Click(sender As Object, e As EventArgs) Handles MenuValretroToolsBatchToolsPostProcessing.Click
        Dim P As New ValretroLibraryVB.BatchPost
        BatchTools.BatchPerformAnalysis = AddressOf GlobalVariables.BatchPerformAnalysisLocal
        ' Post-processing settings are saved only when the input is accepted.
        If WPFUserInput.Edit(P, "Batch Post Processing") Then
            P.SaveSettings()
        End If
    End Sub


    Private Sub DampPadEstimationMenuItem_Click(sender As Object, e As EventArgs) Handles MenuDampPadestimation.Click
        ' The master password is checked on every use. The estimator works on a clone of the
        ' baseplate, so the model's own baseplate is not changed.
        If Valretro_ApplicationInfo.VerifyValretroMasterPassword Then
            Dim M As New ClsDampPadValretro With {.BP = R.Baseplate.Clone}
            Dim X As New WPFDampPadEst
            X.LaunchForm(M, R)
        End If
    End Sub

    Private Sub MenuValretroToolsGarbage_Click(sender As Object, e As EventArgs) Handles MenuValretroToolsGarbage.Click
        ' WaitForPendingFinalizers lets finalizers queued by the collection finish before the
        ' click returns.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    Private Sub MenuValretroToolsTest1_Click(sender As Object, e As EventArgs) Handles MenuValretroToolsTest1.Click
        ' Times a deep clone against the model's own Clone on the current stack system, then
        ' resets the library's timing counters.
        Dim SysOld As ClsStackSys = GlobalBribeLor.StackSys
        Dim watch = System.Diagnostics.Stopwatch.StartNew()
        Dim R1 As ClsStackSys = ValretroClone.DeepClone(Of ClsStackSys)(SysOld)
        Dim Time1 As Long = watch.ElapsedMilliseconds
        watch.Restart()
        Dim R2 As ClsStackSys = SysOld.Clone
        Dim Time2 As Long = watch.ElapsedMilliseconds
        ValretroLibraryVB.Extensions.T1Total = 0
        ValretroLibraryVB.Extensions.T2Total = 0
        ValretroLibraryVB.Extensions.TCount = 0

        ValretroBox.Show("Test1")

    End Sub

    Private Sub MenuValretroToolsTest2_Click(sender As Object, e As EventArgs) Handles MenuValretroToolsTest2.Click
        ' Edits a new riser that is not attached to the model, so accepting the editor changes
        ' nothing except causing a redraw.
        Dim R1 As IUserInput = New ClsRiser
        If WPFRiser.Edit(R1, "Riser", 1500, 950) Then

            UpdateMainMenu()
        End If
    End Sub

    Private Sub MenuValretroToolsTest3_Click(sender As Object, e As EventArgs) Handles MenuValretroToolsTest3.Click
        If WPFRiser.Edit(GlobalBribeLor.StackSys.Riser.Liner, "Liner", 1500, 950) Then UpdateMainMenu()

    End Sub

    ''' <summary>
    ''' Both unit toggles share this handler. When Imperial is checked the units become ENGLISH,
    ''' otherwise METRIC. The redraw runs only when the value actually changed.
    ''' </summary>
    Private Sub ButtonUnitType_Click(sender As Object, e As RoutedEventArgs) Handles ButtonUnitMetric.Click, ButtonUnitImperial.Click
        Dim UnitOld As String = UnitsGlobal
        UnitsGlobal = If(ButtonUnitImperial.IsChecked, "ENGLISH", "METRIC")

        If UnitOld <> UnitsGlobal Then UpdateMainMenu()
    End Sub


    ''' <summary>
    ''' The four panel handlers below forward slider changes to the matching Entities_ method on the
    ''' stack system.
    ''' </summary>
    Private Sub ElevValueChanged(sender As Object, e As EventArgs)
        GlobalBribeLor.StackSys.Entities_Elevations()
    End Sub
    Private Sub ThkValueChanged(sender As Object, e As EventArgs)
        GlobalBribeLor.StackSys.Entities_Thickness()
    End Sub
    Private Sub MatValueChanged(sender As Object, e As EventArgs)
        GlobalBribeLor.StackSys.Entities_Material()
    End Sub
    Private Sub DiaValueChanged(sender As Object, e As EventArgs)
        GlobalBribeLor.StackSys.Entities_Dimensions()
    End Sub

    ''' <summary>
    ''' Shows the revision history when the running version is newer than the stored setting. With
    ''' the default "0000", Val gives 0, so any positive version shows it on the first run.
    ''' </summary>
    Private Sub MainWindow_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
        If Valretro_ApplicationInfo.AppInfo.CurrentVersion > Val(Settings.Value("ValretroLibraryGeneral", NameOf(Defaults.ShowRevisionVersion), "0000")) Then
            WPFOutput.ViewRevisions(StackVersionHistory.GetVersionHistory)
        End If
    End Sub

    Private Sub MenuMaterialDatabase_Click(sender As Object, e As RoutedEventArgs) Handles MenuMaterialDatabase.Click
        MaterialPropertiesMaster.EditDatabase()
    End Sub

    Private Sub MenuSettings_Click(sender As Object, e As RoutedEventArgs) Handles MenuSettings.Click
        WPFUserInput.Edit(MasterUserSettings.UserSettings, "User Settings", "Parameters", "Description", "Value", "Units", False, True, True, False)
    End Sub

    Private Sub MenuFloor_Click(sender As Object, e As RoutedEventArgs) Handles MenuFloor.Click
        ' The floor is edited in the 3D-aware input editor and flagged for redraw when the edit is
        ' accepted.
        If WPFUserInputEyeshot.Edit(R.Floor, "Stack Floor", 0.35) Then
            R.Floor.EntitiesChanged = True
            UpdateMainMenu()
        End If
    End Sub
End Class
