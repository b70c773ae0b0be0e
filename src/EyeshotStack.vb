' Wires a 3D viewer control to a model-building routine and a default-colour routine, then
' rebuilds the scene on demand. EyeShotSetup must run first, because Eyeshot invokes the
' ModelBuild delegate that it stores on the control. A build clears the viewport's entities and
' makes sure the layers exist. It then has the shared StackSys add the stack entities, followed by
' elevations, thickness, material and dimensions, and finally refreshes the view. Both entry
' points do nothing while ShowModelUpdates is false.
Imports ValretroLibraryVB

Public Module EyeshotStack
    Public Sub EyeShotSetup(ByVal Eyeshot3D As UCEyeshot3D)
        Eyeshot3D.ModelBuild = New UCEyeshot3D.DelegatePanelModel(AddressOf ModelBuild)
        Eyeshot3D.EyeShotColorDefault = New UCEyeshot3D.DelegateEyeShotColorDefault(AddressOf AppBribeLor.EyeShotColorDefault)
    End Sub

    Private Sub ModelBuild(ByVal Eyeshot3D As UCEyeshot3D, Optional UpdateTextArrowSliders As Boolean = True)
        If Eyeshot3D.ShowModelUpdates Then
            Eyeshot3D.VPDesign.Entities.Clear()

            ' Layers are built here only when the viewport holds at most one layer, so repeated
            ' rebuilds reuse the existing layers.
            If Eyeshot3D.VPDesign.Layers.Count <= 1 Then
                SetupLayersBribeLor(Eyeshot3D)
            End If

            ValretroLibraryVB.ValretroLog.ValretroLogAppend("Start Panels.Model3d Method.", False)

            ' Only this call receives the control, and the calls after it take no arguments, so
            ' keep it first.
            GlobalBribeLor.StackSys.Entities(Eyeshot3D)
            GlobalBribeLor.StackSys.Entities_Elevations()
            GlobalBribeLor.StackSys.Entities_Thickness()
            GlobalBribeLor.StackSys.Entities_Material()
            GlobalBribeLor.StackSys.Entities_Dimensions()

            Eyeshot3D.Update(UpdateTextArrowSliders)

            ValretroLibraryVB.ValretroLog.ValretroLogAppend("End Panels.Model3d Method.", False)
        End If
    End Sub

    Public Sub Eyeshot(ByVal Eyeshot3D As UCEyeshot3D)
        If Eyeshot3D.ShowModelUpdates = False Then
            ValretroLog.ValretroLogAppend("Eyeshot Method Skipped.", False)
            Exit Sub
        End If

        If Eyeshot3D.VPDesign.IsLoaded Then
            ValretroLog.ValretroLogAppend("Eyeshot Method Start:", False)

            ' Layers are rebuilt on every call here, unlike the count check inside ModelBuild.
            SetupLayersBribeLor(Eyeshot3D)

            ' Invoke on a delegate that EyeShotSetup never assigned is Nothing and throws a
            ' NullReferenceException.
            Eyeshot3D.ModelBuild.Invoke(Eyeshot3D, True)

            ValretroLog.ValretroLogAppend("Eyeshot Method End:", False)
        End If
    End Sub

    Public Sub SetupLayersBribeLor(ByVal Eyeshot3D As UCEyeshot3D)
        Dim LayerNames() As String = {
            "Stack Shell",
            "Baseplate",
            "Dimensions",
            "Material",
            "Thickness",
            "Flare Tip",
            "Jacket",
            "Stiffeners - Rings",
            "Stiffeners - Vertical",
            "Guy Wire",
            "Guy Lugs",
            "Dampers & Strakes",
            "Supports",
            "Structural Flange",
            "Ladder",
            "Platform",
            "Breach",
            "Nozzle",
            "Liner",
            "Floor",
            "Elevations Stack",
            "Elevations Stiffeners",
            "Elevations Struc Flanges",
            "Elevations Field Welds",
            "Elevations Platforms",
            "Elevation Floor"}

        Eyeshot3D.BuildLayers(LayerNames)
    End Sub
End Module
