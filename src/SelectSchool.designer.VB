<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectSchool
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ExitButton = New System.Windows.Forms.Button
        Me.Address = New System.Windows.Forms.TextBox
        Me.BUILDINGNAME = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GEODIST = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CustLast = New System.Windows.Forms.TextBox
        Me.CustFirst = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbl12 = New System.Windows.Forms.Label
        Me.DeviceLeadWaterBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DeviceLeadWaterDataSet = New RennoLor.DeviceLeadWaterDataSet
        Me.ActiveBuildingsBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.CurrentBLDG = New System.Windows.Forms.ComboBox
        Me.FLSQFT = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.version = New System.Windows.Forms.Label
        Me.Team = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ActiveBuildingsTableAdapter = New RennoLor.DeviceLeadWaterDataSetTableAdapters.ActiveBuildingsTableAdapter
        Me.CurrentSurvey = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.WorkOrderNo = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ClearDisplayedSamplesButton = New System.Windows.Forms.Button
        Me.SampleSequenceType = New System.Windows.Forms.ComboBox
        Me.passWD = New System.Windows.Forms.Label
        Me.BuildingAssetTag = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Skip200Check = New System.Windows.Forms.CheckBox
        CType(Me.DeviceLeadWaterBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActiveBuildingsBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ExitButton
        '
        Me.ExitButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ExitButton.Location = New System.Drawing.Point(174, 264)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(66, 32)
        Me.ExitButton.TabIndex = 1
        Me.ExitButton.Text = "Back"
        '
        'Address
        '
        Me.Address.BackColor = System.Drawing.Color.Wheat
        Me.Address.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Address.Location = New System.Drawing.Point(50, 61)
        Me.Address.Name = "Address"
        Me.Address.ReadOnly = True
        Me.Address.Size = New System.Drawing.Size(190, 21)
        Me.Address.TabIndex = 93
        '
        'BUILDINGNAME
        '
        Me.BUILDINGNAME.BackColor = System.Drawing.Color.Wheat
        Me.BUILDINGNAME.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BUILDINGNAME.Location = New System.Drawing.Point(50, 40)
        Me.BUILDINGNAME.Name = "BUILDINGNAME"
        Me.BUILDINGNAME.ReadOnly = True
        Me.BUILDINGNAME.Size = New System.Drawing.Size(190, 21)
        Me.BUILDINGNAME.TabIndex = 92
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(-2, 63)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.Text = "Addrs"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(-2, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 16)
        Me.Label7.Text = "Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(-2, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.Text = "BOE#"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GEODIST
        '
        Me.GEODIST.BackColor = System.Drawing.Color.Wheat
        Me.GEODIST.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GEODIST.Location = New System.Drawing.Point(50, 82)
        Me.GEODIST.Name = "GEODIST"
        Me.GEODIST.ReadOnly = True
        Me.GEODIST.Size = New System.Drawing.Size(54, 21)
        Me.GEODIST.TabIndex = 102
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(-2, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.Text = "GeoDist"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CustLast
        '
        Me.CustLast.BackColor = System.Drawing.Color.Wheat
        Me.CustLast.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CustLast.Location = New System.Drawing.Point(50, 145)
        Me.CustLast.Name = "CustLast"
        Me.CustLast.ReadOnly = True
        Me.CustLast.Size = New System.Drawing.Size(190, 21)
        Me.CustLast.TabIndex = 113
        '
        'CustFirst
        '
        Me.CustFirst.BackColor = System.Drawing.Color.Wheat
        Me.CustFirst.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CustFirst.Location = New System.Drawing.Point(50, 124)
        Me.CustFirst.Name = "CustFirst"
        Me.CustFirst.ReadOnly = True
        Me.CustFirst.Size = New System.Drawing.Size(190, 21)
        Me.CustFirst.TabIndex = 112
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(-2, 146)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 16)
        Me.Label5.Text = "Last"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbl12
        '
        Me.lbl12.BackColor = System.Drawing.Color.White
        Me.lbl12.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lbl12.ForeColor = System.Drawing.Color.Black
        Me.lbl12.Location = New System.Drawing.Point(162, 106)
        Me.lbl12.Name = "lbl12"
        Me.lbl12.Size = New System.Drawing.Size(78, 16)
        Me.lbl12.Text = "Custodian"
        Me.lbl12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DeviceLeadWaterBindingSource
        '
        Me.DeviceLeadWaterBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        Me.DeviceLeadWaterBindingSource.Position = 0
        '
        'DeviceLeadWaterDataSet
        '
        Me.DeviceLeadWaterDataSet.DataSetName = "DeviceLeadWaterDataSet"
        Me.DeviceLeadWaterDataSet.Prefix = ""
        Me.DeviceLeadWaterDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ActiveBuildingsBindingSource
        '
        Me.ActiveBuildingsBindingSource.DataMember = "ActiveBuildings"
        Me.ActiveBuildingsBindingSource.DataSource = Me.DeviceLeadWaterDataSet
        '
        'CurrentBLDG
        '
        Me.CurrentBLDG.DataSource = Me.ActiveBuildingsBindingSource
        Me.CurrentBLDG.DisplayMember = "BLDG"
        Me.CurrentBLDG.Location = New System.Drawing.Point(50, 18)
        Me.CurrentBLDG.Name = "CurrentBLDG"
        Me.CurrentBLDG.Size = New System.Drawing.Size(190, 22)
        Me.CurrentBLDG.TabIndex = 117
        Me.CurrentBLDG.TabStop = False
        Me.CurrentBLDG.ValueMember = "BLDG"
        '
        'FLSQFT
        '
        Me.FLSQFT.BackColor = System.Drawing.Color.Wheat
        Me.FLSQFT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FLSQFT.Location = New System.Drawing.Point(186, 82)
        Me.FLSQFT.Name = "FLSQFT"
        Me.FLSQFT.ReadOnly = True
        Me.FLSQFT.Size = New System.Drawing.Size(54, 21)
        Me.FLSQFT.TabIndex = 141
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(136, 84)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 16)
        Me.Label14.Text = "FlSqFt"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'version
        '
        Me.version.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.version.Location = New System.Drawing.Point(6, 296)
        Me.version.Name = "version"
        Me.version.Size = New System.Drawing.Size(234, 15)
        Me.version.Text = "Version 4.10.1.6 FTP 01/07/15- MC 9190"
        Me.version.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Team
        '
        Me.Team.BackColor = System.Drawing.Color.Wheat
        Me.Team.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Team.Location = New System.Drawing.Point(50, 103)
        Me.Team.Name = "Team"
        Me.Team.ReadOnly = True
        Me.Team.Size = New System.Drawing.Size(54, 21)
        Me.Team.TabIndex = 159
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(-2, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.Text = "Team"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(-2, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 18)
        Me.Label2.Text = "First"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ActiveBuildingsTableAdapter
        '
        Me.ActiveBuildingsTableAdapter.ClearBeforeFill = True
        '
        'CurrentSurvey
        '
        Me.CurrentSurvey.BackColor = System.Drawing.Color.White
        Me.CurrentSurvey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentSurvey.Location = New System.Drawing.Point(50, 166)
        Me.CurrentSurvey.Name = "CurrentSurvey"
        Me.CurrentSurvey.Size = New System.Drawing.Size(190, 21)
        Me.CurrentSurvey.TabIndex = 171
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(0, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 16)
        Me.Label6.Text = "Project "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'WorkOrderNo
        '
        Me.WorkOrderNo.BackColor = System.Drawing.Color.White
        Me.WorkOrderNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WorkOrderNo.Location = New System.Drawing.Point(50, 187)
        Me.WorkOrderNo.Name = "WorkOrderNo"
        Me.WorkOrderNo.Size = New System.Drawing.Size(190, 21)
        Me.WorkOrderNo.TabIndex = 174
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(0, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 23)
        Me.Label8.Text = "Work"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClearDisplayedSamplesButton
        '
        Me.ClearDisplayedSamplesButton.Font = New System.Drawing.Font("Tahoma", 6.0!, System.Drawing.FontStyle.Bold)
        Me.ClearDisplayedSamplesButton.Location = New System.Drawing.Point(127, 233)
        Me.ClearDisplayedSamplesButton.Name = "ClearDisplayedSamplesButton"
        Me.ClearDisplayedSamplesButton.Size = New System.Drawing.Size(113, 31)
        Me.ClearDisplayedSamplesButton.TabIndex = 188
        Me.ClearDisplayedSamplesButton.Text = "Clear Displayed Samples "
        '
        'SampleSequenceType
        '
        Me.SampleSequenceType.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.SampleSequenceType.Items.Add("Sequential SampleIDs")
        Me.SampleSequenceType.Items.Add("SampleIDs fm FixtureRef")
        Me.SampleSequenceType.Location = New System.Drawing.Point(6, 264)
        Me.SampleSequenceType.Name = "SampleSequenceType"
        Me.SampleSequenceType.Size = New System.Drawing.Size(162, 20)
        Me.SampleSequenceType.TabIndex = 202
        '
        'passWD
        '
        Me.passWD.BackColor = System.Drawing.Color.White
        Me.passWD.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.passWD.ForeColor = System.Drawing.Color.Black
        Me.passWD.Location = New System.Drawing.Point(101, 18)
        Me.passWD.Name = "passWD"
        Me.passWD.Size = New System.Drawing.Size(48, 16)
        Me.passWD.Text = "Last"
        Me.passWD.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.passWD.Visible = False
        '
        'BuildingAssetTag
        '
        Me.BuildingAssetTag.BackColor = System.Drawing.Color.Wheat
        Me.BuildingAssetTag.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BuildingAssetTag.Location = New System.Drawing.Point(50, 206)
        Me.BuildingAssetTag.Name = "BuildingAssetTag"
        Me.BuildingAssetTag.ReadOnly = True
        Me.BuildingAssetTag.Size = New System.Drawing.Size(118, 21)
        Me.BuildingAssetTag.TabIndex = 217
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(0, 212)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 19)
        Me.Label10.Text = "Tag"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(0, 198)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 16)
        Me.Label11.Text = "Order"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Button1.Location = New System.Drawing.Point(171, 206)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 27)
        Me.Button1.TabIndex = 232
        Me.Button1.Text = "New Tag"
        '
        'Skip200Check
        '
        Me.Skip200Check.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Skip200Check.Location = New System.Drawing.Point(3, 233)
        Me.Skip200Check.Name = "Skip200Check"
        Me.Skip200Check.Size = New System.Drawing.Size(118, 25)
        Me.Skip200Check.TabIndex = 248
        Me.Skip200Check.Text = "Skip 200 Seq #s"
        '
        'SelectSchool
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.Skip200Check)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.BuildingAssetTag)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.SampleSequenceType)
        Me.Controls.Add(Me.ClearDisplayedSamplesButton)
        Me.Controls.Add(Me.WorkOrderNo)
        Me.Controls.Add(Me.CurrentSurvey)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Team)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.version)
        Me.Controls.Add(Me.FLSQFT)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.CurrentBLDG)
        Me.Controls.Add(Me.CustLast)
        Me.Controls.Add(Me.CustFirst)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbl12)
        Me.Controls.Add(Me.GEODIST)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Address)
        Me.Controls.Add(Me.BUILDINGNAME)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.passWD)
        Me.Controls.Add(Me.Label8)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectSchool"
        Me.Text = "Select School"
        CType(Me.DeviceLeadWaterBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DeviceLeadWaterDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActiveBuildingsBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Address As System.Windows.Forms.TextBox
    Friend WithEvents BUILDINGNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GEODIST As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CustLast As System.Windows.Forms.TextBox
    Friend WithEvents CustFirst As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbl12 As System.Windows.Forms.Label
    Friend WithEvents CurrentBLDG As System.Windows.Forms.ComboBox
    Friend WithEvents FLSQFT As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents version As System.Windows.Forms.Label
    Friend WithEvents Team As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DeviceLeadWaterBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DeviceLeadWaterDataSet As RennoLor.DeviceLeadWaterDataSet
    Friend WithEvents ActiveBuildingsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ActiveBuildingsTableAdapter As RennoLor.DeviceLeadWaterDataSetTableAdapters.ActiveBuildingsTableAdapter
    Friend WithEvents CurrentSurvey As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents WorkOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ClearDisplayedSamplesButton As System.Windows.Forms.Button
    Friend WithEvents SampleSequenceType As System.Windows.Forms.ComboBox
    Friend WithEvents passWD As System.Windows.Forms.Label
    Friend WithEvents BuildingAssetTag As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Skip200Check As System.Windows.Forms.CheckBox
End Class
