Public Class Program

    ''' <summary>
    ''' Shared between the main thread and the progress thread.
    ''' </summary>
    Private Shared ProgressWindow As frmProgressWindow

    ''' <summary>
    ''' Signalled once the progress window has its window handle.
    ''' </summary>
    Private Shared ProgressWindowReady As New System.Threading.ManualResetEvent(False)

    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.EnableVisualStyles()
        System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)

        ' load the settings
        SellaVia.Setting.Load("", "Default")

        ' pop up the splashscreen 
        Dim splash_screen As New frmSplashScreen
        splash_screen.ShowDialog()

        If Not splash_screen.Aborted() Then
            ' pop up the progress window
            ProgressWindow = New frmProgressWindow
            AddHandler ProgressWindow.HandleCreated, AddressOf ProgressWindowHandleCreated

            ' The progress window runs its own modal loop on a second thread, so it keeps
            ' responding while frmMain loads on this one.
            Dim progressThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf ShowProgressWindow))
            progressThread.Start()

            ' Start the application inside the main form
            Dim mainWindow As New frmMain()
            AddHandler mainWindow.InitializationFinalised, AddressOf InitializationFinalised
            System.Windows.Forms.Application.Run(mainWindow)
        End If
    End Sub

    Private Shared Sub ProgressWindowHandleCreated(ByVal sender As Object, ByVal e As EventArgs)
        ProgressWindowReady.Set()
    End Sub

    Private Shared Sub ShowProgressWindow()
        ProgressWindow.ShowDialog()
        ProgressWindow.Dispose()
    End Sub

    Private Shared Sub InitializationFinalised(ByVal sender As Object, ByVal e As EventArgs)
        ' BeginInvoke runs Close on the thread that owns the progress window. Its ShowDialog then
        ' returns, and Dispose follows on that thread.
        ProgressWindowReady.WaitOne()
        ProgressWindow.BeginInvoke(New CloseProgressWindowDelegate(AddressOf CloseProgressWindow))
    End Sub

    Private Shared Sub CloseProgressWindow()
        ProgressWindow.Close()
    End Sub

    Protected Delegate Sub CloseProgressWindowDelegate()

End Class
