Imports System.Reflection
Imports RennoLor

''' <summary>
''' The Flush and PostRemediation kinds: the survey entry grid (FlushSurveyEntry,
''' PostRemediationSurveyEntry) and the survey detail of one fixture (FlushSurveyDetail,
''' PostRemediationSurveyDetail), on the sample database with M015 as the current building.
''' </summary>
<Collection("ui")>
Public Class SurveyFlushPostRemediationTests

    Private Const Inspection As String = "Cohort2024 Post Remediation"
    Private Const Id1 As String = "M01501HW000101.1B-001"
    ''' <summary>
    ''' Holds the first exception thrown by a dialog action inside Acting; the Catch there keeps
    ''' only the first one, and Run clears it before each body and rethrows it afterward, so a
    ''' failure raised inside a modal form still fails the test.
    ''' </summary>
    Private uiError As Exception

    ''' <summary>Fresh sample data, a Post Remediation inspection on M015, and Login's start-up migration.</summary>
    Private Shared Sub Prepare(Optional ByVal sql As String = Nothing)
        ' Order matters: the settings are written after Fresh resets the data and before Login is
        ' shown, so Login starts up with this inspection type and building already set.
        Fresh()
        Settings.SetValue("InspectionType", Inspection)
        Settings.SetValue("CurrentBLDG", "M015")
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                  End Using
              End Sub)
        ' The optional SQL runs only after Login has been shown. Messages is cleared after that,
        ' so the message asserts in each test count only the messages that the test itself causes.
        If sql IsNot Nothing Then Query(sql)
        Messages.Clear()
        ' Deletes every subdirectory of this folder with all its contents (the True argument makes
        ' the delete recursive), so no folder left by an earlier test is present; files at the top
        ' of the folder are kept.
        For Each d As String In Directory.GetDirectories("/My Documents")
            Directory.Delete(d, True)
        Next
    End Sub

    ''' <summary>A control of a form of either kind, by its name.</summary>
    Private Shared Function Ctl(Of C)(ByVal f As Object, ByVal name As String) As C
        ' Looks up an instance property by name, public or not, so generic helpers can reach the
        ' same-named controls of either form kind without a shared type. A missing name makes
        ' GetProperty return Nothing and the call fails with NullReferenceException; a control of
        ' another type fails the CType.
        Return CType(f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), C)
    End Function

    ''' <summary>Opens a survey entry the way the Flush and PostRemediation home screens do.</summary>
    Private Shared Function Open(Of T As {Form, New})() As T
        Dim f As New T
        ' These fields are filled before Show, so the form's Load, which runs on the first Show,
        ' already sees the user, version and inspection type.
        Ctl(Of TextBox)(f, "UserName").Text = "tech1"
        Ctl(Of Label)(f, "Version").Text = "2.29"
        Ctl(Of TextBox)(f, "InspectionType").Text = Inspection
        f.Show()
        Return f
    End Function

    ''' <summary>The fixture refs the entry's grid shows.</summary>
    Private Shared Function Refs(ByVal entry As Form) As String()
        ' Reads the rows of the bound table rather than the painted grid, so filters are checked
        ' by what they leave in FixtureListGrid, in that table's row order.
        Dim t As DataTable = Ctl(Of DataSet)(entry, "DeviceLeadWaterDataSet").Tables("FixtureListGrid")
        Return t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("FixtureRef"))).ToArray()
    End Function

    ''' <summary>
    ''' The six fixtures of M015 in the sample data, in the order the unfiltered grid lists them;
    ''' the tests compare against this order exactly.
    ''' </summary>
    Private Shared Function All6() As String()
        Return {"M015001", "M015002", "M015003", "M015004", "M015005", "M015006"}
    End Function

    Private Shared Sub Pick(ByVal c As ComboBox, ByVal item As String)
        ' FindStringExact returns -1 when no item matches, and the assert then names both the
        ' missing item and the combo. Setting SelectedIndex raises the same change events a user's
        ' pick would.
        Dim i As Integer = c.FindStringExact(item)
        Assert.True(i >= 0, item & " is not offered in " & c.Name)
        c.SelectedIndex = i
    End Sub

    ''' <summary>Checks or clears a check box as a tap does (through CheckState, which raises CheckStateChanged).</summary>
    Private Shared Sub Tick(ByVal c As CheckBox, ByVal state As Boolean)
        c.CheckState = If(state, CheckState.Checked, CheckState.Unchecked)
    End Sub

    ''' <summary>Lets posted work (a scan, a timer) run.</summary>
    Private Shared Sub Pump()
        ' Five rounds of DoEvents with a 20 ms sleep each, about 100 ms in all, give posted
        ' messages such as a scan or a timer tick the chance to be handled before the test goes
        ' on.
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>The queued lines, sorted.</summary>
    Private Shared Function Queued() As String()
        ' Ordinal order ranks capitals before lower case, so "SQL,UPDATE FixtureList" <
        ' "SQL,UPDATE WorkOrder…" < "SQL,insert…". This fixed order is what lets the tests index
        ' q(0) to q(3) and compare whole arrays.
        Return QueuedLines().OrderBy(Function(l) l, StringComparer.Ordinal).ToArray()
    End Function

    Private Shared Function Row(ByVal ref As String, ByVal column As String) As String
        ' Single throws unless the query returns exactly one value, so a missing or duplicated
        ' FixtureRef fails the test here and not in a later compare.
        Return Query("SELECT " & column & " FROM FixtureList WHERE FixtureRef = '" & ref & "'").Single()
    End Function

    ''' <summary>
    ''' An answer that hands each modal form whose type is a key of acts, once, to its action, run
    ''' from that form's own message loop so that the message boxes it raises are answered too (by
    ''' msg when it acts, else with their first button).
    ''' </summary>
    Private Function Acting(ByVal acts As Dictionary(Of Type, Action(Of Form)), Optional ByVal msg As Func(Of String, Boolean) = Nothing) As Func(Of String, Form, Boolean)
        ' Forms already handled: each form is acted on or answered at most once, even if the
        ' callback reports it again.
        Dim seen As New HashSet(Of Form)
        Return Function(text, f)
                   ' Text is Nothing when a form, not a message box, is being reported. Only form
                   ' types that are keys of acts are handled; any other form falls through to
                   ' Return False.
                   If text Is Nothing AndAlso acts.ContainsKey(f.GetType()) AndAlso seen.Add(f) Then
                       ' BeginInvoke posts the action to the form's own message queue, so the
                       ' action runs inside that form's modal loop; message boxes it opens are
                       ' then reported back to this same callback.
                       f.BeginInvoke(New Action(Sub()
                                                    Try
                                                        acts(f.GetType())(f)
                                                    Catch ex As Exception
                                                        If uiError Is Nothing Then uiError = ex
                                                    Finally
                                                        ' Closes the form if the action left it open, so its
                                                        ' modal call returns and the body continues even
                                                        ' after the action failed.
                                                        If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                                    End Try
                                                End Sub))
                       Return True
                   End If
                   ' A message box is answered No, once, only when msg returns True for its text.
                   ' With no msg, or when msg returns False, Return False leaves it to its first
                   ' button, as the summary above says.
                   If text IsNot Nothing AndAlso msg IsNot Nothing AndAlso msg(text) Then
                       If seen.Add(f) Then Click(f, "No")
                       Return True
                   End If
                   Return False
               End Function
    End Function

    ''' <summary>Acting with one form type.</summary>
    Private Function Acting(Of T As Form)(ByVal act As Action(Of T), Optional ByVal no As Func(Of String, Boolean) = Nothing) As Func(Of String, Form, Boolean)
        ' Wraps the typed action in a one-entry dictionary, casting the reported form back to T.
        Return Acting(New Dictionary(Of Type, Action(Of Form)) From {{GetType(T), Sub(f) act(CType(f, T))}}, no)
    End Function

    Private Sub Run(ByVal body As Action, Optional ByVal answer As Func(Of String, Form, Boolean) = Nothing)
        ' Clears the error of any earlier Run, so only an exception from this body's dialogs is
        ' rethrown.
        uiError = Nothing
        RunUi(body, answer)
        ' Wraps the dialog's exception, keeping it as InnerException, so a failed assert inside a
        ' dialog action shows up as this test's failure.
        If uiError IsNot Nothing Then Throw New Exception("in a dialog: " & uiError.ToString(), uiError)
    End Sub
    ' ---- the survey entry ----

    <Fact>
    Public Sub FlushGridFillsAndEachFilterAndItsXNarrowIt()
        ' Gives only M015003 an old catalog ID, an asset tag and a ReplacedBy value, so the
        ' OldCatID and AssetTag filters and the ReplacedBy box each have exactly one match.
        Prepare("UPDATE FixtureList SET OldCatalogID = 'M01501HW000099.1B-002', AssetTag = 'TAG0003', ReplacedBy = 'M01501HW000101.1B-007' WHERE FixtureRef = 'M015003'")
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                Assert.Equal(All6(), Refs(e))
                ' Each entry holds a filter combo, the value to pick, that filter's clear button,
                ' and the comma-joined refs the grid must then show.
                Dim filters As New List(Of Tuple(Of ComboBox, String, Button, String))
                filters.Add(Tuple.Create(e.Floor, "02", e.ClearFloorRutton, "M015004,M015005"))
                filters.Add(Tuple.Create(e.FunctionalSpace, "KT Kitchen", e.ClearFuncSpaceButton, "M015003"))
                filters.Add(Tuple.Create(e.ClosestRoom, "01      110", e.ClearClosestRoomButton, "M015002"))
                filters.Add(Tuple.Create(e.FixtureType, "Nurse Sink", e.ClearTypeButton, "M015006"))
                filters.Add(Tuple.Create(e.FixtureNumber, "004", e.ClearFixtureButton, "M015004"))
                filters.Add(Tuple.Create(e.CatID, "M01502CR000204.2C-005", e.ClearCatIDButton, "M015005"))
                filters.Add(Tuple.Create(e.OldCatID, "M01501HW000099.1B-002", e.ClearOldCatIDButton, "M015003"))
                filters.Add(Tuple.Create(e.AssetTag, "TAG0003", e.ClearAssetTagButtonButton, "M015003"))
                ' Each filter is applied alone and then cleared with its own button; the full six
                ' must come back each time, so filters never build on one another within the loop.
                For Each f In filters
                    Pick(f.Item1, f.Item2)
                    Assert.Equal(f.Item4, String.Join(",", Refs(e)))
                    f.Item3.PerformClick()
                    Assert.Equal(All6(), Refs(e))
                Next
                Tick(e.ReplacedBy, True)
                Assert.Equal({"M015003"}, Refs(e))
                ' Checking ReplacedFrom clears ReplacedBy, so the two boxes never hold together;
                ' no fixture has a ReplacedFrom value, so the grid is empty.
                Tick(e.ReplacedFrom, True)
                Assert.False(e.ReplacedBy.Checked)
                Assert.Empty(Refs(e))
                ' With ReplacedFrom cleared again, floor 03 leaves only M015006. ClearButton must
                ' then drop every filter at once.
                Tick(e.ReplacedFrom, False)
                Pick(e.Floor, "03")
                Assert.Equal({"M015006"}, Refs(e))
                e.ClearButton.PerformClick()
                Assert.Equal(All6(), Refs(e))
            End Sub)
    End Sub

    <Fact>
    Public Sub FlushVerifiedRadiosSplitTheGridByWalkThrough()
        ' Only M015002 is marked as walked through, which the Flush form's Tagged/Untagged radios
        ' split on.
        Prepare("UPDATE FixtureList SET WalkThrough = 'Y' WHERE FixtureRef = 'M015002'")
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                e.TaggedOnly.Checked = True
                Assert.Equal({"M015002"}, Refs(e))
                e.UnTaggedOnly.Checked = True
                ' The untagged view keeps the other five in their original order.
                Assert.Equal({"M015001", "M015003", "M015004", "M015005", "M015006"}, Refs(e))
                e.ViewAll.Checked = True
                Assert.Equal(All6(), Refs(e))
            End Sub)
    End Sub

    <Fact>
    Public Sub PostRemediationTaggedRadiosSplitTheGridByAssetTag()
        ' Here the split is by AssetTag: only M015002 gets a tag.
        Prepare("UPDATE FixtureList SET AssetTag = 'TAG0002' WHERE FixtureRef = 'M015002'")
        Run(Sub()
                Dim e = Open(Of PostRemediationSurveyEntry)()
                Assert.Equal(All6(), Refs(e))
                e.TaggedOnly.Checked = True
                Assert.Equal({"M015002"}, Refs(e))
                e.UnTaggedOnly.Checked = True
                Assert.Equal({"M015001", "M015003", "M015004", "M015005", "M015006"}, Refs(e))
                ' The floor filter adds to the Untagged radio: floor 02 holds M015004 and M015005,
                ' and both are untagged.
                Pick(e.Floor, "02")
                Assert.Equal({"M015004", "M015005"}, Refs(e))
                ' ClearButton clears the floor filter; then ViewAll restores all six.
                e.ClearButton.PerformClick()
                e.ViewAll.Checked = True
                Assert.Equal(All6(), Refs(e))
            End Sub)
    End Sub

    ''' <summary>Each of the four codes opens its fixture; another building's and an unknown code are refused.</summary>
    Private Sub ScanFindsTheFixture(Of TEntry As {Form, New}, TDetail As Form)()
        ' Gives M015002 an old catalog ID and M015003 an asset tag, so those codes each point to
        ' one fixture.
        Prepare("UPDATE FixtureList SET OldCatalogID = 'M01501HW000099.1B-002' WHERE FixtureRef = 'M015002';" &
                "UPDATE FixtureList SET AssetTag = 'TAG0003' WHERE FixtureRef = 'M015003'")
        Dim opened As New List(Of String)
        Run(Sub()
                Dim e = Open(Of TEntry)()
                ' The first four codes must open M015001 to M015004 in turn (current catalog ID,
                ' old catalog ID, asset tag, then the fourth form). The fifth must be refused with
                ' the wrong-building message and the last as unknown, as the final asserts check.
                For Each code As String In {Id1, "M01501HW000099.1B-002", "TAG0003", "M015-xx-004", "K00101GY000150.1B-001", "XYZ"}
                    ' Scan feeds the code to the scanner hook; Pump then lets the posted handling
                    ' open the detail before the next code is fed.
                    Symbol.Barcode.Barcode.Scan(code)
                    Pump()
                Next
            End Sub, Acting(Of TDetail)(Sub(d)
                                            ' Records which fixture each detail showed, then
                                            ' leaves with LogOff, so opened lists the detail
                                            ' openings in scan order.
                                            opened.Add(Ctl(Of TextBox)(d, "fixtureRef").Text)
                                            Ctl(Of Button)(d, "LogOffButton").PerformClick()
                                        End Sub))
        Assert.Equal({"M015001", "M015002", "M015003", "M015004"}, opened)
        Assert.Contains("Wrong Building! You have Building M015 Selected!", Messages)
        Assert.Contains("Unknown Barcode -" & vbCrLf & "XYZ", Messages)
    End Sub

    <Fact>
    Public Sub FlushScanOfEachKindOfCodeOpensItsFixture()
        ScanFindsTheFixture(Of FlushSurveyEntry, FlushSurveyDetail)()
    End Sub

    <Fact>
    Public Sub PostRemediationScanOfEachKindOfCodeOpensItsFixture()
        ScanFindsTheFixture(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)()
    End Sub

    <Fact>
    Public Sub FlushSelectAndDoubleClickOpenTheRowWithItsFlushTimes()
        ' Only M015002 gets flush start and end times, so the detail must show them for that
        ' fixture and leave them blank for the other.
        Prepare("UPDATE FixtureList SET PreFlushStartDTG = '2024-05-01 08:00:00', PreFlushEndDTG = '2024-05-01 08:10:00' WHERE FixtureRef = 'M015002'")
        Dim seen As New List(Of String)
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                e.TaggedOnly.Checked = True   ' none walked through: the grid is empty
                ' Select on an empty grid must open nothing; seen ends up with two entries, not
                ' three.
                e.SelectButton.PerformClick()
                e.ViewAll.Checked = True
                ' CurrentRowIndex is zero-based, so row 1 is M015002 and row 4 below is M015005.
                e.SurveyDataGrid.CurrentRowIndex = 1
                e.SelectButton.PerformClick()
                e.SurveyDataGrid.CurrentRowIndex = 4
                ' OnDoubleClick is protected, so reflection calls it to raise DoubleClick as a
                ' real double-click on the grid would.
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(e.SurveyDataGrid, {EventArgs.Empty})
            End Sub, Acting(Of FlushSurveyDetail)(Sub(d)
                                                      seen.Add(String.Join("|", d.fixtureRef.Text, d.iTag.Text, d.Floor.Text, d.FunctionalSpace.Text, d.ClosetRoom.Text, d.FixtureType.Text, d.FixtureNumber.Text, d.BeginFlush.Text, d.EndFlush.Text, d.NewRecord.Text))
                                                      d.LogOffButton.PerformClick()
                                                  End Sub))
        Assert.Equal({"M015002|M01501CF000110.1B-002|01|Cafeteria|110|Bubbler|1|2024-05-01 08:00:00|2024-05-01 08:10:00|N",
                      "M015005|M01502CR000204.2C-005|02|Classroom|204|Classroom Sink|2|||N"}, seen)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub PostRemediationSelectAndDoubleClickOpenTheRow()
        Prepare()
        Dim seen As New List(Of String)
        Run(Sub()
                Dim e = Open(Of PostRemediationSurveyEntry)()
                ' Row 2 is M015003; row 5 below is M015006, the last of the six.
                e.SurveyDataGrid.CurrentRowIndex = 2
                e.SelectButton.PerformClick()
                e.SurveyDataGrid.CurrentRowIndex = 5
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(e.SurveyDataGrid, {EventArgs.Empty})
            End Sub, Acting(Of PostRemediationSurveyDetail)(Sub(d)
                                                                seen.Add(String.Join("|", d.fixtureRef.Text, d.iTag.Text, d.Floor.Text, d.FunctionalSpace.Text, d.ClosetRoom.Text, d.FixtureType.Text, d.FixtureNumber.Text, d.NewRecord.Text))
                                                                d.LogOffButton.PerformClick()
                                                            End Sub))
        Assert.Equal({"M015003|M01501KT000112.1K-003|01|Kitchen|112|Kitchen Sink|1|N",
                      "M015006|M01503NO000301.1N-006|03|Nurse Office|301|Nurse Sink|1|N"}, seen)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>New asks first, then opens the detail as a new record with the next fixture ref (+200 once after Skip-200).</summary>
    Private Sub NewOpensTheNextRef(Of TEntry As {Form, New}, TDetail As Form)()
        Prepare()
        ' With Skip200 set, the first New adds 200 to the next ref: the next after M015006 is 007,
        ' so it gives M015207 and turns the setting to "N"; the second New then gives M015007.
        Settings.SetValue("Skip200", "Y")
        Dim seen As New List(Of String)
        Run(Sub()
                Dim e = Open(Of TEntry)()
                ' Each New first raises a warning message; Acting leaves it to its first button,
                ' and the detail opens as a new record.
                Ctl(Of Button)(e, "NewButton").PerformClick()
                Ctl(Of Button)(e, "NewButton").PerformClick()
            End Sub, Acting(Of TDetail)(Sub(d)
                                            seen.Add(Ctl(Of TextBox)(d, "fixtureRef").Text & "|" & Ctl(Of TextBox)(d, "NewRecord").Text & "|" & Ctl(Of TextBox)(d, "iTag").Text)
                                            Ctl(Of Button)(d, "LogOffButton").PerformClick()
                                        End Sub))
        Assert.Equal({"M015207|Y|", "M015007|Y|"}, seen)
        Assert.Equal("N", Settings.GetString("Skip200"))
        ' Messages(0) shows the warning came before either detail was handled.
        Assert.StartsWith("Warning!! you are creating a new record", Messages(0))
    End Sub

    <Fact>
    Public Sub FlushNewOpensTheNextFixtureRef()
        NewOpensTheNextRef(Of FlushSurveyEntry, FlushSurveyDetail)()
    End Sub

    <Fact>
    Public Sub PostRemediationNewOpensTheNextFixtureRef()
        NewOpensTheNextRef(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)()
    End Sub

    ''' <summary>Delete shows only on a device-added outlet; it deletes the row and queues three deletes.</summary>
    Private Sub DeleteRemovesADeviceAddedOutlet(Of TEntry As {Form, New})()
        ' Only M015006 is marked as a new record, so Delete is meant to work on that row alone.
        Prepare("UPDATE FixtureList SET NewRecord = 'Y' WHERE FixtureRef = 'M015006'")
        Run(Sub()
                Dim e = Open(Of TEntry)()
                Dim grid = Ctl(Of DataGrid)(e, "SurveyDataGrid")
                Dim delete = Ctl(Of Button)(e, "DeleteButton")
                grid.CurrentRowIndex = 1
                Assert.False(delete.Visible)
                ' Clicking the hidden button must remove nothing; the row count of 5 checked
                ' afterward shows that M015002 survived.
                delete.PerformClick()
                grid.CurrentRowIndex = 5
                Assert.True(delete.Visible)
                delete.PerformClick()
                Assert.Equal({"M015001", "M015002", "M015003", "M015004", "M015005"}, Refs(e))
            End Sub)
        Assert.Empty(Query("SELECT FixtureRef FROM FixtureList WHERE FixtureRef = 'M015006'"))
        Assert.Equal(5, Query("SELECT FixtureRef FROM FixtureList WHERE BuildingID = 'M015' AND FixtureRef <> ''").Count)
        ' The three deletes come back in ordinal order: "FixtureList" and "WorkOrder…" (capital
        ' letters) sort before "sampleinventory".
        Assert.Equal({"SQL,delete from FixtureList  WHERE fixtureref = 'M015006';",
                      "SQL,delete from WorkOrderDetailCohort2024  WHERE fixtureref = 'M015006';",
                      "SQL,delete from sampleinventory  WHERE fixtureref = 'M015006';"}, Queued())
    End Sub

    <Fact>
    Public Sub FlushDeleteRemovesOnlyADeviceAddedOutlet()
        DeleteRemovesADeviceAddedOutlet(Of FlushSurveyEntry)()
    End Sub

    <Fact>
    Public Sub PostRemediationDeleteRemovesOnlyADeviceAddedOutlet()
        DeleteRemovesADeviceAddedOutlet(Of PostRemediationSurveyEntry)()
    End Sub

    ''' <summary>A home screen's Survey shows the grid of the current building; Back returns to the home screen.</summary>
    <Fact>
    Public Sub SurveyFromTheHomeScreenAndBackReturnsToIt()
        Prepare()
        Dim grids As New List(Of String)
        ' Handles either entry kind: records its type name and grid refs, then closes it with
        ' LogOff so the home screen's Survey click returns.
        Dim entry As Action(Of Form) = Sub(f)
                                           grids.Add(f.GetType().Name & ":" & String.Join(",", Refs(f)))
                                           Ctl(Of Button)(f, "LogOffButton").PerformClick()
                                       End Sub
        Dim back As New List(Of Boolean)
        Run(Sub()
                ' Both home screens run in turn, each disposed by Using once its check is done.
                For Each home As Form In {New Flush, New PostRemediation}
                    Using home
                        Ctl(Of TextBox)(home, "UserName").Text = "tech1"
                        Ctl(Of TextBox)(home, "InspectionType").Text = Inspection
                        home.Show()
                        Dim survey As Button = Ctl(Of Button)(home, "surveyButton")
                        survey.PerformClick()
                        ' Read after the entry has closed; True on both screens is the assertion
                        ' that the home screen is usable again.
                        back.Add(survey.Enabled)
                    End Using
                Next
            End Sub, Acting(New Dictionary(Of Type, Action(Of Form)) From {{GetType(FlushSurveyEntry), entry}, {GetType(PostRemediationSurveyEntry), entry}}))
        Assert.Equal({"FlushSurveyEntry:" & String.Join(",", All6()), "PostRemediationSurveyEntry:" & String.Join(",", All6())}, grids)
        Assert.Equal({True, True}, back)
    End Sub
    ' ---- the survey detail ----

    ''' <summary>Opens the fixture of the given grid row with Select, as a user does, and hands its detail to act.</summary>
    Private Sub InDetail(Of TEntry As {Form, New}, TDetail As Form)(ByVal row As Integer, ByVal act As Action(Of TDetail), Optional ByVal no As Func(Of String, Boolean) = Nothing)
        Run(Sub()
                Dim e = Open(Of TEntry)()
                ' Moves to the given grid row before Select; row 0 is M015001.
                Ctl(Of DataGrid)(e, "SurveyDataGrid").CurrentRowIndex = row
                Ctl(Of Button)(e, "SelectButton").PerformClick()
            End Sub, Acting(Of TDetail)(act, no))
    End Sub

    ''' <summary>Editing the location rebuilds the Catalog ID; Save follows its validity.</summary>
    Private Sub EditRebuildsTheCatalogID(Of TEntry As {Form, New}, TDetail As Form)()
        Prepare()
        Dim seen As New List(Of String)
        InDetail(Of TEntry, TDetail)(0, Sub(d)
                                            Dim save = Ctl(Of Button)(d, "SaveButton")
                                            Dim cat = Ctl(Of TextBox)(d, "NewCatID")
                                            ' Save starts disabled before any edit.
                                            seen.Add(save.Enabled.ToString())
                                            ' Changing the room from 101 to 105 turns Id1 into
                                            ' M01501HW000105.1B-001, enables Save, and relabels
                                            ' the back button Cancel.
                                            Ctl(Of TextBox)(d, "ClosetRoom").Text = "105"
                                            seen.Add(cat.Text & " " & save.Enabled & " " & Ctl(Of Button)(d, "LogOffButton").Text)
                                            ' Floor 00 still builds an ID (M01500…) but Save is
                                            ' disabled for it, per the expected values.
                                            Pick(Ctl(Of ComboBox)(d, "Floor"), "00")
                                            seen.Add(cat.Text & " " & save.Enabled)
                                            Pick(Ctl(Of ComboBox)(d, "Floor"), "02")
                                            ' Floor 02 and Kitchen Sink change the floor digits to
                                            ' 02 and the outlet letter from B to K:
                                            ' M01502HW000105.1K-001.
                                            Pick(Ctl(Of ComboBox)(d, "FixtureType"), "Kitchen Sink")
                                            seen.Add(cat.Text & " " & save.Enabled)
                                        End Sub)
        Assert.Equal({"False", "M01501HW000105.1B-001 True Cancel", "M01500HW000105.1B-001 False", "M01502HW000105.1K-001 True"}, seen)
        ' The action never clicks Save, so the stored Catalog ID is still Id1.
        Assert.Equal(Id1, Row("M015001", "CatalogID"))
    End Sub

    <Fact>
    Public Sub FlushEditingTheLocationRebuildsTheCatalogID()
        EditRebuildsTheCatalogID(Of FlushSurveyEntry, FlushSurveyDetail)()
    End Sub

    <Fact>
    Public Sub PostRemediationEditingTheLocationRebuildsTheCatalogID()
        EditRebuildsTheCatalogID(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)()
    End Sub

    ''' <summary>The Catalog ID is BLDG + 2-digit floor + space code + 6-character room + fixture number + outlet code + "-" + ref.</summary>
    <Fact>
    Public Sub CatalogIDIsBuiltFromItsPartsAndSaveNeedsAValidOne()
        Prepare()
        Dim seen As New List(Of String)
        InDetail(Of FlushSurveyEntry, FlushSurveyDetail)(0, Sub(d)
                                                                ' Kitchen gives space code KT and Ice Machine outlet
                                                                ' code I; fixture number 12 fills both number
                                                                ' positions ("12I"), while a one-digit number shows
                                                                ' as "." plus the digit, as ".7" below.
                                                                Pick(d.FunctionalSpace, "Kitchen")
                                                                Pick(d.FixtureType, "Ice Machine")
                                                                d.FixtureNumber.Text = "12"
                                                                ' Room A1234567 has 8 characters: "A12" + "567"
                                                                ' gives A12567, so the ID is M01501KTA1256712I-001
                                                                ' and Save is enabled.
                                                                d.ClosetRoom.Text = "A1234567" ' over 6: first 3 and last 3
                                                                seen.Add(d.NewCatID.Text & " " & d.SaveButton.Enabled)
                                                                ' A floor of "3" appears as 03 in the ID, yet Save
                                                                ' is disabled; the room 1'2 becomes 12 and then
                                                                ' 000012.
                                                                d.Floor.Text = "3"
                                                                d.ClosetRoom.Text = "1'2"      ' apostrophe dropped, padded to 6
                                                                seen.Add(d.NewCatID.Text & " " & d.SaveButton.Enabled)
                                                                d.Floor.Text = "03"
                                                                d.FixtureNumber.Text = "7"
                                                                ' An outlet type not in the list gives code 0
                                                                ' (".70") and keeps Save disabled.
                                                                d.FixtureType.Text = "Sink"   ' no such outlet type
                                                                d.ClosetRoom.Text = "12"
                                                                seen.Add(d.NewCatID.Text & " " & d.SaveButton.Enabled)
                                                                d.Close()
                                                            End Sub)
        Assert.Equal({"M01501KTA1256712I-001 True", "M01503KT00001212I-001 False", "M01503KT000012.70-001 False"}, seen)
    End Sub

    ''' <summary>One status at a time, each with its reason, saved locally and reported in the queued audit row.</summary>
    <Fact>
    Public Sub StatusFlagsAreOneAtATimeWithTheirReasons()
        Prepare()
        Dim seen As New List(Of String)
        InDetail(Of FlushSurveyEntry, FlushSurveyDetail)(0, Sub(d)
                                                                ' Checking Out of Order shows its reason list but
                                                                ' not the Inaccessible one.
                                                                Tick(d.OutofOrder, True)
                                                                Pick(d.OOOReason, "Clogged Drain")
                                                                seen.Add(d.OOOReason.Visible & " " & d.InaccessibleReason.Visible)
                                                                ' Checking Inaccessible clears Out of Order and
                                                                ' swaps which reason list is visible.
                                                                Tick(d.Inaccessible, True)
                                                                seen.Add(d.OutofOrder.Checked & " " & d.OOOReason.Visible & " " & d.InaccessibleReason.Visible)
                                                                Pick(d.InaccessibleReason, "No Room Key")
                                                                d.SaveButton.PerformClick()
                                                                ' Decommissioned is checked after the save, so the
                                                                ' stored row keeps the saved Inaccessible state with
                                                                ' Decommissioned "N", while on screen Inaccessible
                                                                ' and its reason are cleared.
                                                                Tick(d.Decommissioned, True)
                                                                seen.Add(d.Inaccessible.Checked & " " & d.InaccessibleReason.Visible & " " & d.SaveButton.Enabled)
                                                            End Sub)
        Assert.Equal({"True False", "False False True", "False False True"}, seen)
        Assert.Equal("N|Y|No Room Key|N|N", String.Join("|", {"OutofOrder", "Inaccessible", "InaccessibleReason", "Decommissioned", "DoesNotExist"}.Select(Function(c) Row("M015001", c))))
        Assert.Contains(QueuedLines(), Function(l) l.StartsWith("SQL,insert into SampleInventory") AndAlso l.Contains("'Yes', 'Inaccessible', 'No Room Key'"))
        Assert.Contains(QueuedLines(), Function(l) l.StartsWith("SQL,UPDATE WorkOrderDetailCohort2024 SET DECOMMISSIONED = 'N', IssueType = 'Inaccessible'"))
    End Sub

    ''' <summary>Tag rules: by hand a tag must be 5-8 characters, not another fixture's, not a sample ID; blank removes it.</summary>
    <Fact>
    Public Sub TagByHandFollowsTheTagRulesAndBlankRemovesIt()
        ' M015003 gets TAG0003 and sample ID S123456 is given to M015004, so both must be refused
        ' as tags for M015001.
        Prepare("UPDATE FixtureList SET AssetTag = 'TAG0003' WHERE FixtureRef = 'M015003';" &
                "INSERT INTO SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleType) VALUES ('S123456', 'M015004', 'initial')")
        Dim seen As New List(Of String)
        InDetail(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)(0, Sub(d)
                                                                                    ' AB12 is refused as too short, TAG0003 as another
                                                                                    ' fixture's tag, S123456 as a sample ID; TAG0001 is
                                                                                    ' accepted. Each refusal empties the field and
                                                                                    ' leaves Save disabled.
                                                                                    For Each tag As String In {"AB12", "TAG0003", "S123456", "TAG0001"}
                                                                                        ' Focus comes before the text so the field is edited
                                                                                        ' as a user would; Execute must be visible each
                                                                                        ' time.
                                                                                        d.AssetTag.Focus()
                                                                                        d.AssetTag.Text = tag
                                                                                        Assert.True(d.ExecuteManualButton.Visible)
                                                                                        d.ExecuteManualButton.PerformClick()
                                                                                        seen.Add(d.AssetTag.Text & " " & d.SaveButton.Enabled)
                                                                                    Next
                                                                                    d.SaveButton.PerformClick()
                                                                                    seen.Add(Row("M015001", "AssetTag"))
                                                                                    d.AssetTag.Focus()
                                                                                    ' A blank tag asks whether to delete it; the first
                                                                                    ' button accepts, and the next Save stores an empty
                                                                                    ' tag.
                                                                                    d.AssetTag.Text = ""
                                                                                    d.ExecuteManualButton.PerformClick()
                                                                                    d.SaveButton.PerformClick()
                                                                                    seen.Add("[" & Row("M015001", "AssetTag") & "]")
                                                                                    d.LogOffButton.PerformClick()
                                                                                End Sub)
        Assert.Equal({" False", " False", " False", "TAG0001 True", "TAG0001", "[]"}, seen)
        Assert.Equal({"Invalid Tag Format!" & vbCrLf & "Tag: AB12" & vbCrLf & "Not Saving.",
                      "Tag  TAG0003 Already assigned to M01501KT000112.1K-003" & vbCrLf & "Not Saving.",
                      "Tag  S123456 is an assigned SampleID for M015004" & vbCrLf & "Not Saving.",
                      "Do you want to delete the tag?"}, Messages)
        ' Both tag saves queue the same FixtureList update, differing only in the tag value.
        Assert.Contains("SQL,UPDATE FixtureList SET AssetTag = 'TAG0001', FixtureNumber = '1', ModifiedBy = 'tech1' WHERE buildingID = 'M015' AND FixtureRef = 'M015001';", QueuedLines())
        Assert.Contains("SQL,UPDATE FixtureList SET AssetTag = '', FixtureNumber = '1', ModifiedBy = 'tech1' WHERE buildingID = 'M015' AND FixtureRef = 'M015001';", QueuedLines())
    End Sub

    ''' <summary>Tag by scan: the detail's scanner puts a good tag on the fixture and refuses a bad one.</summary>
    Private Sub ScanAssignsTheTag(Of TEntry As {Form, New}, TDetail As Form)()
        Prepare("UPDATE FixtureList SET AssetTag = 'TAG0003' WHERE FixtureRef = 'M015003'")
        Dim seen As New List(Of String)
        InDetail(Of TEntry, TDetail)(0, Sub(d)
                                            For Each tag As String In {"TAG0003", "TAG0001"}
                                                ' TAG0003 already belongs to M015003, so the scan
                                                ' leaves the field empty and adds one message;
                                                ' TAG0001 is then filled in.
                                                Symbol.Barcode.Barcode.Scan(tag)
                                                Pump()
                                                seen.Add(Ctl(Of TextBox)(d, "AssetTag").Text)
                                            Next
                                            d.Close()
                                        End Sub)
        Assert.Equal({"", "TAG0001"}, seen)
        Assert.Equal({"Tag  TAG0003 Already assigned to M01501KT000112.1K-003" & vbCrLf & "Not Saving."}, Messages)
    End Sub

    <Fact>
    Public Sub FlushScanAssignsTheTag()
        ScanAssignsTheTag(Of FlushSurveyEntry, FlushSurveyDetail)()
    End Sub

    <Fact>
    Public Sub PostRemediationScanAssignsTheTag()
        ScanAssignsTheTag(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)()
    End Sub

    ''' <summary>Save writes FixtureList locally (Flush marks it walked through) and queues FixtureList, SampleInventory and work-order statements.</summary>
    <Fact>
    Public Sub FlushSaveWritesLocallyAndQueuesItsStatements()
        Prepare()
        Dim seen As New List(Of String)
        InDetail(Of FlushSurveyEntry, FlushSurveyDetail)(0, Sub(d)
                                                                ' Only the room changes, from 101 to 105, so the new
                                                                ' Catalog ID differs from Id1 only in the room part.
                                                                d.ClosetRoom.Text = "105"
                                                                d.SaveButton.PerformClick()
                                                                ' After Save, iTag shows the new ID, the button
                                                                ' reads Back again and Save is disabled until the
                                                                ' next change.
                                                                seen.Add(d.iTag.Text & " " & d.LogOffButton.Text & " " & d.SaveButton.Enabled)
                                                                d.LogOffButton.PerformClick()
                                                            End Sub)
        Assert.Equal({"M01501HW000105.1B-001 Back False"}, seen)
        ' The local row keeps the earlier ID as OldCatalogID and, for Flush, marks the fixture
        ' walked through.
        Assert.Equal("M01501HW000105.1B-001|" & Id1 & "|105|Y|tech1", String.Join("|", {"CatalogID", "OldCatalogID", "ClosetRoom", "WalkThrough", "ModifiedBy"}.Select(Function(c) Row("M015001", c))))
        Dim q = Queued()
        Assert.Equal(4, q.Length)
        Assert.Equal("SQL,UPDATE FixtureList SET Floor = '01', ClosetRoom = '105', FixtureType = 'Bubbler', FixtureNumber = '1', CatalogID = 'M01501HW000105.1B-001',  FunctionSpace = 'Hallway', SpaceUseCode  = 'HW', OldCatalogID = '" & Id1 & "', AssetTag = '', ModifiedBy = 'tech1' WHERE buildingID = 'M015' AND FixtureRef = 'M015001';", q(0))
        Assert.Equal("SQL,UPDATE WorkOrderDetailCohort2024 SET CatalogID = 'M01501HW000105.1B-001', ModifiedBy = 'tech1' WHERE buildingID = 'M015' AND FixtureRef = 'M015001';", q(1))
        ' Only the starts of the last two lines are compared, since the text after them is not
        ' fixed in this test.
        Assert.StartsWith("SQL,UPDATE WorkOrderDetailCohort2024 SET DECOMMISSIONED = 'N', IssueType = 'No Issue', dateCompletion = '", q(2))
        Assert.StartsWith("SQL,insert into SampleInventory (FixtureRef, CatalogID, OnOriginalInventory, FixtureLabeled, SampleCollected, Issue, IssueType, IssueNotes,  Decommissioned, consultant,  SampleType, EnteredBy, CLASSIFCATION, sampleDate)VALUES('M015001', 'M01501HW000105.1B-001', 'No', 'Yes', 'No', 'No', 'No Issue', '','ACTIVE', 'Re-Labeling', 'WalkThr', 'tech1', 'WALKTHROUGH-COHORT2024', '", q(3))
    End Sub

    <Fact>
    Public Sub PostRemediationSaveCloseSavesAndReturnsToTheGrid()
        Prepare()
        Dim cats As New List(Of String)
        Run(Sub()
                Dim e = Open(Of PostRemediationSurveyEntry)()
                ' Select with no row chosen opens row 0, M015001.
                e.SelectButton.PerformClick()
                ' Read after the detail closed: cell (0, 0) already shows the saved ID, so the
                ' grid was reloaded.
                cats.Add(CStr(e.SurveyDataGrid(0, 0)))
            End Sub, Acting(Of PostRemediationSurveyDetail)(Sub(d)
                                                                d.ClosetRoom.Text = "105"
                                                                d.SaveCloseButton.PerformClick()
                                                            End Sub))
        Assert.Equal({"M01501HW000105.1B-001"}, cats)
        Assert.Equal("M01501HW000105.1B-001|" & Id1 & "|105", String.Join("|", {"CatalogID", "OldCatalogID", "ClosetRoom"}.Select(Function(c) Row("M015001", c))))
        Dim q = Queued()
        Assert.Equal(4, q.Length)
        ' Same four statements as the Flush save; only the start of the first and the audit
        ' classification are checked here.
        Assert.StartsWith("SQL,UPDATE FixtureList SET Floor = '01', ClosetRoom = '105'", q(0))
        Assert.Contains("'WALKTHROUGH-COHORT2024'", q(3))
    End Sub

    ''' <summary>A new outlet's save inserts it and queues its insert, an INITIAL-NOT-SAMPLED row and a work-order insert into the inspection's table.</summary>
    <Theory>
    <InlineData("Cohort2023 Post Remediation", "WorkOrderDetailCohort2023")>
    <InlineData("Non Program Post Remediation", "WorkOrderDetailNP")>
    Public Sub NewOutletSaveQueuesInsertsIntoTheInspectionsWorkOrderTable(inspection As String, table As String)
        Prepare()
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                ' Changed after Open and before New; this text picks the work-order table the
                ' insert goes into.
                e.InspectionType.Text = inspection
                e.NewButton.PerformClick()
            End Sub, Acting(Of FlushSurveyDetail)(Sub(d)
                                                      Pick(d.Floor, "02")
                                                      Pick(d.FunctionalSpace, "Classroom")
                                                      Pick(d.FixtureType, "Bubbler")
                                                      Pick(d.FixtureNumber, "1")
                                                      d.ClosetRoom.Text = "210"
                                                      d.SaveButton.PerformClick()
                                                      d.LogOffButton.PerformClick()
                                                  End Sub))
        ' The new outlet gets ref M015007, the next after the six. Classroom gives space code CR,
        ' so the ID is M01502CR000210.1B-007.
        Assert.Equal("M01502CR000210.1B-007|Y|02|Classroom|CR", String.Join("|", {"CatalogID", "NewRecord", "Floor", "FunctionSpace", "SpaceUseCode"}.Select(Function(c) Row("M015007", c))))
        Dim q = Queued()
        ' Sorted ordinally: "insert into FixtureList" < "insert into SampleInventory…" < "insert
        ' into WorkOrderDetail…", which is why the table insert is q(2).
        Assert.Equal(3, q.Length)
        Assert.Equal("SQL,insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, AssetTag, ModifiedBy, NewRecord, fixtureNumber)VALUES('M015', 'M015007', '02', '210', 'Bubbler', 'M01502CR000210.1B-007', 'Classroom', 'CR', '', 'tech1', 'Y', '1');", q(0))
        Assert.Equal("SQL,insert into " & table & " (buildingID, FixtureRef, CatalogID, IssueType, Decommissioned, EnteredBy)VALUES('M015', 'M015007', 'M01502CR000210.1B-007', 'No Issue', 'N', 'tech1');", q(2))
        Assert.Contains("'GetID', 'INITIAL-NOT-SAMPLED'", q(1))
    End Sub

    ''' <summary>PostRemediation: Replace turns the form into a new outlet replacing this one; saving marks the old one DNE with ReplacedBy.</summary>
    <Fact>
    Public Sub PostRemediationReplaceMakesANewOutletAndMarksTheOldOneDNE()
        Prepare()
        Dim seen As New List(Of String)
        InDetail(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)(0, Sub(d)
                                                                                    ' On an existing outlet this button reads Replace
                                                                                    ' rather than saving and closing.
                                                                                    seen.Add(d.SaveCloseButton.Text)
                                                                                    d.SaveCloseButton.PerformClick()
                                                                                    ' After Replace the form holds a new record,
                                                                                    ' M015007, with Id1 as Replaced From and no iTag
                                                                                    ' yet.
                                                                                    seen.Add(String.Join("|", d.fixtureRef.Text, d.ReplacedFrom.Text, d.NewRecord.Text, d.iTag.Text))
                                                                                    Pick(d.FixtureType, "Bubbler")
                                                                                    Pick(d.FixtureNumber, "2")
                                                                                    d.SaveButton.PerformClick()
                                                                                    d.LogOffButton.PerformClick()
                                                                                End Sub)
        Assert.Equal({"Replace", "M015007|" & Id1 & "|Y|"}, seen)
        ' The new outlet keeps the old location (floor 01, HW, room 101) with Bubbler number 2 and
        ' ref 007: M01501HW000101.2B-007.
        AssertReplaced("M01501HW000101.2B-007")
        Assert.Contains(QueuedLines(), Function(l) l.Contains("VALUES('M015001', '" & Id1 & "', 'Yes', 'Yes', 'No', 'Does Not Exist', 'REPLACED'"))
    End Sub

    ''' <summary>Flush, which has no Replace button: a new outlet whose Replaced From is picked replaces that one.</summary>
    <Fact>
    Public Sub FlushNewOutletReplacedFromMarksTheOldOneDNE()
        Prepare()
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                e.NewButton.PerformClick()
            End Sub, Acting(Of FlushSurveyDetail)(Sub(d)
                                                      Pick(d.Floor, "01")
                                                      Pick(d.FunctionalSpace, "Hallway")
                                                      Pick(d.FixtureType, "Bubbler")
                                                      Pick(d.FixtureNumber, "2")
                                                      d.ClosetRoom.Text = "101"
                                                      ' Flush reaches the same result by picking the
                                                      ' replaced outlet from this lookup on a new record.
                                                      Pick(d.ReplacedFromLookup, Id1)
                                                      d.SaveButton.PerformClick()
                                                      d.LogOffButton.PerformClick()
                                                  End Sub))
        AssertReplaced("M01501HW000101.2B-007")
    End Sub

    Private Shared Sub AssertReplaced(ByVal newId As String)
        ' The new row must name the old ID as ReplacedFrom and be a new record.
        Assert.Equal(newId & "|" & Id1 & "|Y", String.Join("|", {"CatalogID", "ReplacedFrom", "NewRecord"}.Select(Function(c) Row("M015007", c))))
        ' The old row gets the new ID as ReplacedBy and is marked Does Not Exist.
        Assert.Equal(newId & "|Y", Row("M015001", "ReplacedBy") & "|" & Row("M015001", "DoesNotExist"))
        Assert.Contains("SQL,Update fixtureList SET ReplacedBy = '" & newId & "' WHERE FixtureRef = 'M015001';", QueuedLines())
        Assert.Contains(QueuedLines(), Function(l) l.StartsWith("SQL,insert into SampleInventory") AndAlso l.Contains("'M015001', '" & Id1 & "', 'No', 'Yes', 'No', 'Yes', 'Does Not Exist'"))
    End Sub

    ''' <summary>Start Flush, the 10-minute bar (End only when full), End Flush, Clr Flush.</summary>
    <Fact>
    Public Sub TimedPreFlushStartsEndsWhenTheBarIsFullAndClears()
        ' A tag on M015001 is set first; the queued lines below all carry TAG0001.
        Prepare("UPDATE FixtureList SET AssetTag = 'TAG0001' WHERE FixtureRef = 'M015001'")
        Dim seen As New List(Of String)
        ' Snapshot of PreFlushScan, the Start/End button's text and state, and whether Clear is
        ' enabled.
        Dim state = Function(d As FlushSurveyDetail) String.Join("|", Row("M015001", "PreFlushScan"), d.StartEndFlushButton.Text, d.StartEndFlushButton.Enabled, d.ClearFlushButton.Enabled)
        InDetail(Of FlushSurveyEntry, FlushSurveyDetail)(0, Sub(d)
                                                                ' The timer is stopped so that ticks happen only
                                                                ' through Raise, at known points.
                                                                d.Timer1.Enabled = False
                                                                seen.Add(state(d))
                                                                ' Start sets PreFlushScan to "A", relabels the
                                                                ' button End Flush, enables Clear, and stores the
                                                                ' start time shown in BeginFlush.
                                                                d.StartEndFlushButton.PerformClick()
                                                                seen.Add(state(d) & "|" & (Row("M015001", "PreFlushStartDTG") = d.BeginFlush.Text))
                                                                Raise(d, "Timer1_Tick")
                                                                ' During the flush the bar shows, and End, Save and
                                                                ' Does Not Exist are disabled.
                                                                seen.Add(d.ProgressBar1.Visible & "|" & d.StartEndFlushButton.Enabled & "|" & d.SaveButton.Enabled & "|" & d.DoesNotExist.Enabled)
                                                                d.BeginFlush.Text = Now.AddMinutes(-11).ToString("yyyy-MM-dd HH:mm:ss") ' ten minutes on
                                                                Raise(d, "Timer1_Tick")
                                                                Raise(d, "Timer1_Tick")
                                                                ' With the start 11 minutes back, the bar reads 600
                                                                ' and End becomes enabled.
                                                                seen.Add(d.ProgressBar1.Value & "|" & d.StartEndFlushButton.Enabled)
                                                                ' End sets PreFlushScan to "Y" and stores the end
                                                                ' time; the button keeps its text but is disabled.
                                                                d.StartEndFlushButton.PerformClick()
                                                                seen.Add(state(d) & "|" & (Row("M015001", "PreFlushEndDTG") = d.EndFlush.Text))
                                                                ' Clear asks to cancel; the first button accepts,
                                                                ' which resets PreFlushScan to "N" and blanks both
                                                                ' the stored start and BeginFlush.
                                                                d.ClearFlushButton.PerformClick()
                                                                seen.Add(state(d) & "|" & Row("M015001", "PreFlushStartDTG") & "|" & d.BeginFlush.Text)
                                                                d.LogOffButton.PerformClick()
                                                            End Sub)
        Assert.Equal({"|Start Flush|True|False",
                      "A|End Flush|True|True|True",
                      "True|False|False|False",
                      "600|True",
                      "Y|End Flush|False|True|True",
                      "N|Start Flush|True|False||"}, seen)
        Assert.Equal("Cancel Flush - are you sure?", Messages.Single())
        Dim line As String = "SQL,UPDATE FixtureList SET AssetTag = 'TAG0001', FixtureNumber = '1', ModifiedBy = 'tech1' WHERE buildingID = 'M015' AND FixtureRef = 'M015001';"
        ' The same tag update is queued three times and nothing else is queued.
        Assert.Equal({line, line, line}, QueuedLines())
    End Sub

    ''' <summary>Samples opens this fixture's sample detail with its samples.</summary>
    <Fact>
    Public Sub PostRemediationSamplesOpensThisFixturesSampleDetail()
        ' Sample S100001, with sequence 4, belongs to M015001, the fixture Select opens.
        Prepare("INSERT INTO SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleType, SampleSequenceNumber) VALUES ('S100001', 'M015001', 'initial', 4)")
        Dim seen As New List(Of String)
        Dim acts As New Dictionary(Of Type, Action(Of Form))
        acts(GetType(PostRemediationSurveyDetail)) = Sub(f)
                                                         Dim d As PostRemediationSurveyDetail = f
                                                         seen.Add(d.SamplesButton.Enabled.ToString())
                                                         ' Samples opens the sample detail modally from
                                                         ' inside this action; Acting hands it to the second
                                                         ' entry before LogOff runs.
                                                         d.SamplesButton.PerformClick()
                                                         d.LogOffButton.PerformClick()
                                                     End Sub
        acts(GetType(PostRemediationSampleDetail)) = Sub(f)
                                                         Dim s As PostRemediationSampleDetail = f
                                                         seen.Add(String.Join("|", s.fixtureRef.Text, s.iTag.Text, s.SampleInitial.Text, s.SampleNumberInitial.Text))
                                                         s.BackButton.PerformClick()
                                                     End Sub
        Run(Sub()
                Dim e = Open(Of PostRemediationSurveyEntry)()
                e.SelectButton.PerformClick()
            End Sub, Acting(acts))
        Assert.Equal({"True", "M015001|" & Id1 & "|S100001|4"}, seen)
    End Sub

    ''' <summary>Back with unsaved changes asks first; No stays, Yes leaves without saving.</summary>
    <Fact>
    Public Sub BackWithUnsavedChangesAsksFirst()
        Prepare()
        Dim seen As New List(Of String)
        ' Counts the confirmations: the first is answered No, and any later one falls to the first
        ' button.
        Dim asked As Integer = 0
        InDetail(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)(0, Sub(d)
                                                                                    d.ClosetRoom.Text = "105"
                                                                                    ' The first Back is answered No, so the form stays
                                                                                    ' open with DialogResult None and the button still
                                                                                    ' reads Cancel.
                                                                                    d.LogOffButton.PerformClick()
                                                                                    seen.Add(d.LogOffButton.Text & " " & d.DialogResult.ToString())
                                                                                    ' The second Back falls to the first button, so the
                                                                                    ' form leaves with OK without saving.
                                                                                    d.LogOffButton.PerformClick()
                                                                                    seen.Add(d.DialogResult.ToString())
                                                                                End Sub, Function(t)
                                                                                             asked += 1
                                                                                             Return asked = 1
                                                                                         End Function)
        Assert.Equal({"Cancel None", "OK"}, seen)
        Assert.Equal({"Exit without Saving - Are You Sure?", "Exit without Saving - Are You Sure?"}, Messages)
        ' The room is still 101 and nothing was queued, so leaving saved nothing.
        Assert.Equal("101", Row("M015001", "ClosetRoom"))
        Assert.Empty(QueuedLines())
    End Sub
End Class
