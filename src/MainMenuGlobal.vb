' Keeps one ClsOutput_Collection in Last_Out, shared across the whole application.
Imports MecaLibraryVB
Public Module MainMenuGlobal

    Public Property Last_Out As New ClsOutput_Collection

End Module
