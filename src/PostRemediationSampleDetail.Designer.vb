Partial Public Class PostRemediationSampleDetail
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SpaceUseLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DeviceLeadWaterDataSet = New RennoLor.DeviceLeadWaterDataSet()
        Me.iTag = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.BUILDINGNAME = New System.Windows.Forms.TextBox()
        Me.CurrentBLDG = New System.Windows.Forms.TextBox()
        Me.Address = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.AssetTag = New System.Windows.Forms.TextBox()
        Me.BackButton = New System.Windows.Forms.Button()
        Me.Version = New System.Windows.Forms.Label()
        Me.SpaceUseLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.SpaceUseLookupTableAdapter()
        Me.OutletLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DeviceLeadWaterDataSet1 = New RennoLor.DeviceLeadWaterDataSet()
        Me.OutletLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.OutletLookupTableAdapter()
        Me.UserName = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.OldCatID = New System.Windows.Forms.TextBox()
        Me.l1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.fixtureRef = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.InputPanel = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.Barcode_Login = New Barcode.Barcode()
        Me.spaceCode = New System.Windows.Forms.TextBox()
        Me.NewRecord = New System.Windows.Forms.TextBox()
        Me.DoesNotExist = New System.Windows.Forms.CheckBox()
        Me.Decommissioned = New System.Windows.Forms.CheckBox()
        Me.OutofOrder = New System.Windows.Forms.CheckBox()
        Me.SampleInitial = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Sample30Second = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ClearInitalButton = New System.Windows.Forms.Button()
        Me.Clear30SecondButton = New System.Windows.Forms.Button()
        Me.CollectTypeListBox = New System.Windows.Forms.ListBox()
        Me.nextSampleNumber = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SampleNumberInitial = New System.Windows.Forms.TextBox()
        Me.SampleNumber30Second = New System.Windows.Forms.TextBox()
        Me.ManualInitialButton = New System.Windows.Forms.Button()
        Me.Manual30SecondButton = New System.Windows.Forms.Button()
        Me.scanNextTagRadioButton = New System.Windows.Forms.RadioButton()
        Me.Scan30SecondRadioButton = New System.Windows.Forms.RadioButton()
        Me.NextTag = New System.Windows.Forms.TextBox()
        Me.NextTagLabel = New System.Windows.Forms.Label()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ViewDetailButton = New System.Windows.Forms.Button()
        Me.InaccessibleReason = New System.Windows.Forms.ComboBox()
        Me.Inaccessible = New System.Windows.Forms.CheckBox()
        Me.OOOReason = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.InspectionType = New System.Windows.Forms.TextBox()
        CType(Me.SpaceUseLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OutletLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeviceLeadWaterDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SpaceUseLookupBindingSource
        '
        Me.SpaceUseLookupBindingSource.DataMember = "SpaceUseLookup"
        Me.SpaceUseLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'DeviceLeadWaterDataSet
        '
        Me.DeviceLeadWaterDataSet.DataSetName = "DeviceLeadWaterDataSet"
        Me.DeviceLeadWaterDataSet.Prefix = ""
        Me.DeviceLeadWaterDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'iTag
        '
        Me.iTag.BackColor = System.Drawing.Color.WhiteSmoke
        Me.iTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.iTag.Location = New System.Drawing.Point(36, 57)
        Me.iTag.Multiline = True
        Me.iTag.Name = "iTag"
        Me.iTag.ReadOnly = True
        Me.iTag.Size = New System.Drawing.Size(204, 22)
        Me.iTag.TabIndex = 183
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(-9, 63)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.Text = "CatID"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(-9, 107)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 16)
        Me.Label8.Text = "Tag"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BUILDINGNAME
        '
        Me.BUILDINGNAME.BackColor = System.Drawing.Color.Wheat
        Me.BUILDINGNAME.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BUILDINGNAME.Location = New System.Drawing.Point(115, 15)
        Me.BUILDINGNAME.Name = "BUILDINGNAME"
        Me.BUILDINGNAME.ReadOnly = True
        Me.BUILDINGNAME.Size = New System.Drawing.Size(125, 21)
        Me.BUILDINGNAME.TabIndex = 179
        Me.BUILDINGNAME.TabStop = False
        '
        'CurrentBLDG
        '
        Me.CurrentBLDG.BackColor = System.Drawing.Color.Wheat
        Me.CurrentBLDG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentBLDG.Location = New System.Drawing.Point(36, 15)
        Me.CurrentBLDG.Name = "CurrentBLDG"
        Me.CurrentBLDG.ReadOnly = True
        Me.CurrentBLDG.Size = New System.Drawing.Size(43, 21)
        Me.CurrentBLDG.TabIndex = 178
        Me.CurrentBLDG.TabStop = False
        '
        'Address
        '
        Me.Address.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Address.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Address.ForeColor = System.Drawing.Color.Black
        Me.Address.Location = New System.Drawing.Point(72, 21)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(44, 15)
        Me.Address.Text = "Name"
        Me.Address.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(3, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 15)
        Me.Label6.Text = "BOE#"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AssetTag
        '
        Me.AssetTag.BackColor = System.Drawing.Color.WhiteSmoke
        Me.AssetTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AssetTag.Location = New System.Drawing.Point(36, 101)
        Me.AssetTag.Multiline = True
        Me.AssetTag.Name = "AssetTag"
        Me.AssetTag.ReadOnly = True
        Me.AssetTag.Size = New System.Drawing.Size(105, 22)
        Me.AssetTag.TabIndex = 196
        '
        'BackButton
        '
        Me.BackButton.Location = New System.Drawing.Point(120, 287)
        Me.BackButton.Name = "BackButton"
        Me.BackButton.Size = New System.Drawing.Size(120, 26)
        Me.BackButton.TabIndex = 218
        Me.BackButton.TabStop = False
        Me.BackButton.Text = "Back"
        '
        'Version
        '
        Me.Version.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Version.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Version.ForeColor = System.Drawing.Color.Black
        Me.Version.Location = New System.Drawing.Point(3, 310)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(237, 10)
        Me.Version.Text = "BOE#"
        Me.Version.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'SpaceUseLookupTableAdapter
        '
        Me.SpaceUseLookupTableAdapter.ClearBeforeFill = True
        '
        'OutletLookupBindingSource
        '
        Me.OutletLookupBindingSource.DataMember = "OutletLookup"
        Me.OutletLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet1
        '
        'DeviceLeadWaterDataSet1
        '
        Me.DeviceLeadWaterDataSet1.DataSetName = "DeviceLeadWaterDataSet"
        Me.DeviceLeadWaterDataSet1.Prefix = ""
        Me.DeviceLeadWaterDataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'OutletLookupTableAdapter
        '
        Me.OutletLookupTableAdapter.ClearBeforeFill = True
        '
        'UserName
        '
        Me.UserName.BackColor = System.Drawing.Color.Wheat
        Me.UserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UserName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.UserName.Location = New System.Drawing.Point(179, 0)
        Me.UserName.Multiline = True
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        Me.UserName.Size = New System.Drawing.Size(61, 15)
        Me.UserName.TabIndex = 228
        Me.UserName.TabStop = False
        Me.UserName.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(140, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 15)
        Me.Label11.Text = "User"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label11.Visible = False
        '
        'OldCatID
        '
        Me.OldCatID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.OldCatID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.OldCatID.Location = New System.Drawing.Point(36, 79)
        Me.OldCatID.Multiline = True
        Me.OldCatID.Name = "OldCatID"
        Me.OldCatID.ReadOnly = True
        Me.OldCatID.Size = New System.Drawing.Size(204, 22)
        Me.OldCatID.TabIndex = 244
        '
        'l1
        '
        Me.l1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.l1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.l1.ForeColor = System.Drawing.Color.Black
        Me.l1.Location = New System.Drawing.Point(-9, 80)
        Me.l1.Name = "l1"
        Me.l1.Size = New System.Drawing.Size(45, 10)
        Me.l1.Text = "Old"
        Me.l1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(-9, 90)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 10)
        Me.Label12.Text = "CatID"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fixtureRef
        '
        Me.fixtureRef.BackColor = System.Drawing.Color.Wheat
        Me.fixtureRef.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fixtureRef.Location = New System.Drawing.Point(115, 36)
        Me.fixtureRef.Name = "fixtureRef"
        Me.fixtureRef.ReadOnly = True
        Me.fixtureRef.Size = New System.Drawing.Size(125, 21)
        Me.fixtureRef.TabIndex = 251
        Me.fixtureRef.TabStop = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(57, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 21)
        Me.Label14.Text = "FixtureRef"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Barcode_Login
        '
        Me.Barcode_Login.BufferSize = 7905
        Me.Barcode_Login.DecoderParameters.CODABAR = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.CODABARParams.ClsiEditing = False
        Me.Barcode_Login.DecoderParameters.CODABARParams.NotisEditing = False
        Me.Barcode_Login.DecoderParameters.CODABARParams.Redundancy = True
        Me.Barcode_Login.DecoderParameters.CODE128 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.CODE128Params.EAN128 = True
        Me.Barcode_Login.DecoderParameters.CODE128Params.ISBT128 = True
        Me.Barcode_Login.DecoderParameters.CODE128Params.Other128 = True
        Me.Barcode_Login.DecoderParameters.CODE128Params.Redundancy = False
        Me.Barcode_Login.DecoderParameters.CODE39 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.CODE39Params.Code32Prefix = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.Concatenation = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.ConvertToCode32 = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.FullAscii = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.Redundancy = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.CODE39Params.VerifyCheckDigit = False
        Me.Barcode_Login.DecoderParameters.CODE93 = Barcode.DisabledEnabled.Default
        Me.Barcode_Login.DecoderParameters.CODE93Params.Redundancy = False
        Me.Barcode_Login.DecoderParameters.D2OF5 = Barcode.DisabledEnabled.Disabled
        Me.Barcode_Login.DecoderParameters.D2OF5Params.Redundancy = True
        Me.Barcode_Login.DecoderParameters.EAN13 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.EAN8 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.EAN8Params.ConvertToEAN13 = False
        Me.Barcode_Login.DecoderParameters.I2OF5 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.I2OF5Params.CheckDigitScheme = CType(0, Symbol.Barcode.I2OF5.CheckDigitSchemes)
        Me.Barcode_Login.DecoderParameters.I2OF5Params.ConvertToEAN13 = False
        Me.Barcode_Login.DecoderParameters.I2OF5Params.Redundancy = True
        Me.Barcode_Login.DecoderParameters.I2OF5Params.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.KOREAN_3OF5 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.MSI = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.MSIParams.CheckDigitCount = CType(0, Symbol.Barcode.MSI.CheckDigitCounts)
        Me.Barcode_Login.DecoderParameters.MSIParams.CheckDigitScheme = CType(0, Symbol.Barcode.MSI.CheckDigitSchemes)
        Me.Barcode_Login.DecoderParameters.MSIParams.Redundancy = True
        Me.Barcode_Login.DecoderParameters.MSIParams.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.UPCA = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.UPCAParams.Preamble = CType(1, Symbol.Barcode.UPC.Preambles)
        Me.Barcode_Login.DecoderParameters.UPCAParams.ReportCheckDigit = True
        Me.Barcode_Login.DecoderParameters.UPCE0 = Barcode.DisabledEnabled.Enabled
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
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PicklistMode = Barcode.DisabledEnabled.Default
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PicklistModeEx = CType(255, Barcode.PICKLIST_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PointerTimer = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.ImagerSpecific.PoorQuality1DMode = Barcode.DisabledEnabled.Default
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
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.BidirRedundancy = Barcode.DisabledEnabled.Default
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.ControlScanLed = Barcode.DisabledEnabled.Default
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.DBPMode = CType(255, Barcode.DBP_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.KlasseEinsEnable = Barcode.DisabledEnabled.Default
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.LinearSecurityLevel = CType(255, Barcode.LINEAR_SECURITY_LEVEL)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.NarrowBeam = Barcode.DisabledEnabled.Default
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.PointerTimer = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.RasterHeight = -1
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.RasterMode = CType(255, Barcode.RASTER_MODE)
        Me.Barcode_Login.ReaderParameters.ReaderSpecific.LaserSpecific.ScanLedLogicLevel = Barcode.DisabledEnabled.Default
        Me.Barcode_Login.ScanParameters.BeepFrequency = 2670
        Me.Barcode_Login.ScanParameters.BeepTime = 200
        Me.Barcode_Login.ScanParameters.CodeIdType = Barcode.CodeIdTypes.None
        Me.Barcode_Login.ScanParameters.LedTime = 3000
        Me.Barcode_Login.ScanParameters.ScanType = Barcode.ScanTypes.Foreground
        Me.Barcode_Login.ScanParameters.WaveFile = ""
        '
        'spaceCode
        '
        Me.spaceCode.BackColor = System.Drawing.Color.White
        Me.spaceCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.spaceCode.Location = New System.Drawing.Point(36, 38)
        Me.spaceCode.Multiline = True
        Me.spaceCode.Name = "spaceCode"
        Me.spaceCode.Size = New System.Drawing.Size(24, 22)
        Me.spaceCode.TabIndex = 271
        Me.spaceCode.Visible = False
        '
        'NewRecord
        '
        Me.NewRecord.BackColor = System.Drawing.Color.White
        Me.NewRecord.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.NewRecord.Location = New System.Drawing.Point(3, 0)
        Me.NewRecord.Multiline = True
        Me.NewRecord.Name = "NewRecord"
        Me.NewRecord.Size = New System.Drawing.Size(24, 22)
        Me.NewRecord.TabIndex = 291
        Me.NewRecord.Visible = False
        '
        'DoesNotExist
        '
        Me.DoesNotExist.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.DoesNotExist.Location = New System.Drawing.Point(0, 203)
        Me.DoesNotExist.Name = "DoesNotExist"
        Me.DoesNotExist.Size = New System.Drawing.Size(120, 15)
        Me.DoesNotExist.TabIndex = 311
        Me.DoesNotExist.Text = "Does-Not-Exist"
        '
        'Decommissioned
        '
        Me.Decommissioned.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Decommissioned.Location = New System.Drawing.Point(0, 218)
        Me.Decommissioned.Name = "Decommissioned"
        Me.Decommissioned.Size = New System.Drawing.Size(124, 15)
        Me.Decommissioned.TabIndex = 312
        Me.Decommissioned.Text = "Decommissioned"
        '
        'OutofOrder
        '
        Me.OutofOrder.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.OutofOrder.Location = New System.Drawing.Point(0, 233)
        Me.OutofOrder.Name = "OutofOrder"
        Me.OutofOrder.Size = New System.Drawing.Size(120, 15)
        Me.OutofOrder.TabIndex = 313
        Me.OutofOrder.Text = "Out-of-Order"
        '
        'SampleInitial
        '
        Me.SampleInitial.BackColor = System.Drawing.Color.White
        Me.SampleInitial.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SampleInitial.Location = New System.Drawing.Point(36, 145)
        Me.SampleInitial.Multiline = True
        Me.SampleInitial.Name = "SampleInitial"
        Me.SampleInitial.Size = New System.Drawing.Size(129, 22)
        Me.SampleInitial.TabIndex = 324
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightSalmon
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(2, 136)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 17)
        Me.Label1.Text = "Initial"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Sample30Second
        '
        Me.Sample30Second.BackColor = System.Drawing.Color.White
        Me.Sample30Second.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Sample30Second.Location = New System.Drawing.Point(36, 167)
        Me.Sample30Second.Multiline = True
        Me.Sample30Second.Name = "Sample30Second"
        Me.Sample30Second.Size = New System.Drawing.Size(129, 22)
        Me.Sample30Second.TabIndex = 327
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightSalmon
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(2, 171)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 16)
        Me.Label2.Text = "flush"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClearInitalButton
        '
        Me.ClearInitalButton.Location = New System.Drawing.Point(218, 145)
        Me.ClearInitalButton.Name = "ClearInitalButton"
        Me.ClearInitalButton.Size = New System.Drawing.Size(22, 22)
        Me.ClearInitalButton.TabIndex = 329
        Me.ClearInitalButton.TabStop = False
        Me.ClearInitalButton.Text = "X"
        '
        'Clear30SecondButton
        '
        Me.Clear30SecondButton.Location = New System.Drawing.Point(218, 167)
        Me.Clear30SecondButton.Name = "Clear30SecondButton"
        Me.Clear30SecondButton.Size = New System.Drawing.Size(22, 22)
        Me.Clear30SecondButton.TabIndex = 330
        Me.Clear30SecondButton.TabStop = False
        Me.Clear30SecondButton.Text = "X"
        '
        'CollectTypeListBox
        '
        Me.CollectTypeListBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CollectTypeListBox.Enabled = False
        Me.CollectTypeListBox.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.CollectTypeListBox.Items.Add("Collect Initial")
        Me.CollectTypeListBox.Items.Add("Collect 30 Second")
        Me.CollectTypeListBox.Items.Add("Samples Collected")
        Me.CollectTypeListBox.Location = New System.Drawing.Point(115, 190)
        Me.CollectTypeListBox.Name = "CollectTypeListBox"
        Me.CollectTypeListBox.Size = New System.Drawing.Size(126, 41)
        Me.CollectTypeListBox.TabIndex = 331
        Me.CollectTypeListBox.TabStop = False
        '
        'nextSampleNumber
        '
        Me.nextSampleNumber.BackColor = System.Drawing.Color.WhiteSmoke
        Me.nextSampleNumber.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.nextSampleNumber.Location = New System.Drawing.Point(65, 287)
        Me.nextSampleNumber.Multiline = True
        Me.nextSampleNumber.Name = "nextSampleNumber"
        Me.nextSampleNumber.ReadOnly = True
        Me.nextSampleNumber.Size = New System.Drawing.Size(49, 22)
        Me.nextSampleNumber.TabIndex = 343
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(6, 287)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 26)
        Me.Label3.Text = "Next Sample#"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SampleNumberInitial
        '
        Me.SampleNumberInitial.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SampleNumberInitial.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SampleNumberInitial.Location = New System.Drawing.Point(180, 145)
        Me.SampleNumberInitial.Multiline = True
        Me.SampleNumberInitial.Name = "SampleNumberInitial"
        Me.SampleNumberInitial.ReadOnly = True
        Me.SampleNumberInitial.Size = New System.Drawing.Size(38, 22)
        Me.SampleNumberInitial.TabIndex = 355
        '
        'SampleNumber30Second
        '
        Me.SampleNumber30Second.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SampleNumber30Second.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.SampleNumber30Second.Location = New System.Drawing.Point(180, 167)
        Me.SampleNumber30Second.Multiline = True
        Me.SampleNumber30Second.Name = "SampleNumber30Second"
        Me.SampleNumber30Second.ReadOnly = True
        Me.SampleNumber30Second.Size = New System.Drawing.Size(38, 22)
        Me.SampleNumber30Second.TabIndex = 356
        '
        'ManualInitialButton
        '
        Me.ManualInitialButton.Location = New System.Drawing.Point(165, 145)
        Me.ManualInitialButton.Name = "ManualInitialButton"
        Me.ManualInitialButton.Size = New System.Drawing.Size(15, 15)
        Me.ManualInitialButton.TabIndex = 374
        Me.ManualInitialButton.TabStop = False
        '
        'Manual30SecondButton
        '
        Me.Manual30SecondButton.Location = New System.Drawing.Point(165, 167)
        Me.Manual30SecondButton.Name = "Manual30SecondButton"
        Me.Manual30SecondButton.Size = New System.Drawing.Size(15, 15)
        Me.Manual30SecondButton.TabIndex = 375
        Me.Manual30SecondButton.TabStop = False
        '
        'scanNextTagRadioButton
        '
        Me.scanNextTagRadioButton.Checked = True
        Me.scanNextTagRadioButton.Location = New System.Drawing.Point(6, 267)
        Me.scanNextTagRadioButton.Name = "scanNextTagRadioButton"
        Me.scanNextTagRadioButton.Size = New System.Drawing.Size(108, 20)
        Me.scanNextTagRadioButton.TabIndex = 389
        Me.scanNextTagRadioButton.Text = "ScanNextTag"
        '
        'Scan30SecondRadioButton
        '
        Me.Scan30SecondRadioButton.Location = New System.Drawing.Point(115, 267)
        Me.Scan30SecondRadioButton.Name = "Scan30SecondRadioButton"
        Me.Scan30SecondRadioButton.Size = New System.Drawing.Size(108, 20)
        Me.Scan30SecondRadioButton.TabIndex = 390
        Me.Scan30SecondRadioButton.TabStop = False
        Me.Scan30SecondRadioButton.Text = "Scan30Second"
        '
        'NextTag
        '
        Me.NextTag.BackColor = System.Drawing.Color.WhiteSmoke
        Me.NextTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.NextTag.Location = New System.Drawing.Point(36, 123)
        Me.NextTag.Multiline = True
        Me.NextTag.Name = "NextTag"
        Me.NextTag.ReadOnly = True
        Me.NextTag.Size = New System.Drawing.Size(105, 22)
        Me.NextTag.TabIndex = 391
        '
        'NextTagLabel
        '
        Me.NextTagLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NextTagLabel.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.NextTagLabel.ForeColor = System.Drawing.Color.Black
        Me.NextTagLabel.Location = New System.Drawing.Point(5, 135)
        Me.NextTagLabel.Name = "NextTagLabel"
        Me.NextTagLabel.Size = New System.Drawing.Size(31, 13)
        Me.NextTagLabel.Text = "Tag"
        Me.NextTagLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(99, 287)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(141, 26)
        Me.SaveButton.TabIndex = 404
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "Save Status Change"
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(0, 287)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(99, 26)
        Me.CancelButton.TabIndex = 405
        Me.CancelButton.TabStop = False
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.Visible = False
        '
        'ViewDetailButton
        '
        Me.ViewDetailButton.BackColor = System.Drawing.Color.YellowGreen
        Me.ViewDetailButton.Location = New System.Drawing.Point(140, 101)
        Me.ViewDetailButton.Name = "ViewDetailButton"
        Me.ViewDetailButton.Size = New System.Drawing.Size(100, 44)
        Me.ViewDetailButton.TabIndex = 419
        Me.ViewDetailButton.TabStop = False
        Me.ViewDetailButton.Text = "Fixture Detail"
        '
        'InaccessibleReason
        '
        Me.InaccessibleReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.InaccessibleReason.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.InaccessibleReason.Items.Add("No Issue")
        Me.InaccessibleReason.Items.Add("No Water Key")
        Me.InaccessibleReason.Items.Add("No Room Key")
        Me.InaccessibleReason.Items.Add("No Tool to Cabinet Water Valve")
        Me.InaccessibleReason.Items.Add("Obstructed")
        Me.InaccessibleReason.Items.Add("Construction")
        Me.InaccessibleReason.Items.Add("TCU Not In Use")
        Me.InaccessibleReason.Location = New System.Drawing.Point(88, 248)
        Me.InaccessibleReason.Name = "InaccessibleReason"
        Me.InaccessibleReason.Size = New System.Drawing.Size(152, 19)
        Me.InaccessibleReason.TabIndex = 435
        '
        'Inaccessible
        '
        Me.Inaccessible.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Inaccessible.Location = New System.Drawing.Point(0, 248)
        Me.Inaccessible.Name = "Inaccessible"
        Me.Inaccessible.Size = New System.Drawing.Size(120, 15)
        Me.Inaccessible.TabIndex = 434
        Me.Inaccessible.Text = "Inaccessible"
        '
        'OOOReason
        '
        Me.OOOReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.OOOReason.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.OOOReason.Items.Add("No Issue")
        Me.OOOReason.Items.Add("No Water after valve T/O")
        Me.OOOReason.Items.Add("Handle missing/broken")
        Me.OOOReason.Items.Add("Faucet Missing/Broken")
        Me.OOOReason.Items.Add("Pipe Missing/Broken")
        Me.OOOReason.Items.Add("Clogged Drain")
        Me.OOOReason.Items.Add("Dripping Faucet")
        Me.OOOReason.Items.Add("Low Pressure")
        Me.OOOReason.Items.Add("Custodian Closed Outlet")
        Me.OOOReason.Location = New System.Drawing.Point(88, 232)
        Me.OOOReason.Name = "OOOReason"
        Me.OOOReason.Size = New System.Drawing.Size(152, 19)
        Me.OOOReason.TabIndex = 433
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(5, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 10)
        Me.Label4.Text = "Next"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.LightSalmon
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(2, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.Text = "initial"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 145)
        Me.ProgressBar1.Maximum = 30
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(240, 44)
        Me.ProgressBar1.Visible = False
        '
        'InspectionType
        '
        Me.InspectionType.BackColor = System.Drawing.Color.Wheat
        Me.InspectionType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InspectionType.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.InspectionType.Location = New System.Drawing.Point(0, 0)
        Me.InspectionType.Multiline = True
        Me.InspectionType.Name = "InspectionType"
        Me.InspectionType.ReadOnly = True
        Me.InspectionType.Size = New System.Drawing.Size(240, 18)
        Me.InspectionType.TabIndex = 451
        '
        'PostRemediationSampleDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.InspectionType)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.CollectTypeListBox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.iTag)
        Me.Controls.Add(Me.InaccessibleReason)
        Me.Controls.Add(Me.NextTag)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Inaccessible)
        Me.Controls.Add(Me.OOOReason)
        Me.Controls.Add(Me.ViewDetailButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.NextTagLabel)
        Me.Controls.Add(Me.Scan30SecondRadioButton)
        Me.Controls.Add(Me.scanNextTagRadioButton)
        Me.Controls.Add(Me.Manual30SecondButton)
        Me.Controls.Add(Me.ManualInitialButton)
        Me.Controls.Add(Me.SampleNumber30Second)
        Me.Controls.Add(Me.SampleNumberInitial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nextSampleNumber)
        Me.Controls.Add(Me.Clear30SecondButton)
        Me.Controls.Add(Me.ClearInitalButton)
        Me.Controls.Add(Me.Sample30Second)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.SampleInitial)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OutofOrder)
        Me.Controls.Add(Me.DoesNotExist)
        Me.Controls.Add(Me.Decommissioned)
        Me.Controls.Add(Me.NewRecord)
        Me.Controls.Add(Me.spaceCode)
        Me.Controls.Add(Me.fixtureRef)
        Me.Controls.Add(Me.BUILDINGNAME)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.OldCatID)
        Me.Controls.Add(Me.AssetTag)
        Me.Controls.Add(Me.CurrentBLDG)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.l1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.UserName)
        Me.Controls.Add(Me.Address)
        Me.Controls.Add(Me.BackButton)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "PostRemediationSampleDetail"
        Me.Text = "GetSample Detail"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.SpaceUseLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OutletLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeviceLeadWaterDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
