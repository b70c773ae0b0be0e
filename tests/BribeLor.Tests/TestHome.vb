Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Gives the tests a home folder of their own, so the settings, the posted counters and the batch
''' folders stay out of the user's; and the demo stacks the program ships.
''' </summary>
Public Module TestHome
    Public ReadOnly Property Folder As String = MakeHome()

    Private Function MakeHome() As String
        Dim home = Directory.CreateTempSubdirectory("BribeLorTests").FullName
        Environment.SetEnvironmentVariable("HOME", home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(home, ".config"))
        Return home
    End Function

    ''' <summary>Called first by each test class that reaches the settings or the user profile.</summary>
    Public Sub Use()
        Directory.CreateDirectory(Folder)
    End Sub

    ''' <summary>A copy of a shipped demo stack in the test home.</summary>
    Public Function DemoCopy(demo As String, name As String) As String
        Dim copy = Path.Combine(Folder, name)
        File.Copy(Path.Combine(AppContext.BaseDirectory, demo), copy, True)
        Return copy
    End Function
End Module
