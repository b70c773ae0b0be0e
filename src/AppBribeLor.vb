Imports System.Windows.Media

Public Module AppBribeLor

    ''' <summary>
    ''' The default colour of each layer of the stack drawing.
    ''' </summary>
    Public Sub EyeShotColorDefault(ByVal Eyeshot3D As UCEyeshot3D)
        For Each L As Layer In Eyeshot3D.VPDesign.Layers
            ' Select Case True runs only the first Case whose test holds, so each layer gets one
            ' colour: any name beginning with "Elevation", whatever follows, goes black, and any
            ' layer not named here goes dim gray.
            Select Case True
                Case L.Name.StartsWith("Elevation"), L.Name = "Dimensions", L.Name = "Material", L.Name = "Thickness"
                    L.Color = Colors.Black
                Case L.Name = "Guy Wire", L.Name = "Guy Lugs"
                    L.Color = Colors.DarkOrange
                Case L.Name = "Stack Shell"
                    L.Color = Colors.SteelBlue
                Case Else
                    L.Color = Colors.DimGray
            End Select
        Next
    End Sub

End Module
