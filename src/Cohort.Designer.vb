<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cohort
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
        Me.components = New System.ComponentModel.Container()
        Me.surveyButton = New System.Windows.Forms.Button()
        Me.SamplesButton = New System.Windows.Forms.Button()
        Me.CurrentSurvey = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Version = New System.Windows.Forms.Label()
        Me.UnitID = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UserName = New System.Windows.Forms.TextBox()
        Me.LogOffButton = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NextSampleNumber = New System.Windows.Forms.TextBox()
        Me.RouteDateID = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CurrentBLDG = New System.Windows.Forms.TextBox()
        Me.BUILDINGNAME = New System.Windows.Forms.TextBox()
        Me.COCButton = New System.Windows.Forms.Button()
        Me.ADDRESS = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GEO_DIST = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Boro = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.State_Code = New System.Windows.Forms.TextBox()
        Me.Zip = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Signing = New System.Windows.Forms.Label()
        Me.ConsultantSignature = New HandHeldProducts.Embedded.SignatureUserControl.SignatureControl()
        Me.signatureOKButton = New System.Windows.Forms.Button()
        Me.SignatureCancelButton = New System.Windows.Forms.Button()
        Me.ClearSigButton = New System.Windows.Forms.Button()
        Me.ReindexLabel = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DolphinXferRouteManningBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.InspectionType = New System.Windows.Forms.TextBox()
        Me.SurveyReportButton = New System.Windows.Forms.Button()
        CType(Me.DolphinXferRouteManningBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'surveyButton
        '
        Me.surveyButton.Location = New System.Drawing.Point(0, 75)
        Me.surveyButton.Name = "surveyButton"
        Me.surveyButton.Size = New System.Drawing.Size(80, 36)
        Me.surveyButton.TabIndex = 0
        Me.surveyButton.Text = "Survey"
        '
        'SamplesButton
        '
        Me.SamplesButton.Location = New System.Drawing.Point(80, 75)
        Me.SamplesButton.Name = "SamplesButton"
        Me.SamplesButton.Size = New System.Drawing.Size(80, 36)
        Me.SamplesButton.TabIndex = 1
        Me.SamplesButton.Text = "Samples "
        '
        'CurrentSurvey
        '
        Me.CurrentSurvey.BackColor = System.Drawing.Color.Wheat
        Me.CurrentSurvey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentSurvey.Location = New System.Drawing.Point(47, 217)
        Me.CurrentSurvey.Name = "CurrentSurvey"
        Me.CurrentSurvey.ReadOnly = True
        Me.CurrentSurvey.Size = New System.Drawing.Size(193, 21)
        Me.CurrentSurvey.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(-29, 217)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 15)
        Me.Label2.Text = "Project"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Version
        '
        Me.Version.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Version.Location = New System.Drawing.Point(0, 303)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(240, 15)
        Me.Version.Text = "Version 4.16 MC65  9-30-13"
        Me.Version.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UnitID
        '
        Me.UnitID.BackColor = System.Drawing.Color.Wheat
        Me.UnitID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UnitID.Location = New System.Drawing.Point(98, 259)
        Me.UnitID.Name = "UnitID"
        Me.UnitID.ReadOnly = True
        Me.UnitID.Size = New System.Drawing.Size(142, 21)
        Me.UnitID.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(-29, 261)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 15)
        Me.Label4.Text = "Unit ID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Timer1
        '
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(-29, 283)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 15)
        Me.Label3.Text = "User ID"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserName
        '
        Me.UserName.BackColor = System.Drawing.Color.Wheat
        Me.UserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UserName.Location = New System.Drawing.Point(98, 280)
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        Me.UserName.Size = New System.Drawing.Size(142, 21)
        Me.UserName.TabIndex = 17
        '
        'LogOffButton
        '
        Me.LogOffButton.Location = New System.Drawing.Point(160, 75)
        Me.LogOffButton.Name = "LogOffButton"
        Me.LogOffButton.Size = New System.Drawing.Size(80, 36)
        Me.LogOffButton.TabIndex = 28
        Me.LogOffButton.Text = "Back"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(-29, 239)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 15)
        Me.Label5.Text = "Next Sample #"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'NextSampleNumber
        '
        Me.NextSampleNumber.BackColor = System.Drawing.Color.Wheat
        Me.NextSampleNumber.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NextSampleNumber.Location = New System.Drawing.Point(98, 238)
        Me.NextSampleNumber.Name = "NextSampleNumber"
        Me.NextSampleNumber.ReadOnly = True
        Me.NextSampleNumber.Size = New System.Drawing.Size(142, 21)
        Me.NextSampleNumber.TabIndex = 43
        '
        'RouteDateID
        '
        Me.RouteDateID.BackColor = System.Drawing.Color.Wheat
        Me.RouteDateID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RouteDateID.Font = New System.Drawing.Font("Times New Roman", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.RouteDateID.Location = New System.Drawing.Point(227, 0)
        Me.RouteDateID.Name = "RouteDateID"
        Me.RouteDateID.ReadOnly = True
        Me.RouteDateID.Size = New System.Drawing.Size(10, 25)
        Me.RouteDateID.TabIndex = 45
        Me.RouteDateID.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(-29, 134)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 15)
        Me.Label7.Text = "Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.White
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(-29, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 15)
        Me.Label6.Text = "BOE#"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CurrentBLDG
        '
        Me.CurrentBLDG.BackColor = System.Drawing.Color.Wheat
        Me.CurrentBLDG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentBLDG.Location = New System.Drawing.Point(47, 112)
        Me.CurrentBLDG.Name = "CurrentBLDG"
        Me.CurrentBLDG.ReadOnly = True
        Me.CurrentBLDG.Size = New System.Drawing.Size(193, 21)
        Me.CurrentBLDG.TabIndex = 61
        '
        'BUILDINGNAME
        '
        Me.BUILDINGNAME.BackColor = System.Drawing.Color.Wheat
        Me.BUILDINGNAME.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BUILDINGNAME.Location = New System.Drawing.Point(47, 133)
        Me.BUILDINGNAME.Name = "BUILDINGNAME"
        Me.BUILDINGNAME.ReadOnly = True
        Me.BUILDINGNAME.Size = New System.Drawing.Size(193, 21)
        Me.BUILDINGNAME.TabIndex = 62
        '
        'COCButton
        '
        Me.COCButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.COCButton.Location = New System.Drawing.Point(120, 39)
        Me.COCButton.Name = "COCButton"
        Me.COCButton.Size = New System.Drawing.Size(120, 36)
        Me.COCButton.TabIndex = 71
        Me.COCButton.Text = "COC"
        '
        'ADDRESS
        '
        Me.ADDRESS.BackColor = System.Drawing.Color.Wheat
        Me.ADDRESS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ADDRESS.Location = New System.Drawing.Point(47, 154)
        Me.ADDRESS.Name = "ADDRESS"
        Me.ADDRESS.ReadOnly = True
        Me.ADDRESS.Size = New System.Drawing.Size(193, 21)
        Me.ADDRESS.TabIndex = 81
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(-29, 153)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 15)
        Me.Label1.Text = "Addr."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GEO_DIST
        '
        Me.GEO_DIST.BackColor = System.Drawing.Color.Wheat
        Me.GEO_DIST.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GEO_DIST.Location = New System.Drawing.Point(47, 196)
        Me.GEO_DIST.Name = "GEO_DIST"
        Me.GEO_DIST.ReadOnly = True
        Me.GEO_DIST.Size = New System.Drawing.Size(50, 21)
        Me.GEO_DIST.TabIndex = 84
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(-29, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(76, 15)
        Me.Label8.Text = "G-Dist"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Boro
        '
        Me.Boro.BackColor = System.Drawing.Color.Wheat
        Me.Boro.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Boro.Location = New System.Drawing.Point(143, 196)
        Me.Boro.Name = "Boro"
        Me.Boro.ReadOnly = True
        Me.Boro.Size = New System.Drawing.Size(97, 21)
        Me.Boro.TabIndex = 87
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(98, 197)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 22)
        Me.Label9.Text = "Boro"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'State_Code
        '
        Me.State_Code.BackColor = System.Drawing.Color.Wheat
        Me.State_Code.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.State_Code.Location = New System.Drawing.Point(47, 175)
        Me.State_Code.Name = "State_Code"
        Me.State_Code.ReadOnly = True
        Me.State_Code.Size = New System.Drawing.Size(50, 21)
        Me.State_Code.TabIndex = 91
        '
        'Zip
        '
        Me.Zip.BackColor = System.Drawing.Color.Wheat
        Me.Zip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Zip.Location = New System.Drawing.Point(143, 175)
        Me.Zip.Name = "Zip"
        Me.Zip.ReadOnly = True
        Me.Zip.Size = New System.Drawing.Size(97, 21)
        Me.Zip.TabIndex = 92
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(98, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 22)
        Me.Label10.Text = "Zip"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.White
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(-29, 174)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(76, 15)
        Me.Label11.Text = "State"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Signing
        '
        Me.Signing.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Signing.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Signing.Location = New System.Drawing.Point(0, 112)
        Me.Signing.Name = "Signing"
        Me.Signing.Size = New System.Drawing.Size(240, 153)
        Me.Signing.Text = "Please Sign In Box"
        Me.Signing.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Signing.Visible = False
        '
        'ConsultantSignature
        '
        Me.ConsultantSignature.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ConsultantSignature.BorderColor = System.Drawing.Color.Black
        Me.ConsultantSignature.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ConsultantSignature.DrawUpsideDown = False
        Me.ConsultantSignature.GuideColor = System.Drawing.Color.Red
        Me.ConsultantSignature.GuideFont = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.ConsultantSignature.GuideLocation = New System.Drawing.Point(-1, -1)
        Me.ConsultantSignature.GuideText = "X"
        Me.ConsultantSignature.HorizLineLocation = New System.Drawing.Point(0, 0)
        Me.ConsultantSignature.HorizLineSize = New System.Drawing.Size(0, 0)
        Me.ConsultantSignature.HorizLineVisible = False
        Me.ConsultantSignature.Location = New System.Drawing.Point(1, 154)
        Me.ConsultantSignature.Logo = Nothing
        Me.ConsultantSignature.LogoLocation = New System.Drawing.Point(-1, -1)
        Me.ConsultantSignature.Name = "ConsultantSignature"
        Me.ConsultantSignature.OverlayAlignment = CType(2, HandHeldProducts.Embedded.SignatureUserControl.SignatureControl.Alignment)
        Me.ConsultantSignature.OverlayText = ""
        Me.ConsultantSignature.PenColor = System.Drawing.Color.Black
        Me.ConsultantSignature.Prompt = ""
        Me.ConsultantSignature.PromptFont = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle))
        Me.ConsultantSignature.PromptLocation = New System.Drawing.Point(-1, -1)
        Me.ConsultantSignature.PromptShowAlways = False
        Me.ConsultantSignature.ShowGuide = False
        Me.ConsultantSignature.ShowLogo = False
        Me.ConsultantSignature.Size = New System.Drawing.Size(239, 48)
        Me.ConsultantSignature.TabIndex = 350
        Me.ConsultantSignature.TabStop = False
        Me.ConsultantSignature.Tag = ""
        Me.ConsultantSignature.Visible = False
        '
        'signatureOKButton
        '
        Me.signatureOKButton.Location = New System.Drawing.Point(0, 265)
        Me.signatureOKButton.Name = "signatureOKButton"
        Me.signatureOKButton.Size = New System.Drawing.Size(80, 36)
        Me.signatureOKButton.TabIndex = 351
        Me.signatureOKButton.Text = "OK"
        Me.signatureOKButton.Visible = False
        '
        'SignatureCancelButton
        '
        Me.SignatureCancelButton.Location = New System.Drawing.Point(160, 265)
        Me.SignatureCancelButton.Name = "SignatureCancelButton"
        Me.SignatureCancelButton.Size = New System.Drawing.Size(80, 36)
        Me.SignatureCancelButton.TabIndex = 352
        Me.SignatureCancelButton.Text = "Cancel"
        Me.SignatureCancelButton.Visible = False
        '
        'ClearSigButton
        '
        Me.ClearSigButton.Location = New System.Drawing.Point(80, 265)
        Me.ClearSigButton.Name = "ClearSigButton"
        Me.ClearSigButton.Size = New System.Drawing.Size(80, 36)
        Me.ClearSigButton.TabIndex = 367
        Me.ClearSigButton.Text = "Clear"
        Me.ClearSigButton.Visible = False
        '
        'ReindexLabel
        '
        Me.ReindexLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ReindexLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ReindexLabel.ForeColor = System.Drawing.Color.Maroon
        Me.ReindexLabel.Location = New System.Drawing.Point(35, 116)
        Me.ReindexLabel.Name = "ReindexLabel"
        Me.ReindexLabel.Size = New System.Drawing.Size(160, 77)
        Me.ReindexLabel.Text = "Re-Index of database may take 3 minutes - please wait"
        Me.ReindexLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ReindexLabel.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Yellow
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(0, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(240, 19)
        Me.Label12.Text = "Cohort Survey / Sampling"
        '
        'DolphinXferRouteManningBindingSource
        '
        '
        'InspectionType
        '
        Me.InspectionType.BackColor = System.Drawing.Color.Wheat
        Me.InspectionType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InspectionType.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.InspectionType.Location = New System.Drawing.Point(0, 0)
        Me.InspectionType.Name = "InspectionType"
        Me.InspectionType.ReadOnly = True
        Me.InspectionType.Size = New System.Drawing.Size(240, 21)
        Me.InspectionType.TabIndex = 399
        '
        'SurveyReportButton
        '
        Me.SurveyReportButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SurveyReportButton.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.SurveyReportButton.Location = New System.Drawing.Point(0, 39)
        Me.SurveyReportButton.Name = "SurveyReportButton"
        Me.SurveyReportButton.Size = New System.Drawing.Size(120, 36)
        Me.SurveyReportButton.TabIndex = 383
        Me.SurveyReportButton.Text = "Survey Report"
        '
        'Cohort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.InspectionType)
        Me.Controls.Add(Me.ConsultantSignature)
        Me.Controls.Add(Me.SurveyReportButton)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.ReindexLabel)
        Me.Controls.Add(Me.ClearSigButton)
        Me.Controls.Add(Me.SignatureCancelButton)
        Me.Controls.Add(Me.signatureOKButton)
        Me.Controls.Add(Me.Signing)
        Me.Controls.Add(Me.CurrentSurvey)
        Me.Controls.Add(Me.COCButton)
        Me.Controls.Add(Me.LogOffButton)
        Me.Controls.Add(Me.SamplesButton)
        Me.Controls.Add(Me.surveyButton)
        Me.Controls.Add(Me.ADDRESS)
        Me.Controls.Add(Me.State_Code)
        Me.Controls.Add(Me.Zip)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.GEO_DIST)
        Me.Controls.Add(Me.Boro)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BUILDINGNAME)
        Me.Controls.Add(Me.CurrentBLDG)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NextSampleNumber)
        Me.Controls.Add(Me.UserName)
        Me.Controls.Add(Me.UnitID)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RouteDateID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "Cohort"
        Me.Text = "Home"
        Me.TopMost = True
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DolphinXferRouteManningBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents surveyButton As System.Windows.Forms.Button
    Friend WithEvents SamplesButton As System.Windows.Forms.Button
    Friend WithEvents CurrentSurvey As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DolphinXferRouteManningBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents UnitID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UserName As System.Windows.Forms.TextBox
    Friend WithEvents LogOffButton As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NextSampleNumber As System.Windows.Forms.TextBox
    Friend WithEvents RouteDateID As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CurrentBLDG As System.Windows.Forms.TextBox
    Friend WithEvents BUILDINGNAME As System.Windows.Forms.TextBox
    Friend WithEvents COCButton As System.Windows.Forms.Button
    Friend WithEvents ADDRESS As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GEO_DIST As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Boro As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents State_Code As System.Windows.Forms.TextBox
    Friend WithEvents Zip As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Signing As System.Windows.Forms.Label
    Friend WithEvents signatureOKButton As System.Windows.Forms.Button
    Friend WithEvents SignatureCancelButton As System.Windows.Forms.Button
    Friend WithEvents ClearSigButton As System.Windows.Forms.Button
    Friend WithEvents ReindexLabel As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents ConsultantSignature As HandHeldProducts.Embedded.SignatureUserControl.SignatureControl
    Friend WithEvents InspectionType As System.Windows.Forms.TextBox
    Friend WithEvents SurveyReportButton As System.Windows.Forms.Button
End Class
