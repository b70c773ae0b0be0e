Public Module GlobalBribeLor

    ''' <summary>
    ''' The stack being edited. ReadStackSys and NewFile replace it.
    ''' </summary>
    Public Property StackSys As New ClsStackSys

    ''' <summary>
    ''' Printed under the beta features of the revision history.
    ''' </summary>
    Public ReadOnly Property BribeLorUltimateNote As String = "Beta features are available in BribeLor Ultimate only."

    ''' <summary>
    ''' Reads FileMgmt.CurrentFileName into a new stack, which becomes the current one.
    ''' </summary>
    Public Sub ReadStackSys()
        Dim Stack As New ClsStackSys
        Stack.FileIOTop("READ")
        StackSys = Stack
    End Sub

End Module

''' <summary>
''' Names whose text only NameOf takes.
''' </summary>
Public Enum Strings
    BribeLor
    Stack
End Enum

Public Enum Defaults
    DefaultFile
    ShowRevisionVersion
End Enum
