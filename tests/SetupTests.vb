Imports RennoLor

''' <summary>
''' Helpers for the Setup screens: Login > Setup is opened as a user opens it, and the modal forms and
''' message boxes that follow are answered in order, one step each.
''' </summary>
Public MustInherit Class SetupScreenSteps

    ''' <summary>
    ''' Takes the steps in order: each acts once on the top-most modal form whose type name (or, for a
    ''' message box, whose text) starts with its key. The act is posted, so that a form it opens gets
    ''' its own turn from the answerer.
    ''' </summary>
    Protected Shared Function Steps(ByVal ParamArray s() As (key As String, act As Action(Of Form))) As Func(Of String, Form, Boolean)
        ' i lives in the closure, so it carries over between answerer calls and each step is used
        ' once, in order.
        Dim i As Integer = 0
        Return Function(text As String, f As Form) As Boolean
                   ' The last open form that is visible and modal counts as the top one. A call
                   ' about any other form, such as the Login behind Setup, is declined.
                   Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Visible AndAlso o.Modal)
                   ' Returns False when the steps are used up, when the form is not on top, or
                   ' when the key does not start the message text, or, for a form (text Nothing),
                   ' its type name. For example, the key "ConfigurationForm" matches a
                   ' ConfigurationForm but not a SelectSchool.
                   If i >= s.Length OrElse top IsNot f OrElse Not If(text, f.GetType().Name).StartsWith(s(i).key) Then Return False
                   Dim act As Action(Of Form) = s(i).act
                   ' i is advanced here rather than in the posted act, so a sighting that arrives
                   ' before the act runs cannot match the same step twice.
                   i += 1
                   ' Posting lets the answerer return first. A form or message the act opens is
                   ' then met by a later call and the next step.
                   f.BeginInvoke(Sub() act(f))
                   Return True
               End Function
    End Function

    ''' <summary>Starts the program's Login screen and presses Setup; the steps answer what opens.</summary>
    Protected Shared Sub Setup(ByVal ParamArray s() As (String, Action(Of Form)))
        ' Login is shown non-modally and Setup is pressed from it. The Using disposes Login once
        ' that click returns.
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                      lg.SetupButton.PerformClick()
                  End Using
              End Sub, Steps(s))
    End Sub

    Protected Shared Function Config(ByVal act As Action(Of ConfigurationForm)) As (String, Action(Of Form))
        ' The key is the form's type name. The cast holds because the step fires only on a form
        ' whose type name starts with it.
        Return ("ConfigurationForm", Sub(f) act(CType(f, ConfigurationForm)))
    End Function

    Protected Shared Function School(ByVal act As Action(Of SelectSchool)) As (String, Action(Of Form))
        Return ("SelectSchool", Sub(f) act(CType(f, SelectSchool)))
    End Function

    Protected Shared Function Tag(ByVal act As Action(Of GetBuildingTag)) As (String, Action(Of Form))
        Return ("GetBuildingTag", Sub(f) act(CType(f, GetBuildingTag)))
    End Function

    ''' <summary>Answers the message box whose text starts with text by pressing button.</summary>
    Protected Shared Function Answer(ByVal text As String, ByVal button As String) As (String, Action(Of Form))
        ' Message boxes are matched by the start of their text, and Click presses the named button
        ' on the box.
        Return (text, Sub(f) Click(f, button))
    End Function

    ''' <summary>Types the setup password and presses OK.</summary>
    Protected Shared Sub Unlock(ByVal c As ConfigurationForm, ByVal password As String)
        c.pswd.Text = password
        c.OKButton.PerformClick()
    End Sub

    ''' <summary>Unlocks Setup with the default password and opens Change School.</summary>
    Protected Shared Function ToSchool() As (String, Action(Of Form))
        Return Config(Sub(c)
                          ' "0000" is the fresh-install password, as the mismatch test confirms by
                          ' reading it back unchanged.
                          Unlock(c, "0000")
                          c.ChangeSchoolButton.PerformClick()
                      End Sub)
    End Function

    ''' <summary>Leaves Setup with Back.</summary>
    Protected Shared Function Back() As (String, Action(Of Form))
        Return Config(Sub(c) c.ExitButton.PerformClick())
    End Function

    ''' <summary>Chooses a building in the combo as a user does (the handler acts only when it has focus).</summary>
    Protected Shared Sub Choose(ByVal s As SelectSchool, ByVal bldg As String)
        ' FindStringExact returns -1 for a building not in the list, which would clear the
        ' selection instead of choosing one.
        s.CurrentBLDG.Focus()
        s.CurrentBLDG.SelectedIndex = s.CurrentBLDG.FindStringExact(bldg)
    End Sub
End Class

''' <summary>The Setup screen (ConfigurationForm) from Login.</summary>
<Collection("ui")>
Public Class SetupTests
    Inherits SetupScreenSteps

    <Fact>
    Public Sub SetupPasswordUnlocksTheAdminAreaAndAWrongOneIsRefused()
        Fresh()
        Dim refused, unlocked As Boolean
        ' Both tries happen in one act. The wrong password leaves the password box up and the
        ' admin buttons hidden; the right one hides the box and shows all four admin buttons.
        Setup(Config(Sub(c)
                         Unlock(c, "1234")
                         refused = c.pswd.Visible AndAlso Not c.ChangeSchoolButton.Visible
                         Unlock(c, "0000")
                         unlocked = c.ChangeSchoolButton.Visible AndAlso c.NewPWD.Visible AndAlso c.SetUpFTPButton.Visible AndAlso c.PurgeBackupButton.Visible AndAlso Not c.pswd.Visible
                         c.ExitButton.PerformClick()
                     End Sub),
              Answer("Password Incorrect", "OK"))
        Assert.True(refused)
        Assert.True(unlocked)
        Assert.Equal({"Password Incorrect. Please Re-enter"}, Messages)
    End Sub

    ' The keypad's letters stand for the digit of their key, in either case; a short entry is padded with 0.
    <Theory>
    <InlineData("7899", "sVwZ")>
    <InlineData("2000", "c")>
    Public Sub KeypadLettersUnlockAsTheDigitOfTheirKey(ByVal stored As String, ByVal typed As String)
        Fresh()
        ' Worked examples: s is on key 7, V on 8, and w and Z on 9, so "sVwZ" reads 7899. "c" is
        ' on key 2, and the short entry pads to 2000.
        Settings.SetValue("PassWD", stored)
        Dim unlocked As Boolean
        Setup(Config(Sub(c)
                         Unlock(c, typed)
                         unlocked = c.ChangeSchoolButton.Visible
                         c.ExitButton.PerformClick()
                     End Sub))
        Assert.True(unlocked)
        ' Empty Messages shows no refusal was raised.
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub NewSetupPasswordIsStoredAndUnlocksAfterARestart()
        Fresh()
        Setup(Config(Sub(c)
                         Unlock(c, "0000")
                         c.NewPWD.PerformClick()
                         ' "adgj" reads 2345 on the keypad (a=2, d=3, g=4, j=5), the value
                         ' asserted as stored below.
                         c.PWD1.Text = "adgj"
                         c.PWD2.Text = "adgj"
                         c.PWDControl.Text = "GADG"
                         c.SetNewPWD.PerformClick()
                     End Sub),
              Answer("Password Change Successful", "OK"))
        ' The value is read after ResetSettings, so the check sees what is kept across the restart
        ' the test name refers to.
        ResetSettings()
        Assert.Equal("2345", Settings.GetString("PassWD"))
        Dim unlocked As Boolean
        Setup(Config(Sub(c)
                         Unlock(c, "2345")
                         unlocked = c.ChangeSchoolButton.Visible
                         c.ExitButton.PerformClick()
                     End Sub))
        Assert.True(unlocked)
    End Sub

    <Fact>
    Public Sub MismatchedEntriesOrAWrongControlPhraseLeaveThePasswordAlone()
        Fresh()
        Setup(Config(Sub(c)
                         Unlock(c, "0000")
                         c.NewPWD.PerformClick()
                         ' The first try has entries that differ (2468 and 2469). The second has
                         ' matching entries but a control phrase one digit off. Each raises its
                         ' own message, answered in turn.
                         c.PWD1.Text = "2468"
                         c.PWD2.Text = "2469"
                         c.PWDControl.Text = "4234"
                         c.SetNewPWD.PerformClick()
                         c.PWD1.Text = "2468"
                         c.PWD2.Text = "2468"
                         c.PWDControl.Text = "4235"
                         c.SetNewPWD.PerformClick()
                         c.ExitButton.PerformClick()
                     End Sub),
              Answer("Password Values do not match", "OK"),
              Answer("Control Phrase is invalid", "OK"))
        ' Exactly two messages, one per refused try, and the password stays at the fresh-install
        ' 0000.
        Assert.Equal(2, Messages.Count)
        ResetSettings()
        Assert.Equal("0000", Settings.GetString("PassWD"))
    End Sub

    <Fact>
    Public Sub SftpSettingsAndUnitIdAreKept()
        Fresh()
        Dim shown As Boolean
        Setup(Config(Sub(c)
                         Unlock(c, "0000")
                         c.SetUpFTPButton.PerformClick()
                         ' The SFTP button reveals the server, key and unit fields. Each is then
                         ' filled, and the form is left with Exit.
                         shown = c.newFTPServer.Visible AndAlso c.newFTPKey.Visible AndAlso c.UnitID.Visible
                         c.newFTPServer.Text = "127.0.0.1"
                         c.newFTPUser.Text = "leadwater"
                         c.newFTPPwd.Text = "secret"
                         c.newFTPPort.Text = "2222"
                         c.newFTPKey.Text = "my.ppk"
                         c.UnitID.Text = "0042"
                         c.ExitButton.PerformClick()
                     End Sub))
        Assert.True(shown)
        ResetSettings()
        ' The five SFTP values are read back under keys named like the form's text boxes. UnitID
        ' is read from the general settings, not the SFTP ones.
        Assert.Equal({"127.0.0.1", "leadwater", "secret", "2222", "my.ppk"},
                     {"newFTPServer", "newFTPUser", "newFTPPwd", "newFTPPort", "newFTPKey"}.Select(Function(k) SettingsFTP.GetStringFTP(k)))
        Assert.Equal("0042", Settings.GetString("UnitID"))
    End Sub

    <Fact>
    Public Sub APresetLoadsOnlyWhenConfirmedThenSavesAndCloses()
        Fresh()
        ' A server and password are stored first, so a declined load can be seen to leave them
        ' alone.
        SettingsFTP.SetValueFTP("newFTPServer", "127.0.0.1")
        SettingsFTP.SetValueFTP("newFTPPwd", "secret")
        Dim afterNo As String = Nothing
        Setup(Config(Sub(c)
                         Unlock(c, "0000")
                         c.loadOldSettingsButton.PerformClick()
                         ' Read after No, the server box still shows the stored value.
                         afterNo = c.newFTPServer.Text
                         ' No Exit is pressed after this button; the act ends here.
                         c.loadNewSettingsButton.PerformClick()
                     End Sub),
              Answer("Load old SFTP parameters", "No"),
              Answer("Load new SFTP parameters", "Yes"))
        Assert.Equal("127.0.0.1", afterNo)
        ResetSettings()
        ' After Yes the five SFTP keys hold the preset, including an empty password in place of
        ' the stored one.
        Assert.Equal({"transfer.example", "fieldunit", "", "22", "wtm_privateKey.ppk"},
                     {"newFTPServer", "newFTPUser", "newFTPPwd", "newFTPPort", "newFTPKey"}.Select(Function(k) SettingsFTP.GetStringFTP(k)))
    End Sub

    <Fact>
    Public Sub PurgeBackupEmptiesTheDolphinTables()
        Fresh()
        Dim tables As String() = {"DolphinXferBagMovementTimeStamp", "DolphinXferPick_Up", "DolphinXferStopStatus"}
        Setup(Config(Sub(c)
                         ' Login_Load has put the backup database in place by now.
                         For Each t As String In tables
                             ' One row goes into each table of the backup database, so a count of
                             ' zero afterwards shows the purge emptied each table.
                             Query("INSERT INTO " & t & " VALUES ('x')", backup:=True)
                         Next
                         Unlock(c, "0000")
                         c.PurgeBackupButton.PerformClick()
                         c.ExitButton.PerformClick()
                     End Sub))
        For Each t As String In tables
            Assert.Equal({"0"}, Query("SELECT count(*) FROM " & t, backup:=True))
        Next
    End Sub

    ' Cancel closes only on Yes, and then keeps the stored fields.
    <Fact>
    Public Sub CancelClosesOnlyOnYes()
        Fresh()
        ' The value is read before Setup, so the check compares against what was stored when the
        ' test began.
        Dim unit As String = Settings.GetString("UnitID")
        Dim openAfterNo As Boolean
        Setup(Config(Sub(c)
                         Unlock(c, "0000")
                         c.SetUpFTPButton.PerformClick()
                         c.UnitID.Text = "0042"
                         c.CancelButton.PerformClick()
                         ' After No the form is still visible with no DialogResult set, so that
                         ' cancel did not close it.
                         openAfterNo = c.Visible AndAlso c.DialogResult = DialogResult.None
                         c.CancelButton.PerformClick()
                     End Sub),
              Answer("Exit without Saving", "No"),
              Answer("Exit without Saving", "Yes"))
        Assert.True(openAfterNo)
        ResetSettings()
        ' UnitID was typed as 0042, but the confirmed cancel kept the stored value.
        Assert.Equal(unit, Settings.GetString("UnitID"))
    End Sub
