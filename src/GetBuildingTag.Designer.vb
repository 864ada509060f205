<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetBuildingTag
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Barcode_Login As Barcode.Barcode
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Barcode_Login = New Barcode.Barcode
        Me.CancelButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.CurrentBldg = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'Barcode_Login
        '
        Me.Barcode_Login.BufferSize = 7905
        Me.Barcode_Login.DecoderParameters.CODABAR = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.CODABARParams.ClsiEditing = False
        Me.Barcode_Login.DecoderParameters.CODABARParams.NotisEditing = False
        Me.Barcode_Login.DecoderParameters.CODABARParams.Redundancy = True
        Me.Barcode_Login.DecoderParameters.CODE128 = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.CODE128Params.EAN128 = True
        Me.Barcode_Login.DecoderParameters.CODE128Params.ISBT128 = True
        Me.Barcode_Login.DecoderParameters.CODE128Params.Other128 = True
        Me.Barcode_Login.DecoderParameters.CODE128Params.Redundancy = False
        Me.Barcode_Login.DecoderParameters.CODE39 = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.CODE39Params.Code32Prefix = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.Concatenation = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.ConvertToCode32 = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.FullAscii = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.Redundancy = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.VerifyCheckDigit = False
        Me.Barcode_Login.DecoderParameters.CODE93 = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.CODE93Params.Redundancy = False
        Me.Barcode_Login.DecoderParameters.D2OF5 = CType(0, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.D2OF5Params.Redundancy = True
        Me.Barcode_Login.DecoderParameters.EAN13 = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.EAN8 = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.EAN8Params.ConvertToEAN13 = False
        Me.Barcode_Login.DecoderParameters.I2OF5 = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.I2OF5Params.CheckDigitScheme = CType(0, Symbol.Barcode.I2OF5.CheckDigitSchemes)
        Me.Barcode_Login.DecoderParameters.I2OF5Params.ConvertToEAN13 = False
        Me.Barcode_Login.DecoderParameters.I2OF5Params.Redundancy = True
        Me.Barcode_Login.DecoderParameters.I2OF5Params.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.KOREAN_3OF5 = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.MSI = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.MSIParams.CheckDigitCount = CType(0, Symbol.Barcode.MSI.CheckDigitCounts)
        Me.Barcode_Login.DecoderParameters.MSIParams.CheckDigitScheme = CType(0, Symbol.Barcode.MSI.CheckDigitSchemes)
        Me.Barcode_Login.DecoderParameters.MSIParams.Redundancy = True
        Me.Barcode_Login.DecoderParameters.MSIParams.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.UPCA = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.UPCAParams.Preamble = CType(1, Symbol.Barcode.UPC.Preambles)
        Me.Barcode_Login.DecoderParameters.UPCAParams.ReportCheckDigit = True
        Me.Barcode_Login.DecoderParameters.UPCE0 = CType(1, Barcode.DisabledEnabled)
        Me.Barcode_Login.DecoderParameters.UPCE0Params.ConvertToUPCA = False
        Me.Barcode_Login.DecoderParameters.UPCE0Params.Preamble = CType(0, Symbol.Barcode.UPC.Preambles)
        Me.Barcode_Login.DecoderParameters.UPCE0Params.ReportCheckDigit = False
        Me.Barcode_Login.DeviceName = Nothing
        Me.Barcode_Login.EnableScanner = False
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ContactSpecific.InitialScanTime = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ContactSpecific.PulseDelay = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ContactSpecific.QuietZoneRatio = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.AimDuration = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.AimMode = CType(255, Barcode.AIM_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.AimType = CType(255, Barcode.AIM_TYPE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.BeamTimer = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.DPMMode = CType(255, Barcode.DPM_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.FocusMode = CType(255, Barcode.FOCUS_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.FocusPosition = CType(255, Barcode.FOCUS_POSITION)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.IlluminationMode = CType(255, Barcode.ILLUMINATION_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.ImageCaptureTimeout = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.ImageCompressionTimeout = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.Inverse1DMode = CType(255, Barcode.INVERSE1D_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.LinearSecurityLevel = CType(255, Barcode.LINEAR_SECURITY_LEVEL)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PicklistMode = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PicklistModeEx = CType(255, Barcode.PICKLIST_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PointerTimer = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PoorQuality1DMode = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.VFFeedback = CType(255, Barcode.VIEWFINDER_FEEDBACK)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.VFFeedbackTime = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.VFMode = CType(255, Barcode.VIEWFINDER_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.VFPosition.Bottom = 0
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.VFPosition.Left = 0
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.VFPosition.Right = 0
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.VFPosition.Top = 0
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.AimDuration = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.AimMode = CType(255, Barcode.AIM_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.AimType = CType(255, Barcode.AIM_TYPE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.BeamTimer = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.BidirRedundancy = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.ControlScanLed = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.DBPMode = CType(255, Barcode.DBP_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.KlasseEinsEnable = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.LinearSecurityLevel = CType(255, Barcode.LINEAR_SECURITY_LEVEL)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.NarrowBeam = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.PointerTimer = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.RasterHeight = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.RasterMode = CType(255, Barcode.RASTER_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.ScanLedLogicLevel = CType(2, Barcode.DisabledEnabled)
        Me.Barcode_Login.ScanParameters.BeepFrequency = 2670
        Me.Barcode_Login.ScanParameters.BeepTime = 200
        Me.Barcode_Login.ScanParameters.CodeIdType = CType(0, Barcode.CodeIdTypes)
        Me.Barcode_Login.ScanParameters.LedTime = 3000
        Me.Barcode_Login.ScanParameters.ScanType = CType(0, Barcode.ScanTypes)
        Me.Barcode_Login.ScanParameters.WaveFile = ""
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(21, 238)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(203, 42)
        Me.CancelButton.TabIndex = 0
        Me.CancelButton.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(34, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(169, 119)
        Me.Label1.Text = "Scan tag to update or link new tag to building"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CurrentBldg
        '
        Me.CurrentBldg.BackColor = System.Drawing.Color.Wheat
        Me.CurrentBldg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentBldg.Location = New System.Drawing.Point(3, 3)
        Me.CurrentBldg.Name = "CurrentBldg"
        Me.CurrentBldg.ReadOnly = True
        Me.CurrentBldg.Size = New System.Drawing.Size(234, 21)
        Me.CurrentBldg.TabIndex = 93
        Me.CurrentBldg.TabStop = False
        '
        'GetBuildingTag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.ControlBox = False
        Me.Controls.Add(Me.CurrentBldg)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CancelButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimizeBox = False
        Me.Name = "GetBuildingTag"
        Me.Text = "Get Building Tag"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CurrentBldg As System.Windows.Forms.TextBox
#End Region
End Class
