' Stand-in for the maker's library ValretroLibraryVB (the 3D control and its panels), which can't be
' had here. The viewport inside (VPDesign) is a stand-in for the 3D renderer.
Imports System.Windows.Controls.Primitives

Namespace ValretroLibraryVB

    Public Class UCEyeshot2D
        Inherits UserControl
        Public ReadOnly Property VPDesign As New Viewport
        Public Sub New()
            Content = VPDesign
        End Sub
    End Class

    Public Class UCEyeshot3D
        Inherits UserControl

        Public Delegate Sub DelegatePanelModel(eyeshot3D As UCEyeshot3D, updateTextArrowSliders As Boolean)
        Public Delegate Sub DelegateEyeShotColorDefault(eyeshot3D As UCEyeshot3D)
        Public Delegate Sub DelegateUpdateLayerCollection()

        Public ReadOnly Property VPDesign As New Viewport
        Public Property ModelBuild As DelegatePanelModel
        Public Property EyeShotColorDefault As DelegateEyeShotColorDefault
        Public Property UpdateLayerCollection As DelegateUpdateLayerCollection
        Public Property UpdateSliders As Action(Of UCEyeshot3D)
        Public Property ShowModelUpdates As Boolean
        Public Property FontMultiplier As Double = 1
        Public Property ToolBarRight As Boolean
        ''' <summary>The size of each kind of label (Elevations, Thickness, Material, Dimensions), set by the panel's sliders.</summary>
        Public ReadOnly Property LabelSizes As New Dictionary(Of String, Double) From {{"Elevations", 1}, {"Thickness", 1}, {"Material", 1}, {"Dimensions", 1}}

        Public Sub New()
            Content = VPDesign
        End Sub

        Public Sub MoveToolBarToRight()
            ToolBarRight = True
        End Sub

        Public Sub BuildLayers(names As String())
            VPDesign.Layers.Clear()
            For Each layerName In names
                VPDesign.Layers.Add(New Layer With {.Name = layerName})
            Next
            EyeShotColorDefault?.Invoke(Me)
            UpdateLayerCollection?.Invoke()
        End Sub

        Public Sub Update(updateTextArrowSliders As Boolean)
            VPDesign.Invalidate()
            If updateTextArrowSliders Then UpdateSliders?.Invoke(Me)
        End Sub

        Public Sub Graphics_Refresh()
            If ShowModelUpdates Then ModelBuild?.Invoke(Me, True)
        End Sub

        Public Sub GraphicsRefreshInstant()
            If ShowModelUpdates Then ModelBuild?.Invoke(Me, False)
        End Sub

        Public Sub PrintGraphic()
            Dim dlg As New PrintDialog
            If dlg.ShowDialog = True Then dlg.PrintVisual(Me, "Drawing")
        End Sub

        Public Sub PrintWindow()
            Dim dlg As New PrintDialog
            If dlg.ShowDialog = True Then dlg.PrintVisual(Window.GetWindow(Me), "Window")
        End Sub
    End Class

    Public Class UCEyeshotToolBar
        Inherits UserControl
        Public Property Eyeshot3d As UCEyeshot3D
        Public Sub New()
            Dim zoom As New Button With {.Content = "Zoom Fit", .Margin = New Thickness(2)}
            Dim refresh As New Button With {.Content = "Refresh", .Margin = New Thickness(2)}
            AddHandler zoom.Click, Sub() Eyeshot3d?.VPDesign.ZoomFit()
            AddHandler refresh.Click, Sub() Eyeshot3d?.Graphics_Refresh()
            Content = New ToolBar With {.ItemsSource = {zoom, refresh}}
        End Sub
    End Class

    ''' <summary>The sliders that size the labels of the drawing.</summary>
    Public Class UCEyeshotStackPanelSettings
        Inherits UserControl

        Public Event ElevValueChangedMethod As EventHandler
        Public Event ThkValueChangedMethod As EventHandler
        Public Event MatValueChangedMethod As EventHandler
        Public Event DiaValueChangedMethod As EventHandler

        Public Property Eyeshot3d As UCEyeshot3D
        Public Property EyeshotPanelLayers As UCEyeshotPanelLayers
        Private ReadOnly _sliders As New Dictionary(Of String, Slider)

        Public Sub New()
            Dim panel As New StackPanel With {.Margin = New Thickness(4)}
            For Each sliderName In {"Elevations", "Thickness", "Material", "Dimensions"}
                Dim slider As New Slider With {.Minimum = 0, .Maximum = 5, .Value = 1}
                _sliders(sliderName) = slider
                AddHandler slider.ValueChanged, Sub(s, e) SliderChanged(sliderName, e.NewValue)
                panel.Children.Add(New TextBlock With {.Text = sliderName})
                panel.Children.Add(slider)
            Next
            Content = panel
        End Sub

        Private Sub SliderChanged(name As String, value As Double)
            If Eyeshot3d Is Nothing Then Exit Sub
            Eyeshot3d.LabelSizes(name) = value
            Select Case name
                Case "Elevations" : RaiseEvent ElevValueChangedMethod(Me, EventArgs.Empty)
                Case "Thickness" : RaiseEvent ThkValueChangedMethod(Me, EventArgs.Empty)
                Case "Material" : RaiseEvent MatValueChangedMethod(Me, EventArgs.Empty)
                Case Else : RaiseEvent DiaValueChangedMethod(Me, EventArgs.Empty)
            End Select
        End Sub

        ''' <summary>Sets the sliders to the label sizes of the drawing.</summary>
        Public Sub UpdateSliders(eyeshot As UCEyeshot3D)
            For Each pair In _sliders
                pair.Value.Value = eyeshot.LabelSizes(pair.Key)
            Next
            EyeshotPanelLayers?.UpdateBindings()
        End Sub
    End Class

    ''' <summary>The layers of the drawing, each shown or hidden.</summary>
    Public Class UCEyeshotPanelLayers
        Inherits UserControl
        Public Property Eyeshot3d As UCEyeshot3D
        Private ReadOnly _list As New StackPanel

        Public Sub New()
            Content = _list
        End Sub

        Public Sub UpdateBindings()
            _list.Children.Clear()
            If Eyeshot3d Is Nothing Then Exit Sub
            For Each layer In Eyeshot3d.VPDesign.Layers
                Dim check As New CheckBox With {.Content = layer.Name, .IsChecked = layer.Visible, .Foreground = New Media.SolidColorBrush(layer.Color)}
                AddHandler check.Click, Sub()
                                            layer.Visible = check.IsChecked.GetValueOrDefault
                                            Eyeshot3d.VPDesign.Invalidate()
                                        End Sub
                _list.Children.Add(check)
            Next
        End Sub
    End Class

    Public Class UCEyeshotStackPanelAnalysis
        Inherits UserControl
        Public Event AnalysisMethod As EventHandler
        Public Sub New()
            Dim run As New Button With {.Content = "Perform Analysis", .Margin = New Thickness(4)}
            AddHandler run.Click, Sub() RaiseEvent AnalysisMethod(Me, EventArgs.Empty)
            Content = run
        End Sub
    End Class

End Namespace
