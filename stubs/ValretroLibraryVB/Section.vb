' Stand-in for the maker's library ValretroLibraryVB (section properties and the damping pad
' estimate), which can't be had here.
Imports System.Windows.Controls.Primitives

Namespace ValretroLibraryVB

    ''' <summary>A rectangle (in) centred at Xc, Yc with its Width along Angle (rad).</summary>
    Public Class ClsRectangle
        Public Property Xc As Double
        Public Property Yc As Double
        Public Property Width As Double
        Public Property Height As Double
        Public Property Angle As Double

        Public ReadOnly Property Area As Double
            Get
                Return Width * Height
            End Get
        End Property

        Public Function Corners() As IEnumerable(Of Tuple(Of Double, Double))
            Dim c = Math.Cos(Angle), s = Math.Sin(Angle)
            Return From u In {-Width / 2, Width / 2} From v In {-Height / 2, Height / 2} Select Tuple.Create(Xc + u * c - v * s, Yc + u * s + v * c)
        End Function
    End Class

    ''' <summary>A section made of small rectangles, and its combined properties.</summary>
    Public Class ClsRectangle_Collection
        Inherits List(Of ClsRectangle)

        Public Property Comb_Area As Double
        Public Property Comb_Xc As Double
        Public Property Comb_Yc As Double
        Public Property Comb_Ix As Double
        Public Property Comb_Iy As Double
        Public Property Comb_Ixy As Double
        Public Property Comb_Imin As Double
        Public Property Comb_Imax As Double
        ''' <summary>Deg, from the X axis to the weak principal axis.</summary>
        Public Property Comb_PrincipalAngleWeak As Double
        Public Property Comb_Sx As Double
        Public Property Comb_Sy As Double
        Public Property Comb_Smin As Double
        Public Property Comb_Smax As Double
        Public Property Comb_rx As Double
        Public Property Comb_ry As Double
        Public Property Comb_rmin As Double

        ''' <summary>A ring of outside diameter od and thickness thk cut into segments.</summary>
        Public Sub AddRing(od As Double, thk As Double, Optional segments As Integer = 72)
            Dim r = (od - thk) / 2
            For i = 0 To segments - 1
                Dim phi = 2 * Math.PI * i / segments
                Add(New ClsRectangle With {.Xc = r * Math.Cos(phi), .Yc = r * Math.Sin(phi), .Width = 2 * Math.PI * r / segments, .Height = thk, .Angle = phi + Math.PI / 2})
            Next
        End Sub

        Public Sub Analyze()
            Comb_Area = Sum(Function(x) x.Area)
            Comb_Xc = Sum(Function(x) x.Area * x.Xc) / Comb_Area
            Comb_Yc = Sum(Function(x) x.Area * x.Yc) / Comb_Area
            Comb_Ix = 0 : Comb_Iy = 0 : Comb_Ixy = 0
            For Each x In Me
                ' Own inertia about the rectangle's axes, turned to X and Y, plus the parallel axis terms.
                Dim iu = x.Width * x.Height ^ 3 / 12, iv = x.Height * x.Width ^ 3 / 12
                Dim c2 = Math.Cos(2 * x.Angle), s2 = Math.Sin(2 * x.Angle)
                Dim dx = x.Xc - Comb_Xc, dy = x.Yc - Comb_Yc
                Comb_Ix += (iu + iv) / 2 + (iu - iv) / 2 * c2 + x.Area * dy ^ 2
                Comb_Iy += (iu + iv) / 2 - (iu - iv) / 2 * c2 + x.Area * dx ^ 2
                Comb_Ixy += (iv - iu) / 2 * s2 + x.Area * dx * dy
            Next
            Dim mean = (Comb_Ix + Comb_Iy) / 2, radius = Math.Sqrt(((Comb_Ix - Comb_Iy) / 2) ^ 2 + Comb_Ixy ^ 2)
            Comb_Imax = mean + radius
            Comb_Imin = mean - radius
            Dim theta = If(radius <= mean * 0.000000001, 0, 0.5 * Math.Atan2(-2 * Comb_Ixy, Comb_Ix - Comb_Iy))
            Comb_PrincipalAngleWeak = theta * 180 / Math.PI
            Dim corners = SelectMany(Function(x) x.Corners).ToList
            Dim cy = corners.Max(Function(p) Math.Abs(p.Item2 - Comb_Yc)), cx = corners.Max(Function(p) Math.Abs(p.Item1 - Comb_Xc))
            Dim cu = corners.Max(Function(p) Math.Abs(-(p.Item1 - Comb_Xc) * Math.Sin(theta) + (p.Item2 - Comb_Yc) * Math.Cos(theta)))
            Dim cv = corners.Max(Function(p) Math.Abs((p.Item1 - Comb_Xc) * Math.Cos(theta) + (p.Item2 - Comb_Yc) * Math.Sin(theta)))
            Comb_Sx = Comb_Ix / cy
            Comb_Sy = Comb_Iy / cx
            Comb_Smax = Comb_Imax / cu
            Comb_Smin = Comb_Imin / cv
            Comb_rx = Math.Sqrt(Comb_Ix / Comb_Area)
            Comb_ry = Math.Sqrt(Comb_Iy / Comb_Area)
            Comb_rmin = Math.Sqrt(Comb_Imin / Comb_Area)
        End Sub

        Public Sub Draw(viewport As Viewport)
            For Each x In Me
                viewport.Entities.Add(New Entity With {.Kind = "Rectangle", .LayerName = "Section", .X1 = x.Xc, .Y1 = x.Yc, .X2 = x.Width, .Y2 = x.Height, .Z1 = x.Angle})
            Next
        End Sub
    End Class

    ''' <summary>The damping pad estimate: how many sheets hold the pad's annular segments.</summary>
    Public Class ClsDampPadValretro
        Public Property BP As New ClsBaseplate
        ''' <summary>Sheet length and width (in).</summary>
        Public Property Len As Double = 240
        Public Property Width As Double = 96
        ''' <summary>Gap between segments and cut back of their edges (in).</summary>
        Public Property Gap As Double = 0.5
        Public Property CutBack As Double
        Public Property Num_Segs_Tot As Integer = 2
        ''' <summary>The total length of cut (in) of all segments.</summary>
        Public Property Cut_Length As Double

        ''' <summary>The box (in) around one segment: along the chord, and across it.</summary>
        Private Function SegmentBox() As Tuple(Of Double, Double)
            Dim od = BP.OD.Inches.Value - 2 * CutBack, id = BP.ID.Inches.Value + 2 * CutBack
            Dim half = Math.PI / Math.Max(Num_Segs_Tot, 2)
            Return Tuple.Create(od * Math.Sin(Math.Min(half, Math.PI / 2)), od / 2 - id / 2 * Math.Cos(half))
        End Function

        ''' <summary>Sheets needed with the segments' chords along the sheet length (horizontal) or width.</summary>
        Private Function Sheets(horizontal As Boolean) As Double
            Dim box = SegmentBox()
            Dim along = If(horizontal, Len, Width), across = If(horizontal, Width, Len)
            Dim perSheet = Math.Floor((along + Gap) / (box.Item1 + Gap)) * Math.Floor((across + Gap) / (box.Item2 + Gap))
            Return If(perSheet <= 0, Double.PositiveInfinity, Num_Segs_Tot / perSheet)
        End Function

        Public ReadOnly Property Num_Sheets_Hor As Double
            Get
                Return Sheets(True)
            End Get
        End Property

        Public ReadOnly Property Num_Sheets_Ver As Double
            Get
                Return Sheets(False)
            End Get
        End Property

        ''' <summary>Works out the cutting length: each segment's two arcs, two ends and its bolt holes.</summary>
        Public Sub Estimate_Nesting()
            Dim od = BP.OD.Inches.Value - 2 * CutBack, id = BP.ID.Inches.Value + 2 * CutBack
            Cut_Length = Math.PI * (od + id) + Num_Segs_Tot * (od - id) + BP.Nbolt.Value * Math.PI * BP.Dbh.Inches.Value
        End Sub

        ''' <summary>Draws the sheets and the segments laid on them.</summary>
        Public Sub Draw_All(viewport As Viewport, pad As ClsDampPadValretro, sheetGap As Double, horizontal As ToggleButton)
            viewport.Clear()
            Dim hor = horizontal.IsChecked.GetValueOrDefault
            Dim box = pad.SegmentBox()
            Dim along = If(hor, pad.Len, pad.Width), across = If(hor, pad.Width, pad.Len)
            Dim perRow = Math.Max(1, Math.Floor((along + pad.Gap) / (box.Item1 + pad.Gap)))
            Dim rows = Math.Max(1, Math.Floor((across + pad.Gap) / (box.Item2 + pad.Gap)))
            Dim sheetCount = CInt(Math.Ceiling(pad.Num_Segs_Tot / (perRow * rows)))
            For s = 0 To sheetCount - 1
                Dim y0 = s * (across + sheetGap)
                viewport.Entities.Add(New Entity With {.Kind = "Rectangle", .LayerName = "Sheet", .X1 = along / 2, .Y1 = y0 + across / 2, .X2 = along, .Y2 = across})
            Next
            For i = 0 To pad.Num_Segs_Tot - 1
                Dim onSheet = i Mod CInt(perRow * rows), sheet = i \ CInt(perRow * rows)
                Dim x = (onSheet Mod perRow) * (box.Item1 + pad.Gap) + box.Item1 / 2
                Dim y = sheet * (across + sheetGap) + Math.Floor(onSheet / perRow) * (box.Item2 + pad.Gap) + box.Item2 / 2
                viewport.Entities.Add(New Entity With {.Kind = "Segment", .LayerName = "Pad", .X1 = x, .Y1 = y, .X2 = box.Item1, .Y2 = box.Item2})
            Next
            viewport.ZoomFit()
        End Sub
    End Class

End Namespace
