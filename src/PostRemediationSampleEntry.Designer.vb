Partial Class PostRemediationSampleEntry
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.BUILDINGNAME = New System.Windows.Forms.TextBox
        Me.CurrentBLDG = New System.Windows.Forms.TextBox
        Me.Address = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.FloorLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DeviceLeadWaterDataSet = New RennoLor.DeviceLeadWaterDataSet
        Me.Floor = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.FSpaceLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FunctionalSpace = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LogOffButton = New System.Windows.Forms.Button
        Me.ClearButton = New System.Windows.Forms.Button
        Me.NewButton = New System.Windows.Forms.Button
        Me.SampleListGridBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SampleDataGrid = New System.Windows.Forms.DataGrid
        Me.UserName = New System.Windows.Forms.TextBox
        Me.MaxMinButton = New System.Windows.Forms.Button
        Me.FixtureTypeLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FixtureType = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ViewAll = New System.Windows.Forms.RadioButton
        Me.ViewUncollected = New System.Windows.Forms.RadioButton
        Me.iTag = New System.Windows.Forms.TextBox
        Me.ClosestRoomLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ClosestRoom = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.FixtureNumberLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FixtureNumber = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CatalogIDLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CatID = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Barcode_Login = New Barcode.Barcode
        Me.FloorLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.FloorLookupTableAdapter
        Me.FSpaceLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.FSpaceLookupTableAdapter
        Me.ClosestRoomLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.ClosestRoomLookupTableAdapter
        Me.FixtureTypeLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.FixtureTypeLookupTableAdapter
        Me.FixtureNumberLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.FixtureNumberLookupTableAdapter
        Me.CatalogIDLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ClearFloorRutton = New System.Windows.Forms.Button
        Me.ClearFixtureButton = New System.Windows.Forms.Button
        Me.ClearFuncSpaceButton = New System.Windows.Forms.Button
        Me.ClearClosestRoomButton = New System.Windows.Forms.Button
        Me.ClearTypeButton = New System.Windows.Forms.Button
        Me.ClearCatIDButton = New System.Windows.Forms.Button
        Me.ClearOldCatIDButton = New System.Windows.Forms.Button
        Me.OldCatalogIDLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.OldCatID = New System.Windows.Forms.ComboBox
        Me.ClearAssetTagButtonButton = New System.Windows.Forms.Button
        Me.AssetTagLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.AssetTag = New System.Windows.Forms.ComboBox
        Me.OldCatalogIDLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.OldCatalogIDLookupTableAdapter
        Me.AssetTagLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.AssetTagLookupTableAdapter
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.UnSampledOnly = New System.Windows.Forms.RadioButton
        Me.SampledOnly = New System.Windows.Forms.RadioButton
        Me.Version = New System.Windows.Forms.Label
        Me.DeleteButton = New System.Windows.Forms.Button
        Me.NextSampleNumber = New System.Windows.Forms.TextBox
        Me.SampleListGridTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.SampleListGridTableAdapter
        Me.InspectionType = New System.Windows.Forms.TextBox
        Me.ReplacedBy = New System.Windows.Forms.CheckBox
        Me.ReplacedFrom = New System.Windows.Forms.CheckBox
        Me.SelectButton = New System.Windows.Forms.Button
        CType(Me.FloorLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FSpaceLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SampleListGridBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FixtureTypeLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClosestRoomLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FixtureNumberLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CatalogIDLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OldCatalogIDLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AssetTagLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BUILDINGNAME
        '
        Me.BUILDINGNAME.BackColor = System.Drawing.Color.Wheat
        Me.BUILDINGNAME.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BUILDINGNAME.Location = New System.Drawing.Point(115, 14)
        Me.BUILDINGNAME.Name = "BUILDINGNAME"
        Me.BUILDINGNAME.ReadOnly = True
        Me.BUILDINGNAME.Size = New System.Drawing.Size(125, 21)
        Me.BUILDINGNAME.TabIndex = 2
        Me.BUILDINGNAME.TabStop = False
        '
        'CurrentBLDG
        '
        Me.CurrentBLDG.BackColor = System.Drawing.Color.Wheat
        Me.CurrentBLDG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentBLDG.Location = New System.Drawing.Point(36, 14)
        Me.CurrentBLDG.Name = "CurrentBLDG"
        Me.CurrentBLDG.ReadOnly = True
        Me.CurrentBLDG.Size = New System.Drawing.Size(43, 21)
        Me.CurrentBLDG.TabIndex = 1
        Me.CurrentBLDG.TabStop = False
        '
        'Address
        '
        Me.Address.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Address.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Address.ForeColor = System.Drawing.Color.Black
        Me.Address.Location = New System.Drawing.Point(80, 22)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(36, 15)
        Me.Address.Text = "Name"
        Me.Address.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(4, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 15)
        Me.Label6.Text = "BOE#"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FloorLookupBindingSource
        '
        Me.FloorLookupBindingSource.DataMember = "FloorLookup"
        Me.FloorLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'DeviceLeadWaterDataSet
        '
        Me.DeviceLeadWaterDataSet.DataSetName = "DeviceLeadWaterDataSet"
        Me.DeviceLeadWaterDataSet.Prefix = ""
        Me.DeviceLeadWaterDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'Floor
        '
        Me.Floor.DataSource = Me.FloorLookupBindingSource
        Me.Floor.DisplayMember = "Floor"
        Me.Floor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.Floor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Floor.Location = New System.Drawing.Point(36, 51)
        Me.Floor.Name = "Floor"
        Me.Floor.Size = New System.Drawing.Size(54, 22)
        Me.Floor.TabIndex = 4
        Me.Floor.ValueMember = "Floor"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(-8, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 19)
        Me.Label1.Text = "Floor"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FSpaceLookupBindingSource
        '
        Me.FSpaceLookupBindingSource.DataMember = "FSpaceLookup"
        Me.FSpaceLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'FunctionalSpace
        '
        Me.FunctionalSpace.DataSource = Me.FSpaceLookupBindingSource
        Me.FunctionalSpace.DisplayMember = "Fspace"
        Me.FunctionalSpace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.FunctionalSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FunctionalSpace.Location = New System.Drawing.Point(36, 68)
        Me.FunctionalSpace.Name = "FunctionalSpace"
        Me.FunctionalSpace.Size = New System.Drawing.Size(187, 22)
        Me.FunctionalSpace.TabIndex = 5
        Me.FunctionalSpace.ValueMember = "Fspace"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(-8, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 22)
        Me.Label2.Text = "Funct"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LogOffButton
        '
        Me.LogOffButton.Location = New System.Drawing.Point(192, 294)
        Me.LogOffButton.Name = "LogOffButton"
        Me.LogOffButton.Size = New System.Drawing.Size(48, 26)
        Me.LogOffButton.TabIndex = 89
        Me.LogOffButton.TabStop = False
        Me.LogOffButton.Text = "Back"
        '
        'ClearButton
        '
        Me.ClearButton.Location = New System.Drawing.Point(144, 294)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(48, 26)
        Me.ClearButton.TabIndex = 88
        Me.ClearButton.TabStop = False
        Me.ClearButton.Text = "Clear"
        '
        'NewButton
        '
        Me.NewButton.Location = New System.Drawing.Point(48, 294)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(48, 26)
        Me.NewButton.TabIndex = 87
        Me.NewButton.TabStop = False
        Me.NewButton.Text = "New"
        '
        'SampleListGridBindingSource
        '
        Me.SampleListGridBindingSource.DataMember = "SampleListGrid"
        Me.SampleListGridBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'SampleDataGrid
        '
        Me.SampleDataGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.SampleDataGrid.DataSource = Me.SampleListGridBindingSource
        Me.SampleDataGrid.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SampleDataGrid.HeaderBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SampleDataGrid.Location = New System.Drawing.Point(0, 170)
        Me.SampleDataGrid.Name = "SampleDataGrid"
        Me.SampleDataGrid.Size = New System.Drawing.Size(240, 95)
        Me.SampleDataGrid.TabIndex = 90
        Me.SampleDataGrid.TabStop = False
        '
        'UserName
        '
        Me.UserName.BackColor = System.Drawing.Color.Wheat
        Me.UserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UserName.Enabled = False
        Me.UserName.Location = New System.Drawing.Point(218, 279)
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        Me.UserName.Size = New System.Drawing.Size(19, 21)
        Me.UserName.TabIndex = 92
        Me.UserName.TabStop = False
        '
        'MaxMinButton
        '
        Me.MaxMinButton.BackColor = System.Drawing.Color.OrangeRed
        Me.MaxMinButton.Location = New System.Drawing.Point(220, 176)
        Me.MaxMinButton.Name = "MaxMinButton"
        Me.MaxMinButton.Size = New System.Drawing.Size(20, 20)
        Me.MaxMinButton.TabIndex = 94
        Me.MaxMinButton.Text = "M"
        '
        'FixtureTypeLookupBindingSource
        '
        Me.FixtureTypeLookupBindingSource.DataMember = "FixtureTypeLookup"
        Me.FixtureTypeLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'FixtureType
        '
        Me.FixtureType.DataSource = Me.FixtureTypeLookupBindingSource
        Me.FixtureType.DisplayMember = "Ftype"
        Me.FixtureType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.FixtureType.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FixtureType.Location = New System.Drawing.Point(36, 102)
        Me.FixtureType.Name = "FixtureType"
        Me.FixtureType.Size = New System.Drawing.Size(187, 22)
        Me.FixtureType.TabIndex = 8
        Me.FixtureType.ValueMember = "Ftype"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(-8, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 19)
        Me.Label7.Text = "Type"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ViewAll
        '
        Me.ViewAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ViewAll.Checked = True
        Me.ViewAll.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ViewAll.Location = New System.Drawing.Point(4, 3)
        Me.ViewAll.Name = "ViewAll"
        Me.ViewAll.Size = New System.Drawing.Size(46, 17)
        Me.ViewAll.TabIndex = 105
        Me.ViewAll.Text = "All"
        '
        'ViewUncollected
        '
        Me.ViewUncollected.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.ViewUncollected.Location = New System.Drawing.Point(3, 290)
        Me.ViewUncollected.Name = "ViewUncollected"
        Me.ViewUncollected.Size = New System.Drawing.Size(130, 16)
        Me.ViewUncollected.TabIndex = 106
        Me.ViewUncollected.Text = "View Uncollected"
        '
        'iTag
        '
        Me.iTag.BackColor = System.Drawing.Color.White
        Me.iTag.Enabled = False
        Me.iTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.iTag.Location = New System.Drawing.Point(36, 34)
        Me.iTag.Multiline = True
        Me.iTag.Name = "iTag"
        Me.iTag.Size = New System.Drawing.Size(204, 18)
        Me.iTag.TabIndex = 107
        '
        'ClosestRoomLookupBindingSource
        '
        Me.ClosestRoomLookupBindingSource.DataMember = "ClosestRoomLookup"
        Me.ClosestRoomLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'ClosestRoom
        '
        Me.ClosestRoom.DataSource = Me.ClosestRoomLookupBindingSource
        Me.ClosestRoom.DisplayMember = "ClosestRoom"
        Me.ClosestRoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ClosestRoom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ClosestRoom.Location = New System.Drawing.Point(36, 85)
        Me.ClosestRoom.Name = "ClosestRoom"
        Me.ClosestRoom.Size = New System.Drawing.Size(187, 22)
        Me.ClosestRoom.TabIndex = 128
        Me.ClosestRoom.ValueMember = "ClosestRoom"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(-8, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 22)
        Me.Label4.Text = "Closest"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FixtureNumberLookupBindingSource
        '
        Me.FixtureNumberLookupBindingSource.DataMember = "FixtureNumberLookup"
        Me.FixtureNumberLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'FixtureNumber
        '
        Me.FixtureNumber.DataSource = Me.FixtureNumberLookupBindingSource
        Me.FixtureNumber.DisplayMember = "FNumber"
        Me.FixtureNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.FixtureNumber.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FixtureNumber.Location = New System.Drawing.Point(166, 51)
        Me.FixtureNumber.Name = "FixtureNumber"
        Me.FixtureNumber.Size = New System.Drawing.Size(57, 22)
        Me.FixtureNumber.TabIndex = 131
        Me.FixtureNumber.ValueMember = "FNumber"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(96, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 31)
        Me.Label5.Text = "Fixture #"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CatalogIDLookupBindingSource
        '
        Me.CatalogIDLookupBindingSource.DataMember = "CatalogIDLookup"
        Me.CatalogIDLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'CatID
        '
        Me.CatID.DataSource = Me.CatalogIDLookupBindingSource
        Me.CatID.DisplayMember = "CatalogID"
        Me.CatID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.CatID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CatID.Location = New System.Drawing.Point(36, 119)
        Me.CatID.Name = "CatID"
        Me.CatID.Size = New System.Drawing.Size(187, 22)
        Me.CatID.TabIndex = 133
        Me.CatID.ValueMember = "CatalogID"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(-8, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 22)
        Me.Label9.Text = "CatID"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(-8, 38)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.Text = "Scan"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.Barcode_Login.DecoderParameters.I2OF5Params.CheckDigitScheme = Symbol.Barcode.I2OF5.CheckDigitSchemes.None
        Me.Barcode_Login.DecoderParameters.I2OF5Params.ConvertToEAN13 = False
        Me.Barcode_Login.DecoderParameters.I2OF5Params.Redundancy = True
        Me.Barcode_Login.DecoderParameters.I2OF5Params.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.KOREAN_3OF5 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.MSI = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.MSIParams.CheckDigitCount = Symbol.Barcode.MSI.CheckDigitCounts.One
        Me.Barcode_Login.DecoderParameters.MSIParams.CheckDigitScheme = Symbol.Barcode.MSI.CheckDigitSchemes.Disabled
        Me.Barcode_Login.DecoderParameters.MSIParams.Redundancy = True
        Me.Barcode_Login.DecoderParameters.MSIParams.ReportCheckDigit = False
        Me.Barcode_Login.DecoderParameters.UPCA = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.UPCAParams.Preamble = Symbol.Barcode.UPC.Preambles.SystemCharacter
        Me.Barcode_Login.DecoderParameters.UPCAParams.ReportCheckDigit = True
        Me.Barcode_Login.DecoderParameters.UPCE0 = Barcode.DisabledEnabled.Enabled
        Me.Barcode_Login.DecoderParameters.UPCE0Params.ConvertToUPCA = False
        Me.Barcode_Login.DecoderParameters.UPCE0Params.Preamble = Symbol.Barcode.UPC.Preambles.Disabled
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
        'FloorLookupTableAdapter
        '
        Me.FloorLookupTableAdapter.ClearBeforeFill = True
        '
        'FSpaceLookupTableAdapter
        '
        Me.FSpaceLookupTableAdapter.ClearBeforeFill = True
        '
        'ClosestRoomLookupTableAdapter
        '
        Me.ClosestRoomLookupTableAdapter.ClearBeforeFill = True
        '
        'FixtureTypeLookupTableAdapter
        '
        Me.FixtureTypeLookupTableAdapter.ClearBeforeFill = True
        '
        'FixtureNumberLookupTableAdapter
        '
        Me.FixtureNumberLookupTableAdapter.ClearBeforeFill = True
        '
        'CatalogIDLookupTableAdapter
        '
        Me.CatalogIDLookupTableAdapter.ClearBeforeFill = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(-8, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 10)
        Me.Label3.Text = "Space"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(-8, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(45, 10)
        Me.Label11.Text = "Room"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClearFloorRutton
        '
        Me.ClearFloorRutton.Location = New System.Drawing.Point(90, 51)
        Me.ClearFloorRutton.Name = "ClearFloorRutton"
        Me.ClearFloorRutton.Size = New System.Drawing.Size(17, 17)
        Me.ClearFloorRutton.TabIndex = 147
        Me.ClearFloorRutton.Text = "X"
        '
        'ClearFixtureButton
        '
        Me.ClearFixtureButton.Location = New System.Drawing.Point(223, 51)
        Me.ClearFixtureButton.Name = "ClearFixtureButton"
        Me.ClearFixtureButton.Size = New System.Drawing.Size(17, 17)
        Me.ClearFixtureButton.TabIndex = 148
        Me.ClearFixtureButton.Text = "X"
        '
        'ClearFuncSpaceButton
        '
        Me.ClearFuncSpaceButton.Location = New System.Drawing.Point(223, 68)
        Me.ClearFuncSpaceButton.Name = "ClearFuncSpaceButton"
        Me.ClearFuncSpaceButton.Size = New System.Drawing.Size(17, 17)
        Me.ClearFuncSpaceButton.TabIndex = 149
        Me.ClearFuncSpaceButton.Text = "X"
        '
        'ClearClosestRoomButton
        '
        Me.ClearClosestRoomButton.Location = New System.Drawing.Point(223, 85)
        Me.ClearClosestRoomButton.Name = "ClearClosestRoomButton"
        Me.ClearClosestRoomButton.Size = New System.Drawing.Size(17, 17)
        Me.ClearClosestRoomButton.TabIndex = 150
        Me.ClearClosestRoomButton.Text = "X"
        '
        'ClearTypeButton
        '
        Me.ClearTypeButton.Location = New System.Drawing.Point(223, 102)
        Me.ClearTypeButton.Name = "ClearTypeButton"
        Me.ClearTypeButton.Size = New System.Drawing.Size(17, 17)
        Me.ClearTypeButton.TabIndex = 151
        Me.ClearTypeButton.Text = "X"
        '
        'ClearCatIDButton
        '
        Me.ClearCatIDButton.Location = New System.Drawing.Point(223, 119)
        Me.ClearCatIDButton.Name = "ClearCatIDButton"
        Me.ClearCatIDButton.Size = New System.Drawing.Size(17, 17)
        Me.ClearCatIDButton.TabIndex = 152
        Me.ClearCatIDButton.Text = "X"
        '
        'ClearOldCatIDButton
        '
        Me.ClearOldCatIDButton.Location = New System.Drawing.Point(223, 136)
        Me.ClearOldCatIDButton.Name = "ClearOldCatIDButton"
        Me.ClearOldCatIDButton.Size = New System.Drawing.Size(17, 17)
        Me.ClearOldCatIDButton.TabIndex = 167
        Me.ClearOldCatIDButton.Text = "X"
        '
        'OldCatalogIDLookupBindingSource
        '
        Me.OldCatalogIDLookupBindingSource.DataMember = "OldCatalogIDLookup"
        Me.OldCatalogIDLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'OldCatID
        '
        Me.OldCatID.DataSource = Me.OldCatalogIDLookupBindingSource
        Me.OldCatID.DisplayMember = "OldCatalogID"
        Me.OldCatID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.OldCatID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.OldCatID.Location = New System.Drawing.Point(36, 136)
        Me.OldCatID.Name = "OldCatID"
        Me.OldCatID.Size = New System.Drawing.Size(187, 22)
        Me.OldCatID.TabIndex = 166
        Me.OldCatID.ValueMember = "OldCatalogID"
        '
        'ClearAssetTagButtonButton
        '
        Me.ClearAssetTagButtonButton.Location = New System.Drawing.Point(123, 153)
        Me.ClearAssetTagButtonButton.Name = "ClearAssetTagButtonButton"
        Me.ClearAssetTagButtonButton.Size = New System.Drawing.Size(17, 17)
        Me.ClearAssetTagButtonButton.TabIndex = 169
        Me.ClearAssetTagButtonButton.Text = "X"
        '
        'AssetTagLookupBindingSource
        '
        Me.AssetTagLookupBindingSource.DataMember = "AssetTagLookup"
        Me.AssetTagLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'AssetTag
        '
        Me.AssetTag.DataSource = Me.AssetTagLookupBindingSource
        Me.AssetTag.DisplayMember = "AssetTag"
        Me.AssetTag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.AssetTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AssetTag.Location = New System.Drawing.Point(36, 153)
        Me.AssetTag.Name = "AssetTag"
        Me.AssetTag.Size = New System.Drawing.Size(87, 22)
        Me.AssetTag.TabIndex = 168
        Me.AssetTag.ValueMember = "AssetTag"
        '
        'OldCatalogIDLookupTableAdapter
        '
        Me.OldCatalogIDLookupTableAdapter.ClearBeforeFill = True
        '
        'AssetTagLookupTableAdapter
        '
        Me.AssetTagLookupTableAdapter.ClearBeforeFill = True
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(4, 161)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 10)
        Me.Label8.Text = "Tag"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(-21, 136)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(58, 14)
        Me.Label12.Text = "Old"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(-21, 146)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 13)
        Me.Label13.Text = "CatID"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.UnSampledOnly)
        Me.Panel1.Controls.Add(Me.SampledOnly)
        Me.Panel1.Controls.Add(Me.ViewAll)
        Me.Panel1.Location = New System.Drawing.Point(10, 268)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(227, 20)
        '
        'UnSampledOnly
        '
        Me.UnSampledOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.UnSampledOnly.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.UnSampledOnly.Location = New System.Drawing.Point(134, 3)
        Me.UnSampledOnly.Name = "UnSampledOnly"
        Me.UnSampledOnly.Size = New System.Drawing.Size(96, 17)
        Me.UnSampledOnly.TabIndex = 107
        Me.UnSampledOnly.Text = "UnSampled"
        '
        'SampledOnly
        '
        Me.SampledOnly.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SampledOnly.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SampledOnly.Location = New System.Drawing.Point(56, 3)
        Me.SampledOnly.Name = "SampledOnly"
        Me.SampledOnly.Size = New System.Drawing.Size(72, 17)
        Me.SampledOnly.TabIndex = 106
        Me.SampledOnly.Text = "Sampled"
        '
        'Version
        '
        Me.Version.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Version.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Version.ForeColor = System.Drawing.Color.Black
        Me.Version.Location = New System.Drawing.Point(0, 287)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(237, 10)
        Me.Version.Text = "BOE#"
        Me.Version.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(96, 294)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(48, 26)
        Me.DeleteButton.TabIndex = 185
        Me.DeleteButton.TabStop = False
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.Visible = False
        '
        'NextSampleNumber
        '
        Me.NextSampleNumber.BackColor = System.Drawing.Color.Wheat
        Me.NextSampleNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NextSampleNumber.Location = New System.Drawing.Point(49, 150)
        Me.NextSampleNumber.Name = "NextSampleNumber"
        Me.NextSampleNumber.ReadOnly = True
        Me.NextSampleNumber.Size = New System.Drawing.Size(30, 21)
        Me.NextSampleNumber.TabIndex = 202
        Me.NextSampleNumber.Visible = False
        '
        'SampleListGridTableAdapter
        '
        Me.SampleListGridTableAdapter.ClearBeforeFill = True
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
        Me.InspectionType.Size = New System.Drawing.Size(240, 19)
        Me.InspectionType.TabIndex = 451
        '
        'ReplacedBy
        '
        Me.ReplacedBy.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.ReplacedBy.Location = New System.Drawing.Point(196, 153)
        Me.ReplacedBy.Name = "ReplacedBy"
        Me.ReplacedBy.Size = New System.Drawing.Size(45, 20)
        Me.ReplacedBy.TabIndex = 471
        Me.ReplacedBy.Text = "By"
        '
        'ReplacedFrom
        '
        Me.ReplacedFrom.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.ReplacedFrom.Location = New System.Drawing.Point(140, 153)
        Me.ReplacedFrom.Name = "ReplacedFrom"
        Me.ReplacedFrom.Size = New System.Drawing.Size(64, 20)
        Me.ReplacedFrom.TabIndex = 470
        Me.ReplacedFrom.Text = "ReplFrm"
        '
        'SelectButton
        '
        Me.SelectButton.Location = New System.Drawing.Point(0, 294)
        Me.SelectButton.Name = "SelectButton"
        Me.SelectButton.Size = New System.Drawing.Size(48, 26)
        Me.SelectButton.TabIndex = 490
        Me.SelectButton.TabStop = False
        Me.SelectButton.Text = "Select"
        '
        'PostRemediationSampleEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.SelectButton)
        Me.Controls.Add(Me.MaxMinButton)
        Me.Controls.Add(Me.SampleDataGrid)
        Me.Controls.Add(Me.ReplacedBy)
        Me.Controls.Add(Me.ReplacedFrom)
        Me.Controls.Add(Me.ClearAssetTagButtonButton)
        Me.Controls.Add(Me.InspectionType)
        Me.Controls.Add(Me.NextSampleNumber)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.AssetTag)
        Me.Controls.Add(Me.OldCatID)
        Me.Controls.Add(Me.CatID)
        Me.Controls.Add(Me.FixtureType)
        Me.Controls.Add(Me.ClosestRoom)
        Me.Controls.Add(Me.FunctionalSpace)
        Me.Controls.Add(Me.Floor)
        Me.Controls.Add(Me.FixtureNumber)
        Me.Controls.Add(Me.iTag)
        Me.Controls.Add(Me.LogOffButton)
        Me.Controls.Add(Me.ClearButton)
        Me.Controls.Add(Me.NewButton)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ClearOldCatIDButton)
        Me.Controls.Add(Me.ClearCatIDButton)
        Me.Controls.Add(Me.ClearTypeButton)
        Me.Controls.Add(Me.ClearClosestRoomButton)
        Me.Controls.Add(Me.ClearFuncSpaceButton)
        Me.Controls.Add(Me.ClearFixtureButton)
        Me.Controls.Add(Me.ClearFloorRutton)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.BUILDINGNAME)
        Me.Controls.Add(Me.CurrentBLDG)
        Me.Controls.Add(Me.Address)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.UserName)
        Me.Controls.Add(Me.ViewUncollected)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "PostRemediationSampleEntry"
        Me.Text = "Sample"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.FloorLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FSpaceLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SampleListGridBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FixtureTypeLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClosestRoomLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FixtureNumberLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CatalogIDLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OldCatalogIDLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AssetTagLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
