Class Application

    ''' <summary>
    ''' The start: "batch" as the only argument runs the automated batch and exits; otherwise the
    ''' main window opens.
    ''' </summary>
    Private Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles Me.Startup
        GlobalInfo.AppInfoSetup()

        If e.Args.Length = 1 AndAlso e.Args(0) = "batch" Then
            StackBatchAutomation.BatchMain()
            Shutdown()
        Else
            Dim Main As New MainWindow
            Main.Show()
        End If
    End Sub

    ''' <summary>
    ''' Posts the usage counters once, as the program closes.
    ''' </summary>
    Private Sub Application_Exit(sender As Object, e As ExitEventArgs) Handles Me.Exit
        Dim Counters As New ClsCountPostData
        Counters.CounterPostData()
    End Sub

End Class
