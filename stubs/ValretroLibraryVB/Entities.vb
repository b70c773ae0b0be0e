' Stand-in for the maker's library ValretroLibraryVB (the stack's 3D model), which can't be had here.
' The entities go to the viewport stand-in, which keeps them in lists.
Namespace ValretroLibraryVB

    Partial Public Class ClsStackSys
        ''' <summary>The 3D control the model was last built in; Object, so the stack file knows nothing of it.</summary>
        Private _eyeshot As Object

        Private Function View() As Viewport
            Return CType(_eyeshot, UCEyeshot3D)?.VPDesign
        End Function

        Private Shared Sub AddEntity(view As Viewport, kind As String, layer As String, z1 As Double, z2 As Double, size As Double, Optional text As String = Nothing, Optional x2 As Double = 0)
            view.Entities.Add(New Entity With {.Kind = kind, .LayerName = layer, .Z1 = z1, .Z2 = z2, .Size = size, .Text = text, .X2 = x2})
        End Sub

        Private Shared Sub AddItems(view As Viewport, layer As String, items As IEnumerable(Of ClsItem), size As Double)
            For Each item In items
                AddEntity(view, "Item", layer, item.Elevation, item.Elevation, size, item.Description)
            Next
        End Sub

        ''' <summary>Adds the shell courses, supports and attachments to the drawing on their layers.</summary>
        Public Sub Entities(eyeshot As UCEyeshot3D)
            _eyeshot = eyeshot
            Dim v = eyeshot.VPDesign, r = Riser
            If r Is Nothing Then Exit Sub
            Dim bottom = 0.0
            For Each c In r.Dims.Sorted
                AddEntity(v, "Cylinder", "Stack Shell", bottom, c.Elevation, c.Diameter)
                bottom = c.Elevation
            Next
            Dim od = r.Dims.FindOD(0).Inches.Value
            If r.Baseplate.BaseplateType <> "None" Then AddEntity(v, "Cylinder", "Baseplate", 0, 0, r.Baseplate.OD.Inches.Value)
            If r.SupportChair.SupportChairType <> "None" Then AddEntity(v, "Cylinder", "Baseplate", 0, r.SupportChair.Height / 12, od)
            If r.Flare.Type <> "NONE" Then AddEntity(v, "Cylinder", "Flare Tip", r.Ht, r.Ht + r.Flare.Length, r.Flare.Diameter)
            If r.Liner.Include Then AddEntity(v, "Cylinder", "Liner", 0, r.Ht, od - 2 * r.Liner.Thickness)
            If r.Floor.IsFloor Then AddEntity(v, "Disc", "Floor", r.Floor.Elevation, r.Floor.Elevation, od)
            If DampCriteria.Vortex_Device <> "None" Then AddEntity(v, "Cylinder", "Dampers & Strakes", r.Ht * 2 / 3, r.Ht, od)
            For Each g In r.GuySys.GuySets
                For i = 0 To r.GuySys.GuysPerSet - 1
                    ' A guy runs from its lug on the shell down to the ground at the set's radius.
                    AddEntity(v, "Line", "Guy Wire", g.Elevation, 0, g.Cable_Dia, $"{360.0 * i / r.GuySys.GuysPerSet:0} Deg", g.Radius)
                Next
                AddEntity(v, "Item", "Guy Lugs", g.Elevation, g.Elevation, r.Dims.FindOD(g.Elevation).Inches.Value)
            Next
            AddItems(v, "Supports", r.Supports, od)
            AddItems(v, "Stiffeners - Rings", r.StiffRings, od)
            AddItems(v, "Stiffeners - Vertical", r.StiffVerticals, od)
            AddItems(v, "Structural Flange", r.StrucFlanges, od)
            AddItems(v, "Ladder", r.Ladders, od)
            AddItems(v, "Platform", r.Platforms, od)
            AddItems(v, "Breach", r.BreachCol, od)
            AddItems(v, "Nozzle", r.NozzleCol, od)
            AddItems(v, "Jacket", r.Jackets, od)
            r.EntitiesChanged = False
        End Sub

        ''' <summary>Replaces the labels of one layer, sized by the panel's slider.</summary>
        Private Sub Labels(layer As String, sizeName As String, labels As IEnumerable(Of Tuple(Of Double, String)))
            Dim v = View()
            If v Is Nothing Then Exit Sub
            v.Entities.RemoveAll(Function(e) e.Kind = "Text" AndAlso e.LayerName = layer)
            Dim eyeshot = CType(_eyeshot, UCEyeshot3D)
            For Each label In labels
                AddEntity(v, "Text", layer, label.Item1, label.Item1, eyeshot.LabelSizes(sizeName) * eyeshot.FontMultiplier, label.Item2)
            Next
            v.Invalidate()
        End Sub

        Private Function ItemLabels(items As IEnumerable(Of ClsItem)) As IEnumerable(Of Tuple(Of Double, String))
            Return items.Select(Function(i) Tuple.Create(i.Elevation, $"EL {i.Elevation:0.###}")).ToList
        End Function

        Public Sub Entities_Elevations()
            If Riser Is Nothing Then Exit Sub
            Labels("Elevations Stack", "Elevations", ItemLabels(Riser.Dims.Courses))
            Labels("Elevations Stiffeners", "Elevations", ItemLabels(Riser.StiffRings))
            Labels("Elevations Struc Flanges", "Elevations", ItemLabels(Riser.StrucFlanges))
            Labels("Elevations Field Welds", "Elevations", ItemLabels(Riser.FieldWelds))
            Labels("Elevations Platforms", "Elevations", ItemLabels(Riser.Platforms))
            Labels("Elevation Floor", "Elevations", If(Riser.Floor.IsFloor, {Tuple.Create(Riser.Floor.Elevation, $"EL {Riser.Floor.Elevation:0.###}")}, {}))
        End Sub

        Public Sub Entities_Thickness()
            If Riser Is Nothing Then Exit Sub
            Labels("Thickness", "Thickness", Riser.Dims.Courses.Select(Function(c) Tuple.Create(c.Elevation, $"t = {c.Thickness:0.####} in")))
        End Sub

        Public Sub Entities_Material()
            If Riser Is Nothing Then Exit Sub
            Labels("Material", "Material", Riser.RisMatls.Select(Function(m) Tuple.Create(m.Elevation, m.Name)))
        End Sub

        Public Sub Entities_Dimensions()
            If Riser Is Nothing Then Exit Sub
            Labels("Dimensions", "Dimensions", Riser.Dims.Courses.Select(Function(c) Tuple.Create(c.Elevation, $"OD {c.Diameter:0.###} in")))
        End Sub
    End Class

End Namespace
