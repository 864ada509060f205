<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurationForm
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
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.pswd = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.SplashLabel = New System.Windows.Forms.Label()
        Me.passWD = New System.Windows.Forms.TextBox()
        Me.NewPWD = New System.Windows.Forms.Button()
        Me.PWD1 = New System.Windows.Forms.TextBox()
        Me.PWD2 = New System.Windows.Forms.TextBox()
        Me.PWDControl = New System.Windows.Forms.TextBox()
        Me.SetNewPWD = New System.Windows.Forms.Button()
        Me.newpwdLabel1 = New System.Windows.Forms.Label()
        Me.newpwdLabel2 = New System.Windows.Forms.Label()
        Me.newpwdLabelControl = New System.Windows.Forms.Label()
        Me.newFTPServer = New System.Windows.Forms.TextBox()
        Me.newFTPServerLabel = New System.Windows.Forms.Label()
        Me.newFTPUserLabel = New System.Windows.Forms.Label()
        Me.newFTPUser = New System.Windows.Forms.TextBox()
        Me.newFTPPwdLabel = New System.Windows.Forms.Label()
        Me.newFTPPwd = New System.Windows.Forms.TextBox()
        Me.SetUpFTPButton = New System.Windows.Forms.Button()
        Me.ftpBlankLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.version = New System.Windows.Forms.Label()
        Me.UnitID = New System.Windows.Forms.TextBox()
        Me.UnitIDLabel = New System.Windows.Forms.Label()
        Me.PurgeBackupButton = New System.Windows.Forms.Button()
        Me.ChangeSchoolButton = New System.Windows.Forms.Button()
        Me.newFTPPort = New System.Windows.Forms.TextBox()
        Me.newFTPPortLabel = New System.Windows.Forms.Label()
        Me.newFTPKey = New System.Windows.Forms.TextBox()
        Me.newFTPKeyLabel = New System.Windows.Forms.Label()
        Me.loadNewSettingsButton = New System.Windows.Forms.Button()
        Me.loadOldSettingsButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ExitButton
        '
        Me.ExitButton.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.ExitButton.Location = New System.Drawing.Point(118, 241)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(108, 32)
        Me.ExitButton.TabIndex = 44
        Me.ExitButton.Text = "Back"
        '
        'pswd
        '
        Me.pswd.AcceptsReturn = True
        Me.pswd.Location = New System.Drawing.Point(83, 61)
        Me.pswd.Name = "pswd"
        Me.pswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pswd.Size = New System.Drawing.Size(78, 21)
        Me.pswd.TabIndex = 6
        Me.pswd.Text = "TextBox1"
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.PasswordLabel.Location = New System.Drawing.Point(0, 61)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Size = New System.Drawing.Size(77, 23)
        Me.PasswordLabel.Text = "Password"
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OKButton
        '
        Me.OKButton.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.OKButton.Location = New System.Drawing.Point(167, 61)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(57, 32)
        Me.OKButton.TabIndex = 8
        Me.OKButton.Text = "OK"
        '
        'SplashLabel
        '
        Me.SplashLabel.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SplashLabel.ForeColor = System.Drawing.Color.Red
        Me.SplashLabel.Location = New System.Drawing.Point(3, 0)
        Me.SplashLabel.Name = "SplashLabel"
        Me.SplashLabel.Size = New System.Drawing.Size(234, 56)
        Me.SplashLabel.Text = "Protected area. Type password to continue."
        Me.SplashLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'passWD
        '
        Me.passWD.Location = New System.Drawing.Point(12, 3)
        Me.passWD.Name = "passWD"
        Me.passWD.Size = New System.Drawing.Size(13, 21)
        Me.passWD.TabIndex = 18
        Me.passWD.Text = "TextBox1"
        Me.passWD.Visible = False
        '
        'NewPWD
        '
        Me.NewPWD.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.NewPWD.Location = New System.Drawing.Point(17, 47)
        Me.NewPWD.Name = "NewPWD"
        Me.NewPWD.Size = New System.Drawing.Size(101, 32)
        Me.NewPWD.TabIndex = 23
        Me.NewPWD.Text = "NewPWD"
        Me.NewPWD.Visible = False
        '
        'PWD1
        '
        Me.PWD1.AcceptsReturn = True
        Me.PWD1.Location = New System.Drawing.Point(174, 104)
        Me.PWD1.Name = "PWD1"
        Me.PWD1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PWD1.Size = New System.Drawing.Size(52, 21)
        Me.PWD1.TabIndex = 24
        Me.PWD1.Text = "TextBox2"
        Me.PWD1.Visible = False
        '
        'PWD2
        '
        Me.PWD2.AcceptsReturn = True
        Me.PWD2.Location = New System.Drawing.Point(174, 169)
        Me.PWD2.Name = "PWD2"
        Me.PWD2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PWD2.Size = New System.Drawing.Size(52, 21)
        Me.PWD2.TabIndex = 40
        Me.PWD2.Text = "TextBox2"
        Me.PWD2.Visible = False
        '
        'PWDControl
        '
        Me.PWDControl.AcceptsReturn = True
        Me.PWDControl.Location = New System.Drawing.Point(174, 190)
        Me.PWDControl.Name = "PWDControl"
        Me.PWDControl.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PWDControl.Size = New System.Drawing.Size(52, 21)
        Me.PWDControl.TabIndex = 41
        Me.PWDControl.Text = "TextBox2"
        Me.PWDControl.Visible = False
        '
        'SetNewPWD
        '
        Me.SetNewPWD.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SetNewPWD.Location = New System.Drawing.Point(12, 61)
        Me.SetNewPWD.Name = "SetNewPWD"
        Me.SetNewPWD.Size = New System.Drawing.Size(214, 37)
        Me.SetNewPWD.TabIndex = 27
        Me.SetNewPWD.Text = "Set New Password"
        Me.SetNewPWD.Visible = False
        '
        'newpwdLabel1
        '
        Me.newpwdLabel1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newpwdLabel1.Location = New System.Drawing.Point(8, 104)
        Me.newpwdLabel1.Name = "newpwdLabel1"
        Me.newpwdLabel1.Size = New System.Drawing.Size(160, 23)
        Me.newpwdLabel1.Text = "Type New Password"
        Me.newpwdLabel1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newpwdLabel1.Visible = False
        '
        'newpwdLabel2
        '
        Me.newpwdLabel2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newpwdLabel2.Location = New System.Drawing.Point(-6, 169)
        Me.newpwdLabel2.Name = "newpwdLabel2"
        Me.newpwdLabel2.Size = New System.Drawing.Size(174, 23)
        Me.newpwdLabel2.Text = "Re-Type New Password"
        Me.newpwdLabel2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newpwdLabel2.Visible = False
        '
        'newpwdLabelControl
        '
        Me.newpwdLabelControl.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newpwdLabelControl.Location = New System.Drawing.Point(8, 189)
        Me.newpwdLabelControl.Name = "newpwdLabelControl"
        Me.newpwdLabelControl.Size = New System.Drawing.Size(160, 19)
        Me.newpwdLabelControl.Text = "Type Control Phrase"
        Me.newpwdLabelControl.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newpwdLabelControl.Visible = False
        '
        'newFTPServer
        '
        Me.newFTPServer.AcceptsReturn = True
        Me.newFTPServer.Location = New System.Drawing.Point(92, 47)
        Me.newFTPServer.Multiline = True
        Me.newFTPServer.Name = "newFTPServer"
        Me.newFTPServer.Size = New System.Drawing.Size(134, 20)
        Me.newFTPServer.TabIndex = 35
        Me.newFTPServer.Visible = False
        '
        'newFTPServerLabel
        '
        Me.newFTPServerLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newFTPServerLabel.Location = New System.Drawing.Point(-5, 47)
        Me.newFTPServerLabel.Name = "newFTPServerLabel"
        Me.newFTPServerLabel.Size = New System.Drawing.Size(96, 20)
        Me.newFTPServerLabel.Text = "FTP Server"
        Me.newFTPServerLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newFTPServerLabel.Visible = False
        '
        'newFTPUserLabel
        '
        Me.newFTPUserLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newFTPUserLabel.Location = New System.Drawing.Point(-5, 67)
        Me.newFTPUserLabel.Name = "newFTPUserLabel"
        Me.newFTPUserLabel.Size = New System.Drawing.Size(96, 20)
        Me.newFTPUserLabel.Text = "FTP User"
        Me.newFTPUserLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newFTPUserLabel.Visible = False
        '
        'newFTPUser
        '
        Me.newFTPUser.AcceptsReturn = True
        Me.newFTPUser.Location = New System.Drawing.Point(92, 67)
        Me.newFTPUser.Multiline = True
        Me.newFTPUser.Name = "newFTPUser"
        Me.newFTPUser.Size = New System.Drawing.Size(134, 20)
        Me.newFTPUser.TabIndex = 37
        Me.newFTPUser.Visible = False
        '
        'newFTPPwdLabel
        '
        Me.newFTPPwdLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newFTPPwdLabel.Location = New System.Drawing.Point(-5, 87)
        Me.newFTPPwdLabel.Name = "newFTPPwdLabel"
        Me.newFTPPwdLabel.Size = New System.Drawing.Size(96, 20)
        Me.newFTPPwdLabel.Text = "FTP Pwd"
        Me.newFTPPwdLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newFTPPwdLabel.Visible = False
        '
        'newFTPPwd
        '
        Me.newFTPPwd.AcceptsReturn = True
        Me.newFTPPwd.Location = New System.Drawing.Point(92, 87)
        Me.newFTPPwd.Multiline = True
        Me.newFTPPwd.Name = "newFTPPwd"
        Me.newFTPPwd.Size = New System.Drawing.Size(134, 20)
        Me.newFTPPwd.TabIndex = 38
        Me.newFTPPwd.Visible = False
        '
        'SetUpFTPButton
        '
        Me.SetUpFTPButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.SetUpFTPButton.Location = New System.Drawing.Point(17, 79)
        Me.SetUpFTPButton.Name = "SetUpFTPButton"
        Me.SetUpFTPButton.Size = New System.Drawing.Size(101, 32)
        Me.SetUpFTPButton.TabIndex = 66
        Me.SetUpFTPButton.Text = "Set Up FTP"
        Me.SetUpFTPButton.Visible = False
        '
        'ftpBlankLabel
        '
        Me.ftpBlankLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ftpBlankLabel.Location = New System.Drawing.Point(287, 47)
        Me.ftpBlankLabel.Name = "ftpBlankLabel"
        Me.ftpBlankLabel.Size = New System.Drawing.Size(218, 160)
        Me.ftpBlankLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ftpBlankLabel.Visible = False
        '
        'CancelButton
        '
        Me.CancelButton.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.CancelButton.Location = New System.Drawing.Point(17, 241)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(101, 32)
        Me.CancelButton.TabIndex = 43
        Me.CancelButton.Text = "Cancel "
        '
        'version
        '
        Me.version.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.version.Location = New System.Drawing.Point(0, 285)
        Me.version.Name = "version"
        Me.version.Size = New System.Drawing.Size(234, 15)
        Me.version.Text = "Version 4.10.1.6 FTP 01/07/15- MC 9190"
        Me.version.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'UnitID
        '
        Me.UnitID.AcceptsReturn = True
        Me.UnitID.Location = New System.Drawing.Point(92, 147)
        Me.UnitID.Multiline = True
        Me.UnitID.Name = "UnitID"
        Me.UnitID.Size = New System.Drawing.Size(134, 20)
        Me.UnitID.TabIndex = 39
        Me.UnitID.Visible = False
        '
        'UnitIDLabel
        '
        Me.UnitIDLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.UnitIDLabel.Location = New System.Drawing.Point(-5, 147)
        Me.UnitIDLabel.Name = "UnitIDLabel"
        Me.UnitIDLabel.Size = New System.Drawing.Size(96, 20)
        Me.UnitIDLabel.Text = "Unit ID"
        Me.UnitIDLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.UnitIDLabel.Visible = False
        '
        'PurgeBackupButton
        '
        Me.PurgeBackupButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.PurgeBackupButton.Location = New System.Drawing.Point(17, 210)
        Me.PurgeBackupButton.Name = "PurgeBackupButton"
        Me.PurgeBackupButton.Size = New System.Drawing.Size(101, 32)
        Me.PurgeBackupButton.TabIndex = 42
        Me.PurgeBackupButton.Text = "Purge Backup"
        Me.PurgeBackupButton.Visible = False
        '
        'ChangeSchoolButton
        '
        Me.ChangeSchoolButton.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.ChangeSchoolButton.Location = New System.Drawing.Point(118, 47)
        Me.ChangeSchoolButton.Name = "ChangeSchoolButton"
        Me.ChangeSchoolButton.Size = New System.Drawing.Size(108, 32)
        Me.ChangeSchoolButton.TabIndex = 135
        Me.ChangeSchoolButton.Text = "Change School"
        Me.ChangeSchoolButton.Visible = False
        '
        'newFTPPort
        '
        Me.newFTPPort.AcceptsReturn = True
        Me.newFTPPort.Location = New System.Drawing.Point(92, 107)
        Me.newFTPPort.Multiline = True
        Me.newFTPPort.Name = "newFTPPort"
        Me.newFTPPort.Size = New System.Drawing.Size(134, 20)
        Me.newFTPPort.TabIndex = 145
        Me.newFTPPort.Visible = False
        '
        'newFTPPortLabel
        '
        Me.newFTPPortLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newFTPPortLabel.Location = New System.Drawing.Point(-5, 107)
        Me.newFTPPortLabel.Name = "newFTPPortLabel"
        Me.newFTPPortLabel.Size = New System.Drawing.Size(96, 20)
        Me.newFTPPortLabel.Text = "FTP Port"
        Me.newFTPPortLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newFTPPortLabel.Visible = False
        '
        'newFTPKey
        '
        Me.newFTPKey.AcceptsReturn = True
        Me.newFTPKey.Location = New System.Drawing.Point(92, 127)
        Me.newFTPKey.Multiline = True
        Me.newFTPKey.Name = "newFTPKey"
        Me.newFTPKey.Size = New System.Drawing.Size(134, 20)
        Me.newFTPKey.TabIndex = 159
        Me.newFTPKey.Visible = False
        '
        'newFTPKeyLabel
        '
        Me.newFTPKeyLabel.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.newFTPKeyLabel.Location = New System.Drawing.Point(-5, 127)
        Me.newFTPKeyLabel.Name = "newFTPKeyLabel"
        Me.newFTPKeyLabel.Size = New System.Drawing.Size(96, 20)
        Me.newFTPKeyLabel.Text = "FTP Key"
        Me.newFTPKeyLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.newFTPKeyLabel.Visible = False
        '
        'loadNewSettingsButton
        '
        Me.loadNewSettingsButton.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.loadNewSettingsButton.Location = New System.Drawing.Point(118, 210)
        Me.loadNewSettingsButton.Name = "loadNewSettingsButton"
        Me.loadNewSettingsButton.Size = New System.Drawing.Size(108, 32)
        Me.loadNewSettingsButton.TabIndex = 173
        Me.loadNewSettingsButton.Text = "load new settings"
        Me.loadNewSettingsButton.Visible = False
        '
        'loadOldSettingsButton
        '
        Me.loadOldSettingsButton.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.loadOldSettingsButton.Location = New System.Drawing.Point(118, 179)
        Me.loadOldSettingsButton.Name = "loadOldSettingsButton"
        Me.loadOldSettingsButton.Size = New System.Drawing.Size(108, 32)
        Me.loadOldSettingsButton.TabIndex = 187
        Me.loadOldSettingsButton.Text = "load old settings"
        Me.loadOldSettingsButton.Visible = False
        '
        'ConfigurationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(616, 554)
        Me.ControlBox = False
        Me.Controls.Add(Me.loadOldSettingsButton)
        Me.Controls.Add(Me.loadNewSettingsButton)
        Me.Controls.Add(Me.newFTPKey)
        Me.Controls.Add(Me.newFTPKeyLabel)
        Me.Controls.Add(Me.newFTPPort)
        Me.Controls.Add(Me.newFTPPortLabel)
        Me.Controls.Add(Me.UnitID)
        Me.Controls.Add(Me.UnitIDLabel)
        Me.Controls.Add(Me.newFTPPwd)
        Me.Controls.Add(Me.newFTPUser)
        Me.Controls.Add(Me.newFTPServer)
        Me.Controls.Add(Me.newFTPPwdLabel)
        Me.Controls.Add(Me.newFTPUserLabel)
        Me.Controls.Add(Me.newFTPServerLabel)
        Me.Controls.Add(Me.ftpBlankLabel)
        Me.Controls.Add(Me.SetUpFTPButton)
        Me.Controls.Add(Me.NewPWD)
        Me.Controls.Add(Me.ChangeSchoolButton)
        Me.Controls.Add(Me.version)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.newpwdLabel2)
        Me.Controls.Add(Me.newpwdLabel1)
        Me.Controls.Add(Me.SetNewPWD)
        Me.Controls.Add(Me.PWD2)
        Me.Controls.Add(Me.PWD1)
        Me.Controls.Add(Me.passWD)
        Me.Controls.Add(Me.pswd)
        Me.Controls.Add(Me.SplashLabel)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.newpwdLabelControl)
        Me.Controls.Add(Me.PWDControl)
        Me.Controls.Add(Me.PurgeBackupButton)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "ConfigurationForm"
        Me.Text = "36"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents pswd As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents SplashLabel As System.Windows.Forms.Label
    Friend WithEvents passWD As System.Windows.Forms.TextBox
    Friend WithEvents NewPWD As System.Windows.Forms.Button
    Friend WithEvents PWD1 As System.Windows.Forms.TextBox
    Friend WithEvents PWD2 As System.Windows.Forms.TextBox
    Friend WithEvents PWDControl As System.Windows.Forms.TextBox
    Friend WithEvents SetNewPWD As System.Windows.Forms.Button
    Friend WithEvents newpwdLabel1 As System.Windows.Forms.Label
    Friend WithEvents newpwdLabel2 As System.Windows.Forms.Label
    Friend WithEvents newpwdLabelControl As System.Windows.Forms.Label
    Friend WithEvents newFTPServer As System.Windows.Forms.TextBox
    Friend WithEvents newFTPServerLabel As System.Windows.Forms.Label
    Friend WithEvents newFTPUserLabel As System.Windows.Forms.Label
    Friend WithEvents newFTPUser As System.Windows.Forms.TextBox
    Friend WithEvents newFTPPwdLabel As System.Windows.Forms.Label
    Friend WithEvents newFTPPwd As System.Windows.Forms.TextBox
    Friend WithEvents SetUpFTPButton As System.Windows.Forms.Button
    Friend WithEvents ftpBlankLabel As System.Windows.Forms.Label
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents version As System.Windows.Forms.Label
    Friend WithEvents UnitID As System.Windows.Forms.TextBox
    Friend WithEvents UnitIDLabel As System.Windows.Forms.Label
    Friend WithEvents PurgeBackupButton As System.Windows.Forms.Button
    Friend WithEvents ChangeSchoolButton As System.Windows.Forms.Button
    Friend WithEvents newFTPPort As System.Windows.Forms.TextBox
    Friend WithEvents newFTPPortLabel As System.Windows.Forms.Label
    Friend WithEvents newFTPKey As System.Windows.Forms.TextBox
    Friend WithEvents newFTPKeyLabel As System.Windows.Forms.Label
    Friend WithEvents loadNewSettingsButton As System.Windows.Forms.Button
    Friend WithEvents loadOldSettingsButton As System.Windows.Forms.Button


End Class
