<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExitPassword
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.pswd = New System.Windows.Forms.TextBox
        Me.PasswordLabel = New System.Windows.Forms.Label
        Me.OKButton = New System.Windows.Forms.Button
        Me.SplashLabel = New System.Windows.Forms.Label
        Me.passWD = New System.Windows.Forms.TextBox
        Me.CancelButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'pswd
        '
        Me.pswd.AcceptsReturn = True
        Me.pswd.Location = New System.Drawing.Point(83, 61)
        Me.pswd.Name = "pswd"
        Me.pswd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pswd.Size = New System.Drawing.Size(154, 23)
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
        Me.OKButton.Location = New System.Drawing.Point(151, 90)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Size = New System.Drawing.Size(86, 32)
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
        Me.SplashLabel.Text = "Exit Application. Type password to continue."
        Me.SplashLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'passWD
        '
        Me.passWD.Location = New System.Drawing.Point(12, 3)
        Me.passWD.Name = "passWD"
        Me.passWD.Size = New System.Drawing.Size(13, 23)
        Me.passWD.TabIndex = 18
        Me.passWD.Text = "TextBox1"
        Me.passWD.Visible = False
        '
        'CancelButton
        '
        Me.CancelButton.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.CancelButton.Location = New System.Drawing.Point(46, 90)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(86, 32)
        Me.CancelButton.TabIndex = 21
        Me.CancelButton.Text = "Cancel"
        '
        'Exitform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(638, 455)
        Me.ControlBox = False
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.passWD)
        Me.Controls.Add(Me.pswd)
        Me.Controls.Add(Me.SplashLabel)
        Me.Controls.Add(Me.OKButton)
        Me.Controls.Add(Me.PasswordLabel)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Exitform"
        Me.Text = "Mismatch"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents pswd As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents SplashLabel As System.Windows.Forms.Label
    Friend WithEvents passWD As System.Windows.Forms.TextBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
End Class
