' Runs the batch tool over the source folder's .stk files and writes the results to a network
' folder named after today's date and the Main branch commit. The commit is read first because the
' folder name depends on it.
Imports LibGit2Sharp
Imports ValretroLibraryVB

Public Module StackBatchAutomation

    Private BatchMainPath As String = "\\nas.example\BatchTool\Main\BribeLor"
    Private SourceFolder As String = ValretroFunctions.GetSourceFolder()
    Private IsBatchAutomation As Boolean = True

    Private gitShaShort As String
    Private gitShaLong As String
    Private DestinationFolder As String

    Public Sub BatchMain()
        AutomatedBatch()
    End Sub
    Public Sub AutomatedBatch()
        IsBatchAutomation = True

        BatchTools.BatchPerformAnalysis = New Action(Of String)(AddressOf GlobalVariables.BatchPerformAnalysisLocal)

        GetMainGitID()

        'Create Destination Folder
        Dim Date_ As String = Date.Today.ToString("MM-dd-yyyy") '(short date only, format as MM-dd-yyyy)
        ' This gives a name such as MM-dd-yyyy(abcd1234), with the eight-character SHA in
        ' parentheses.
        DestinationFolder = String.Format("{0}({1})", Date_, gitShaShort)
        Dim DestinationFolder_Path = String.Format("{0}\{1}", BatchMainPath, DestinationFolder)

        BatchTools.BatchToolProcess("*.stk", IsBatchAutomation, SourceFolder, DestinationFolder_Path)

        ' The flag is reset only if BatchToolProcess returns normally.
        IsBatchAutomation = False
    End Sub
    Private Sub GetMainGitID()
        Dim ProjectDirectory As String = String.Format("{0}\source\repos\ValretroVB", Environment.GetFolderPath(Environment.SpecialFolder.UserProfile))

        Using repository As New Repository(ProjectDirectory)

            ' The branch is looked up by the exact name "Main".
            Dim lastCommitSha As String = repository.Branches("Main").Tip.Sha
            gitShaLong = lastCommitSha
            gitShaShort = lastCommitSha.Substring(0, 8)
        End Using
    End Sub

End Module
