''' <summary>
''' Windows CE start-up splash form. When its timer first ticks, or when the form is clicked, it
''' shows a reindex label, runs the Login dialog modally, and then closes and exits the application.
''' The constructor saves part of the version label's text as the current version in the settings.
''' When the form closes, it finds the shell taskbar window by class and makes it shown and enabled
''' again.
''' </summary>
Public Class startup

    Private Declare Auto Function FindWindow Lib "coredll.dll" (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    ''' <summary>
    ''' These two aliases of FindWindow take an IntPtr for the argument they leave out, so a caller
    ''' can pass IntPtr.Zero for it.
    ''' </summary>
    Private Declare Auto Function FindWindowByClass Lib "coredll.dll" Alias "FindWindow" (ByVal lpClassName As String, ByVal zero As IntPtr) As IntPtr
    Private Declare Auto Function FindWindowByCaption Lib "coredll.dll" Alias "FindWindow" (ByVal zero As IntPtr, ByVal lpWindowName As String) As IntPtr
    Private Declare Auto Function ShowWindow Lib "coredll.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As ShowWindowCommands) As Boolean
    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="EnableWindow")> _
    Private Shared Function EnableWindow(ByVal hWnd As IntPtr, ByVal bEnable As Boolean) As Boolean
    End Function
    Private Const SWP_HIDEWINDOW As Integer = &H80
    Private Const SWP_SHOWWINDOW As Integer = &H40

    ''' <summary>
    ''' These are the nCmdShow codes that ShowWindow takes. Maximize and ShowMaximized share the
    ''' value 3.
    ''' </summary>
    Public Enum ShowWindowCommands As Integer
        Hide = 0
        Normal = 1
        ShowMinimized = 2
        Maximize = 3
        ShowMaximized = 3
        ShowNoActivate = 4
        Show = 5
        Minimize = 6
        ShowMinNoActive = 7
        ShowNA = 8
        Restore = 9
        ShowDefault = 10
        ForceMinimize = 11
    End Enum

    Public Shared Sub Main()
        ' The message loop runs until this default-instance form closes.
        Application.Run(startup)
    End Sub

    Private Sub StartTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartTimer.Tick

        ' The timer is turned off first so that it fires only once, because the modal Login dialog
        ' keeps pumping messages.
        StartTimer.Enabled = False

        ReindexLabel.Visible = True
        ' label.refresh does not seem to work on CE, so do it this way
        Application.DoEvents()

        Using lg As New Login

            lg.Owner = Me
            ' The dialog shows the same version text as the splash.
            lg.version.Text = version.Text
            lg.ShowDialog()
            lg.Close()
            lg.Dispose()
        End Using

        ReindexLabel.Visible = False
        Application.DoEvents()

        ' Closing raises startup_Closing, which restores the taskbar before the application exits.
        Me.Close()
        Application.Exit()
    End Sub
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        StartTimer.Enabled = False

        ReindexLabel.Visible = True
        ' label.refresh does not seem to work on CE, so do it this way
        Application.DoEvents()

        Using lg As New Login
            lg.Owner = Me
            lg.version.Text = version.Text
            lg.ShowDialog()
            lg.Close()
            lg.Dispose()
        End Using

        ReindexLabel.Visible = False
        Application.DoEvents()

        Me.Close()
        Application.Exit()

    End Sub
    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        StartTimer.Enabled = False

        ReindexLabel.Visible = True
        ' label.refresh does not seem to work on CE, so do it this way
        Application.DoEvents()

        Using lg As New Login
            lg.Owner = Me
            lg.version.Text = version.Text
            lg.ShowDialog()
            lg.Close()
            lg.Dispose()
        End Using

        ReindexLabel.Visible = False
        Application.DoEvents()

        Me.Close()
        Application.Exit()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Mid is 1-based, so this takes characters 8 through 12 and trims both ends. If the text
        ' is shorter than 8 characters, Mid gives an empty string.
        [Global].Settings.SetValue("currentVersion", LTrim(RTrim(Mid(version.Text, 8, 5))))
    End Sub

    Private Sub startup_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The taskbar is found by its class name.
        Dim hw As Integer = FindWindow("HHTaskbar", "")

        ' The taskbar is shown and enabled again, so it can be used once the application has
        ' exited.
        ShowWindow(hw, ShowWindowCommands.Show)
        EnableWindow(hw, True)

    End Sub

End Class
