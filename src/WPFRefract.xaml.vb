''' <summary>
''' Empty code-behind class that declares no members, handlers or state.
''' </summary>
Class WPFRefract
End Class
