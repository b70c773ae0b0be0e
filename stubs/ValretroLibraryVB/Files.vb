' Stand-in for the maker's library ValretroLibraryVB (file handling), which can't be had here.
Imports System.IO
Imports Microsoft.Win32

Namespace ValretroLibraryVB

    Public Module FileMgmt
        Public Property CurrentFileName As String = ""

        ''' <summary>The recent files, newest first, kept in the settings.</summary>
        Public ReadOnly Property PreviousFiles As List(Of String)
            Get
                Return Settings.Value("Files", "Recent", "").Split("|"c, StringSplitOptions.RemoveEmptyEntries).ToList
            End Get
        End Property

        Public Sub AddRecentFile(fileName As String)
            If String.IsNullOrEmpty(fileName) Then Exit Sub
            Dim files = PreviousFiles
            files.RemoveAll(Function(f) String.Equals(f, fileName, StringComparison.OrdinalIgnoreCase))
            files.Insert(0, fileName)
            Settings.SetValue("Files", "Recent", String.Join("|", files.Take(10)))
        End Sub

        ''' <summary>Sets CurrentFileName to the file stored by File > Set Current, else to none.</summary>
        Public Sub GetStartFile(extension As String)
            CurrentFileName = Settings.Value("DefaultFile", extension, "")
        End Sub

        ''' <summary>Stores the current file, saved first (or named first), as the default file.</summary>
        Public Sub DefaultFileSave(currentFile As String, pattern As String, key As String, saveAs As Action, fileIO As Action(Of String))
            If String.IsNullOrEmpty(currentFile) Then saveAs() Else fileIO("WRITE")
            If String.IsNullOrEmpty(CurrentFileName) Then Exit Sub
            Settings.SetValue(key, Path.GetExtension(pattern).TrimStart("."c), CurrentFileName)
            ValretroBox.Show($"{CurrentFileName} will be opened when the program starts.", "Default File")
        End Sub

        Private Function Filter(extension As String, typeName As String) As String
            Return $"{typeName} Files (*.{extension})|*.{extension}"
        End Function

        Public Sub OpenFile(extension As String, typeName As String, load As Action)
            Dim dlg As New OpenFileDialog With {.DefaultExt = extension, .Filter = Filter(extension, typeName)}
            If dlg.ShowDialog = True Then LoadOrKeep(dlg.FileName, load)
        End Sub

        ''' <summary>Loads a file; one that can't be read is shown, and the current stack and file name stay.</summary>
        Friend Sub LoadOrKeep(fileName As String, load As Action)
            Dim previous = CurrentFileName
            CurrentFileName = fileName
            Try
                load?.Invoke()
            Catch ex As Exception
                CurrentFileName = previous
                ShowMessage(ex)
            End Try
        End Sub

        Public Sub SaveFileMaster(saveNew As Action, saveAs As Action)
            If String.IsNullOrEmpty(CurrentFileName) Then saveAs() Else saveNew()
        End Sub

        Public Sub SaveAsFileMaster(extension As String, typeName As String, saveNew As Action)
            Dim dlg As New SaveFileDialog With {.DefaultExt = extension, .Filter = Filter(extension, typeName), .FileName = Path.GetFileName(CurrentFileName)}
            If Not String.IsNullOrEmpty(CurrentFileName) Then dlg.InitialDirectory = Path.GetDirectoryName(CurrentFileName)
            If dlg.ShowDialog = True Then
                CurrentFileName = dlg.FileName
                saveNew()
            End If
        End Sub

        ''' <summary>Asks whether to save the current stack before a new one, and saves it on Yes.</summary>
        Public Sub NewFileSave(fileIO As Action(Of String), saveAs As Action)
            If ValretroBox.Show("Do you want to save the current file?", "New File", MessageBoxButton.YesNo) = MessageBoxResult.Yes Then
                If String.IsNullOrEmpty(CurrentFileName) Then saveAs() Else fileIO("WRITE")
            End If
        End Sub

        ''' <summary>Yes saves and closes (unless the stack is still unnamed), No closes, Cancel keeps the program open.</summary>
        Public Function ConfirmExit(save As Action) As Boolean
            Select Case ValretroBox.Show("Do you want to save the current file before closing?", "Exit", MessageBoxButton.YesNoCancel)
                Case MessageBoxResult.Yes
                    save()
                    Return Not String.IsNullOrEmpty(CurrentFileName)
                Case MessageBoxResult.No
                    Return True
                Case Else
                    Return False
            End Select
        End Function
    End Module

    ''' <summary>File > Recent Files: the recent files, newest first.</summary>
    Public Class MenuRecentFiles
        Inherits MenuItem

        Private _load As Action

        Public Sub BuildMenu(files As List(Of String), load As Action, header As String)
            _load = load
            Me.Header = header
            Items.Clear()
            For Each f In files
                Dim item As New MenuItem With {.Header = f}
                AddHandler item.Click, Sub() OpenRecent(f)
                Items.Add(item)
            Next
        End Sub

        Private Sub OpenRecent(fileName As String)
            If Not File.Exists(fileName) Then
                ValretroBox.Show($"The file {fileName} can no longer be found.", "Recent Files", MessageBoxButton.OK, MessageBoxImage.Warning)
                Exit Sub
            End If
            LoadOrKeep(fileName, _load)
        End Sub

        ''' <summary>Puts the current file at the top of the list and rebuilds the menu.</summary>
        Public Sub UpdateRecentFiles()
            AddRecentFile(CurrentFileName)
            BuildMenu(PreviousFiles, _load, CStr(Header))
        End Sub
    End Class

End Namespace
