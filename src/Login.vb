' Declares the login form's controls, the native Windows CE functions it calls from coredll, and
' the fields that hold SFTP transfer state, queue counts and a tick counter. The constructor must
' run InitializeComponent before any control is used. Dispose releases the component container and
' then the base form. The window functions and power functions are reached through platform
' invoke, so their argument types must match the native signatures.
Imports System.Data.SqlServerCe
Imports System.Runtime.InteropServices
Imports System.Threading
Imports RennoLor.Classes
Imports RennoLor.NorneLor
Imports RennoLor.FileUpDown
Imports HandHeldProducts.Embedded.Signature
Imports HandHeldProducts.Embedded.Signature.Token
Imports Microsoft.WindowsCE.Forms
Imports Rebex.Net
Imports Symbol.Audio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Login
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so handlers in this class can attach with Handles clauses. Each field
    ''' stays Nothing until InitializeComponent assigns it from the constructor.
    ''' </summary>
    Friend WithEvents username As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents LoginButton As System.Windows.Forms.Button
    Friend WithEvents ReadOnlyField As System.Windows.Forms.CheckBox
    Friend WithEvents version As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ItemsInQueue As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents waitingForDownloadLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateButton As System.Windows.Forms.Button
    Friend WithEvents SetupButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Because this is a Windows Forms timer, its Tick event runs on the UI thread, so handlers can
    ''' touch the controls directly.
    ''' </summary>
    Friend WithEvents QueueCheckTimer As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CurrentBLDG As System.Windows.Forms.TextBox
    Friend WithEvents BUILDINGNAME As System.Windows.Forms.TextBox
    Friend WithEvents ActiveBLDGList As System.Windows.Forms.TextBox
    Friend WithEvents DTG As System.Windows.Forms.Label
    Friend WithEvents UploadButton As System.Windows.Forms.Button
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents ShowCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ReindexLabel As System.Windows.Forms.Label
    Friend WithEvents InspectionType As System.Windows.Forms.ComboBox

    Dim noLoginSignature As Boolean = False
    Dim MyAudioController As Symbol.Audio.Controller = Nothing
    Private Const POWER_STATE_RESET As Integer = &H800000
    ''' <summary>
    ''' Public, so code outside this form can also call the native beep.
    ''' </summary>
    Public Declare Function MessageBeep Lib "coredll" (ByVal uType As Int32) As Boolean
    Private Const SWP_HIDEWINDOW As Int32 = &H80
    Private Const SWP_SHOWWINDOW As Int32 = &H40
    Private Declare Function AllKeys Lib "coredll.dll" (ByVal bAllKeys As Boolean) As Boolean
    ''' <summary>
    ''' Keeps the text "Not Found" until other code stores a real serial number.
    ''' </summary>
    Dim terminalSN As String = "Not Found"
    ''' <summary>
    ''' Starts at zero, so the first queue count read is compared against an empty queue.
    ''' </summary>
    Dim lastQueue As Integer = 0

    ''' <summary>
    ''' This declaration and the next two all bind the same native FindWindow entry point. The
    ''' overloads let a caller pass IntPtr.Zero for whichever argument it does not use. SetLastError
    ''' lets Marshal.GetLastWin32Error report why a lookup returned a zero handle.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function

    <DllImport("coredll.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function FindWindowByClass(ByVal lpClassName As String, ByVal zero As IntPtr) As IntPtr
    End Function

    <DllImport("coredll.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Private Shared Function FindWindowByCaption(ByVal zero As IntPtr, ByVal lpWindowName As String) As IntPtr
    End Function

    <DllImport("coredll.dll", EntryPoint:="ShowWindow", CharSet:=CharSet.Auto, SetLastError:=True)> Private Shared Function ShowWindow(ByVal hwnd As IntPtr, ByVal nCmdShow As ShowWindowCommands) As Boolean
    End Function
    ''' <summary>
    ''' Unlike the FindWindow declarations, this one does not set SetLastError, so no native error
    ''' code is kept after a call.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="EnableWindow")> Private Shared Function EnableWindow(ByVal hWnd As IntPtr, ByVal bEnable As Boolean) As Boolean
    End Function

    ''' <summary>
    ''' The power state name is marshalled as a character array, not as a String.
    ''' </summary>
    <DllImport("coredll.dll", EntryPoint:="SetSystemPowerState")> _
    Public Shared Function SetSystemPowerState(ByVal psState As Char(), ByVal StateFlags As Integer, ByVal Options As Integer) As Integer
    End Function
    Private _ftp As Sftp = Nothing
    Private _state As SftpState = CType(3, SftpState)
    Private _ready As Boolean = False
    Private _bytesTransferred As Int64 = 0

    Private _log As String = ""

    Private _serverPath As String
    Private _fileRemote As String = Nothing
    Private _fileLocal As String = Nothing
    ''' <summary>
    ''' Uses -1 so that an unknown size is never mistaken for a real length, which is always zero or
    ''' more.
    ''' </summary>
    Private _fileSize As Long = -1
    Private WDTTickCount As Integer = 0

    ''' <summary>
    ''' InitializeComponent has to run first, because every WithEvents control field is empty until
    ''' it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing argument is True only on an explicit Dispose call. Managed components are
        ' released only then, while the base form's cleanup below runs in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
