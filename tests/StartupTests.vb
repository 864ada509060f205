Imports RennoLor

''' <summary>The settings store and the program's start up to the Login screen.</summary>
<Collection("ui")>
Public Class StartupTests

    <Fact>
    Public Sub SplashOpensLoginAndClosingLoginEndsTheProgram()
        ' Fresh with its default loads the sample rows, empties the device folders and clears
        ' Messages, so the run starts from a first install.
        Fresh()
        Dim loginSeen As Boolean = False
        RunUi(Sub() startup.Main(),
              Function(text, f)
                  ' RunUi hands only visible modal forms to this answerer, so the Login must be
                  ' shown modally; closing it is what lets Main return and the UI thread finish.
                  If TypeOf f Is Login Then
                      loginSeen = True
                      f.Close()
                      Return True
                  End If
                  Return False
              End Function)
        Assert.True(loginSeen)
        Assert.Equal("2.29", Settings.GetString("currentVersion"))
    End Sub

    <Fact>
    Public Sub LoginLoadMigratesTheFreshDatabasesAndQueuesProgramStart()
        ' Without sample rows the migration runs on the bare schema alone.
        Fresh(withSample:=False)
        Settings.SetValue("InspectionType", "Cohort2024 Post Remediation")
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                      Assert.Equal("Cohort2024 Post Remediation", lg.InspectionType.Text)
                  End Using
              End Sub)
        Assert.Empty(Messages)
        ' Fresh emptied \Application Data and built the backup under /RennoLor, so this file can
        ' only come from Login's start-up.
        Assert.True(File.Exists("/Application Data/DeviceLeadWaterBackup.sdf"))
        Assert.Equal({"N"}, Query("SELECT uploadRequest FROM RadioSemaphore", backup:=True))
        Assert.Contains("ModifiedBy", Query("SELECT name FROM pragma_table_info('FixtureList')"))
        Assert.Contains("ProjectNumber", Query("SELECT name FROM pragma_table_info('SampleInventoryFromField')"))
        Assert.Contains(QueuedLines(), Function(l) l.StartsWith("X,ProgramStart, ,"))
        Assert.Equal(Now.ToString("yyyyMMdd"), Settings.GetString("lastRebootDate"))
        ' A second start finds the migrated database and changes nothing.
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                  End Using
              End Sub)
        ' Messages is not cleared between the two runs, so this check covers both starts.
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub SettingsOutliveARestartAndAMissingKeyReadsAsItsName()
        Fresh()
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                      lg.InspectionType.SelectedItem = "Re-labeling"
                  End Using
              End Sub)
        ' Dropping the cached settings makes the next read come from the settings files, as after
        ' a restart.
        ResetSettings()
        Assert.Equal("Re-labeling", Settings.GetString("InspectionType"))
        ' A key with no stored value reads back as its own name.
        Assert.Equal("newFTPServer", Settings.GetString("newFTPServer"))
        Assert.Equal("transfer.example", SettingsFTP.GetStringFTP("newFTPServer"))
    End Sub
End Class
