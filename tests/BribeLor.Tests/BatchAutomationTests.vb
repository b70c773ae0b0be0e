Imports System.IO
Imports LibGit2Sharp

''' <summary>
''' The batch is run end to end over a source folder holding one good and one broken stack, then
''' checked by the files and summary it leaves in the destination.
''' </summary>
Public Class BatchAutomationTests

    <Fact>
    Public Sub BatchMainFilesEachStackAndItsResultUnderTheDateAndMainSha()
        TestHome.Use()
        ' The library's repository with a Main branch, where the code looks for it under the profile.
        Dim RepoPath = String.Format("{0}\source\repos\ValretroVB", Environment.GetFolderPath(Environment.SpecialFolder.UserProfile))
        Repository.Init(RepoPath)
        Dim Sha As String
        Using Repo As New Repository(RepoPath)
            File.WriteAllText(Path.Combine(RepoPath, "ReadMe.txt"), "library")
            Commands.Stage(Repo, "ReadMe.txt")
            Dim Author As New Signature("Test", "test@example.invalid", DateTimeOffset.Now)
            ' The Sha is kept because the destination folder checked below ends with its first
            ' eight characters in parentheses.
            Sha = Repo.Commit("First", Author, Author).Sha
            ' LibGit2Sharp creates the branch at the current head, so the tip of Main is the
            ' commit just made.
            Repo.CreateBranch("Main")
        End Using
        Dim Source = Directory.CreateDirectory(Path.Combine(TestHome.Folder, "BatchSource")).FullName
        ' The summary must show one Passed and one Failed line, so the source folder gets a copy
        ' of the demo stack and a file that is not a stack.
        File.Copy(Path.Combine(AppContext.BaseDirectory, "Demo.stk"), Path.Combine(Source, "Good.stk"), True)
        File.WriteAllText(Path.Combine(Source, "Broken.stk"), "not a stack")
        ' Uses the same section and key that the Batch_Source_Folder setting writes.
        Settings.SetValue("Batch", "SourceFolder", Source)
        Directory.SetCurrentDirectory(Directory.CreateDirectory(Path.Combine(TestHome.Folder, "Work")).FullName)

        StackBatchAutomation.BatchMain()

        Dim Destination = $"\\nas.example\BatchTool\Main\BribeLor\{Date.Today:MM-dd-yyyy}({Sha.Substring(0, 8)})"
        ' Both inputs are copied whether or not they passed, but only the good stack gets a .txt
        ' result beside it.
        Assert.True(File.Exists(Path.Combine(Destination, "Broken.stk")))
        Assert.True(File.Exists(Path.Combine(Destination, "Good.stk")))
        Assert.True(File.Exists(Path.Combine(Destination, "Good.txt")))
        Dim Summary = File.ReadAllLines(Path.Combine(Destination, "BatchSummary.txt"))
        ' Assert.Contains on an array of lines passes only if one whole line matches exactly.
        Assert.Contains("Broken.stk: Failed", Summary)
        Assert.Contains("Good.stk: Passed", Summary)
    End Sub

End Class
