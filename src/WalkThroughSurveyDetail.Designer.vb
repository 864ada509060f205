Partial Class WalkThroughSurveyDetail
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.SpaceUseLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DeviceLeadWaterDataSet = New RennoLor.DeviceLeadWaterDataSet
        Me.FunctionalSpace = New System.Windows.Forms.ComboBox
        Me.Floor = New System.Windows.Forms.ComboBox
        Me.iTag = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.BUILDINGNAME = New System.Windows.Forms.TextBox
        Me.CurrentBLDG = New System.Windows.Forms.TextBox
        Me.Address = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.AssetTag = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.LogOffButton = New System.Windows.Forms.Button
        Me.SaveCloseButton = New System.Windows.Forms.Button
        Me.Version = New System.Windows.Forms.Label
        Me.ClosetRoom = New System.Windows.Forms.TextBox
        Me.SpaceUseLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.SpaceUseLookupTableAdapter
        Me.OutletLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DeviceLeadWaterDataSet1 = New RennoLor.DeviceLeadWaterDataSet
        Me.FixtureType = New System.Windows.Forms.ComboBox
        Me.OutletLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.OutletLookupTableAdapter
        Me.UserName = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.OldCatID = New System.Windows.Forms.TextBox
        Me.l1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.NewCatID = New System.Windows.Forms.TextBox
        Me.fixtureRef = New System.Windows.Forms.TextBox
        Me.FixtureNumber = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.InputPanel = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.Barcode_Login = New Barcode.Barcode()
        Me.spaceCode = New System.Windows.Forms.TextBox()
        Me.NewRecord = New System.Windows.Forms.TextBox()
        Me.DoesNotExist = New System.Windows.Forms.CheckBox()
        Me.Decommissioned = New System.Windows.Forms.CheckBox()
        Me.OutofOrder = New System.Windows.Forms.CheckBox()
        Me.IssueToggleButton = New System.Windows.Forms.Button()
        Me.Issue = New System.Windows.Forms.Label()
        Me.ExecuteManualButton = New System.Windows.Forms.Button()
        Me.orgTag = New System.Windows.Forms.TextBox
        Me.SaveButton = New System.Windows.Forms.Button
        Me.OOOReason = New System.Windows.Forms.ComboBox
        Me.InaccessibleReason = New System.Windows.Forms.ComboBox
        Me.Inaccessible = New System.Windows.Forms.CheckBox
        Me.InspectionType = New System.Windows.Forms.TextBox
        Me.CatalogIDLookupTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
        Me.CatalogIDLookupTableAdapter2 = New RennoLor.DeviceLeadWaterDataSetTableAdapters.CatalogIDLookupTableAdapter
        Me.ReplacedBy = New System.Windows.Forms.TextBox
        Me.ReplacedFrom = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.CatalogIDLookupBindingSource2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.ReplacedByLookup = New System.Windows.Forms.ComboBox
        Me.CatalogIDLookupBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ReplacedFromLookup = New System.Windows.Forms.ComboBox
        Me.ReplaceButton = New System.Windows.Forms.Button
        CType(Me.SpaceUseLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OutletLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeviceLeadWaterDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CatalogIDLookupBindingSource2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CatalogIDLookupBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'FunctionalSpace
        '
        Me.FunctionalSpace.DataSource = Me.SpaceUseLookupBindingSource
        Me.FunctionalSpace.DisplayMember = "SpaceDescription"
        Me.FunctionalSpace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.FunctionalSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FunctionalSpace.Location = New System.Drawing.Point(36, 101)
        Me.FunctionalSpace.Name = "FunctionalSpace"
        Me.FunctionalSpace.Size = New System.Drawing.Size(204, 22)
        Me.FunctionalSpace.TabIndex = 181
        Me.FunctionalSpace.ValueMember = "SpaceDescription"
        '
        'Floor
        '
        Me.Floor.DisplayMember = "Floor"
        Me.Floor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.Floor.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Floor.Items.Add("00")
        Me.Floor.Items.Add("01")
        Me.Floor.Items.Add("02")
        Me.Floor.Items.Add("03")
        Me.Floor.Items.Add("04")
        Me.Floor.Items.Add("05")
        Me.Floor.Items.Add("06")
        Me.Floor.Items.Add("07")
        Me.Floor.Items.Add("08")
        Me.Floor.Items.Add("09")
        Me.Floor.Items.Add("10")
        Me.Floor.Items.Add("11")
        Me.Floor.Items.Add("12")
        Me.Floor.Items.Add("13")
        Me.Floor.Items.Add("14")
        Me.Floor.Items.Add("15")
        Me.Floor.Items.Add("16")
        Me.Floor.Items.Add("17")
        Me.Floor.Items.Add("18")
        Me.Floor.Items.Add("19")
        Me.Floor.Items.Add("20")
        Me.Floor.Items.Add("21")
        Me.Floor.Items.Add("22")
        Me.Floor.Items.Add("23")
        Me.Floor.Items.Add("24")
        Me.Floor.Items.Add("25")
        Me.Floor.Items.Add("26")
        Me.Floor.Items.Add("27")
        Me.Floor.Items.Add("28")
        Me.Floor.Items.Add("29")
        Me.Floor.Items.Add("30")
        Me.Floor.Items.Add("BS")
        Me.Floor.Items.Add("EX")
        Me.Floor.Items.Add("SB")
        Me.Floor.Items.Add("MZ")
        Me.Floor.Items.Add("-1")
        Me.Floor.Items.Add("-2")
        Me.Floor.Items.Add("-3")
        Me.Floor.Items.Add("-4")
        Me.Floor.Location = New System.Drawing.Point(36, 84)
        Me.Floor.Name = "Floor"
        Me.Floor.Size = New System.Drawing.Size(54, 22)
        Me.Floor.TabIndex = 180
        Me.Floor.ValueMember = "Floor"
        '
        'iTag
        '
        Me.iTag.BackColor = System.Drawing.Color.WhiteSmoke
        Me.iTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.iTag.Location = New System.Drawing.Point(36, 48)
        Me.iTag.Multiline = True
        Me.iTag.Name = "iTag"
        Me.iTag.ReadOnly = True
        Me.iTag.Size = New System.Drawing.Size(204, 19)
        Me.iTag.TabIndex = 183
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Orange
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(-8, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 14)
        Me.Label7.Text = "Type"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Orange
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(-8, 86)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 19)
        Me.Label1.Text = "Floor"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Orange
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(-8, 53)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 16)
        Me.Label10.Text = "Current"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Orange
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(-8, 172)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 10)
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
        Me.CurrentBLDG.Location = New System.Drawing.Point(36, 14)
        Me.CurrentBLDG.Name = "CurrentBLDG"
        Me.CurrentBLDG.ReadOnly = True
        Me.CurrentBLDG.Size = New System.Drawing.Size(43, 21)
        Me.CurrentBLDG.TabIndex = 178
        Me.CurrentBLDG.TabStop = False
        '
        'Address
        '
        Me.Address.BackColor = System.Drawing.Color.Orange
        Me.Address.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Address.ForeColor = System.Drawing.Color.Black
        Me.Address.Location = New System.Drawing.Point(71, 19)
        Me.Address.Name = "Address"
        Me.Address.Size = New System.Drawing.Size(44, 15)
        Me.Address.Text = "Name"
        Me.Address.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Orange
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(4, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 15)
        Me.Label6.Text = "BOE#"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'AssetTag
        '
        Me.AssetTag.BackColor = System.Drawing.Color.White
        Me.AssetTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AssetTag.Location = New System.Drawing.Point(36, 168)
        Me.AssetTag.Multiline = True
        Me.AssetTag.Name = "AssetTag"
        Me.AssetTag.Size = New System.Drawing.Size(78, 22)
        Me.AssetTag.TabIndex = 196
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Orange
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(-8, 126)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 10)
        Me.Label2.Text = "Room"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Orange
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(-8, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 14)
        Me.Label4.Text = "Space"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Orange
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(-8, 117)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 22)
        Me.Label15.Text = "Closest"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Orange
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(-8, 98)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 26)
        Me.Label16.Text = "Funct"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LogOffButton
        '
        Me.LogOffButton.Location = New System.Drawing.Point(189, 283)
        Me.LogOffButton.Name = "LogOffButton"
        Me.LogOffButton.Size = New System.Drawing.Size(51, 31)
        Me.LogOffButton.TabIndex = 218
        Me.LogOffButton.TabStop = False
        Me.LogOffButton.Text = "Back"
        '
        'SaveCloseButton
        '
        Me.SaveCloseButton.Enabled = False
        Me.SaveCloseButton.Location = New System.Drawing.Point(59, 283)
        Me.SaveCloseButton.Name = "SaveCloseButton"
        Me.SaveCloseButton.Size = New System.Drawing.Size(85, 31)
        Me.SaveCloseButton.TabIndex = 217
        Me.SaveCloseButton.TabStop = False
        Me.SaveCloseButton.Text = "Verify-Close"
        '
        'Version
        '
        Me.Version.BackColor = System.Drawing.Color.Orange
        Me.Version.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Version.ForeColor = System.Drawing.Color.Black
        Me.Version.Location = New System.Drawing.Point(3, 310)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(237, 10)
        Me.Version.Text = "BOE#"
        Me.Version.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ClosetRoom
        '
        Me.ClosetRoom.BackColor = System.Drawing.Color.White
        Me.ClosetRoom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ClosetRoom.Location = New System.Drawing.Point(36, 118)
        Me.ClosetRoom.Multiline = True
        Me.ClosetRoom.Name = "ClosetRoom"
        Me.ClosetRoom.Size = New System.Drawing.Size(204, 22)
        Me.ClosetRoom.TabIndex = 221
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
        'FixtureType
        '
        Me.FixtureType.DataSource = Me.OutletLookupBindingSource
        Me.FixtureType.DisplayMember = "OutletType"
        Me.FixtureType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.FixtureType.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FixtureType.Location = New System.Drawing.Point(36, 133)
        Me.FixtureType.Name = "FixtureType"
        Me.FixtureType.Size = New System.Drawing.Size(204, 22)
        Me.FixtureType.TabIndex = 182
        Me.FixtureType.ValueMember = "OutletType"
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
        Me.Label11.BackColor = System.Drawing.Color.Orange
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
        Me.OldCatID.Location = New System.Drawing.Point(36, 149)
        Me.OldCatID.Multiline = True
        Me.OldCatID.Name = "OldCatID"
        Me.OldCatID.ReadOnly = True
        Me.OldCatID.Size = New System.Drawing.Size(204, 19)
        Me.OldCatID.TabIndex = 244
        '
        'l1
        '
        Me.l1.BackColor = System.Drawing.Color.Orange
        Me.l1.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.l1.ForeColor = System.Drawing.Color.Black
        Me.l1.Location = New System.Drawing.Point(-8, 149)
        Me.l1.Name = "l1"
        Me.l1.Size = New System.Drawing.Size(45, 10)
        Me.l1.Text = "Old"
        Me.l1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Orange
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(-8, 158)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(45, 10)
        Me.Label12.Text = "CatID"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Orange
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(-8, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 16)
        Me.Label13.Text = "New"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NewCatID
        '
        Me.NewCatID.BackColor = System.Drawing.Color.WhiteSmoke
        Me.NewCatID.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.NewCatID.Location = New System.Drawing.Point(36, 67)
        Me.NewCatID.Multiline = True
        Me.NewCatID.Name = "NewCatID"
        Me.NewCatID.ReadOnly = True
        Me.NewCatID.Size = New System.Drawing.Size(204, 19)
        Me.NewCatID.TabIndex = 250
        '
        'fixtureRef
        '
        Me.fixtureRef.BackColor = System.Drawing.Color.Wheat
        Me.fixtureRef.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fixtureRef.Location = New System.Drawing.Point(115, 30)
        Me.fixtureRef.Name = "fixtureRef"
        Me.fixtureRef.ReadOnly = True
        Me.fixtureRef.Size = New System.Drawing.Size(125, 21)
        Me.fixtureRef.TabIndex = 251
        Me.fixtureRef.TabStop = False
        '
        'FixtureNumber
        '
        Me.FixtureNumber.DisplayMember = "FNumber"
        Me.FixtureNumber.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.FixtureNumber.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.FixtureNumber.Items.Add("")
        Me.FixtureNumber.Items.Add("1")
        Me.FixtureNumber.Items.Add("2")
        Me.FixtureNumber.Items.Add("3")
        Me.FixtureNumber.Items.Add("4")
        Me.FixtureNumber.Items.Add("5")
        Me.FixtureNumber.Items.Add("6")
        Me.FixtureNumber.Items.Add("7")
        Me.FixtureNumber.Items.Add("8")
        Me.FixtureNumber.Items.Add("9")
        Me.FixtureNumber.Items.Add("10")
        Me.FixtureNumber.Items.Add("11")
        Me.FixtureNumber.Items.Add("12")
        Me.FixtureNumber.Items.Add("13")
        Me.FixtureNumber.Items.Add("14")
        Me.FixtureNumber.Items.Add("15")
        Me.FixtureNumber.Items.Add("16")
        Me.FixtureNumber.Items.Add("17")
        Me.FixtureNumber.Items.Add("18")
        Me.FixtureNumber.Items.Add("19")
        Me.FixtureNumber.Items.Add("20")
        Me.FixtureNumber.Items.Add("21")
        Me.FixtureNumber.Items.Add("22")
        Me.FixtureNumber.Items.Add("23")
        Me.FixtureNumber.Items.Add("24")
        Me.FixtureNumber.Items.Add("25")
        Me.FixtureNumber.Location = New System.Drawing.Point(166, 84)
        Me.FixtureNumber.Name = "FixtureNumber"
        Me.FixtureNumber.Size = New System.Drawing.Size(74, 22)
        Me.FixtureNumber.TabIndex = 185
        Me.FixtureNumber.ValueMember = "FNumber"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Orange
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(96, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 26)
        Me.Label5.Text = "Fixture #"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Orange
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(56, 36)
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
        Me.Barcode_Login.DecoderParameters.I2OF5Params.CheckDigitScheme = Symbol.Barcode.I2OF5.CheckDigitSchemes.None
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
        Me.Barcode_Login.DecoderParameters.UPCE0Params.Preamble = Symbol.Barcode.UPC.Preambles.None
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
        Me.Barcode_Login.ScanParameters.CodeIdType = CType(0, Barcode.CodeIdTypes)
        Me.Barcode_Login.ScanParameters.LedTime = 3000
        Me.Barcode_Login.ScanParameters.ScanType = CType(0, Barcode.ScanTypes)
        Me.Barcode_Login.ScanParameters.WaveFile = ""
        '
        'spaceCode
        '
        Me.spaceCode.BackColor = System.Drawing.Color.White
        Me.spaceCode.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.spaceCode.Location = New System.Drawing.Point(36, 36)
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
        Me.DoesNotExist.BackColor = System.Drawing.Color.Orange
        Me.DoesNotExist.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.DoesNotExist.Location = New System.Drawing.Point(57, 235)
        Me.DoesNotExist.Name = "DoesNotExist"
        Me.DoesNotExist.Size = New System.Drawing.Size(47, 15)
        Me.DoesNotExist.TabIndex = 311
        Me.DoesNotExist.Text = "DNE"
        '
        'Decommissioned
        '
        Me.Decommissioned.BackColor = System.Drawing.Color.Orange
        Me.Decommissioned.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Decommissioned.Location = New System.Drawing.Point(0, 235)
        Me.Decommissioned.Name = "Decommissioned"
        Me.Decommissioned.Size = New System.Drawing.Size(60, 15)
        Me.Decommissioned.TabIndex = 312
        Me.Decommissioned.Text = "Decom"
        '
        'OutofOrder
        '
        Me.OutofOrder.BackColor = System.Drawing.Color.Orange
        Me.OutofOrder.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.OutofOrder.Location = New System.Drawing.Point(0, 250)
        Me.OutofOrder.Name = "OutofOrder"
        Me.OutofOrder.Size = New System.Drawing.Size(120, 15)
        Me.OutofOrder.TabIndex = 313
        Me.OutofOrder.Text = "Out-of-Order"
        '
        'IssueToggleButton
        '
        Me.IssueToggleButton.BackColor = System.Drawing.Color.Red
        Me.IssueToggleButton.Location = New System.Drawing.Point(4, 31)
        Me.IssueToggleButton.Name = "IssueToggleButton"
        Me.IssueToggleButton.Size = New System.Drawing.Size(23, 22)
        Me.IssueToggleButton.TabIndex = 353
        Me.IssueToggleButton.TabStop = False
        Me.IssueToggleButton.Text = "X"
        Me.IssueToggleButton.Visible = False
        '
        'Issue
        '
        Me.Issue.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Issue.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Issue.ForeColor = System.Drawing.Color.Maroon
        Me.Issue.Location = New System.Drawing.Point(28, 30)
        Me.Issue.Name = "Issue"
        Me.Issue.Size = New System.Drawing.Size(190, 140)
        Me.Issue.Visible = False
        '
        'ExecuteManualButton
        '
        Me.ExecuteManualButton.Location = New System.Drawing.Point(115, 169)
        Me.ExecuteManualButton.Name = "ExecuteManualButton"
        Me.ExecuteManualButton.Size = New System.Drawing.Size(15, 15)
        Me.ExecuteManualButton.TabIndex = 373
        Me.ExecuteManualButton.TabStop = False
        Me.ExecuteManualButton.Visible = False
        '
        'orgTag
        '
        Me.orgTag.BackColor = System.Drawing.Color.White
        Me.orgTag.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.orgTag.Location = New System.Drawing.Point(86, 196)
        Me.orgTag.Multiline = True
        Me.orgTag.Name = "orgTag"
        Me.orgTag.Size = New System.Drawing.Size(23, 21)
        Me.orgTag.TabIndex = 374
        Me.orgTag.Visible = False
        '
        'SaveButton
        '
        Me.SaveButton.Enabled = False
        Me.SaveButton.Location = New System.Drawing.Point(140, 283)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(51, 31)
        Me.SaveButton.TabIndex = 394
        Me.SaveButton.TabStop = False
        Me.SaveButton.Text = "Verify"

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
        Me.OOOReason.Location = New System.Drawing.Point(88, 250)
        Me.OOOReason.Name = "OOOReason"
        Me.OOOReason.Size = New System.Drawing.Size(152, 19)
        Me.OOOReason.TabIndex = 415
        Me.OOOReason.Visible = False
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
        Me.InaccessibleReason.Location = New System.Drawing.Point(88, 265)
        Me.InaccessibleReason.Name = "InaccessibleReason"
        Me.InaccessibleReason.Size = New System.Drawing.Size(152, 19)
        Me.InaccessibleReason.TabIndex = 417
        Me.InaccessibleReason.Visible = False
        '
        'Inaccessible
        '
        Me.Inaccessible.BackColor = System.Drawing.Color.Orange
        Me.Inaccessible.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Inaccessible.Location = New System.Drawing.Point(0, 265)
        Me.Inaccessible.Name = "Inaccessible"
        Me.Inaccessible.Size = New System.Drawing.Size(120, 15)
        Me.Inaccessible.TabIndex = 416
        Me.Inaccessible.Text = "Inaccessible"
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
        'CatalogIDLookupTableAdapter
        '
        Me.CatalogIDLookupTableAdapter.ClearBeforeFill = True
        '
        'CatalogIDLookupTableAdapter2
        '
        Me.CatalogIDLookupTableAdapter2.ClearBeforeFill = True
        '
        'ReplacedBy
        '
        Me.ReplacedBy.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ReplacedBy.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ReplacedBy.Location = New System.Drawing.Point(36, 208)
        Me.ReplacedBy.Multiline = True
        Me.ReplacedBy.Name = "ReplacedBy"
        Me.ReplacedBy.ReadOnly = True
        Me.ReplacedBy.Size = New System.Drawing.Size(185, 19)
        Me.ReplacedBy.TabIndex = 509
        '
        'ReplacedFrom
        '
        Me.ReplacedFrom.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ReplacedFrom.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ReplacedFrom.Location = New System.Drawing.Point(36, 190)
        Me.ReplacedFrom.Multiline = True
        Me.ReplacedFrom.Name = "ReplacedFrom"
        Me.ReplacedFrom.ReadOnly = True
        Me.ReplacedFrom.Size = New System.Drawing.Size(185, 19)
        Me.ReplacedFrom.TabIndex = 508
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Orange
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(-8, 218)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(45, 10)
        Me.Label17.Text = "By"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Orange
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(-8, 209)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(45, 10)
        Me.Label18.Text = "Replcd"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Orange
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(-8, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 10)
        Me.Label3.Text = "From"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Orange
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(-8, 190)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 10)
        Me.Label9.Text = "Replcd"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CatalogIDLookupBindingSource2
        '
        Me.CatalogIDLookupBindingSource2.DataMember = "CatalogIDLookup"
        Me.CatalogIDLookupBindingSource2.DataSource = Me.DeviceLeadWaterDataSet
        '
        'ReplacedByLookup
        '
        Me.ReplacedByLookup.DataSource = Me.CatalogIDLookupBindingSource2
        Me.ReplacedByLookup.DisplayMember = "CatalogID"
        Me.ReplacedByLookup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ReplacedByLookup.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.ReplacedByLookup.Location = New System.Drawing.Point(36, 208)
        Me.ReplacedByLookup.Name = "ReplacedByLookup"
        Me.ReplacedByLookup.Size = New System.Drawing.Size(204, 19)
        Me.ReplacedByLookup.TabIndex = 507
        '
        'CatalogIDLookupBindingSource
        '
        Me.CatalogIDLookupBindingSource.DataMember = "CatalogIDLookup"
        Me.CatalogIDLookupBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'ReplacedFromLookup
        '
        Me.ReplacedFromLookup.DataSource = Me.CatalogIDLookupBindingSource
        Me.ReplacedFromLookup.DisplayMember = "CatalogID"
        Me.ReplacedFromLookup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ReplacedFromLookup.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Bold)
        Me.ReplacedFromLookup.Location = New System.Drawing.Point(36, 190)
        Me.ReplacedFromLookup.Name = "ReplacedFromLookup"
        Me.ReplacedFromLookup.Size = New System.Drawing.Size(204, 19)
        Me.ReplacedFromLookup.TabIndex = 506
        '
        'ReplaceButton
        '
        Me.ReplaceButton.Enabled = False
        Me.ReplaceButton.Location = New System.Drawing.Point(0, 283)
        Me.ReplaceButton.Name = "ReplaceButton"
        Me.ReplaceButton.Size = New System.Drawing.Size(60, 31)
        Me.ReplaceButton.TabIndex = 531
        Me.ReplaceButton.TabStop = False
        Me.ReplaceButton.Text = "Replace"
        '
        'WalkThroughSurveyDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.Orange
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.ReplaceButton)
        Me.Controls.Add(Me.Issue)
        Me.Controls.Add(Me.ReplacedBy)
        Me.Controls.Add(Me.ReplacedFrom)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ReplacedByLookup)
        Me.Controls.Add(Me.ReplacedFromLookup)
        Me.Controls.Add(Me.AssetTag)
        Me.Controls.Add(Me.OldCatID)
        Me.Controls.Add(Me.FixtureType)
        Me.Controls.Add(Me.ClosetRoom)
        Me.Controls.Add(Me.FunctionalSpace)
        Me.Controls.Add(Me.InspectionType)
        Me.Controls.Add(Me.InaccessibleReason)
        Me.Controls.Add(Me.Inaccessible)
        Me.Controls.Add(Me.iTag)
        Me.Controls.Add(Me.OOOReason)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ExecuteManualButton)
        Me.Controls.Add(Me.IssueToggleButton)
        Me.Controls.Add(Me.OutofOrder)
        Me.Controls.Add(Me.DoesNotExist)
        Me.Controls.Add(Me.Decommissioned)
        Me.Controls.Add(Me.NewRecord)
        Me.Controls.Add(Me.spaceCode)
        Me.Controls.Add(Me.fixtureRef)
        Me.Controls.Add(Me.BUILDINGNAME)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.NewCatID)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Floor)
        Me.Controls.Add(Me.CurrentBLDG)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.l1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.UserName)
        Me.Controls.Add(Me.FixtureNumber)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Address)
        Me.Controls.Add(Me.LogOffButton)
        Me.Controls.Add(Me.SaveCloseButton)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.orgTag)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "WalkThroughSurveyDetail"
        Me.Text = "CatalogID Detail"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.SpaceUseLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OutletLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeviceLeadWaterDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CatalogIDLookupBindingSource2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CatalogIDLookupBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
