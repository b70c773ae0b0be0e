' Hands the currently executing assembly to the library's AppSetup routine at startup.
Imports System.Reflection

Imports MecaLibraryVB

Public Module GlobalInfo

    Sub AppInfoSetup()

        AppSetup(Assembly.GetExecutingAssembly)

    End Sub

End Module