End Class

''' <summary>Select School (Setup > Change School) and its New Tag screen.</summary>
<Collection("ui")>
Public Class SelectSchoolTests
    Inherits SetupScreenSteps

    <Fact>
    Public Sub ChoosingABuildingShowsItsFieldsSavesItAndCopiesItsLatestSignIn()
        Fresh()
        ' The column name is wrapped in doubled quotes because it contains spaces.
        Query("UPDATE ActiveBuildings SET ""FLOOR AREA WELDALIA"" = '52000', t_e_a_m = 'T3', lastname = 'Doe', firstname = 'Jan', BuildingAssetTag = 'B015' WHERE BLDG = 'M015'")
        ' There are two sign-in rows for M015. The second has the later DTG, and its values are
        ' the ones expected in settings afterwards.
        Query("INSERT INTO LogInOutTracking (BuildingID, DTG, LastLoginDTG, LastLogoutDTG, LoginSignatureJPG, LogoutSignatureJPG, LogInName, LogOutName) VALUES " &
              "('M015', '2024-01-02 08:00', 'in1', 'out1', 'a1.jpg', 'b1.jpg', 'Old', 'Old'), ('M015', '2024-03-04 08:00', 'in2', 'out2', 'a2.jpg', 'b2.jpg', 'Ann', 'Bob')")
        Dim before As String = Nothing
        Dim shown As String() = Nothing
        Setup(ToSchool(),
              School(Sub(s)
                         before = s.CurrentBLDG.Text & "|" & s.BUILDINGNAME.Text
                         Choose(s, "M015")
                         shown = {s.BUILDINGNAME.Text, s.Address.Text, s.GEODIST.Text, s.FLSQFT.Text, s.Team.Text, s.CustLast.Text, s.CustFirst.Text, s.BuildingAssetTag.Text}
                         s.ExitButton.PerformClick()
                     End Sub),
              Back())
        ' Before any choice, the screen shows the fresh install's building, K001.
        Assert.Equal("K001|I.S. 123 Test Academy", before)
        Assert.Equal({"P.S. 15 Sample School", "333 East 4 Street", "01", "52000", "T3", "Doe", "Jan", "B015"}, shown)
        ResetSettings()
        Assert.Equal("M015", Settings.GetString("CurrentBLDG"))
        ' All six settings come from the later sign-in row, none from the older one.
        Assert.Equal({"in2", "out2", "a2.jpg", "b2.jpg", "Ann", "Bob"},
                     {"LastLoginDTG", "LastLogoutDTG", "LoginSignatureJPG", "LogoutSignatureJPG", "LogInName", "LogOutName"}.Select(Function(k) Settings.GetString(k)))
    End Sub

    ' A building with empty columns shows blanks, and one with no sign-in record clears the copied fields.
    <Fact>
    Public Sub ABuildingWithoutDetailsOrSignInShowsBlanksAndClearsTheSignIn()
        Fresh()
        ' Settings start pointing at M015 with a sign-in name, so choosing K001 can be seen to
        ' clear it.
        Settings.SetValue("CurrentBLDG", "M015")
        Settings.SetValue("LogInName", "Ann")
        Dim shown As String() = Nothing
        Setup(ToSchool(),
              School(Sub(s)
                         Choose(s, "K001")
                         shown = {s.BUILDINGNAME.Text, s.FLSQFT.Text, s.Team.Text, s.CustLast.Text, s.BuildingAssetTag.Text}
                         s.ExitButton.PerformClick()
                     End Sub),
              Back())
        ' K001's detail columns are empty, so every field but the name shows blank.
        Assert.Equal({"I.S. 123 Test Academy", "", "", "", ""}, shown)
        Assert.Equal("K001", Settings.GetString("CurrentBLDG"))
        ' Read without ResetSettings, LogInName is blank because K001 has no sign-in rows to copy.
        Assert.Equal("", Settings.GetString("LogInName"))
    End Sub

    <Fact>
    Public Sub ProjectAndWorkOrderAreSavedAsTyped()
        Fresh()
        Setup(ToSchool(),
              School(Sub(s)
                         ' The values include spaces and a hyphen and are stored exactly as typed.
                         s.CurrentSurvey.Text = "P-2024 7"
                         s.WorkOrderNo.Text = "WO 55"
                         s.ExitButton.PerformClick()
                     End Sub),
              Back())
        ResetSettings()
        Assert.Equal("P-2024 7", Settings.GetString("CurrentSurvey"))
        Assert.Equal("WO 55", Settings.GetString("WorkOrderNo"))
    End Sub

    <Fact>
    Public Sub SampleIdModeAndSkip200AreSavedOnBack()
        Fresh()
        Dim before As String = Nothing
        Setup(ToSchool(),
              School(Sub(s)
                         ' The fresh-install defaults are read before anything changes.
                         before = s.SampleSequenceType.Text & "|" & s.Skip200Check.Checked
                         s.SampleSequenceType.SelectedItem = "SampleIDs fm FixtureRef"
                         s.Skip200Check.Checked = True
                         s.ExitButton.PerformClick()
                     End Sub),
              Back())
        Assert.Equal("Sequential SampleIDs|False", before)
        ResetSettings()
        Assert.Equal("SampleIDs fm FixtureRef", Settings.GetString("SampleSequenceType"))
        ' The checkbox is stored as "Y".
        Assert.Equal("Y", Settings.GetString("Skip200"))
    End Sub

    <Fact>
    Public Sub ClearDisplayedSamplesDeletesOnlyThisBuildingsSamplesLocallyAfterTwoConfirmations()
        Fresh()
        Dim afterCancel As String = Nothing
        Setup(Config(Sub(c)
                         ' The samples table is made by Login_Load, before this.
                         Query("INSERT INTO SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleType) VALUES ('S1', 'K001001', 'I'), ('S2', 'K001002', 'I'), ('S3', 'M015001', 'I')")
                         Unlock(c, "0000")
                         c.ChangeSchoolButton.PerformClick()
                     End Sub),
              School(Sub(s)
                         ' Each press asks two questions. The first press is cancelled at the
                         ' second question and the second press confirms both, matching the four
                         ' Answer steps in that order.
                         s.ClearDisplayedSamplesButton.PerformClick()
                         afterCancel = String.Join(",", Query("SELECT WELDALIASampleID FROM SampleInventoryFromField ORDER BY 1"))
                         s.ClearDisplayedSamplesButton.PerformClick()
                         s.ExitButton.PerformClick()
                     End Sub),
              Answer("Do you want to clear display", "OK"),
              Answer("Clearing displayed samples", "Cancel"),
              Answer("Do you want to clear display", "OK"),
              Answer("Clearing displayed samples", "OK"),
              Back())
        ' Cancelling at the second question deleted nothing.
        Assert.Equal("S1,S2,S3", afterCancel)
        Assert.Equal({"S3"}, Query("SELECT WELDALIASampleID FROM SampleInventoryFromField"))
        ' The deletion is local: no queued line mentions the samples table.
        Assert.DoesNotContain(QueuedLines(), Function(l) l.Contains("SampleInventoryFromField"))
    End Sub

    <Fact>
    Public Sub NewTagScanWritesAndQueuesTheTagAndCancelLeavesIt()
        Fresh()
        Dim afterCancel As String = Nothing, afterScan As String = Nothing
        Setup(ToSchool(),
              School(Sub(s)
                         ' Button1 opens the New Tag screen. The first visit is cancelled, and the
                         ' second is answered by a scan.
                         s.Button1.PerformClick()
                         afterCancel = s.BuildingAssetTag.Text
                         s.Button1.PerformClick()
                         afterScan = s.BuildingAssetTag.Text
                         s.ExitButton.PerformClick()
                     End Sub),
              Tag(Sub(t) t.CancelButton.PerformClick()),
              Tag(Sub(t) Symbol.Barcode.Barcode.Scan("BT0042")),
              Back())
        ' Cancel left the tag box empty.
        Assert.Equal("", afterCancel)
        Assert.Equal("BT0042", afterScan)
        Assert.Equal({"BT0042"}, Query("SELECT BuildingAssetTag FROM ActiveBuildings WHERE BLDG = 'K001'"))
        ' The scanned tag is written to ActiveBuildings for the current building, K001, and the
        ' same update is queued.
        Assert.Contains("SQL,UPDATE ActiveBuildings SET BuildingAssetTag = 'BT0042' WHERE BLDG = 'K001';", QueuedLines())
    End Sub

    ' A blank scan is ignored; a tag is trimmed, and its quote is doubled in the queued statement.
    <Fact>
    Public Sub TheQueuedStatementHoldsTheTrimmedTagWithItsQuoteDoubled()
        Fresh()
        Setup(ToSchool(),
              School(Sub(s)
                         s.Button1.PerformClick()
                         s.ExitButton.PerformClick()
                     End Sub),
              Tag(Sub(t)
                      ' The blank scan comes first. Only one queued BuildingAssetTag line is
                      ' expected, from the second scan.
                      Symbol.Barcode.Barcode.Scan("   ")
                      Symbol.Barcode.Barcode.Scan(" O'B 7 ")
                  End Sub),
              Back())
        ' The spaces are trimmed and the single quote is doubled inside the SQL literal, while the
        ' stored value keeps one quote.
        Assert.Equal({"SQL,UPDATE ActiveBuildings SET BuildingAssetTag = 'O''B 7' WHERE BLDG = 'K001';"},
                     QueuedLines().Where(Function(l) l.Contains("BuildingAssetTag")))
        Assert.Equal({"O'B 7"}, Query("SELECT BuildingAssetTag FROM ActiveBuildings WHERE BLDG = 'K001'"))
    End Sub
End Class
