''' <summary>
''' Window that mirrors three radio buttons into the Self, Guy and Blank flags, keeping exactly one
''' true: Self starts true, and each handler sets its own flag and clears the other two.
''' </summary>
Class WPFLimitedDemo
    
    'RadioButton Bool Properties
    Public Property Self As Boolean = True
    Public Property Guy as Boolean
    Public Property Blank As Boolean

    'New RadioButton Functionality
    Private Sub RdBtnDemo_Checkedhandler(sender As Object, e As RoutedEventArgs)
        ' IsChecked is nullable, so a null state skips this block and leaves the flags unchanged.
        If RdBtnSelf.IsChecked Then
            Self = True
            Guy = False
            Blank = False
        End If
    End sub
    Private Sub RdBtnDemoGuy_CheckedHandler(sender As Object, e As RoutedEventArgs)
        If RdBtnGuy.IsChecked Then
            Self = False
            Guy = True
            Blank = False
        End If
    End sub

    Private Sub RdBtnNew_Checked(sender As Object, e As RoutedEventArgs)
        If RdBtnNew.IsChecked Then
            Self = False
            Guy = False
            Blank = True
        End If
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As RoutedEventArgs) Handles BtnSave.Click
        ' Only closes the window, and the flags stay readable on the instance.
        Close()
    End Sub
End Class
