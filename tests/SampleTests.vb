Imports System.Threading
Imports RennoLor

''' <summary>The sample entry and sample detail screens, Cohort and PostRemediation.</summary>
<Collection("ui")>
Public Class SampleTests

    ''' <summary>Lets posted scans, timers and repaints run on the UI thread.</summary>
    Private Shared Sub Pump(Optional ByVal ms As Integer = 300)
        ' The deadline is fixed once from the clock. With the default 300 ms the loop runs roughly
        ' thirty rounds of DoEvents and a 10 ms sleep, so queued UI messages are handled between
        ' sleeps instead of the thread blocking for the whole wait.
        Dim until As Date = Now.AddMilliseconds(ms)
        While Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Runs the program from Login (tech1/tech1) through MainForm and the home screen (Cohort, or
    ''' PostRemediation when postRem) to its Samples screen, hands that to onEntry, then leaves each
    ''' screen. Each screen is acted on once it has settled (its third sighting by the answerer).
    ''' </summary>
    Private Shared Sub FromStart(ByVal postRem As Boolean, ByVal onEntry As Action(Of Form), Optional ByVal onDetail As Action(Of Form) = Nothing, Optional ByVal answer As Func(Of String, Form, Boolean) = Nothing)
        ' This is stored before RunUi starts Login, so the run begins with the inspection type
        ' that matches postRem. True picks the post-remediation value and False the initial-survey
        ' one.
        Settings.SetValue("InspectionType", If(postRem, "Cohort2024 Post Remediation", "Cohort2023 Initial Survey"))
        ' Sightings are counted per form instance, so a second copy of the same screen type starts
        ' again from zero.
        Dim seen As New Dictionary(Of Form, Integer)
        ' Login is shown modally, so the whole walk of screens runs inside this ShowDialog. The
        ' function passed second receives a message text, or Nothing for a form, together with the
        ' form, and returns True when it has handled that sighting.
        RunUi(Sub()
                  Using lg As New Login
                      lg.ShowDialog()
                  End Using
              End Sub,
              Function(text, f)
                  ' A caller's answer is asked first, so a test can take over a form or a message
                  ' before the walk below sees it. When it returns False, the walk continues.
                  If answer IsNot Nothing AndAlso answer(text, f) Then Return True
                  ' Returning False leaves message texts to RunUi. Only forms are walked here.
                  If text IsNot Nothing Then Return False
                  ' For example, the first two sightings of the Login instance leave its count at
                  ' 1 and 2 and just return True. The third sets 3 and posts the login. A fourth
                  ' or later sighting returns True without acting again.
                  seen(f) = If(seen.ContainsKey(f), seen(f), 0) + 1
                  If seen(f) <> 3 Then Return True
                  Dim act As Action = Nothing
                  ' Each branch picks the step a user would take: sign in, choose the home screen,
                  ' open Samples, then hand the entry or detail screen to the test's callbacks.
                  If TypeOf f Is Login Then
                      act = Sub()
                                CType(f, Login).username.Text = "tech1"
                                CType(f, Login).password.Text = "tech1"
                                Click(f, "Log In")
                            End Sub
                  ElseIf TypeOf f Is MainForm Then
                      act = Sub()
                                Dim m As MainForm = CType(f, MainForm)
                                ' Both families share this branch. The postRem flag, captured from
                                ' the outer call, decides which home button is clicked.
                                If postRem Then m.PostRemediationButton.PerformClick() Else m.CohortButton.PerformClick()
                            End Sub
                  ElseIf TypeOf f Is Cohort OrElse TypeOf f Is PostRemediation Then
                      act = Sub() Click(f, "Samples")
                  ElseIf TypeOf f Is CohortSampleEntry OrElse TypeOf f Is PostRemediationSampleEntry Then
                      act = Sub() onEntry(f)
                  ElseIf TypeOf f Is CohortSampleDetail OrElse TypeOf f Is PostRemediationSampleDetail Then
                      act = Sub() onDetail(f)
                  End If
                  ' The step is posted rather than run inline, so the answerer returns first. A
                  ' screen that act opens is then met by later answerer calls.
                  If act IsNot Nothing Then f.BeginInvoke(Sub()
                                                              act()
                                                              ' Pump after act lets the scans and timers that act
                                                              ' posted run before the screen is checked.
                                                              Pump()
                                                              ' Closing winds the run back toward Login, one
                                                              ' screen per posted step. The Visible check skips a
                                                              ' form that act already closed itself, for example
                                                              ' through LogOff.
                                                              If f.Visible Then f.Close()
                                                          End Sub)
                  Return True
              End Function)
    End Sub

    ''' <summary>
    ''' A fresh install that Login has migrated, its K001 fixtures surveyed in scope (status flags
    ''' 'N', as the survey's Save leaves them) and K001001 tagged TAG0001, K001002 TAG0002.
    ''' </summary>
    Private Shared Sub Installed(Optional ByVal sequence As String = "Sequential SampleIDs")
        Fresh()
        ' Login is shown and disposed only for the work its load does. The UPDATE statements below
        ' expect the rows that load leaves in FixtureList.
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                  End Using
              End Sub)
        ' There is no WHERE clause, so every row is reset. A test that wants a fixture out of
        ' scope sets one flag back to 'Y' afterwards, as several tests below do with OutOfOrder.
        Query("UPDATE FixtureList SET DoesNotExist = 'N', OutOfOrder = 'N', Decommissioned = 'N', Inaccessible = 'N'")
        ' substr is 1-based, so for K001001 it takes the seventh character onward, '1', giving
        ' TAG0001. Only the two listed fixtures get tags, which is why a scan for K001003 finds
        ' none.
        Query("UPDATE FixtureList SET AssetTag = 'TAG000' || substr(FixtureRef, 7) WHERE FixtureRef IN ('K001001', 'K001002')")
        ' The sequence mode decides how the detail screen numbers the next sample. One test passes
        ' "SampleIDs fm FixtureRef" to get the fixture's own number instead.
        Settings.SetValue("SampleSequenceType", sequence)
        ' Messages is emptied last, so anything Login reported during setup does not count toward
        ' a test's message assertions.
        Messages.Clear()
    End Sub

    ''' <summary>
    ''' The True argument makes Find search nested containers too, and the first match is taken. An
    ''' unknown name gives an empty array, so the indexing throws instead of returning Nothing.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Function Samples() As List(Of String)
        ' Each row reads "FixtureRef SampleType ID Sequence". Ordering by type as text puts "30
        ' second" before "initial", which is why the thirty-second test expects that order.
        Return Query("SELECT FixtureRef || ' ' || SampleType || ' ' || WELDALIASampleID || ' ' || SampleSequenceNumber FROM SampleInventoryFromField WHERE FixtureRef LIKE 'K001%' ORDER BY FixtureRef, SampleType")
    End Function

    ' The queued lines in the order they were written (files of one second end -0, -1, -2, ...).
    Private Shared Function QueuedSql() As List(Of String)
        ' Files sort by the name part before the first hyphen, then by the number after it as an
        ' integer, so -10 follows -2 instead of falling between -1 and -2. Lines within a file
        ' keep their order, and only lines starting with "SQL," are kept.
        Return Directory.GetFiles("/My Documents", "UploadQueue*.csv", SearchOption.AllDirectories) _
            .OrderBy(Function(f) Path.GetFileName(f).Split("-"c)(0)).ThenBy(Function(f) CInt(Path.GetFileNameWithoutExtension(f).Split("-"c)(1))) _
            .SelectMany(Function(f) File.ReadAllLines(f)).Where(Function(l) l.StartsWith("SQL,")).ToList()
    End Function

    Private Shared Sub AddSample(ByVal fixtureRef As String, ByVal type As String, ByVal id As String, ByVal seq As String)
        ' The row goes straight into the table, bypassing the screens. The clearing test shows
        ' that no queued line results, since its queue holds only the two deletes.
        Query("INSERT INTO SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleType, SampleSequenceNumber) VALUES ('" & id & "', '" & fixtureRef & "', '" & type & "', '" & seq & "')")
    End Sub

    <Fact>
    Public Sub CohortSamplingGridFillsAndTheRadiosAndFiltersNarrowIt()
        Installed()
        ' Taking K001002 out of order makes it the one out-of-scope fixture, so four of the five
        ' are in scope.
        Query("UPDATE FixtureList SET OutOfOrder = 'Y' WHERE FixtureRef = 'K001002'")
        ' This test sets ReplacedFrom on K001003 alone, which is the row the replaced-from filter
        ' narrows to later.
        Query("UPDATE FixtureList SET ReplacedFrom = 'K00101KT000120.1I-002' WHERE FixtureRef = 'K001003'")
        AddSample("K001001", "initial", "S0000001", "001")
        Dim counts As New List(Of Integer)
        FromStart(False, Sub(f)
                             Dim e As CohortSampleEntry = CType(f, CohortSampleEntry)
                             counts.Add(e.SampleListGridBindingSource.Count)   ' All, in scope
                             e.AllScope.Checked = True
                             counts.Add(e.SampleListGridBindingSource.Count)   ' All, all
                             e.OutOfScopeOnly.Checked = True
                             counts.Add(e.SampleListGridBindingSource.Count)   ' All, out of scope
                             ' Scope is widened to All before the sampled radios, so each of those
                             ' counts changes one filter at a time.
                             e.AllScope.Checked = True
                             e.SampledOnly.Checked = True
                             counts.Add(e.SampleListGridBindingSource.Count)   ' Sampled, all
                             e.UnSampledOnly.Checked = True
                             counts.Add(e.SampleListGridBindingSource.Count)   ' UnSampled, all
                             e.ScopeOnly.Checked = True
                             counts.Add(e.SampleListGridBindingSource.Count)   ' UnSampled, in scope
                             ' ViewAll and AllScope both widen back out before the checkbox and
                             ' floor filters, so those last two counts are measured against all
                             ' five rows.
                             e.ViewAll.Checked = True
                             e.AllScope.Checked = True
                             e.ReplacedFrom.CheckState = CheckState.Checked
                             counts.Add(e.SampleListGridBindingSource.Count)   ' All, all, replaced from
                             ' Unchecking ReplacedFrom before choosing a floor keeps the floor
                             ' count from being narrowed by both filters.
                             e.ReplacedFrom.CheckState = CheckState.Unchecked
                             e.Floor.SelectedIndex = e.Floor.FindStringExact("02")
                             counts.Add(e.SampleListGridBindingSource.Count)   ' All, all, floor 02
                         End Sub)
        ' Traced: 4 of 5 are in scope, and 1 is out of scope (K001002). 1 is sampled (K001001,
        ' from AddSample) and 4 are unsampled. 3 are unsampled and in scope (five minus the
        ' sampled one and the out-of-order one). 1 has ReplacedFrom, and 2 are on floor 02.
        Assert.Equal({4, 5, 1, 1, 4, 3, 1, 2}, counts)
    End Sub

    <Fact>
    Public Sub PostRemediationSamplingGridFillsAndSampledNarrowsIt()
        Installed()
        AddSample("K001001", "initial", "S0000001", "001")
        Dim counts As New List(Of Integer)
        FromStart(True, Sub(f)
                            Dim e As PostRemediationSampleEntry = CType(f, PostRemediationSampleEntry)
                            counts.Add(e.SampleListGridBindingSource.Count)
                            e.SampledOnly.Checked = True
                            counts.Add(e.SampleListGridBindingSource.Count)
                            e.UnSampledOnly.Checked = True
                            counts.Add(e.SampleListGridBindingSource.Count)
                        End Sub)
        ' The five fixtures split into 1 sampled (K001001) and the other 4 unsampled.
        Assert.Equal({5, 1, 4}, counts)
    End Sub

    <Fact>
    Public Sub ScanOfATaggedFixtureOpensItWithItsSamplesAndAnUntaggedOneIsRefused()
        Installed()
        AddSample("K001001", "initial", "S0000001", "001")
        Dim shown As String = Nothing
        FromStart(False, Sub(f)
                             ' This scan is refused with the single No Asset Tag message, so the
                             ' detail callback runs only for the TAG0001 scan. Pump lets each
                             ' posted scan run before the next.
                             Barcode.Barcode.Scan("K00102CR000215.1C-003")   ' K001003, no tag
                             Pump()
                             Barcode.Barcode.Scan("TAG0001")
                             Pump()
                         End Sub,
                  Sub(d)
                      shown = Ctl(Of TextBox)(d, "fixtureRef").Text & " " & Ctl(Of TextBox)(d, "SampleInitial").Text & " " &
                              Ctl(Of TextBox)(d, "SampleNumberInitial").Text & " next " & Ctl(Of TextBox)(d, "nextSampleNumber").Text
                  End Sub)
        Assert.StartsWith("No Asset Tag!", Messages.Single())
        ' K001001 already holds sample 001, so the detail shows it and offers 002 as the next
        ' number.
        Assert.Equal("K001001 S0000001 001 next 002", shown)
    End Sub

    <Fact>
    Public Sub SelectOpensTheChosenGridRowInPostRemediationSampleDetail()
        Installed()
        Dim shown As String = Nothing
        FromStart(True, Sub(f)
                            Dim e As PostRemediationSampleEntry = CType(f, PostRemediationSampleEntry)
                            ' Index 2 is the third grid row, K001003 as the assertion shows. It
                            ' has no samples, so its next number is 001.
                            e.SampleDataGrid.CurrentRowIndex = 2
                            e.SelectButton.PerformClick()
                        End Sub,
                  Sub(d) shown = Ctl(Of TextBox)(d, "fixtureRef").Text & " next " & Ctl(Of TextBox)(d, "nextSampleNumber").Text)
        Assert.Equal("K001003 next 001", shown)
    End Sub

    <Fact>
    Public Sub NewOpensTheSurveyDetailForTheNextOutletDeleteDropsADeviceAddedOneBackLeaves()
        Installed()
        ' K001005 is marked as an added record. Its row, index 4, is the one Delete is pressed on
        ' below.
        Query("UPDATE FixtureList SET NewRecord = 'Y' WHERE FixtureRef = 'K001005'")
        Dim newOutlet As String = Nothing
        Dim deleteShown As Boolean
        Dim result As DialogResult
        FromStart(False, Sub(f)
                             Dim e As CohortSampleEntry = CType(f, CohortSampleEntry)
                             ' New first raises the warning checked as Messages(0), then opens the
                             ' survey detail for the next outlet, which the answer below reads and
                             ' closes.
                             e.NewButton.PerformClick()
                             e.SampleDataGrid.CurrentRowIndex = 4
                             deleteShown = e.DeleteButton.Visible
                             e.DeleteButton.PerformClick()
                             e.LogOffButton.PerformClick()
                             result = e.DialogResult
                         End Sub,
                  answer:=Function(text, f)
                              ' newOutlet doubles as a once-only guard. After the first survey
                              ' detail is read, later sightings return False to the walk.
                              If TypeOf f Is CohortSurveyDetail AndAlso newOutlet Is Nothing Then
                                  Dim s As CohortSurveyDetail = CType(f, CohortSurveyDetail)
                                  newOutlet = s.NewRecord.Text & " " & s.fixtureRef.Text
                                  f.BeginInvoke(Sub() f.Close())
                                  Return True
                              End If
                              Return False
                          End Function)
        Assert.StartsWith("Warning!! you are creating a new record", Messages(0))
        ' "Y" is the new-record flag, and K001006 follows K001005, the last K001 fixture here.
        Assert.Equal("Y K001006", newOutlet)
        Assert.True(deleteShown)
        Assert.Empty(Query("SELECT FixtureRef FROM FixtureList WHERE FixtureRef = 'K001005'"))
        ' Delete removes K001005 locally and queues three deletes, one each for the fixture,
        ' sample inventory and work-order tables, in that order.
        Assert.Equal({"SQL,delete from FixtureList  WHERE fixtureref = 'K001005';",
                      "SQL,delete from sampleinventory  WHERE fixtureref = 'K001005';",
                      "SQL,delete from WorkOrderDetailCohort2023  WHERE fixtureref = 'K001005';"},
                     QueuedSql())
        ' LogOff closes the entry screen with OK. The result is read before the walk's own close
        ' step runs.
        Assert.Equal(DialogResult.OK, result)
    End Sub

    <Fact>
    Public Sub InitialSampleByScanIsWrittenAndQueuedAndItsIdIsRefusedForAnotherFixture()
        Installed()
        FromStart(False, Sub(f)
                             Barcode.Barcode.Scan("TAG0001")
                             Pump()
                             Barcode.Barcode.Scan("TAG0002")
                             Pump()
                         End Sub,
                  Sub(d)
                      Dim detail As CohortSampleDetail = CType(d, CohortSampleDetail)
                      ' The detail opens once per scan. K001001 takes the sample ID by scan, and
                      ' K001002 then tries the same ID by manual entry, which is refused.
                      If detail.fixtureRef.Text = "K001001" Then
                          Barcode.Barcode.Scan("S1000001")
                          Pump()
                      Else
                          detail.SampleInitial.Text = "S1000001"
                          detail.ManualInitialButton.PerformClick()
                      End If
                  End Sub)
        ' Only K001001's row exists, so the manual entry for K001002 wrote nothing.
        Assert.Equal({"K001001 initial S1000001 001"}, Samples())
        Assert.Equal({"Sample Consulting tech1 Test"}, Query("SELECT CONSULTANT || ' ' || EnteredBy || ' ' || ProjectNumber FROM SampleInventoryFromField WHERE FixtureRef = 'K001001'"))
        Dim queued As String = QueuedSql().Single()
        Assert.StartsWith("SQL,Insert into SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleDate, CONSULTANT, EnteredBy, EnteredDTG, SampleType, sampleSequenceNumber, ProjectNumber) VALUES ('S1000001', 'K001001', '", queued)
        ' Splitting on quotes makes item 11 the EnteredDTG value, since items 1, 3, 5, 7 and 9 are
        ' the ID, fixture, date, consultant and user. The check therefore reuses whatever
        ' timestamp was written instead of depending on the clock.
        Assert.EndsWith("', 'Sample Consulting', 'tech1', '" & queued.Split("'"c)(11) & "', 'initial', '001', 'Test');", queued)
        ' Single shows the refusal is the only message raised in the run.
        Assert.StartsWith("Sample  S1000001 is a already assigned to K001001", Messages.Single())
    End Sub

    <Fact>
    Public Sub ThirtySecondSampleAfterItsCountdownIsWrittenAndQueuedSql()
        Installed()
        Dim prompts As New List(Of String)
        ' No Pump follows the tag scan here, because FromStart's own Pump after onEntry gives the
        ' scan time to open the detail.
        FromStart(True, Sub(f) Barcode.Barcode.Scan("TAG0001"),
                  Sub(d)
                      Dim detail As PostRemediationSampleDetail = CType(d, PostRemediationSampleDetail)
                      ' The initial sample is taken first, then the thirty-second one, whose
                      ' countdown raises a start prompt and an end prompt. No answer function is
                      ' given, so both prompts go to RunUi.
                      detail.SampleInitial.Text = "S2000001"
                      detail.ManualInitialButton.PerformClick()
                      detail.Sample30Second.Text = "S2000002"
                      detail.Manual30SecondButton.PerformClick()
                  End Sub)
        Assert.Equal({"Start Flush and press OK , or cancel to abort sample collection", "End Flush -- press OK, or cancel to abort sample collection"}, Messages)
        ' The thirty-second sample gets 002 after the initial's 001. It is listed first only
        ' because "30 second" sorts before "initial".
        Assert.Equal({"K001001 30 second S2000002 002", "K001001 initial S2000001 001"}, Samples())
        Assert.Contains(QueuedSql(), Function(l) l.StartsWith("SQL,Insert into SampleInventoryFromField") AndAlso l.EndsWith("'30 second', '002', 'Test');"))
    End Sub

    <Fact>
    Public Sub ClearingTheSamplesDeletesThemLocallyAndQueuesTheDeletes()
        Installed()
        AddSample("K001001", "initial", "S0000001", "001")
        AddSample("K001001", "30 second", "S0000002", "002")
        Dim nextAfter As String = Nothing
        FromStart(True, Sub(f) Barcode.Barcode.Scan("TAG0001"),
                  Sub(d)
                      Dim detail As PostRemediationSampleDetail = CType(d, PostRemediationSampleDetail)
                      ' The 30-second sample is cleared before the initial one, which is the order
                      ' the two deletes appear in the queue.
                      detail.Clear30SecondButton.PerformClick()
                      detail.ClearInitalButton.PerformClick()
                      nextAfter = detail.nextSampleNumber.Text & " " & detail.SampleInitial.Text & detail.Sample30Second.Text
                  End Sub)
        Assert.Empty(Samples())
        ' With both samples gone the next number falls back to 001. Both sample boxes are empty,
        ' so only the joining space remains.
        Assert.Equal("001 ", nextAfter)
        Assert.Equal({"SQL,DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = 'S0000002' AND fixtureRef = 'K001001' AND SampleType = '30 second';",
                      "SQL,DELETE FROM SampleInventoryFromField WHERE WELDALIASampleID = 'S0000001' AND fixtureRef = 'K001001' AND SampleType = 'initial';"},
                     QueuedSql())
    End Sub

    <Fact>
    Public Sub ScanOfTheNextFixturesTagMovesTheDetailToIt()
        Installed()
        AddSample("K001001", "initial", "S0000001", "001")
        ' K001001 is made out of order so that its flags differ from K001002's.
        Query("UPDATE FixtureList SET OutOfOrder = 'Y' WHERE FixtureRef = 'K001001'")
        Dim shown As String = Nothing
        FromStart(False, Sub(f) Barcode.Barcode.Scan("TAG0001"),
                  Sub(d)
                      ' Scanning another fixture's tag while the detail is open moves this same
                      ' screen to that fixture, so the detail callback runs only once.
                      Barcode.Barcode.Scan("TAG0002")
                      Pump()
                      shown = Ctl(Of TextBox)(d, "fixtureRef").Text & " [" & Ctl(Of TextBox)(d, "SampleInitial").Text & "] next " & Ctl(Of TextBox)(d, "nextSampleNumber").Text
                      ' A status change is measured against K001002's own flags, not K001001's.
                      CType(d, CohortSampleDetail).Inaccessible.CheckState = CheckState.Checked
                      CType(d, CohortSampleDetail).SaveButton.PerformClick()
                  End Sub)
        ' The initial box is empty for K001002. Its next number is 002 because K001001's sample
        ' already used 001 in sequential mode.
        Assert.Equal("K001002 [] next 002", shown)
        Assert.DoesNotContain(QueuedSql(), Function(l) l.Contains("SET  issueType"))
    End Sub

    <Fact>
    Public Sub StatusChangeIsSavedLocallyAndQueuedOrCancelled()
        Installed()
        Dim saveVisible As Boolean
        Dim cancelled As DialogResult
        FromStart(False, Sub(f)
                             Barcode.Barcode.Scan("TAG0001")
                             Pump()
                             Barcode.Barcode.Scan("TAG0002")
                             Pump()
                         End Sub,
                  Sub(d)
                      Dim detail As CohortSampleDetail = CType(d, CohortSampleDetail)
                      If detail.fixtureRef.Text = "K001001" Then
                          detail.OutofOrder.CheckState = CheckState.Checked   ' as a tap sets it
                          detail.OOOReason.SelectedIndex = 1
                          ' Plain And evaluates all three checks. While a status change is
                          ' pending, Save shows, Back hides and manual sample entry is disabled.
                          saveVisible = detail.SaveButton.Visible And Not detail.BackButton.Visible And Not detail.ManualInitialButton.Enabled
                          detail.SaveButton.PerformClick()
                      Else
                          detail.Inaccessible.CheckState = CheckState.Checked
                          ' Cancel raises the confirmation asserted below. Left to RunUi, it
                          ' closes with OK and leaves K001002's flags at N.
                          detail.CancelButton.PerformClick()
                          cancelled = detail.DialogResult
                      End If
                  End Sub)
        Assert.True(saveVisible)
        ' OOOReason index 1 is stored as its text. K001002 keeps 'N' and a NULL reason, which
        ' ifnull turns into an empty string.
        Assert.Equal({"K001001 Y " & "No Water after valve T/O", "K001002 N "}, Query("SELECT FixtureRef || ' ' || OutofOrder || ' ' || ifnull(OOOReason, '') FROM FixtureList WHERE FixtureRef IN ('K001001', 'K001002') ORDER BY FixtureRef"))
        Dim queued As List(Of String) = QueuedSql()
        ' Six lines in all, checked in order below.
        Assert.Equal(6, queued.Count)
        Assert.StartsWith("SQL,insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)VALUES('K001001', 'K00101GY000150.1B-001', 'No', 'Yes', 'No', 'Yes', 'Out Of Order', 'No Water after valve T/O','ACTIVE', 'Re-Labeling', 'WalkThr', 'tech1', 'WALKTHROUGH-COHORT2023', '", queued(0))
        Assert.StartsWith("SQL,UPDATE WorkOrderDetailCohort2023 SET DECOMMISSIONED = 'N', IssueType = 'Out Of Order', dateCompletion = '", queued(1))
        Assert.Equal("SQL,UPDATE sampleInventory SET  issueType = 'Out-of-Order' WHERE FixtureRef = 'K001001' AND Superceded = 'N';", queued(2))
        Assert.Equal("SQL,insert into WorkOrderDetailCohort2023 (buildingID, FixtureRef, CatalogID, IssueType, Decommissioned, EnteredBy)VALUES('K001', 'K001001', 'K00101GY000150.1B-001', 'Out-of-Order', 'N', 'tech1');", queued(3))
        Assert.Equal("SQL,update WorkOrderDetailCohort2023 SET IssueType = 'Out-of-Order', Decommissioned = 'N', EnteredBy = 'tech1' WHERE fixtureRef = 'K001001';", queued(4))
        ' LastIndexOf, searching back from four characters before the end, skips the closing "');"
        ' and finds the quote that opens the final sampleDate value. The first and sixth lines are
        ' therefore compared only up to that date.
        Assert.Equal(queued(0).Substring(0, queued(0).LastIndexOf("'", queued(0).Length - 4)), queued(5).Substring(0, queued(5).LastIndexOf("'", queued(5).Length - 4)))
        Assert.Contains("Do you want to cancel without saving?", Messages)
        Assert.Equal(DialogResult.OK, cancelled)
    End Sub

    <Fact>
    Public Sub FixtureDetailOpensTheSurveyDetailWithoutSamplesAndComesBack()
        Installed()
        Dim samplesShown As Boolean = True
        Dim surveyed As String = Nothing
        Dim back As DialogResult
        FromStart(True, Sub(f) Barcode.Barcode.Scan("TAG0001"),
                  Sub(d)
                      Dim detail As PostRemediationSampleDetail = CType(d, PostRemediationSampleDetail)
                      ' ViewDetail opens the survey detail, which the answer reads and closes.
                      ' Back then closes the sample detail with OK.
                      detail.ViewDetailButton.PerformClick()
                      detail.BackButton.PerformClick()
                      back = detail.DialogResult
                  End Sub,
                  Function(text, f)
                      ' surveyed guards against handling a second survey detail.
                      If TypeOf f Is PostRemediationSurveyDetail AndAlso surveyed Is Nothing Then
                          Dim s As PostRemediationSurveyDetail = CType(f, PostRemediationSurveyDetail)
                          surveyed = s.fixtureRef.Text
                          samplesShown = s.SamplesButton.Visible
                          f.BeginInvoke(Sub() f.Close())
                          Return True
                      End If
                      Return False
                  End Function)
        Assert.Equal("K001001", surveyed)
        Assert.False(samplesShown)
        Assert.Equal(DialogResult.OK, back)
    End Sub

    <Fact>
    Public Sub SampleIdsOfWrongLengthAlreadyUsedInTheBuildingOrNamingASampledFixtureAreRefused()
        Installed()
        AddSample("K001002", "initial", "S0000001", "001")
        FromStart(True, Sub(f) Barcode.Barcode.Scan("TAG0001"),
                  Sub(d)
                      Dim detail As PostRemediationSampleDetail = CType(d, PostRemediationSampleDetail)
                      ' Four IDs, each refused for a different reason: three characters is too
                      ' short, and twenty-five nines is too long. S0000001 is already used in the
                      ' building by K001002, and K001002 names a fixture that already has a
                      ' sample.
                      For Each id As String In {"S12", New String("9"c, 25), "S0000001", "K001002"}
                          detail.SampleInitial.Text = id
                          detail.ManualInitialButton.PerformClick()
                      Next
                  End Sub)
        Assert.Equal({"S12 is n a valid sample format. Not Saving.",
                      New String("9"c, 25) & " is n a valid sample format. Not Saving.",
                      "Sample  S0000001 is a already assigned to K001002" & vbCrLf & "Not Saving.",
                      "Fixture  K001002 is a fixture already assigned to K001002" & vbCrLf & "Not Saving."}, Messages)
        ' Only the preloaded row remains, so none of the four entries was saved.
        Assert.Equal({"K001002 initial S0000001 001"}, Samples())
    End Sub

    <Fact>
    Public Sub OutsideSequentialModeTheSampleNumberIsTheFixturesOwn()
        ' In this mode the next number comes from the fixture, not from the building's running
        ' count.
        Installed("SampleIDs fm FixtureRef")
        AddSample("K001001", "initial", "S0000001", "001")
        Dim shown As String = Nothing
        FromStart(False, Sub(f)
                             Dim e As CohortSampleEntry = CType(f, CohortSampleEntry)
                             e.AllScope.Checked = True
                             ' With AllScope checked the grid lists all five fixtures, so row 3 is
                             ' K001004. Its own number gives 004, even though 001 is already used
                             ' by K001001.
                             e.SampleDataGrid.CurrentRowIndex = 3
                             e.SelectButton.PerformClick()
                         End Sub,
                  Sub(d)
                      Dim detail As CohortSampleDetail = CType(d, CohortSampleDetail)
                      shown = detail.nextSampleNumber.Text
                      detail.SampleInitial.Text = "S0000004"
                      detail.ManualInitialButton.PerformClick()
                  End Sub)
        Assert.Equal("004", shown)
        Assert.Contains("K001004 initial S0000004 004", Samples())
    End Sub

    <Fact>
    Public Sub PostRemediationClearingOutOfOrderSavesAndQueuesTheIssueReset()
        Installed()
        ' The fixture starts out of order with a reason. The first save clears the flag and the
        ' second sets it again, so the final flag is Y while the queue still holds the 'No Issue'
        ' reset.
        Query("UPDATE FixtureList SET OutOfOrder = 'Y', OOOReason = 'Clogged Drain' WHERE FixtureRef = 'K001001'")
        FromStart(True, Sub(f) Barcode.Barcode.Scan("TAG0001"),
                  Sub(d)
                      Dim detail As PostRemediationSampleDetail = CType(d, PostRemediationSampleDetail)
                      detail.OutofOrder.CheckState = CheckState.Unchecked
                      detail.SaveButton.PerformClick()
                      detail.OutofOrder.CheckState = CheckState.Checked
                      detail.SaveButton.PerformClick()
                  End Sub)
        Assert.Equal({"Y"}, Query("SELECT OutofOrder FROM FixtureList WHERE FixtureRef = 'K001001'"))
        Assert.Contains("SQL,UPDATE sampleInventory SET  issueType = 'No Issue' WHERE FixtureRef = 'K001001' AND Superceded = 'N';", QueuedSql())
        Assert.Contains("SQL,update WorkOrderDetailCohort2024 SET IssueType = 'No Issue', Decommissioned = 'N', EnteredBy = 'tech1' WHERE fixtureRef = 'K001001';", QueuedSql())
        Assert.Contains(QueuedSql(), Function(l) l.Contains("'No', 'Yes', 'No', 'Yes', 'Out Of Order', 'No Issue'"))
    End Sub
End Class
