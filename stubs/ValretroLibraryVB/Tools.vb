' Stand-in for the maker's library ValretroLibraryVB (window helpers, info dialogs, help and
' global settings), which can't be had here.
Imports System.IO
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media

Namespace ValretroLibraryVB

    Public Module WPF2
        Public Sub WindowSizeLoad(win As Window, name As String, width As Double, height As Double)
            win.Width = Val(Settings.Value("Windows", name & ".Width", width.ToString))
            win.Height = Val(Settings.Value("Windows", name & ".Height", height.ToString))
        End Sub

        Public Sub WindowStateLoad(win As Window, name As String)
            If Settings.Value("Windows", name & ".State", "") = WindowState.Maximized.ToString Then win.WindowState = WindowState.Maximized
        End Sub

        Public Sub WindowSizeSave(win As Window, name As String)
            Settings.SetValue("Windows", name & ".State", win.WindowState.ToString)
            If win.WindowState <> WindowState.Normal Then Exit Sub
            Settings.SetValue("Windows", name & ".Width", win.ActualWidth.ToString)
            Settings.SetValue("Windows", name & ".Height", win.ActualHeight.ToString)
        End Sub

        ''' <summary>Gives a toolbar's buttons the library's look.</summary>
        Public Sub UpdateStyle(toolbar As ToolBar)
            For Each item In toolbar.Items.OfType(Of Control)
                item.Margin = New Thickness(2, 0, 2, 0)
                item.Padding = New Thickness(6, 2, 6, 2)
            Next
        End Sub

        Public Sub AddTextBlockToCell(grid As Grid, text As String, row As Integer, column As Integer, wrap As Boolean, background As Brush, fontSize As Double)
            While grid.ColumnDefinitions.Count <= column
                grid.ColumnDefinitions.Add(New ColumnDefinition With {.Width = If(grid.ColumnDefinitions.Count = 0, New GridLength(1, GridUnitType.Star), GridLength.Auto)})
            End While
            Dim block As New TextBlock With {.Text = Html.StripHTML(text), .TextWrapping = If(wrap, TextWrapping.Wrap, TextWrapping.NoWrap), .Background = background, .FontSize = fontSize, .Padding = New Thickness(2)}
            Grid.SetRow(block, row)
            Grid.SetColumn(block, column)
            grid.Children.Add(block)
        End Sub

        ''' <summary>Prints a window with its drawing.</summary>
        Public Sub PrintEyeshotForm(win As Window, viewport As Viewport, picture As Image, eyeshot As UCEyeshot2D)
            Dim dlg As New PrintDialog
            If dlg.ShowDialog = True Then dlg.PrintVisual(win, win.Title)
        End Sub
    End Module

    Public Module WPFHelpers
        ''' <summary>Shows a text written with sub- and superscript tags as plain text.</summary>
        Public Sub UpdateScriptText(block As TextBlock)
            block.Text = Html.StripHTML(block.Text)
        End Sub
    End Module

    Public Class TextBoxValidator
        Private Shared Function IsDigit(key As Key) As Boolean
            Return (key >= Key.D0 AndAlso key <= Key.D9) OrElse (key >= Key.NumPad0 AndAlso key <= Key.NumPad9)
        End Function
        Private Shared Function IsEditing(key As Key) As Boolean
            Return key = Key.Back OrElse key = Key.Delete OrElse key = Key.Tab OrElse key = Key.Left OrElse key = Key.Right OrElse key = Key.Home OrElse key = Key.End OrElse key = Key.Enter
        End Function
        Private Shared Sub Check(e As KeyEventArgs, decimals As Boolean, sign As Boolean)
            Dim ok = IsDigit(e.Key) OrElse IsEditing(e.Key) OrElse (decimals AndAlso (e.Key = Key.OemPeriod OrElse e.Key = Key.Decimal)) OrElse (sign AndAlso (e.Key = Key.OemMinus OrElse e.Key = Key.Subtract))
            e.Handled = Not ok
        End Sub
        Public Shared Sub DoubleNoSign(sender As Object, e As KeyEventArgs)
            Check(e, True, False)
        End Sub
        Public Shared Sub DoubleSign(sender As Object, e As KeyEventArgs)
            Check(e, True, True)
        End Sub
        Public Shared Sub IntegerSign(sender As Object, e As KeyEventArgs)
            Check(e, False, True)
        End Sub
    End Class

    ''' <summary>Ctrl+S saves the current file from any window hooked in.</summary>
    Public Class SaveButtonHelper
        Public Shared Sub AddSaveOverRide(win As Window)
            Dim save As New RoutedCommand
            save.InputGestures.Add(New KeyGesture(Key.S, ModifierKeys.Control))
            win.CommandBindings.Add(New CommandBinding(save, Sub()
                                                                 Dim info = Valretro_ApplicationInfo.AppInfo
                                                                 If String.IsNullOrEmpty(FileMgmt.CurrentFileName) Then info.SaveAs?.Invoke() Else info.SaveFileNew?.Invoke()
                                                             End Sub))
        End Sub
    End Class

    Public Module RemoteSupport
        ''' <summary>Starts the remote support program, or says it is not installed.</summary>
        Public Sub OpenTeamviewer()
            Try
                Process.Start(New ProcessStartInfo("teamviewer") With {.UseShellExecute = True})
            Catch ex As Exception
                ValretroBox.Show("The remote support program could not be started: " & ex.Message, "Remote Support")
            End Try
        End Sub
    End Module

    Public Class WPFAbout
        Inherits Window
        Public Sub New()
            Title = "About"
            SizeToContent = SizeToContent.WidthAndHeight
            WindowStartupLocation = WindowStartupLocation.CenterScreen
            Dim info = Valretro_ApplicationInfo.AppInfo
            Content = New TextBlock With {.Margin = New Thickness(20), .FontSize = 14, .Text = $"{info.Name}{vbCrLf}Version {info.CurrentVersion}{vbCrLf}Licence: {SecurityLibrary.LicenseLevel}"}
        End Sub
    End Class

    ''' <summary>Saves the stack and writes the user's report to a file in the settings folder.</summary>
    Public Class WPFReportBug
        Inherits Window

        Public Sub LaunchForm(save As Action)
            Title = "Report a Bug"
            Width = 500
            Height = 350
            WindowStartupLocation = WindowStartupLocation.CenterScreen
            Dim text As New TextBox With {.AcceptsReturn = True, .TextWrapping = TextWrapping.Wrap, .Margin = New Thickness(6)}
            Dim send As New Button With {.Content = "Send", .Width = 80, .Margin = New Thickness(6), .HorizontalAlignment = HorizontalAlignment.Right}
            AddHandler send.Click, Sub()
                                       If Not String.IsNullOrEmpty(FileMgmt.CurrentFileName) Then save()
                                       Dim folder = Path.Combine(GlobalVars.SettingsFolder, "BugReports")
                                       Directory.CreateDirectory(folder)
                                       Dim report = Path.Combine(folder, $"Bug-{DateTime.Now:yyyyMMdd-HHmmss}.txt")
                                       File.WriteAllText(report, $"{Valretro_ApplicationInfo.AppInfo.WindowTitleLong(Nothing)}{vbCrLf}File: {FileMgmt.CurrentFileName}{vbCrLf}{vbCrLf}{text.Text}")
                                       ValretroBox.Show($"The report was written to {report}.", "Report a Bug")
                                       Close()
                                   End Sub
            Dim dock As New DockPanel
            DockPanel.SetDock(send, Controls.Dock.Bottom)
            dock.Children.Add(send)
            dock.Children.Add(text)
            Content = dock
            ShowDialog()
        End Sub
    End Class

    ''' <summary>An input kept in the settings under its class name.</summary>
    Public MustInherit Class ClsSettingsInput
        Inherits ClsInput
        Protected Friend Sub Load()
            For Each p In UserInputEditor.EditableProperties(Me.GetType).Where(Function(x) x.PropertyType Is GetType(String))
                p.SetValue(Me, Settings.Value(Me.GetType.Name, p.Name, CStr(p.GetValue(Me))))
            Next
        End Sub
        Protected Sub Save()
            For Each p In UserInputEditor.EditableProperties(Me.GetType).Where(Function(x) x.PropertyType Is GetType(String))
                Settings.SetValue(Me.GetType.Name, p.Name, CStr(p.GetValue(Me)))
            Next
        End Sub
        Protected Function EditSettings() As Boolean
            Load()
            If Not WPFUserInput.Edit(Me, Title) Then Return False
            Save()
            Return True
        End Function
    End Class

    Public Class CompanyInfo
        Inherits ClsSettingsInput
        Public Property Company As String = ""
        Public Property Address As String = ""
        Public Property Phone As String = ""
        Public Shared Shadows Function Edit() As Boolean
            Return New CompanyInfo With {.Title = "Company Information"}.EditSettings
        End Function
    End Class

    Public Class ProjectInfo
        Inherits ClsSettingsInput
        Public Property Project As String = ""
        Public Property Client As String = ""
        Public Property Location As String = ""
        Public Property Engineer As String = ""
        Public Shared Shadows Function Edit() As Boolean
            Return New ProjectInfo With {.Title = "Project Information"}.EditSettings
        End Function
    End Class

    ''' <summary>The user's settings; each value is stored as soon as it is set.</summary>
    Public Class ClsUserSettings
        Implements IUserInput
        Public ReadOnly Property Title As String = "User Settings" Implements IUserInput.Title
        Public Property Batch_Source_Folder As String
            Get
                Return ValretroFunctions.GetSourceFolder
            End Get
            Set(value As String)
                Settings.SetValue("Batch", "SourceFolder", value)
            End Set
        End Property
    End Class

    Public Module MasterUserSettings
        Public ReadOnly Property UserSettings As New ClsUserSettings
    End Module

    ''' <summary>The materials database, kept in the settings.</summary>
    Public Module MaterialPropertiesMaster
        Public Sub EditDatabase()
            Dim serializer As New Xml.Serialization.XmlSerializer(GetType(ClsCollection(Of ClsMaterial)))
            Dim database As New ClsCollection(Of ClsMaterial)("Material Database")
            Dim stored = Settings.Value("Materials", "Database", "")
            If stored <> "" Then database.AddRange(CType(serializer.Deserialize(New StringReader(stored)), ClsCollection(Of ClsMaterial)))
            If Not database.Edit Then Exit Sub
            Using w As New StringWriter
                serializer.Serialize(w, database)
                Settings.SetValue("Materials", "Database", w.ToString)
            End Using
        End Sub
    End Module

    ''' <summary>The help sections the library gives every program.</summary>
    Public Module Help
        Private Function Section(level As Integer, title As String, ParamArray lines As String()) As ClsOutput_Collection
            Dim o As New ClsOutput_Collection
            o.AddHdr(level, title, title)
            o.AddBlank()
            For Each line In lines
                o.AddLine("<P>" & line)
            Next
            o.AddBlank()
            Return o
        End Function

        Public Function HelpApplication() As ClsOutput_Collection
            Dim info = Valretro_ApplicationInfo.AppInfo
            Return Section(0, info.Name, $"{info.Name} version {info.CurrentVersion}.", "This manual covers the menus, the toolbar and the 3D graphics.")
        End Function

        Public Function HelpFileMenu(level As Integer) As ClsOutput_Collection
            Return Section(level, "File Menu", "New, Open, Save and Save As work on the current file; Set Current makes it the file opened at start; Recent Files lists the files used last.", "Company Info and Project Info are shown on the report header; Print prints the drawing or the window; Exit closes the program.")
        End Function

        Public Function HelpMenu(level As Integer) As ClsOutput_Collection
            Return Section(level, "Help Menu", "Manual shows this help; About shows the version; Report Bug sends a report with the current file; Check Updates looks for a newer version; Revision History lists the changes of each version.")
        End Function

        Public Function HelpToolBoxAll(level As Integer) As ClsOutput_Collection
            Return Section(level, "Toolbar", "New, Open and Save buttons, and the Imperial and Metric buttons that switch the units shown.")
        End Function

        Public Function HelpEyeshotStackPanel(level As Integer) As ClsOutput_Collection
            Return Section(level, "3D Panel", "The sliders set the size of the elevation, thickness, material and dimension labels; the layers list shows or hides each layer; Perform Analysis opens the analysis settings.")
        End Function
    End Module

End Namespace
