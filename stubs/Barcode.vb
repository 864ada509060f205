' Stand-in for the handheld's barcode scanner library (namespace Symbol.Barcode, and the designer's
' root-level Barcode.Barcode component with its Barcode.* enums).
' Here it holds the settings the forms' designers write (they drive no hardware) and turns each
' line of the program's standard input into one scan: OnRead is raised on the UI thread, with a
' ReaderData whose Text is the line, on the Barcode most recently enabled (EnableScanner = True)
' that is still enabled. Lines that arrive while no Barcode is enabled are dropped, as a scan with
' the reader off would be. The stdin reader thread starts when the first Barcode is enabled.

Imports System.ComponentModel
Imports System.Threading

Namespace Symbol.Barcode

    ''' <summary>The scanner component.</summary>
    Public Class Barcode
        Inherits Component

        Public Event OnRead(sender As Object, readerData As ReaderData)

        Public Property BufferSize As Integer
        Public Property DeviceName As String
        Public Property Reader As New Reader()
        Public Property DecoderParameters As New DecoderSettings()
        Public Property ReaderParameters As New ReaderSettings()
        Public Property ScanParameters As New ScanSettings()

        Private _readerData As New ReaderData("")
        ''' <summary>The data of the last scan (empty text before the first).</summary>
        Public ReadOnly Property ReaderData As ReaderData
            Get
                Return _readerData
            End Get
        End Property

        Private _enabled As Boolean
        ' Where OnRead is raised: a control of the (UI) thread that enabled the scanner. Mono's
        ' SynchronizationContext posts to the first UI thread of the process, not to this one.
        Private _invoker As Control
        <ThreadStatic> Private Shared _threadInvoker As Control

        Public Property EnableScanner As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                SyncLock Gate
                    _enabled = value
                    EnabledList.Remove(Me)
                    If value Then
                        If _threadInvoker Is Nothing Then
                            _threadInvoker = New Control()
                            _threadInvoker.CreateControl()
                        End If
                        _invoker = _threadInvoker
                        EnabledList.Add(Me)
                        StartStdinReader()
                    End If
                End SyncLock
            End Set
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then EnableScanner = False
            MyBase.Dispose(disposing)
        End Sub

        ' ---- the scan source shared by all Barcodes ----

        Private Shared ReadOnly Gate As New Object()
        ' Enabled Barcodes, oldest first; the last one receives the scans.
        Private Shared ReadOnly EnabledList As New List(Of Barcode)()
        Private Shared _stdinThread As Thread

        ''' <summary>
        ''' One scan of <paramref name="text"/>: delivered, on the UI thread, to the Barcode most
        ''' recently enabled that is still enabled when it runs. Callable from any thread; the stdin
        ''' reader calls it for each line. Tests may call it directly.
        ''' </summary>
        Public Shared Sub Scan(text As String)
            Dim target As Barcode = Current()
            If target Is Nothing Then Return
            Dim callback As SendOrPostCallback = AddressOf Deliver
            target._invoker.BeginInvoke(callback, New Object() {text})
        End Sub

        Private Shared Function Current() As Barcode
            SyncLock Gate
                If EnabledList.Count = 0 Then Return Nothing
                Return EnabledList(EnabledList.Count - 1)
            End SyncLock
        End Function

        ' Runs on the UI thread: the target is chosen again here, as it may have changed since the
        ' line was read.
        Private Shared Sub Deliver(state As Object)
            Dim text As String = CStr(state)
            Dim target As Barcode = Current()
            If target Is Nothing Then Return
            target.RaiseOnRead(text)
        End Sub

        Private Sub RaiseOnRead(text As String)
            _readerData = New ReaderData(text)
            RaiseEvent OnRead(Me, _readerData)
        End Sub

        Private Shared Sub StartStdinReader()
            If _stdinThread IsNot Nothing Then Return
            _stdinThread = New Thread(AddressOf ReadStdin) With {.IsBackground = True, .Name = "Barcode stdin"}
            _stdinThread.Start()
        End Sub

        Private Shared Sub ReadStdin()
            Try
                Do
                    Dim line As String = Console.In.ReadLine()
                    If line Is Nothing Then Return
                    Scan(line)
                Loop
            Catch ex As Exception
                ' stdin unreadable or closed: no more scans.
            End Try
        End Sub
    End Class

    ''' <summary>The data of one scan.</summary>
    Public Class ReaderData
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public ReadOnly Property Text As String
        ''' <summary>The symbology; a line from stdin carries none.</summary>
        Public ReadOnly Property Type As SymbologyType = SymbologyType.Unknown
    End Class

    Public Enum SymbologyType
        Unknown = 0
    End Enum

    ''' <summary>The scan engine. Enable and SetParameters have nothing to drive here.</summary>
    Public Class Reader
        Public ReadOnly Property Actions As New ReaderActions()
        Public ReadOnly Property Decoders As New ReaderDecoders()
    End Class

    Public Class ReaderActions
        Public Sub Enable()
        End Sub
        Public Sub SetParameters()
        End Sub
    End Class

    Public Class ReaderDecoders
        Public ReadOnly Property I2OF5 As New LengthLimits()
    End Class

    Public Class LengthLimits
        Public Property MinimumLength As Integer
        Public Property MaximumLength As Integer
    End Class

    ' Holders of the nested enums the designers name (Symbol.Barcode.UPC.Preambles, ...).
    Public NotInheritable Class UPC
        Public Enum Preambles
            None = 0
            Disabled = 0
            SystemChar = 1
            SystemCharacter = 1
        End Enum
    End Class

    Public NotInheritable Class MSI
        Public Enum CheckDigitCounts
            One = 0
            OneDigit = 0
        End Enum
        Public Enum CheckDigitSchemes
            Mod10 = 0
            Mod10Mod11 = 1
            Mod11_Mod10 = 2
            MOD_11_10 = 2
            Disabled = 3
        End Enum
    End Class

    Public NotInheritable Class I2OF5
        Public Enum CheckDigitSchemes
            None = 0
            NoCheckDigit = 0
        End Enum
    End Class

    ' ---- settings written by the designers; stored only ----

    Public Class DecoderSettings
        Public Property CODABAR As Global.Barcode.DisabledEnabled
        Public Property CODE128 As Global.Barcode.DisabledEnabled
        Public Property CODE39 As Global.Barcode.DisabledEnabled
        Public Property CODE93 As Global.Barcode.DisabledEnabled
        Public Property D2OF5 As Global.Barcode.DisabledEnabled
        Public Property EAN13 As Global.Barcode.DisabledEnabled
        Public Property EAN8 As Global.Barcode.DisabledEnabled
        Public Property I2OF5 As Global.Barcode.DisabledEnabled
        Public Property KOREAN_3OF5 As Global.Barcode.DisabledEnabled
        Public Property MSI As Global.Barcode.DisabledEnabled
        Public Property UPCA As Global.Barcode.DisabledEnabled
        Public Property UPCE0 As Global.Barcode.DisabledEnabled
        Public ReadOnly Property CODABARParams As New CodabarSettings()
        Public ReadOnly Property CODE128Params As New Code128Settings()
        Public ReadOnly Property CODE39Params As New Code39Settings()
        Public ReadOnly Property CODE93Params As New RedundancySetting()
        Public ReadOnly Property D2OF5Params As New RedundancySetting()
        Public ReadOnly Property EAN8Params As New Ean8Settings()
        Public ReadOnly Property I2OF5Params As New I2of5Settings()
        Public ReadOnly Property MSIParams As New MsiSettings()
        Public ReadOnly Property UPCAParams As New UpcSettings()
        Public ReadOnly Property UPCE0Params As New UpcSettings()
    End Class

    Public Class RedundancySetting
        Public Property Redundancy As Boolean
    End Class

    Public Class CodabarSettings
        Inherits RedundancySetting
        Public Property ClsiEditing As Boolean
        Public Property NotisEditing As Boolean
    End Class

    Public Class Code128Settings
        Inherits RedundancySetting
        Public Property EAN128 As Boolean
        Public Property ISBT128 As Boolean
        Public Property Other128 As Boolean
    End Class

    Public Class Code39Settings
        Inherits RedundancySetting
        Public Property Code32Prefix As Boolean
        Public Property Concatenation As Boolean
        Public Property ConvertToCode32 As Boolean
        Public Property FullAscii As Boolean
        Public Property ReportCheckDigit As Boolean
        Public Property VerifyCheckDigit As Boolean
    End Class

    Public Class Ean8Settings
        Public Property ConvertToEAN13 As Boolean
    End Class

    Public Class I2of5Settings
        Inherits RedundancySetting
        Public Property ConvertToEAN13 As Boolean
        Public Property ReportCheckDigit As Boolean
        Public Property CheckDigitScheme As Global.Symbol.Barcode.I2OF5.CheckDigitSchemes
    End Class

    Public Class MsiSettings
        Inherits RedundancySetting
        Public Property ReportCheckDigit As Boolean
        Public Property CheckDigitCount As Global.Symbol.Barcode.MSI.CheckDigitCounts
        Public Property CheckDigitScheme As Global.Symbol.Barcode.MSI.CheckDigitSchemes
    End Class

    Public Class UpcSettings
        Public Property Preamble As Global.Symbol.Barcode.UPC.Preambles
        Public Property ReportCheckDigit As Boolean
        Public Property ConvertToUPCA As Boolean
    End Class

    Public Class ReaderSettings
        Public ReadOnly Property ReaderSpecific As New ReaderSpecificSettings()
    End Class

    Public Class ReaderSpecificSettings
        Public ReadOnly Property ContactSpecific As New ContactSettings()
        Public ReadOnly Property ImagerSpecific As New ImagerSettings()
        Public ReadOnly Property LaserSpecific As New LaserSettings()
    End Class

    Public Class ContactSettings
        Public Property InitialScanTime As Integer
        Public Property PulseDelay As Integer
        Public Property QuietZoneRatio As Integer
    End Class

    Public Class ImagerSettings
        Public Property AimDuration As Integer
        Public Property BeamTimer As Integer
        Public Property ImageCaptureTimeout As Integer
        Public Property ImageCompressionTimeout As Integer
        Public Property PointerTimer As Integer
        Public Property VFFeedbackTime As Integer
        Public Property AimMode As Global.Barcode.AIM_MODE
        Public Property AimType As Global.Barcode.AIM_TYPE
        Public Property DPMMode As Global.Barcode.DPM_MODE
        Public Property FocusMode As Global.Barcode.FOCUS_MODE
        Public Property FocusPosition As Global.Barcode.FOCUS_POSITION
        Public Property IlluminationMode As Global.Barcode.ILLUMINATION_MODE
        Public Property Inverse1DMode As Global.Barcode.INVERSE1D_MODE
        Public Property LinearSecurityLevel As Global.Barcode.LINEAR_SECURITY_LEVEL
        Public Property PicklistModeEx As Global.Barcode.PICKLIST_MODE
        Public Property VFFeedback As Global.Barcode.VIEWFINDER_FEEDBACK
        Public Property VFMode As Global.Barcode.VIEWFINDER_MODE
        Public Property PicklistMode As Global.Barcode.DisabledEnabled
        Public Property PoorQuality1DMode As Global.Barcode.DisabledEnabled
        Public ReadOnly Property VFPosition As New ViewfinderPosition()
    End Class

    Public Class ViewfinderPosition
        Public Property Bottom As Integer
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
    End Class

    Public Class LaserSettings
        Public Property AimDuration As Integer
        Public Property BeamTimer As Integer
        Public Property PointerTimer As Integer
        Public Property RasterHeight As Integer
        Public Property AimMode As Global.Barcode.AIM_MODE
        Public Property AimType As Global.Barcode.AIM_TYPE
        Public Property DBPMode As Global.Barcode.DBP_MODE
        Public Property LinearSecurityLevel As Global.Barcode.LINEAR_SECURITY_LEVEL
        Public Property RasterMode As Global.Barcode.RASTER_MODE
        Public Property BidirRedundancy As Global.Barcode.DisabledEnabled
        Public Property ControlScanLed As Global.Barcode.DisabledEnabled
        Public Property KlasseEinsEnable As Global.Barcode.DisabledEnabled
        Public Property NarrowBeam As Global.Barcode.DisabledEnabled
        Public Property ScanLedLogicLevel As Global.Barcode.DisabledEnabled
    End Class

    Public Class ScanSettings
        Public Property BeepFrequency As Integer
        Public Property BeepTime As Integer
        Public Property LedTime As Integer
        Public Property WaveFile As String
        Public Property CodeIdType As Global.Barcode.CodeIdTypes
        Public Property ScanType As Global.Barcode.ScanTypes
    End Class

End Namespace

' The designers write Barcode.Barcode and Barcode.<enum> with no Imports: this root namespace
' supplies those names (see inventory/external.md 2a).
Namespace Barcode

    Public Class Barcode
        Inherits Global.Symbol.Barcode.Barcode
    End Class

    Public Enum DisabledEnabled
        Disabled = 0
        Enabled = 1
        [Default] = 2
        NotApplicable = 3
        InvalidValue = 4
        Unchanged = 5
    End Enum

    ' The reader-specific modes below are only stored; 255 is what the designers write.
    Public Enum AIM_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum AIM_TYPE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum DPM_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum FOCUS_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum FOCUS_POSITION
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum ILLUMINATION_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum INVERSE1D_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum LINEAR_SECURITY_LEVEL
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum PICKLIST_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum VIEWFINDER_FEEDBACK
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum VIEWFINDER_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum DBP_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum
    Public Enum RASTER_MODE
        Unknown = 0
        UNAVAILABLE = 255
    End Enum

    Public Enum CodeIdTypes
        None = 0
    End Enum

    Public Enum ScanTypes
        Foreground = 0
        None = 1
    End Enum

End Namespace
