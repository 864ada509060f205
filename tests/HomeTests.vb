Imports System.Reflection
Imports RennoLor

''' <summary>MainForm, the four home screens and the signed reports.</summary>
<Collection("ui")>
Public Class HomeTests

    ''' <summary>Forms that opened modally and were handed to no script, in order (closed at once).</summary>
    Private ReadOnly Unscripted As New List(Of Type)

    ''' <summary>
    ''' Logs in at the Login screen as tech1 with the inspection type given. Each form that then opens
    ''' modally is handed once to the script for its type, run from the form's own message loop; a
    ''' form with no script is noted in Unscripted and closed. Message boxes go to answer.
    ''' </summary>
    Private Sub LogIn(ByVal inspection As String, ByVal scripts As Dictionary(Of Type, Action(Of Form)),
                      Optional ByVal answer As Func(Of String, Form, Boolean) = Nothing)
        ' Only the first exception any script throws is kept. It is rethrown after RunUi returns,
        ' so the test fails on its own thread rather than inside a form's message loop.
        Dim failure As Exception = Nothing
        ' Forms that already have their script queued. If the handler is called again for the same
        ' form, the script does not run a second time.
        Dim started As New HashSet(Of Form)
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                      ' The inspection type is chosen before the click so that the login runs with
                      ' it.
                      lg.InspectionType.SelectedItem = inspection
                      lg.username.Text = "tech1"
                      lg.password.Text = "tech1"
                      lg.LoginButton.PerformClick()
                      ' This is checked only once every modal form opened by the click has closed,
                      ' since PerformClick returns only then. An empty username shows that the
                      ' login went through and the screen was reset.
                      Assert.Equal("", lg.username.Text)
                  End Using
              End Sub,
              Function(text, f)
                  ' Text that is not Nothing means a message box. Without an answer function the
                  ' result is False.
                  If text IsNot Nothing Then Return answer IsNot Nothing AndAlso answer(text, f)
                  If Not started.Add(f) Then Return True
                  Dim script As Action(Of Form) = Nothing
                  ' A form type with no script is recorded and closed at once, so an unexpected
                  ' dialog cannot hold up the test.
                  If Not scripts.TryGetValue(f.GetType(), script) Then
                      Unscripted.Add(f.GetType())
                      script = Sub(x) x.Close()
                  End If
                  ' The handler is called as the form opens. BeginInvoke defers the script until
                  ' the form's modal loop is pumping messages, so the form is shown and loaded
                  ' before the script clicks on it.
                  f.BeginInvoke(Sub()
                                    Try
                                        script(f)
                                    Catch ex As Exception
                                        ' Closing the failing form ends its modal loop so the
                                        ' chain of dialogs unwinds. Later failures are dropped in
                                        ' favour of the first.
                                        If failure Is Nothing Then failure = ex
                                        f.Close()
                                    End Try
                                End Sub)
                  Return True
              End Function)
        ' The wrapper puts the script's whole stack trace in the message and keeps the original as
        ' InnerException.
        If failure IsNot Nothing Then Throw New Exception("script: " & failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' Arguments alternate type and script. For example, Scripts(GetType(MainForm), a,
    ''' GetType(Cohort), b) gives two entries, and a later pair for the same type replaces the
    ''' earlier one. The count must be even, or pairs(i + 1) fails on the last type. Scripts are
    ''' taken as any one-argument delegate, so a lambda may declare its concrete form type.
    ''' </summary>
    Private Shared Function Scripts(ParamArray pairs() As Object) As Dictionary(Of Type, Action(Of Form))
        Dim d As New Dictionary(Of Type, Action(Of Form))
        For i As Integer = 0 To pairs.Length - 1 Step 2
            Dim script As [Delegate] = pairs(i + 1)
            d(DirectCast(pairs(i), Type)) = Sub(f)
                                                Try
                                                    ' DynamicInvoke wraps whatever the script throws in
                                                    ' TargetInvocationException. Unwrapping it means
                                                    ' LogIn records the assertion's own exception as the
                                                    ' failure.
                                                    script.DynamicInvoke(f)
                                                Catch ex As TargetInvocationException
                                                    Throw ex.InnerException
                                                End Try
                                            End Sub
        Next
        Return d
    End Function

    ''' <summary>Draws one stroke on the signature pad with the mouse.</summary>
    Private Shared Sub Sign(ByVal pad As Control)
        For Each m As String In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
            ' The pad's protected mouse handlers are called through reflection because no real
            ' mouse input reaches the control. X is 10 plus 5 times the method name's length: 65
            ' for down and move (11 letters each) and 55 for up (9 letters), all at y = 20.
            pad.GetType().GetMethod(m, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pad, {New MouseEventArgs(MouseButtons.Left, 1, 10 + m.Length * 5, 20, 0)})
        Next
    End Sub

    Private Shared Function Pad(ByVal f As Form) As HandHeldProducts.Embedded.SignatureUserControl.SignatureControl
        ' Single fails the test if the form has no signature pad or more than one.
        Return AllControls(f).OfType(Of HandHeldProducts.Embedded.SignatureUserControl.SignatureControl).Single()
    End Function

    ''' <summary>Adds a sample row for a fixture, as the sample screens store them.</summary>
    Private Shared Sub AddSample(ByVal id As String, ByVal fixtureRef As String, ByVal seq As String)
        ' The arguments are pasted into quoted literals, so they must not contain a single quote.
        ' Date, user and entry time are fixed. SampleType 'Initial' is what the COC CSV rows show
        ' later.
        Query("INSERT INTO SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleDate, EnteredBy, EnteredDTG, SampleType, SampleSequenceNumber, ProjectNumber) VALUES ('" & id & "', '" & fixtureRef & "', '2024-05-01', 'tech1', '2024-05-01 10:15:00', 'Initial', '" & seq & "', 'Test')")
    End Sub

    Private Shared Function Docs(ByVal pattern As String) As String()
        ' Only file names are returned, sorted, so tests can match report files by pattern and
        ' compare the result with stable results.
        Return Directory.GetFiles("/My Documents", pattern).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function


    <Fact>
    Public Sub MainFormOpensEachEnabledHomeScreenAndBackReturnsToLogin()
        Fresh()
        Dim opened As New List(Of String)
        ' Records which home screen opened, then logs off from it, which returns control to
        ' MainForm's script.
        Dim back As Action(Of Form) = Sub(f)
                                          opened.Add(f.GetType().Name)
                                          AllControls(f).OfType(Of Button).First(Function(b) b.Name = "LogOffButton").PerformClick()
                                      End Sub
        ' Between them the two inspection types enable all four buttons: the Initial Survey login
        ' opens Cohort and Walkthrough, and the Post Remediation login opens Flush and
        ' PostRemediation, as the expected order below shows.
        For Each inspection As String In {"Cohort2024 Initial Survey", "Cohort2024 Post Remediation"}
            LogIn(inspection, Scripts(
                GetType(MainForm), Sub(f)
                                       Dim m As MainForm = f
                                       For Each b As Button In {m.CohortButton, m.WalkthroughButton, m.FlushButton, m.PostRemediationButton}
                                           If b.Enabled Then b.PerformClick()
                                       Next
                                       ' Logging off MainForm ends this login's chain of modal
                                       ' forms, so LogIn can return.
                                       m.LogOffButton.PerformClick()
                                   End Sub,
                GetType(Cohort), back, GetType(Walkthrough), back, GetType(Flush), back, GetType(PostRemediation), back))
        Next
        Assert.Equal({"Cohort", "Walkthrough", "Flush", "PostRemediation"}, opened)
        ' No form opened without a script, and no message box was shown on either login.
        Assert.Empty(Unscripted)
        Assert.Empty(Messages)
    End Sub

    <Theory>
    <InlineData("Re-labeling", "Survey/Re-labeling", True, False, False, False)>
    <InlineData("Non Program Initial Survey", "Cohort Survey/Samples", True, True, False, False)>
    <InlineData("Cohort2023 Post Remediation", "Cohort Survey/Samples", False, False, True, True)>
    Public Sub InspectionTypeDecidesTheWorkflowButtons(ByVal inspection As String, ByVal cohortText As String, ByVal cohort As Boolean, ByVal walk As Boolean, ByVal flush As Boolean, ByVal post As Boolean)
        Fresh()
        RunUi(Sub()
                  Using m As New MainForm
                      ' The type is set before Show, so the form's load already sees it.
                      m.InspectionType.Text = inspection
                      m.Show()
                      ' For example, Re-labeling enables only the Cohort button and renames it
                      ' Survey/Re-labeling, while Cohort2023 Post Remediation enables only Flush
                      ' and PostRemediation.
                      Assert.Equal({cohort, walk, flush, post}, {m.CohortButton.Enabled, m.WalkthroughButton.Enabled, m.FlushButton.Enabled, m.PostRemediationButton.Enabled})
                      Assert.Equal(cohortText, m.CohortButton.Text)
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub BackFromAHomeScreenRestoresTheMainFormButtons()
        Fresh()
        Dim enabledAfter As Boolean() = Nothing
        LogIn("Cohort2024 Initial Survey", Scripts(
            GetType(MainForm), Sub(f)
                                   Dim m As MainForm = f
                                   m.WalkthroughButton.PerformClick()
                                   ' These are read right after the Walkthrough dialog has
                                   ' returned, so they show the state MainForm is left in after a
                                   ' home screen closes.
                                   enabledAfter = {m.CohortButton.Enabled, m.WalkthroughButton.Enabled}
                                   m.LogOffButton.PerformClick()
                               End Sub,
            GetType(Walkthrough), Sub(f)
                                      Dim w As Walkthrough = f
                                      w.LogOffButton.PerformClick()
                                      ' Logging off a home screen closes it with DialogResult.OK.
                                      Assert.Equal(DialogResult.OK, w.DialogResult)
                                  End Sub))
        Assert.Equal({True, True}, enabledAfter)
    End Sub


    <Fact>
    Public Sub ClockSetBackWritesATimeViolationAndQueuesIt()
        Fresh()
        ' A stored last tick far in the future makes the next tick look as if the clock went
        ' backwards.
        Settings.SetValue("OneMinuteTick", "29991231235959")
        RunUi(Sub()
                  Using m As New MainForm
                      m.UserName.Text = "tech1"
                      m.CurrentBldg.Text = "K001"
                      m.Show()
                      ' The tick handler is fired directly instead of waiting a minute for the
                      ' timer.
                      Raise(m, "OneMinuteTimer_Tick")
                  End Using
              End Sub)
        ' The violation keeps the stored future tick as LastDTG, tagged with the form's building
        ' and user.
        Assert.Equal({"29991231235959"}, Query("SELECT LastDTG FROM TimeViolations WHERE CurrentBldg = 'K001' AND EnteredBy = 'tech1'"))
        ' The same insert is also queued as an SQL line carrying the building and the user.
        Assert.Contains(QueuedLines(), Function(l) l.StartsWith("SQL,Insert into TimeViolations") AndAlso l.Contains("'29991231235959'") AndAlso l.Contains("'K001', 'tech1'"))
        ' The stored tick is now the current time. As both values are yyyyMMddHHmmss text, it
        ' sorts below the future one.
        Assert.True(Settings.GetString("OneMinuteTick") < "29991231235959")
    End Sub

    <Fact>
    Public Sub TickWithTheClockGoingForwardOnlyStoresTheTick()
        Fresh()
        RunUi(Sub()
                  Using m As New MainForm
                      m.Show()
                      Raise(m, "OneMinuteTimer_Tick")
                  End Using
              End Sub)
        Assert.Equal({"0"}, Query("SELECT count(*) FROM TimeViolations"))
        Assert.Empty(QueuedLines())
        ' Comparing only down to the hour keeps the check independent of the minute and second at
        ' which the tick ran.
        Assert.StartsWith(Now.ToString("yyyyMMddHH"), Settings.GetString("OneMinuteTick"))
    End Sub


    <Fact>
    Public Sub HomeScreenShowsTheBuildingHeaderAndNextSampleNumber()
        Fresh()
        Settings.SetValue("CurrentSurvey", "PRJ-7")
        Settings.SetValue("UnitID", "0042")
        Dim header As String() = Nothing
        LogIn("Cohort2024 Initial Survey", Scripts(
            GetType(MainForm), Sub(f)
                                   ' Two K001 samples with sequence numbers 12 and 41 are added.
                                   AddSample("K001-12", "K001001", "12")
                                   AddSample("K001-41", "K001002", "41")
                                   DirectCast(f, MainForm).CohortButton.PerformClick()
                                   DirectCast(f, MainForm).LogOffButton.PerformClick()
                               End Sub,
            GetType(Cohort), Sub(f)
                                 Dim c As Cohort = f
                                 header = {c.CurrentBLDG.Text, c.BUILDINGNAME.Text, c.ADDRESS.Text, c.GEO_DIST.Text, c.Boro.Text, c.CurrentSurvey.Text, c.UnitID.Text, c.NextSampleNumber.Text}
                                 c.LogOffButton.PerformClick()
                             End Sub))
        ' The building fields come from the data the test starts with, and survey and unit from
        ' the settings above. The next sample number is 042: the highest sequence, 41, plus one,
        ' in three digits.
        Assert.Equal({"K001", "I.S. 123 Test Academy", "100 Irving Avenue", "32", "K", "PRJ-7", "0042", "042"}, header)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>The next sample number of each home screen's own GetNextSample, in each mode.</summary>
    <Theory>
    <InlineData(GetType(Cohort))>
    <InlineData(GetType(Walkthrough))>
    <InlineData(GetType(Flush))>
    <InlineData(GetType(PostRemediation))>
    Public Sub NextSampleNumberIsMaxPlusOneInThreeDigitsOnlyInSequentialMode(ByVal home As Type)
        Fresh()
        ' Logging in once, and straight back out, makes the login's schema repairs before the home
        ' screens are opened directly below.
        LogIn("Re-labeling", Scripts(GetType(MainForm), Sub(f) DirectCast(f, MainForm).LogOffButton.PerformClick()))
        Dim shown As New List(Of String)
        Dim look As Action = Sub()
                                 RunUi(Sub()
                                           Using f As Form = Activator.CreateInstance(home)
                                               f.Show()
                                               ' The control is found by name, so one check serves
                                               ' all four home screen types.
                                               shown.Add(AllControls(f).First(Function(c) c.Name = "NextSampleNumber").Text)
                                           End Using
                                       End Sub)
                             End Sub
        look()
        AddSample("K001-7", "K001003", "7")
        AddSample("M015-50", "M015001", "50")
        look()
        Settings.SetValue("SampleSequenceType", "SampleIDs fm FixtureRef")
        look()
        ' The first look has no samples and gives 001. After samples 7 (K001) and 50 (M015) it
        ' gives 008, so only K001's sample counts. In FixtureRef mode it gives 000.
        Assert.Equal({"001", "008", "000"}, shown)
        Assert.Empty(Messages)
    End Sub


    <Fact>
    Public Sub SurveyAndSamplesRepairTheSchemaAndOpenTheirEntryScreens()
        Fresh()
        Dim survey As Action(Of Form) = Sub(f)
                                            Dim b As Button = AllControls(f).OfType(Of Button).First(Function(x) x.Name = "surveyButton")
                                            b.PerformClick()
                                            ' The button is clicked twice, so the second entry
                                            ' screen opens on the schema the first click left.
                                            b.PerformClick()
                                            ' Only some home screens have a SamplesButton.
                                            ' FirstOrDefault lets the same script serve all four.
                                            Dim s As Button = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) x.Name = "SamplesButton")
                                            If s IsNot Nothing Then s.PerformClick()
                                            AllControls(f).OfType(Of Button).First(Function(x) x.Name = "LogOffButton").PerformClick()
                                        End Sub
        Dim main As Action(Of Form) = Sub(f)
                                          Dim m As MainForm = f
                                          For Each b As Button In {m.CohortButton, m.WalkthroughButton, m.FlushButton, m.PostRemediationButton}
                                              If b.Enabled Then b.PerformClick()
                                          Next
                                          m.LogOffButton.PerformClick()
                                      End Sub
        For Each inspection As String In {"Cohort2024 Initial Survey", "Cohort2024 Post Remediation"}
            LogIn(inspection, Scripts(GetType(MainForm), main, GetType(Cohort), survey, GetType(Walkthrough), survey, GetType(Flush), survey, GetType(PostRemediation), survey))
        Next
        ' Entry screens get no script, so Unscripted lists them in opening order: two survey
        ' entries per home screen, plus a sample entry for Cohort and PostRemediation, the only
        ' home screens where a SamplesButton was found.
        Assert.Equal({GetType(CohortSurveyEntry), GetType(CohortSurveyEntry), GetType(CohortSampleEntry),
                      GetType(WalkThroughSurveyEntry), GetType(WalkThroughSurveyEntry),
                      GetType(FlushSurveyEntry), GetType(FlushSurveyEntry),
                      GetType(PostRemediationSurveyEntry), GetType(PostRemediationSurveyEntry), GetType(PostRemediationSampleEntry)}, Unscripted)
        Assert.DoesNotContain(Messages, Function(t) t.StartsWith("Fix") OrElse t.Contains("Unspecified"))
        Dim indexes As List(Of String) = Query("SELECT name FROM sqlite_master WHERE type = 'index'")
        ' The indexes and the zip column of ActiveBuildings are left by the repairs run along the
        ' way.
        Assert.Subset(New HashSet(Of String)(indexes), New HashSet(Of String) From {"SIFF_FixtureRef", "FL_BuildingID", "FL_BuildingIDFixtureRef"})
        Assert.Contains("zip", Query("SELECT name FROM pragma_table_info('ActiveBuildings')"))
    End Sub

    ''' <summary>A database that Login_Load never repaired: the home screen's own repair makes SampleInventoryFromField.</summary>
    <Theory>
    <InlineData(GetType(Cohort))>
    <InlineData(GetType(Walkthrough))>
    <InlineData(GetType(Flush))>
    <InlineData(GetType(PostRemediation))>
    Public Sub SurveyRepairsAnUnrepairedDatabaseWithoutAnErrorBox(ByVal home As Type)
        Fresh()
        Dim entries As Integer = 0
        RunUi(Sub()
                  ' The home screen is opened without any login, so only its own repair runs on
                  ' the database.
                  Using f As Form = Activator.CreateInstance(home)
                      f.Show()
                      Dim survey As Button = AllControls(f).OfType(Of Button).First(Function(b) b.Name = "surveyButton")
                      survey.PerformClick()
                      survey.PerformClick()
                  End Using
              End Sub,
              Function(text, f)
                  ' Message boxes are declined. Each entry screen that opens is counted and
                  ' closed, and two clicks must give two screens.
                  If text IsNot Nothing Then Return False
                  entries += 1
                  f.Close()
                  Return True
              End Function)
        Assert.Equal(2, entries)
        ' (The header's "Startup Error" is left aside: Log In adds the ActiveBuildings columns it reads.)
        Assert.DoesNotContain(Messages, Function(t) t.StartsWith("Fix") OrElse t.Contains("Unspecified"))
        ' The repair leaves a single sample row whose WELDALIASampleID is 000.
        Assert.Equal({"000"}, Query("SELECT WELDALIASampleID FROM SampleInventoryFromField"))
        Assert.Subset(New HashSet(Of String)(Query("SELECT name FROM pragma_table_info('SampleInventoryFromField')")), New HashSet(Of String) From {"ProjectNumber", "SampleSequenceNumber"})
        Assert.Subset(New HashSet(Of String)(Query("SELECT name FROM sqlite_master WHERE type = 'index'")), New HashSet(Of String) From {"SampleIDIndex", "SIFF_FixtureRef", "FL_BuildingID", "FL_BuildingIDFixtureRef"})
    End Sub

    <Fact>
    Public Sub SamplesHandsOnTheNextSampleNumberAndRecomputesItOnReturn()
        Fresh()
        Dim numbers As New List(Of String)
        LogIn("Cohort2024 Post Remediation", Scripts(
            GetType(MainForm), Sub(f)
                                   DirectCast(f, MainForm).PostRemediationButton.PerformClick()
                                   DirectCast(f, MainForm).LogOffButton.PerformClick()
                               End Sub,
            GetType(PostRemediation), Sub(f)
                                          Dim p As PostRemediation = f
                                          p.SamplesButton.PerformClick()
                                          ' Read after the sample entry screen has returned, so it
                                          ' shows the recomputed number.
                                          numbers.Add(p.NextSampleNumber.Text)
                                          p.LogOffButton.PerformClick()
                                      End Sub,
            GetType(PostRemediationSampleEntry), Sub(f)
                                                     numbers.Add(DirectCast(f, PostRemediationSampleEntry).NextSampleNumber.Text)
                                                     AddSample("K001-1", "K001001", "1")
                                                     f.Close()
                                                 End Sub))
        ' 001 is handed to the sample entry screen. The sample added there, sequence 1, makes the
        ' home screen show 002 on return.
        Assert.Equal({"001", "002"}, numbers)
    End Sub

    <Fact>
    Public Sub RelabelingDisablesCohortSamplesAndCOC()
        Fresh()
        Dim state As Boolean() = Nothing
        LogIn("Re-labeling", Scripts(
            GetType(MainForm), Sub(f)
                                   DirectCast(f, MainForm).CohortButton.PerformClick()
                                   DirectCast(f, MainForm).LogOffButton.PerformClick()
                               End Sub,
            GetType(Cohort), Sub(f)
                                 Dim c As Cohort = f
                                 c.SurveyReportButton.PerformClick()
                                 ' Opening the report's signature pad and cancelling it must leave
                                 ' the buttons as they were.
                                 c.SignatureCancelButton.PerformClick()
                                 state = {c.surveyButton.Enabled, c.SamplesButton.Enabled, c.COCButton.Enabled, c.SurveyReportButton.Enabled}
                                 Assert.Equal("Re-labeling Report", c.SurveyReportButton.Text)
                                 c.LogOffButton.PerformClick()
                             End Sub))
        ' Under Re-labeling, Survey and the report stay enabled, while Samples and COC are
        ' disabled.
        Assert.Equal({True, False, False, True}, state)
    End Sub


    <Fact>
    Public Sub CohortCOCSignedSavesTheSignatureAndWritesPagedReportAndCsv()
        Fresh()
        LogIn("Cohort2024 Initial Survey", Scripts(
            GetType(MainForm), Sub(f)
                                   For i As Integer = 1 To 8
                                       ' 1 + i Mod 5 gives 2, 3, 4, 5, 1, 2, 3, 4, spreading the
                                       ' eight samples over K001001 to K001005.
                                       AddSample("S" & i, "K00100" & (1 + i Mod 5), i.ToString())
                                   Next
                                   DirectCast(f, MainForm).CohortButton.PerformClick()
                                   DirectCast(f, MainForm).LogOffButton.PerformClick()
                               End Sub,
            GetType(Cohort), Sub(f)
                                 Dim c As Cohort = f
                                 c.COCButton.PerformClick()
                                 Assert.True(Pad(c).Visible)
                                 Sign(Pad(c))
                                 c.signatureOKButton.PerformClick()
                                 Assert.False(Pad(c).Visible)
                                 ' After a signed COC the button is enabled again for another run.
                                 Assert.True(c.COCButton.Enabled)
                                 c.LogOffButton.PerformClick()
                             End Sub))
        Assert.Equal({"Chain of Custody queued to server"}, Messages)
        Dim sig As String = Docs("K001*.jpg").Single()
        ' Eight samples at seven per page give two pages.
        Assert.Equal(2, Docs("COC_K001_page_*_of_02_*.html").Length)
        ' The saved signature image is linked from the last page, page 02.
        Assert.Contains("<img src=""" & Path.GetFileNameWithoutExtension(sig) & ".jpg""", File.ReadAllText("/My Documents/" & Docs("COC_K001_page_02*.html").Single()))
        ' Nine lines: the header plus one row per sample.
        Assert.Equal(9, File.ReadAllLines("/My Documents/" & Docs("COC_K001*.CSV").Single()).Length)
        Assert.True(File.Exists("/My Documents/background1.jpg"))
        ' The COC stamps ConsultantOutDTG with today's date in yyyy-MM-dd form.
        Assert.Equal(Now.ToString("yyyy-MM-dd"), Settings.GetString("ConsultantOutDTG").Substring(0, 10))
    End Sub

    ''' <summary>Each home screen's own survey report: a VER report of every fixture, whose signature image exists.</summary>
    <Theory>
    <InlineData("Cohort2024 Initial Survey", GetType(Cohort), "SurveyReportButton")>
    <InlineData("Cohort2024 Initial Survey", GetType(Walkthrough), "WalkThroughReportButton")>
    <InlineData("Cohort2024 Post Remediation", GetType(Flush), "FlushReportButton")>
    <InlineData("Cohort2024 Post Remediation", GetType(PostRemediation), "SurveyReportButton")>
    Public Sub SurveyReportSignedWritesAVerificationReportOfEveryFixture(ByVal inspection As String, ByVal home As Type, ByVal reportButton As String)
        Fresh()
        LogIn(inspection, Scripts(
            GetType(MainForm), Sub(f)
                                   AddSample("K001-3", "K001003", "3")
                                   ' MainForm's button for a home screen is named after its type,
                                   ' for example Flush gives FlushButton.
                                   AllControls(f).OfType(Of Button).First(Function(b) b.Name = home.Name & "Button").PerformClick()
                                   DirectCast(f, MainForm).LogOffButton.PerformClick()
                               End Sub,
            home, Sub(f)
                      ' Buttons are looked up by name so one script drives whichever home screen
                      ' type the case names.
                      Dim buttons As List(Of Button) = AllControls(f).OfType(Of Button).ToList()
                      buttons.First(Function(b) b.Name = reportButton).PerformClick()
                      Sign(Pad(f))
                      buttons.First(Function(b) b.Name = "signatureOKButton").PerformClick()
                      buttons.First(Function(b) b.Name = "LogOffButton").PerformClick()
                  End Sub))
        Assert.Equal({"Verification queued to server"}, Messages)
        Assert.Empty(Unscripted)
        Dim page As String = File.ReadAllText("/My Documents/" & Docs("VER_K001_page_01_of_01_*.html").Single())
        ' The page's image tag must point at a K001 file that exists in the documents folder.
        Assert.True(File.Exists("/My Documents/" & Text.RegularExpressions.Regex.Match(page, "<img src=""(K001[^""]+)""").Groups(1).Value))
        Dim rows As String() = File.ReadAllLines("/My Documents/" & Docs("VER_K001*.CSV").Single())
        ' Six lines: the header plus five rows, one of them the sampled K001003.
        Assert.Equal(6, rows.Length)
        ' The sampled fixture's row carries its CatalogID, the sequence as two digits (03) and the
        ' sample id.
        Assert.Contains(rows, Function(r) r.StartsWith("K00102CR000215.1C-003,") AndAlso r.Contains(",03,K001-3,"))
        Assert.True(File.Exists("/My Documents/background1.jpg"))
    End Sub

    ''' <summary>M015 has no samples and no placeholder row until its Survey screen adds one: the VER report still lists every fixture, and the placeholder adds no page.</summary>
    <Fact>
    Public Sub SurveyReportAfterTheSurveyScreensPlaceholderRowListsEveryFixture()
        Fresh()
        Query("INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag) VALUES ('M015', 'M015007', '03', 'Nurse Office', '301', 'Nurse Sink', 'M01503NO000301.2N-007', 'NO', '2', '', '')")
        ' M015 is made the current building, so the Walkthrough screen and its report work on it.
        Settings.SetValue("CurrentBLDG", "M015")
        LogIn("Cohort2024 Initial Survey", Scripts(
            GetType(MainForm), Sub(f)
                                   DirectCast(f, MainForm).WalkthroughButton.PerformClick()
                                   DirectCast(f, MainForm).LogOffButton.PerformClick()
                               End Sub,
            GetType(Walkthrough), Sub(f)
                                      Dim w As Walkthrough = f
                                      w.surveyButton.PerformClick()
                                      w.WalkThroughReportButton.PerformClick()
                                      Sign(Pad(w))
                                      w.signatureOKButton.PerformClick()
                                      w.LogOffButton.PerformClick()
                                  End Sub,
            GetType(WalkThroughSurveyEntry), Sub(f) DirectCast(f, WalkThroughSurveyEntry).LogOffButton.PerformClick()))
        Assert.Equal({"Verification queued to server"}, Messages)
        Assert.Equal(8, File.ReadAllLines("/My Documents/" & Docs("VER_M015*.CSV").Single()).Length)
        Assert.Single(Docs("VER_M015_page_01_of_01_*.html"))
    End Sub

    <Fact>
    Public Sub SignaturePadOkWithoutSignatureStaysOpenClearAndCancelCloseNothing()
        Fresh()
        LogIn("Cohort2024 Post Remediation", Scripts(
            GetType(MainForm), Sub(f)
                                   DirectCast(f, MainForm).PostRemediationButton.PerformClick()
                                   DirectCast(f, MainForm).LogOffButton.PerformClick()
                               End Sub,
            GetType(PostRemediation), Sub(f)
                                          Dim p As PostRemediation = f
                                          p.COCButton.PerformClick()
                                          ' OK with nothing drawn shows "Signature Not Valid!" and
                                          ' keeps the pad on screen.
                                          p.signatureOKButton.PerformClick()
                                          Assert.True(Pad(p).Visible)
                                          Sign(Pad(p))
                                          ' Clear wipes the stroke just drawn, so the second OK is
                                          ' refused too and shows the second message.
                                          p.ClearSigButton.PerformClick()
                                          Assert.False(Pad(p).IsValid)
                                          p.signatureOKButton.PerformClick()
                                          Assert.True(Pad(p).Visible)
                                          p.SignatureCancelButton.PerformClick()
                                          Assert.False(Pad(p).Visible)
                                          Assert.True(p.COCButton.Enabled AndAlso p.LogOffButton.Enabled)
                                          p.LogOffButton.PerformClick()
                                      End Sub))
        Assert.Equal({"Signature Not Valid!", "Signature Not Valid!"}, Messages)
        ' No signature image was saved for K001, since no OK was accepted.
        Assert.Empty(Docs("K001*"))
    End Sub

    ' ---- report rules ----

    <Theory>
    <InlineData(7, 1)>
    <InlineData(14, 2)>
    <InlineData(15, 3)>
    Public Sub CocPagesHoldSevenSamplesAndTheCsvOneRowEach(ByVal samples As Integer, ByVal pages As Integer)
        Fresh()
        LogIn("Re-labeling", Scripts(GetType(MainForm), Sub(f) DirectCast(f, MainForm).LogOffButton.PerformClick()))
        ' The comma in ClosetRoom tests the CSV: it comes out as "110- east", so every row keeps
        ' exactly ten fields.
        Query("UPDATE FixtureList SET ClosetRoom = '110, east' WHERE FixtureRef = 'M015002'")
        For i As Integer = 1 To samples
            ' 1 + i Mod 6 spreads the samples over M015001 to M015006. S1 goes to M015002, the
            ' fixture whose row is checked below.
            AddSample("S" & i, "M01500" & (1 + i Mod 6), i.ToString())
        Next
        RunUi(Sub() Call New reports().COCExecute("sig", "M015", "tech1", "P.S. 15", "01", "333 East 4 Street", "NY", "M", "10009", "Sequential SampleIDs"))
        ' Seven samples fit on a page, so 7 gives 1 page, 14 gives 2 and 15 gives 3. Substring(0,
        ' 22) cuts each name after the page count, as in COC_M015_page_01_of_03.
        Assert.Equal(Enumerable.Range(1, pages).Select(Function(p) "COC_M015_page_" & p.ToString("00") & "_of_" & pages.ToString("00")).ToArray(),
                     Docs("COC_M015_page_*.html").Select(Function(f) f.Substring(0, 22)).ToArray())
        Dim rows As String() = File.ReadAllLines("/My Documents/" & Docs("COC_M015*.CSV").Single())
        Assert.Equal("CatalogID,Tag,Floor,FunctionalSpace,ClosestRoom,Type,SampleSequenceNumber,SampleNumber,SampleType,TimeOfCollection", rows(0))
        Assert.Equal(samples, rows.Length - 1)
        ' S1's row: the changed ClosetRoom, sequence 1 written as 01, then the sample id and type.
        Assert.StartsWith("M01501CF000110.1B-002,,01,Cafeteria,110- east,Bubbler,01,S1,Initial,", rows(1))
        Assert.All(rows, Sub(r) Assert.Equal(10, r.Split(","c).Length))
    End Sub

    ''' <summary>Two fixtures with two samples each give 8 report rows: two pages, every row in the CSV, each in 26 columns.</summary>
    <Fact>
    Public Sub SurveyReportPagesCountEverySampleRowAndTheCsvKeepsItsColumns()
        Fresh()
        LogIn("Re-labeling", Scripts(GetType(MainForm), Sub(f) DirectCast(f, MainForm).LogOffButton.PerformClick()))
        Query("UPDATE FixtureList SET ClosetRoom = '110, east' WHERE FixtureRef = 'M015002'")
        AddSample("S1", "M015001", "1") : AddSample("S2", "M015001", "2")
        AddSample("S3", "M015002", "3") : AddSample("S4", "M015002", "4")
        RunUi(Sub() Call New reports().SurveyExecute("sig", "M015", "tech1", "P.S. 15", "01", "333 East 4 Street", "NY", "M", "10009", "Sequential SampleIDs", "WalkThrough"))
        ' Eight rows at the report's page size give two pages.
        Assert.Equal(2, Docs("VER_M015_page_*_of_02_*.html").Length)
        Dim rows As String() = File.ReadAllLines("/My Documents/" & Docs("VER_M015*.CSV").Single())
        Assert.Equal(9, rows.Length)
        ' All 26 fields in every line, so the comma in "110, east" must not reach the CSV as a
        ' bare comma.
        Assert.All(rows, Sub(r) Assert.Equal(26, r.Split(","c).Length))
    End Sub

End Class
