' Stand-in for the maker's library ValretroLibraryVB (the generic editor, the report viewer and the
' message boxes), which can't be had here. Windows are built in code.
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Xml.Serialization

Namespace ValretroLibraryVB

    Public Class UserInputEditor
        Private Shared ReadOnly ValueTypes As Type() = {GetType(String), GetType(Double), GetType(Integer), GetType(Boolean), GetType(Units.Boolean), GetType(Units.Number), GetType(Units.Length), GetType(Units.Stress)}

        ''' <summary>The inputs of a type: public read/write values that the stack file keeps.</summary>
        Public Shared Function EditableProperties(type As Type) As List(Of PropertyInfo)
            Return type.GetProperties(BindingFlags.Public Or BindingFlags.Instance).Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.GetIndexParameters.Length = 0 AndAlso ValueTypes.Contains(p.PropertyType) AndAlso p.GetCustomAttribute(Of XmlIgnoreAttribute) Is Nothing AndAlso Not (p.DeclaringType.IsGenericType AndAlso p.DeclaringType.GetGenericTypeDefinition Is GetType(List(Of )))).ToList
        End Function

        ''' <summary>The path from a property to the number or flag it holds.</summary>
        Friend Shared Function InnerPath(type As Type) As String
            If type Is GetType(Units.Boolean) OrElse type Is GetType(Units.Number) Then Return ".Value"
            If type Is GetType(Units.Length) Then Return ".Inches.Value"
            If type Is GetType(Units.Stress) Then Return ".PSI"
            Return ""
        End Function
    End Class

    ''' <summary>Lists an object's values, and a collection's rows, to edit.</summary>
    Public Class UCUserInput
        Inherits UserControl

        Private ReadOnly _source As Object
        Private ReadOnly _applyOnChange As Boolean
        Private ReadOnly _rows As New List(Of Tuple(Of PropertyInfo, FrameworkElement))
        Private ReadOnly _lists As New List(Of Tuple(Of Collections.IList, Collections.IList))
        Private ReadOnly _children As New List(Of UCUserInput)

        Public Sub New(source As Object, Optional headerName As String = "Parameters", Optional headerDescription As String = "Description", Optional headerValue As String = "Value", Optional headerUnits As String = "Units", Optional showDescription As Boolean = False, Optional showValue As Boolean = True, Optional showUnits As Boolean = True, Optional applyOnChange As Boolean = False, Optional fontSize As Double = 12)
            _source = source
            _applyOnChange = applyOnChange
            Me.FontSize = fontSize
            Dim panel As New StackPanel With {.Margin = New Thickness(4)}
            Content = New ScrollViewer With {.Content = panel, .VerticalScrollBarVisibility = ScrollBarVisibility.Auto}
            Dim grid As New Grid
            grid.ColumnDefinitions.Add(New ColumnDefinition With {.Width = GridLength.Auto})
            grid.ColumnDefinitions.Add(New ColumnDefinition With {.Width = New GridLength(160)})
            grid.RowDefinitions.Add(New RowDefinition)
            grid.Children.Add(New TextBlock With {.Text = headerName, .FontWeight = FontWeights.Bold})
            Dim valueHeader As New TextBlock With {.Text = headerValue, .FontWeight = FontWeights.Bold}
            Grid.SetColumn(valueHeader, 1)
            grid.Children.Add(valueHeader)
            For Each p In UserInputEditor.EditableProperties(source.GetType)
                Dim value = p.GetValue(source)
                Dim editor As FrameworkElement
                If p.PropertyType Is GetType(Boolean) OrElse p.PropertyType Is GetType(Units.Boolean) Then
                    Dim check As New CheckBox With {.IsChecked = CBool(value), .Margin = New Thickness(2)}
                    AddHandler check.Click, Sub() If _applyOnChange Then Apply()
                    editor = check
                Else
                    Dim inner = If(value Is Nothing, "", value.ToString)
                    Dim box As New TextBox With {.Text = inner, .Margin = New Thickness(2)}
                    AddHandler box.LostFocus, Sub() If _applyOnChange Then Apply()
                    editor = box
                End If
                grid.RowDefinitions.Add(New RowDefinition)
                Dim label As New TextBlock With {.Text = p.Name.Replace("_", " "), .Margin = New Thickness(2, 2, 8, 2), .VerticalAlignment = VerticalAlignment.Center}
                Grid.SetRow(label, grid.RowDefinitions.Count - 1)
                Grid.SetRow(editor, grid.RowDefinitions.Count - 1)
                Grid.SetColumn(editor, 1)
                grid.Children.Add(label)
                grid.Children.Add(editor)
                _rows.Add(Tuple.Create(p, editor))
            Next
            panel.Children.Add(grid)
            If TypeOf source Is Collections.IList Then
                panel.Children.Add(ListGrid(CType(source, Collections.IList)))
                Exit Sub
            End If
            For Each p In source.GetType.GetProperties.Where(Function(x) x.CanRead AndAlso x.CanWrite AndAlso x.GetIndexParameters.Length = 0 AndAlso x.GetCustomAttribute(Of XmlIgnoreAttribute) Is Nothing)
                Dim value = p.GetValue(source)
                If TypeOf value Is Collections.IList AndAlso Not TypeOf value Is Array Then
                    panel.Children.Add(New TextBlock With {.Text = CType(value, IUserInput).Title, .FontWeight = FontWeights.Bold, .Margin = New Thickness(0, 8, 0, 2)})
                    panel.Children.Add(ListGrid(CType(value, Collections.IList)))
                ElseIf TypeOf value Is ClsInput Then
                    Dim child As New UCUserInput(value, headerName, headerDescription, headerValue, headerUnits, showDescription, showValue, showUnits, applyOnChange, fontSize)
                    _children.Add(child)
                    panel.Children.Add(New Expander With {.Header = CType(value, ClsInput).Title, .Content = child})
                End If
            Next
        End Sub

        ''' <summary>A grid over copies of the rows, where rows can be added and removed.</summary>
        Private Function ListGrid(list As Collections.IList) As DataGrid
            Dim itemType = list.GetType.GetProperty("Item").PropertyType
            Dim copies = CType(Activator.CreateInstance(GetType(ObservableCollection(Of )).MakeGenericType(itemType)), Collections.IList)
            For Each item In list
                copies.Add(ValretroClone.DeepClone(item))
            Next
            _lists.Add(Tuple.Create(list, copies))
            Dim names = UserInputEditor.EditableProperties(itemType).Select(Function(p) p.Name).ToList
            Dim dg As New DataGrid With {.ItemsSource = copies, .CanUserAddRows = True, .CanUserDeleteRows = True, .MinHeight = 80, .MaxHeight = 300}
            AddHandler dg.AutoGeneratingColumn,
                Sub(s, e)
                    Dim p = itemType.GetProperty(e.PropertyName)
                    If Not names.Contains(e.PropertyName) Then
                        e.Cancel = True
                    ElseIf UserInputEditor.InnerPath(p.PropertyType) <> "" Then
                        e.Column = New DataGridTextColumn With {.Header = e.PropertyName, .Binding = New Binding(e.PropertyName & UserInputEditor.InnerPath(p.PropertyType))}
                    End If
                    e.Column.Header = e.PropertyName.Replace("_", " ")
                End Sub
            AddHandler dg.RowEditEnding, Sub() If _applyOnChange Then Dispatcher.BeginInvoke(Sub() Apply())
            Return dg
        End Function

        ''' <summary>Writes the values and rows shown back into the object edited.</summary>
        Public Sub Apply()
            For Each row In _rows
                Dim p = row.Item1
                Dim current = p.GetValue(_source)
                If TypeOf row.Item2 Is CheckBox Then
                    Dim value = CType(row.Item2, CheckBox).IsChecked.GetValueOrDefault
                    If p.PropertyType Is GetType(Units.Boolean) Then CType(current, Units.Boolean).Value = value Else p.SetValue(_source, value)
                Else
                    Dim text = CType(row.Item2, TextBox).Text
                    Select Case True
                        Case p.PropertyType Is GetType(String) : If current IsNot Nothing OrElse text <> "" Then p.SetValue(_source, text)
                        Case p.PropertyType Is GetType(Double) : p.SetValue(_source, ValretroFunctions.StrVal(text))
                        Case p.PropertyType Is GetType(Integer) : p.SetValue(_source, CInt(ValretroFunctions.StrVal(text)))
                        Case p.PropertyType Is GetType(Units.Number) : CType(current, Units.Number).Value = ValretroFunctions.StrVal(text)
                        Case p.PropertyType Is GetType(Units.Length) : CType(current, Units.Length).Inches.Value = ValretroFunctions.StrVal(text)
                        Case p.PropertyType Is GetType(Units.Stress) : CType(current, Units.Stress).PSI = ValretroFunctions.StrVal(text)
                    End Select
                End If
            Next
            For Each pair In _lists
                pair.Item1.Clear()
                For Each item In pair.Item2
                    pair.Item1.Add(item)
                Next
            Next
            _children.ForEach(Sub(c) c.Apply())
        End Sub
    End Class

    ''' <summary>The window of the generic editor: OK applies the values and returns True, Cancel changes nothing.</summary>
    Public Class WPFUserInput
        Inherits Window

        Private ReadOnly _input As UCUserInput

        Public Sub New(source As Object, title As String, Optional width As Double = 500, Optional height As Double = 500, Optional fontSize As Double = 12)
            Me.Title = title
            Me.Width = width
            Me.Height = height
            WindowStartupLocation = WindowStartupLocation.CenterScreen
            _input = New UCUserInput(source, fontSize:=fontSize)
            Dim ok As New Button With {.Content = "OK", .Width = 80, .Margin = New Thickness(4), .IsDefault = True}
            Dim cancel As New Button With {.Content = "Cancel", .Width = 80, .Margin = New Thickness(4), .IsCancel = True}
            AddHandler ok.Click, Sub()
                                     _input.Apply()
                                     DialogResult = True
                                 End Sub
            Dim buttons As New StackPanel With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right}
            buttons.Children.Add(ok)
            buttons.Children.Add(cancel)
            Dim dock As New DockPanel
            DockPanel.SetDock(buttons, Controls.Dock.Bottom)
            dock.Children.Add(buttons)
            dock.Children.Add(_input)
            Content = dock
        End Sub

        Public Overloads Shared Function Edit(source As Object, title As String, Optional headerName As String = "Parameters", Optional headerDescription As String = "Description", Optional headerValue As String = "Value", Optional headerUnits As String = "Units", Optional showDescription As Boolean = False, Optional showValue As Boolean = True, Optional showUnits As Boolean = True, Optional applyOnChange As Boolean = False, Optional fontSize As Double = 12, Optional modal As Boolean = True, Optional owner As Window = Nothing) As Boolean
            Return New WPFUserInput(source, title, fontSize:=fontSize) With {.Owner = owner}.ShowDialog = True
        End Function
    End Class

    Public Class WPFUserInputAndDG
        Public Shared Function Edit(source As Object, rows As Object, title As String, width As Double, height As Double) As Boolean
            Return New WPFUserInput(source, title, width, height).ShowDialog = True
        End Function
    End Class

    Public Class WPFUserInputEyeshot
        Public Shared Function Edit(source As Object, title As String, scale As Double) As Boolean
            Return New WPFUserInput(source, title, 700, 500).ShowDialog = True
        End Function
    End Class

    Public Class WPFRiser
        Public Shared Function Edit(source As Object, title As String, width As Double, height As Double) As Boolean
            Return New WPFUserInput(source, title, width, height).ShowDialog = True
        End Function
    End Class

    Public Module SingleInputModule
        ''' <summary>Asks for one value, shown and typed in the unit in use; True on OK.</summary>
        Public Function SingleInput(ByRef value As Object, type As uiTypes, unit As UnitType, name As String, description As String, title As String, prompt As String) As Boolean
            Dim box As New TextBox With {.Text = unit.SendStrToForm(CDbl(value)), .Width = 120, .Margin = New Thickness(4)}
            Dim ok As New Button With {.Content = "OK", .Width = 80, .IsDefault = True, .Margin = New Thickness(4)}
            Dim panel As New StackPanel With {.Margin = New Thickness(8)}
            panel.Children.Add(New TextBlock With {.Text = prompt, .FontWeight = FontWeights.Bold})
            panel.Children.Add(New TextBlock With {.Text = description, .TextWrapping = TextWrapping.Wrap, .MaxWidth = 300})
            Dim row As New StackPanel With {.Orientation = Orientation.Horizontal}
            row.Children.Add(New TextBlock With {.Text = name, .VerticalAlignment = VerticalAlignment.Center})
            row.Children.Add(box)
            row.Children.Add(New TextBlock With {.Text = unit.Units, .VerticalAlignment = VerticalAlignment.Center})
            panel.Children.Add(row)
            panel.Children.Add(ok)
            Dim win As New Window With {.Title = title, .Content = panel, .SizeToContent = SizeToContent.WidthAndHeight, .WindowStartupLocation = WindowStartupLocation.CenterScreen}
            AddHandler ok.Click, Sub() win.DialogResult = True
            If win.ShowDialog <> True Then Return False
            value = unit.GetValFromForm(box.Text)
            Return True
        End Function
    End Module

    Public Class ValretroBox
        ''' <summary>
        ''' In this stub yesText, noText and cancelText go unused, because WPF's MessageBox.Show
        ''' takes no captions and labels its buttons itself.
        ''' </summary>
        Public Shared Function Show(message As String, Optional title As String = "", Optional buttons As MessageBoxButton = MessageBoxButton.OK, Optional image As MessageBoxImage = MessageBoxImage.None, Optional defaultResult As MessageBoxResult = MessageBoxResult.None, Optional yesText As String = "Yes", Optional noText As String = "No", Optional cancelText As String = "Cancel") As MessageBoxResult
            Return MessageBox.Show(message, title, buttons, image, defaultResult)
        End Function
    End Class

    Public Module WPFError
        Public Sub ShowMessage(ex As Exception)
            ValretroLog.ValretroLogAppend("Error: " & ex.ToString)
            ValretroBox.Show(ex.Message, "Error", MessageBoxButton.OK, MessageBoxImage.Error)
        End Sub
    End Module

    ''' <summary>Shows a report: its headers, lines, images' names and links in order.</summary>
    Public Class WPFOutput
        Inherits Window

        Public Sub New(title As String, output As ClsOutput_Collection)
            Me.Title = title
            Width = 900
            Height = 700
            Content = New TextBox With {.Text = output.ToText, .IsReadOnly = True, .FontFamily = New Media.FontFamily("Consolas"), .TextWrapping = TextWrapping.Wrap, .VerticalScrollBarVisibility = ScrollBarVisibility.Auto}
        End Sub

        ''' <summary>Shows the revision history and stores the version it was shown for.</summary>
        Public Shared Sub ViewRevisions(history As ClsOutput_Collection)
            Settings.SetValue("ValretroLibraryGeneral", "ShowRevisionVersion", Valretro_ApplicationInfo.AppInfo.CurrentVersion.ToString)
            Call New WPFOutput("Revision History", history).ShowDialog()
        End Sub
    End Class

    Public Module OutputViewer
        Public Sub ViewAnalysis(title As String, output As ClsOutput_Collection, Optional modal As Boolean = False, Optional fileName As String = "", Optional owner As Window = Nothing)
            Call New WPFOutput(title, output) With {.Owner = owner}.Show()
        End Sub

        Public Sub ViewHelp(title As String, output As ClsOutput_Collection)
            Call New WPFOutput(title, output).Show()
        End Sub
    End Module

    ''' <summary>Runs the analysis its flags choose on a background worker while it shows.</summary>
    Public Class WPFProgress
        Inherits Window

        Public Property DampPadEst As Boolean
        Public Property Retirement As Boolean
        Public Property LiftAnal As Boolean
        Public Property StackSys As ClsStackSys
        Public Property StartBGWorker As Boolean
        Public Property Output As New ClsOutput_Collection

        Public Sub New()
            Title = "Analysis"
            Width = 320
            Height = 100
            WindowStartupLocation = WindowStartupLocation.CenterScreen
            Content = New ProgressBar With {.IsIndeterminate = True, .Margin = New Thickness(12)}
        End Sub

        Private Sub Run() Handles Me.Loaded
            If Not StartBGWorker Then Exit Sub
            Dim worker As New ComponentModel.BackgroundWorker
            AddHandler worker.DoWork, Sub(s, e) e.Result = Analyse()
            AddHandler worker.RunWorkerCompleted,
                Sub(s, e)
                    If e.Error IsNot Nothing Then WPFError.ShowMessage(e.Error) Else Output = CType(e.Result, ClsOutput_Collection)
                    Close()
                End Sub
            worker.RunWorkerAsync()
        End Sub

        Private Function Analyse() As ClsOutput_Collection
            If LiftAnal Then Return StackSys.AnalysisLift
            Dim o = If(Retirement, StackSys.AnalysisRetirement, StackSys.AnalysisMain(False, False))
            If DampPadEst Then o.AddLine($"Damping pad: pad {StackSys.Riser.DampPad.Pad_Thk} in, washer {StackSys.Riser.DampPad.Wash_Thk} in thick.")
            StackSys.OutputRisers = o
            Return o
        End Function
    End Class

    Public Module ProgressGlobal
        Public Property Progress As WPFProgress
    End Module

End Namespace
