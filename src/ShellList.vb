''' <summary>
''' Plain holder of three string values: Parameter, Value and Format.
''' </summary>
Public Class ShellList
    Public Property Parameter As String
    Public Property Value As String
    Public Property Format As String
End Class
