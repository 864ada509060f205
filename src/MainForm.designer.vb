<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.LogOffButton = New System.Windows.Forms.Button
        Me.FlushButton = New System.Windows.Forms.Button
        Me.PostRemediationButton = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Version = New System.Windows.Forms.Label
        Me.UserName = New System.Windows.Forms.TextBox
        Me.CurrentBldg = New System.Windows.Forms.TextBox
        Me.OneMinuteTimer = New System.Windows.Forms.Timer
        Me.WalkthroughButton = New System.Windows.Forms.Button
        Me.CohortButton = New System.Windows.Forms.Button
        Me.InspectionType = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'LogOffButton
        '
        Me.LogOffButton.Location = New System.Drawing.Point(152, 263)
        Me.LogOffButton.Name = "LogOffButton"
        Me.LogOffButton.Size = New System.Drawing.Size(81, 39)
        Me.LogOffButton.TabIndex = 4
        Me.LogOffButton.Text = "Back"
        '
        'FlushButton
        '
        Me.FlushButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FlushButton.Location = New System.Drawing.Point(10, 172)
        Me.FlushButton.Name = "FlushButton"
        Me.FlushButton.Size = New System.Drawing.Size(223, 35)
        Me.FlushButton.TabIndex = 11
        Me.FlushButton.Text = "Post Remediation Flush "
        '
        'PostRemediationButton
        '
        Me.PostRemediationButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PostRemediationButton.Location = New System.Drawing.Point(10, 216)
        Me.PostRemediationButton.Name = "PostRemediationButton"
        Me.PostRemediationButton.Size = New System.Drawing.Size(223, 35)
        Me.PostRemediationButton.TabIndex = 20
        Me.PostRemediationButton.Text = "Post Remediation Sampling"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(3, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(96, 46)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Version
        '
        Me.Version.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Version.Location = New System.Drawing.Point(0, 305)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(240, 15)
        Me.Version.Text = "Version 4.16 MC65  9-30-13"
        Me.Version.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'UserName
        '
        Me.UserName.BackColor = System.Drawing.Color.Wheat
        Me.UserName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.UserName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.UserName.Location = New System.Drawing.Point(152, 0)
        Me.UserName.Name = "UserName"
        Me.UserName.ReadOnly = True
        Me.UserName.Size = New System.Drawing.Size(81, 21)
        Me.UserName.TabIndex = 23
        '
        'CurrentBldg
        '
        Me.CurrentBldg.BackColor = System.Drawing.Color.Wheat
        Me.CurrentBldg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.CurrentBldg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CurrentBldg.Location = New System.Drawing.Point(152, 21)
        Me.CurrentBldg.Name = "CurrentBldg"
        Me.CurrentBldg.ReadOnly = True
        Me.CurrentBldg.Size = New System.Drawing.Size(81, 21)
        Me.CurrentBldg.TabIndex = 145
        '
        'OneMinuteTimer
        '
        Me.OneMinuteTimer.Enabled = True
        Me.OneMinuteTimer.Interval = 60000
        '
        'WalkthroughButton
        '
        Me.WalkthroughButton.BackColor = System.Drawing.Color.Orange
        Me.WalkthroughButton.Location = New System.Drawing.Point(10, 84)
        Me.WalkthroughButton.Name = "WalkthroughButton"
        Me.WalkthroughButton.Size = New System.Drawing.Size(223, 35)
        Me.WalkthroughButton.TabIndex = 1
        Me.WalkthroughButton.Text = "Walkthrough"
        '
        'CohortButton
        '
        Me.CohortButton.BackColor = System.Drawing.Color.Yellow
        Me.CohortButton.Location = New System.Drawing.Point(10, 128)
        Me.CohortButton.Name = "CohortButton"
        Me.CohortButton.Size = New System.Drawing.Size(223, 35)
        Me.CohortButton.TabIndex = 0
        Me.CohortButton.Text = "Cohort Survey/Samples"
        '
        'InspectionType
        '
        Me.InspectionType.BackColor = System.Drawing.Color.Wheat
        Me.InspectionType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InspectionType.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.InspectionType.Location = New System.Drawing.Point(11, 57)
        Me.InspectionType.Name = "InspectionType"
        Me.InspectionType.ReadOnly = True
        Me.InspectionType.Size = New System.Drawing.Size(222, 21)
        Me.InspectionType.TabIndex = 148
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.Controls.Add(Me.InspectionType)
        Me.Controls.Add(Me.LogOffButton)
        Me.Controls.Add(Me.CurrentBldg)
        Me.Controls.Add(Me.UserName)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.CohortButton)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PostRemediationButton)
        Me.Controls.Add(Me.FlushButton)
        Me.Controls.Add(Me.WalkthroughButton)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.Text = "Main"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LogOffButton As System.Windows.Forms.Button
    Friend WithEvents FlushButton As System.Windows.Forms.Button
    Friend WithEvents PostRemediationButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents UserName As System.Windows.Forms.TextBox
    Friend WithEvents CurrentBldg As System.Windows.Forms.TextBox
    Friend WithEvents OneMinuteTimer As System.Windows.Forms.Timer
    Friend WithEvents WalkthroughButton As System.Windows.Forms.Button
    Friend WithEvents CohortButton As System.Windows.Forms.Button
    Friend WithEvents InspectionType As System.Windows.Forms.TextBox
End Class
