' Stand-in for the 3D renderer's viewport that the maker's library wraps, which can't be had here.
' Its entities and layers are kept in lists and nothing is drawn.
Imports System.Collections.ObjectModel
Imports System.Windows.Media

Namespace ValretroLibraryVB

    ''' <summary>Something to draw: a kind ("Cylinder", "Line", "Rectangle", "Text"…) on a layer, with its points and text.</summary>
    Public Class Entity
        Public Property Kind As String
        Public Property LayerName As String
        Public Property X1 As Double
        Public Property Y1 As Double
        Public Property Z1 As Double
        Public Property X2 As Double
        Public Property Y2 As Double
        Public Property Z2 As Double
        Public Property Size As Double
        Public Property Text As String
    End Class

    Public Class Layer
        Public Property Name As String
        Public Property Color As Color = Colors.Gray
        Public Property Visible As Boolean = True
    End Class

    Public Class Viewport
        Inherits FrameworkElement

        Public ReadOnly Property Entities As New List(Of Entity)
        Public ReadOnly Property Layers As New ObservableCollection(Of Layer)
        Public ReadOnly Property IsCreated As Boolean
        Public ReadOnly Property InvalidateCount As Integer

        Public Sub CreateControl()
            _IsCreated = True
        End Sub

        Public Sub Clear()
            Entities.Clear()
        End Sub

        Public Sub ZoomFit()
            Invalidate()
        End Sub

        Public Sub Invalidate()
            _InvalidateCount += 1
        End Sub
    End Class

End Namespace
