' Stand-in for the maker's library ValretroLibraryVB (globals, settings, logging), which can't be had here.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace ValretroLibraryVB

    Public Module GlobalVars
        Public Property UnitsGlobal As String = "ENGLISH"
        Public Property IsLiftAnalysis As Boolean
        Public Property IsLastAnalysis As Boolean
        Public Property DisableLiftValidation As Boolean = True
        Public Property DisableWPFOnlyValidation As Boolean
        Public Property RefElevs As New ClsReferenceElevations

        ''' <summary>The folder that holds the settings, the log and the posted counters.</summary>
        Public ReadOnly Property SettingsFolder As String
            Get
                Dim folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData, Environment.SpecialFolderOption.Create), "ValretroLibraryVB")
                Directory.CreateDirectory(folder)
                Return folder
            End Get
        End Property
    End Module

    ''' <summary>Settings kept across a restart, one "section|key=value" line each.</summary>
    Public Module Settings
        Private ReadOnly Property FileName As String
            Get
                Return Path.Combine(SettingsFolder, "Settings.txt")
            End Get
        End Property

        Private Function ReadAll() As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)
            If File.Exists(FileName) Then
                For Each line In File.ReadAllLines(FileName)
                    Dim i = line.IndexOf("="c)
                    If i > 0 Then d(line.Substring(0, i)) = line.Substring(i + 1)
                Next
            End If
            Return d
        End Function

        Public Function Value(section As String, key As String, Optional defaultValue As String = "") As String
            Dim result As String = Nothing
            Return If(ReadAll.TryGetValue($"{section}|{key}", result), result, defaultValue)
        End Function

        Public Sub SetValue(section As String, key As String, value As String)
            Dim d = ReadAll()
            d($"{section}|{key}") = If(value, "").Replace(vbCr, " ").Replace(vbLf, " ")
            File.WriteAllLines(FileName, d.Select(Function(p) $"{p.Key}={p.Value}"))
        End Sub
    End Module

    Public Module ValretroLog
        Public Sub ValretroLogAppend(message As String, Optional timeStamp As Boolean = True)
            Try
                File.AppendAllText(Path.Combine(SettingsFolder, "Log.txt"), If(timeStamp, $"{DateTime.Now:s} ", "") & message & Environment.NewLine)
            Catch ex As IOException
            End Try
        End Sub
    End Module

    Public Module PerformanceLogger
        Public Property Enabled As Boolean
    End Module

    ''' <summary>Stand-in for the licence server: it knows one licence, Demo, and refuses every other.</summary>
    Public Module SecurityLibrary
        Public Event SecurityStatusChanged()

        Public ReadOnly Property LicenseLevel As String
            Get
                Return "Demo"
            End Get
        End Property

        ''' <summary>The code of the Demo licence, posted with the usage counters.</summary>
        Public ReadOnly Property LicType As String
            Get
                Return "1"
            End Get
        End Property

        Public Sub SetupModules()
            RaiseEvent SecurityStatusChanged()
        End Sub

        ''' <summary>Stand-in for the update server: there is none, and it says so.</summary>
        Public Sub CheckForUpdates(showMessage As Boolean)
            If showMessage Then ValretroBox.Show("No update server can be reached, so no update was checked for.", "Check for Updates")
        End Sub

        ''' <summary>Stand-in for the usage-statistics server: the five counters go, in order, on one line of a local file.</summary>
        Public Sub PostClosingDataToSolo(c1 As String, c2 As String, c3 As String, c4 As String, c5 As String)
            File.AppendAllText(PostFileName, String.Join(",", {c1, c2, c3, c4, c5}) & Environment.NewLine)
        End Sub

        Public ReadOnly Property PostFileName As String
            Get
                Return Path.Combine(SettingsFolder, "ClosingData.txt")
            End Get
        End Property
    End Module

    ''' <summary>Licence flags: the Demo licence turns none on.</summary>
    Public Class Flags
        Public Class Stack
            Public Shared ReadOnly Property StackLiners As Boolean = False
            Public Shared ReadOnly Property GuyWires As Boolean = False
        End Class
    End Class

    Public Class Valretro_ApplicationInfo
        Public Shared Property AppInfo As New Valretro_ApplicationInfo
        Public Shared Property ValretroMasterVisible As Boolean

        Public Shared ReadOnly Property IsValretroMasterUser As Boolean
            Get
                Return False
            End Get
        End Property
        Public Shared ReadOnly Property ShowValretroMasterUser As Boolean
            Get
                Return False
            End Get
        End Property
        ''' <summary>Stand-in for the master password check: it always refuses.</summary>
        Public Shared ReadOnly Property VerifyValretroMasterPassword As Boolean
            Get
                Return False
            End Get
        End Property

        Public Property Name As String = "ValretroLibraryVB"
        Public Property CurrentVersion As Integer
        Public Property SaveAs As Action
        Public Property SaveFileNew As Action

        Public Function WindowTitleLong(fileName As String) As String
            Dim f = If(fileName, FileMgmt.CurrentFileName)
            Return $"{Name} v{CurrentVersion} ({SecurityLibrary.LicenseLevel})" & If(String.IsNullOrEmpty(f), "", " - " & f)
        End Function
    End Class

    Public Class Computer_Sys_Info
        ''' <summary>1 Windows, 2 Linux, 3 macOS, 4 other.</summary>
        Public ReadOnly Property Post_Code_OS As Integer
            Get
                If OperatingSystem.IsWindows Then Return 1
                If OperatingSystem.IsLinux Then Return 2
                If OperatingSystem.IsMacOS Then Return 3
                Return 4
            End Get
        End Property
        Public ReadOnly Property Post_Code_64bit As String
            Get
                Return If(Environment.Is64BitOperatingSystem, "1", "2")
            End Get
        End Property
        ''' <summary>1 under 4 GB, 2 under 8 GB, 3 under 16 GB, 4 from 16 GB.</summary>
        Public ReadOnly Property Post_Code_Memory As String
            Get
                Dim gb = GC.GetGCMemoryInfo.TotalAvailableMemoryBytes / 1024.0 ^ 3
                Return If(gb < 4, "1", If(gb < 8, "2", If(gb < 16, "3", "4")))
            End Get
        End Property
    End Class

    Public Module Extensions
        Public T1Total As Long
        Public T2Total As Long
        Public TCount As Long

        <Extension>
        Public Function IsEqual(value As Double, other As Double, Optional tolerance As Double = 0.000001) As Boolean
            Return Math.Abs(value - other) <= tolerance
        End Function

        <Extension>
        Public Function IsZero(value As Double, Optional tolerance As Double = 0.000001) As Boolean
            Return Math.Abs(value) <= tolerance
        End Function

        <Extension>
        Public Function NotIn(value As String, values As String()) As Boolean
            Return Not values.Contains(value)
        End Function

        <Extension>
        Public Function ToVisibility(value As Boolean) As Visibility
            Return If(value, Visibility.Visible, Visibility.Collapsed)
        End Function

        <Extension>
        Public Function ToVisibility(value As Boolean?) As Visibility
            Return value.GetValueOrDefault.ToVisibility
        End Function

        <Extension>
        Public Sub VisibilityUpdate(element As UIElement, visible As Boolean)
            element.Visibility = visible.ToVisibility
        End Sub
    End Module

    Public Module ValretroClone
        ''' <summary>A full copy, made by writing the object out and reading it back.</summary>
        Public Function DeepClone(Of T)(source As T) As T
            Dim serializer As New Xml.Serialization.XmlSerializer(If(source Is Nothing, GetType(T), source.GetType))
            Using ms As New MemoryStream
                serializer.Serialize(ms, source)
                ms.Position = 0
                Return CType(serializer.Deserialize(ms), T)
            End Using
        End Function
    End Module

End Namespace

Namespace MecaLibraryVB
    Public Module AppSetupModule
        ''' <summary>Describes the program in AppInfo from its own assembly.</summary>
        Public Sub AppSetup(program As Assembly)
            Dim info = program.GetName
            ValretroLibraryVB.Valretro_ApplicationInfo.AppInfo.Name = info.Name
            ValretroLibraryVB.Valretro_ApplicationInfo.AppInfo.CurrentVersion = info.Version.Major
        End Sub
    End Module
End Namespace
