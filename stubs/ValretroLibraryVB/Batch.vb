' Stand-in for the maker's library ValretroLibraryVB (batch tools), which can't be had here.
Imports System.IO

Namespace ValretroLibraryVB

    Public Module BatchTools
        ''' <summary>The program's analysis of one file, handed in by the program.</summary>
        Public Property BatchPerformAnalysis As Action(Of String)
        Public Property IsBatchProcessPassed As Boolean

        Public Function ReportFileName(fileName As String) As String
            Return Path.ChangeExtension(fileName, ".txt")
        End Function

        ''' <summary>Writes the output as a readable report beside the stack file.</summary>
        Public Sub GenerateReport(fileName As String, output As ClsOutput_Collection)
            File.WriteAllText(ReportFileName(fileName), output.ToText)
        End Sub

        ''' <summary>From the tools menu: asks for the source folder and writes into a dated subfolder of it.</summary>
        Public Sub BatchToolProcess(pattern As String)
            Dim dlg As New Microsoft.Win32.OpenFolderDialog With {.Title = "Folder of the files to analyse"}
            If dlg.ShowDialog <> True Then Exit Sub
            BatchToolProcess(pattern, False, dlg.FolderName, Path.Combine(dlg.FolderName, Date.Today.ToString("MM-dd-yyyy")))
            ValretroBox.Show($"Batch done: see {Path.Combine(dlg.FolderName, Date.Today.ToString("MM-dd-yyyy"))}.", "Batch Tools")
        End Sub

        ''' <summary>
        ''' Copies each matching file of the source folder into the destination folder, analyses the
        ''' copy there and writes a summary of which files passed.
        ''' </summary>
        Public Sub BatchToolProcess(pattern As String, isAutomation As Boolean, sourceFolder As String, destinationFolder As String)
            Directory.CreateDirectory(destinationFolder)
            Dim summary As New List(Of String) From {$"Batch of {sourceFolder} on {DateTime.Now:s}"}
            For Each source In Directory.GetFiles(sourceFolder, pattern).OrderBy(Function(f) f)
                Dim copy = Path.Combine(destinationFolder, Path.GetFileName(source))
                File.Copy(source, copy, True)
                IsBatchProcessPassed = False
                BatchPerformAnalysis.Invoke(copy)
                summary.Add($"{Path.GetFileName(source)}: {If(IsBatchProcessPassed, "Passed", "Failed")}")
            Next
            File.WriteAllLines(Path.Combine(destinationFolder, "BatchSummary.txt"), summary)
        End Sub
    End Module

    ''' <summary>Batch post processing: the folder of batch results to read, kept in the settings.</summary>
    Public Class BatchPost
        Implements IUserInput
        Public ReadOnly Property Title As String = "Batch Post Processing" Implements IUserInput.Title
        Public Property ResultsFolder As String = Settings.Value("Batch", "ResultsFolder", "")
        Public Sub SaveSettings()
            Settings.SetValue("Batch", "ResultsFolder", ResultsFolder)
        End Sub
    End Class

End Namespace
