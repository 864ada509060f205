Partial Public Class Login
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.username = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.password = New System.Windows.Forms.TextBox
        Me.LoginButton = New System.Windows.Forms.Button
        Me.ReadOnlyField = New System.Windows.Forms.CheckBox
        Me.version = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.ItemsInQueue = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ExitButton = New System.Windows.Forms.Button
        Me.waitingForDownloadLabel = New System.Windows.Forms.Label
        Me.UpdateButton = New System.Windows.Forms.Button
        Me.SetupButton = New System.Windows.Forms.Button
        Me.QueueCheckTimer = New System.Windows.Forms.Timer
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.CurrentBLDG = New System.Windows.Forms.TextBox
        Me.BUILDINGNAME = New System.Windows.Forms.TextBox
        Me.ActiveBLDGList = New System.Windows.Forms.TextBox
        Me.lblState = New System.Windows.Forms.Label
        Me.pbProgress = New System.Windows.Forms.ProgressBar
        Me.DTG = New System.Windows.Forms.Label
        Me.UploadButton = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.txtlog = New System.Windows.Forms.TextBox
        Me.LocalPath = New System.Windows.Forms.TextBox
        Me.RemotePath = New System.Windows.Forms.TextBox
        Me.ShowCheck = New System.Windows.Forms.CheckBox
        Me.ReindexLabel = New System.Windows.Forms.Label
        Me.InspectionType = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'username
        '
        Me.username.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.username.ForeColor = System.Drawing.Color.Red
        Me.username.Location = New System.Drawing.Point(133, 21)
        Me.username.Name = "username"
        Me.username.Size = New System.Drawing.Size(107, 26)
        Me.username.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(81, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 18)
        Me.Label1.Text = "User:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(62, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 18)
        Me.Label2.Text = "Password:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'password
        '
        Me.password.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.password.ForeColor = System.Drawing.Color.Red
        Me.password.Location = New System.Drawing.Point(133, 45)
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.Size = New System.Drawing.Size(107, 26)
        Me.password.TabIndex = 1
        '
        'LoginButton
        '
        Me.LoginButton.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LoginButton.Location = New System.Drawing.Point(0, 66)
        Me.LoginButton.Name = "LoginButton"
        Me.LoginButton.Size = New System.Drawing.Size(105, 31)
        Me.LoginButton.TabIndex = 2
        Me.LoginButton.Text = "Log In"
        '
        'ReadOnlyField
        '
        Me.ReadOnlyField.Location = New System.Drawing.Point(3, 21)
        Me.ReadOnlyField.Name = "ReadOnlyField"
        Me.ReadOnlyField.Size = New System.Drawing.Size(27, 20)
        Me.ReadOnlyField.TabIndex = 7
        Me.ReadOnlyField.Text = "CheckBox1"
        Me.ReadOnlyField.Visible = False
        '
        'version
        '
        Me.version.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.version.Location = New System.Drawing.Point(0, 285)
        Me.version.Name = "version"
        Me.version.Size = New System.Drawing.Size(239, 15)
        Me.version.Text = "Version 4.10.1.6 FTP 01/07/15- MC 9190"
        Me.version.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(-1, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(94, 56)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ItemsInQueue
        '
        Me.ItemsInQueue.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.ItemsInQueue.ForeColor = System.Drawing.Color.Red
        Me.ItemsInQueue.Location = New System.Drawing.Point(182, 71)
        Me.ItemsInQueue.Name = "ItemsInQueue"
        Me.ItemsInQueue.Size = New System.Drawing.Size(58, 26)
        Me.ItemsInQueue.TabIndex = 77
        Me.ItemsInQueue.TabStop = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(99, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 30)
        Me.Label3.Text = "# Items in Queue:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExitButton
        '
        Me.ExitButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ExitButton.Location = New System.Drawing.Point(180, 255)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(60, 32)
        Me.ExitButton.TabIndex = 76
        Me.ExitButton.Text = "Exit"
        '
        'waitingForDownloadLabel
        '
        Me.waitingForDownloadLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.waitingForDownloadLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.waitingForDownloadLabel.ForeColor = System.Drawing.Color.Red
        Me.waitingForDownloadLabel.Location = New System.Drawing.Point(SWP_SHOWWINDOW, 155)
        Me.waitingForDownloadLabel.Name = "waitingForDownloadLabel"
        Me.waitingForDownloadLabel.Size = New System.Drawing.Size(90, 41)
        Me.waitingForDownloadLabel.Text = "Waiting for Download"
        Me.waitingForDownloadLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.waitingForDownloadLabel.Visible = False
        '
        'UpdateButton
        '
        Me.UpdateButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.UpdateButton.Location = New System.Drawing.Point(0, 255)
        Me.UpdateButton.Name = "UpdateButton"
        Me.UpdateButton.Size = New System.Drawing.Size(60, 32)
        Me.UpdateButton.TabIndex = 75
        Me.UpdateButton.Text = "Update"
        '
        'SetupButton
        '
        Me.SetupButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.SetupButton.Location = New System.Drawing.Point(60, 255)
        Me.SetupButton.Name = "SetupButton"
        Me.SetupButton.Size = New System.Drawing.Size(60, 32)
        Me.SetupButton.TabIndex = 74
        Me.SetupButton.Text = "Setup"
        '
        'QueueCheckTimer
        '
        Me.QueueCheckTimer.Enabled = True
        Me.QueueCheckTimer.Interval = 10000
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(0, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 22)
        Me.Label4.Text = "BOE#"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(0, 119)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 22)
        Me.Label7.Text = "Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(0, 143)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(37, 22)
        Me.Label9.Text = "Addrs"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CurrentBLDG
        '
        Me.CurrentBLDG.BackColor = System.Drawing.Color.Wheat
        Me.CurrentBLDG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentBLDG.Location = New System.Drawing.Point(40, 101)
        Me.CurrentBLDG.Name = "CurrentBLDG"
        Me.CurrentBLDG.ReadOnly = True
        Me.CurrentBLDG.Size = New System.Drawing.Size(200, 21)
        Me.CurrentBLDG.TabIndex = 85
        '
        'BUILDINGNAME
        '
        Me.BUILDINGNAME.BackColor = System.Drawing.Color.Wheat
        Me.BUILDINGNAME.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BUILDINGNAME.Location = New System.Drawing.Point(40, 122)
        Me.BUILDINGNAME.Name = "BUILDINGNAME"
        Me.BUILDINGNAME.ReadOnly = True
        Me.BUILDINGNAME.Size = New System.Drawing.Size(200, 21)
        Me.BUILDINGNAME.TabIndex = 86
        '
        'ActiveBLDGList
        '
        Me.ActiveBLDGList.BackColor = System.Drawing.Color.Wheat
        Me.ActiveBLDGList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ActiveBLDGList.Location = New System.Drawing.Point(40, 143)
        Me.ActiveBLDGList.Name = "ActiveBLDGList"
        Me.ActiveBLDGList.ReadOnly = True
        Me.ActiveBLDGList.Size = New System.Drawing.Size(200, 21)
        Me.ActiveBLDGList.TabIndex = 87
        '
        'lblState
        '
        Me.lblState.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), SWP_HIDEWINDOW, SWP_HIDEWINDOW)
        Me.lblState.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblState.Location = New System.Drawing.Point(0, 222)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(239, 19)
        Me.lblState.Text = "Not connected"
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblState.Visible = False
        '
        'pbProgress
        '
        Me.pbProgress.Location = New System.Drawing.Point(0, 205)
        Me.pbProgress.Maximum = 10000
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(239, 18)
        Me.pbProgress.Visible = False
        '
        'DTG
        '
        Me.DTG.BackColor = System.Drawing.Color.LightGray
        Me.DTG.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.DTG.Location = New System.Drawing.Point(0, 241)
        Me.DTG.Name = "DTG"
        Me.DTG.Size = New System.Drawing.Size(239, 15)
        Me.DTG.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UploadButton
        '
        Me.UploadButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.UploadButton.Location = New System.Drawing.Point(120, 255)
        Me.UploadButton.Name = "UploadButton"
        Me.UploadButton.Size = New System.Drawing.Size(60, 32)
        Me.UploadButton.TabIndex = 104
        Me.UploadButton.TabStop = False
        Me.UploadButton.Text = "Upload"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 556)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(799, 22)
        '
        'txtlog
        '
        Me.txtlog.BackColor = System.Drawing.Color.White
        Me.txtlog.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.txtlog.Location = New System.Drawing.Point(3, 101)
        Me.txtlog.Multiline = True
        Me.txtlog.Name = "txtlog"
        Me.txtlog.Size = New System.Drawing.Size(115, 57)
        Me.txtlog.TabIndex = 106
        Me.txtlog.TabStop = False
        Me.txtlog.Visible = False
        '
        'LocalPath
        '
        Me.LocalPath.BackColor = System.Drawing.Color.White
        Me.LocalPath.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LocalPath.Location = New System.Drawing.Point(120, 0)
        Me.LocalPath.Multiline = True
        Me.LocalPath.Name = "LocalPath"
        Me.LocalPath.Size = New System.Drawing.Size(59, 10)
        Me.LocalPath.TabIndex = 108
        Me.LocalPath.TabStop = False
        Me.LocalPath.Visible = False
        '
        'RemotePath
        '
        Me.RemotePath.BackColor = System.Drawing.Color.White
        Me.RemotePath.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.RemotePath.Location = New System.Drawing.Point(183, 0)
        Me.RemotePath.Multiline = True
        Me.RemotePath.Name = "RemotePath"
        Me.RemotePath.Size = New System.Drawing.Size(59, 10)
        Me.RemotePath.TabIndex = 107
        Me.RemotePath.TabStop = False
        Me.RemotePath.Visible = False
        '
        'ShowCheck
        '
        Me.ShowCheck.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ShowCheck.Location = New System.Drawing.Point(0, -4)
        Me.ShowCheck.Name = "ShowCheck"
        Me.ShowCheck.Size = New System.Drawing.Size(23, 19)
        Me.ShowCheck.TabIndex = 109
        Me.ShowCheck.TabStop = False
        '
        'ReindexLabel
        '
        Me.ReindexLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ReindexLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ReindexLabel.ForeColor = System.Drawing.Color.Maroon
        Me.ReindexLabel.Location = New System.Drawing.Point(40, 63)
        Me.ReindexLabel.Name = "ReindexLabel"
        Me.ReindexLabel.Size = New System.Drawing.Size(145, 77)
        Me.ReindexLabel.Text = "Re-Index of database may take 3 minutes - please wait"
        Me.ReindexLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ReindexLabel.Visible = False
        '
        'InspectionType
        '
        Me.InspectionType.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.InspectionType.Items.Add("Re-labeling")
        Me.InspectionType.Items.Add("Cohort2023 Initial Survey")
        Me.InspectionType.Items.Add("Cohort2023 Post Remediation")
        Me.InspectionType.Items.Add("Cohort2024 Initial Survey")
        Me.InspectionType.Items.Add("Cohort2024 Post Remediation")
        Me.InspectionType.Items.Add("Non Program Initial Survey")
        Me.InspectionType.Items.Add("Non Program Post Remediation")
        Me.InspectionType.Location = New System.Drawing.Point(0, 166)
        Me.InspectionType.Name = "InspectionType"
        Me.InspectionType.Size = New System.Drawing.Size(239, 24)
        Me.InspectionType.TabIndex = 122
        '
        'Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(799, 578)
        Me.ControlBox = False
        Me.Controls.Add(Me.waitingForDownloadLabel)
        Me.Controls.Add(Me.UploadButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.UpdateButton)
        Me.Controls.Add(Me.SetupButton)
        Me.Controls.Add(Me.ReindexLabel)
        Me.Controls.Add(Me.ShowCheck)
        Me.Controls.Add(Me.LocalPath)
        Me.Controls.Add(Me.RemotePath)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.DTG)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.pbProgress)
        Me.Controls.Add(Me.ActiveBLDGList)
        Me.Controls.Add(Me.BUILDINGNAME)
        Me.Controls.Add(Me.CurrentBLDG)
        Me.Controls.Add(Me.LoginButton)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ItemsInQueue)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.username)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.version)
        Me.Controls.Add(Me.ReadOnlyField)
        Me.Controls.Add(Me.txtlog)
        Me.Controls.Add(Me.InspectionType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "Login"
        Me.Text = "Login"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
