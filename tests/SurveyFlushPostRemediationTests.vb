Imports System.Reflection
Imports RennoLor

''' <summary>
''' J27-J40 for the Flush and PostRemediation kinds: the survey entry grid (FlushSurveyEntry,
''' PostRemediationSurveyEntry) and the survey detail of one fixture (FlushSurveyDetail,
''' PostRemediationSurveyDetail), on the sample database with M015 as the current building.
''' </summary>
<Collection("ui")>
Public Class SurveyFlushPostRemediationTests

    Private Const Inspection As String = "Cohort2024 Post Remediation"
    Private Const Id1 As String = "M01501HW000101.1B-001"
    Private uiError As Exception

    ''' <summary>Fresh sample data, a Post Remediation inspection on M015, and Login's start-up migration.</summary>
    Private Shared Sub Prepare(Optional ByVal sql As String = Nothing)
        Fresh()
        Settings.SetValue("InspectionType", Inspection)
        Settings.SetValue("CurrentBLDG", "M015")
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                  End Using
              End Sub)
        If sql IsNot Nothing Then Query(sql)
        Messages.Clear()
        For Each d As String In Directory.GetDirectories("/My Documents")
            Directory.Delete(d, True)
        Next
    End Sub

    ''' <summary>A control of a form of either kind, by its name.</summary>
    Private Shared Function Ctl(Of C)(ByVal f As Object, ByVal name As String) As C
        Return CType(f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), C)
    End Function

    ''' <summary>Opens a survey entry the way the Flush and PostRemediation home screens do.</summary>
    Private Shared Function Open(Of T As {Form, New})() As T
        Dim f As New T
        Ctl(Of TextBox)(f, "UserName").Text = "tech1"
        Ctl(Of Label)(f, "Version").Text = "2.29"
        Ctl(Of TextBox)(f, "InspectionType").Text = Inspection
        f.Show()
        Return f
    End Function

    ''' <summary>The fixture refs the entry's grid shows.</summary>
    Private Shared Function Refs(ByVal entry As Form) As String()
        Dim t As DataTable = Ctl(Of DataSet)(entry, "DeviceLeadWaterDataSet").Tables("FixtureListGrid")
        Return t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("FixtureRef"))).ToArray()
    End Function

    Private Shared Function All6() As String()
        Return {"M015001", "M015002", "M015003", "M015004", "M015005", "M015006"}
    End Function

    Private Shared Sub Pick(ByVal c As ComboBox, ByVal item As String)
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
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>The queued lines, sorted.</summary>
    Private Shared Function Queued() As String()
        Return QueuedLines().OrderBy(Function(l) l, StringComparer.Ordinal).ToArray()
    End Function

    Private Shared Function Row(ByVal ref As String, ByVal column As String) As String
        Return Query("SELECT " & column & " FROM FixtureList WHERE FixtureRef = '" & ref & "'").Single()
    End Function

    ''' <summary>
    ''' An answer that hands each modal form whose type is a key of acts, once, to its action, run
    ''' from that form's own message loop so that the message boxes it raises are answered too (by
    ''' msg when it acts, else with their first button).
    ''' </summary>
    Private Function Acting(ByVal acts As Dictionary(Of Type, Action(Of Form)), Optional ByVal msg As Func(Of String, Boolean) = Nothing) As Func(Of String, Form, Boolean)
        Dim seen As New HashSet(Of Form)
        Return Function(text, f)
                   If text Is Nothing AndAlso acts.ContainsKey(f.GetType()) AndAlso seen.Add(f) Then
                       f.BeginInvoke(New Action(Sub()
                                                    Try
                                                        acts(f.GetType())(f)
                                                    Catch ex As Exception
                                                        If uiError Is Nothing Then uiError = ex
                                                        f.Close()
                                                    End Try
                                                End Sub))
                       Return True
                   End If
                   If text IsNot Nothing AndAlso msg IsNot Nothing AndAlso msg(text) Then
                       If seen.Add(f) Then Click(f, "No")
                       Return True
                   End If
                   Return False
               End Function
    End Function

    ''' <summary>Acting with one form type.</summary>
    Private Function Acting(Of T As Form)(ByVal act As Action(Of T), Optional ByVal no As Func(Of String, Boolean) = Nothing) As Func(Of String, Form, Boolean)
        Return Acting(New Dictionary(Of Type, Action(Of Form)) From {{GetType(T), Sub(f) act(CType(f, T))}}, no)
    End Function

    Private Sub Run(ByVal body As Action, Optional ByVal answer As Func(Of String, Form, Boolean) = Nothing)
        uiError = Nothing
        RunUi(body, answer)
        If uiError IsNot Nothing Then Throw New Exception("in a dialog: " & uiError.ToString(), uiError)
    End Sub
    ' ---- J27-J32: the survey entry ----

    <Fact>
    Public Sub J27_FlushGridFillsAndEachFilterAndItsXNarrowIt()
        Prepare("UPDATE FixtureList SET OldCatalogID = 'M01501HW000099.1B-002', AssetTag = 'TAG0003', ReplacedBy = 'M01501HW000101.1B-007' WHERE FixtureRef = 'M015003'")
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                Assert.Equal(All6(), Refs(e))
                Dim filters As New List(Of Tuple(Of ComboBox, String, Button, String))
                filters.Add(Tuple.Create(e.Floor, "02", e.ClearFloorRutton, "M015004,M015005"))
                filters.Add(Tuple.Create(e.FunctionalSpace, "KT Kitchen", e.ClearFuncSpaceButton, "M015003"))
                filters.Add(Tuple.Create(e.ClosestRoom, "01      110", e.ClearClosestRoomButton, "M015002"))
                filters.Add(Tuple.Create(e.FixtureType, "Nurse Sink", e.ClearTypeButton, "M015006"))
                filters.Add(Tuple.Create(e.FixtureNumber, "004", e.ClearFixtureButton, "M015004"))
                filters.Add(Tuple.Create(e.CatID, "M01502CR000204.2C-005", e.ClearCatIDButton, "M015005"))
                filters.Add(Tuple.Create(e.OldCatID, "M01501HW000099.1B-002", e.ClearOldCatIDButton, "M015003"))
                filters.Add(Tuple.Create(e.AssetTag, "TAG0003", e.ClearAssetTagButtonButton, "M015003"))
                For Each f In filters
                    Pick(f.Item1, f.Item2)
                    Assert.Equal(f.Item4, String.Join(",", Refs(e)))
                    f.Item3.PerformClick()
                    Assert.Equal(All6(), Refs(e))
                Next
                Tick(e.ReplacedBy, True)
                Assert.Equal({"M015003"}, Refs(e))
                Tick(e.ReplacedFrom, True)
                Assert.False(e.ReplacedBy.Checked)
                Assert.Empty(Refs(e))
                Tick(e.ReplacedFrom, False)
                Pick(e.Floor, "03")
                Assert.Equal({"M015006"}, Refs(e))
                e.ClearButton.PerformClick()
                Assert.Equal(All6(), Refs(e))
            End Sub)
    End Sub

    <Fact>
    Public Sub J27_FlushVerifiedRadiosSplitTheGridByWalkThrough()
        Prepare("UPDATE FixtureList SET WalkThrough = 'Y' WHERE FixtureRef = 'M015002'")
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                e.TaggedOnly.Checked = True
                Assert.Equal({"M015002"}, Refs(e))
                e.UnTaggedOnly.Checked = True
                Assert.Equal({"M015001", "M015003", "M015004", "M015005", "M015006"}, Refs(e))
                e.ViewAll.Checked = True
                Assert.Equal(All6(), Refs(e))
            End Sub)
    End Sub

    <Fact>
    Public Sub J27_PostRemediationTaggedRadiosSplitTheGridByAssetTag()
        Prepare("UPDATE FixtureList SET AssetTag = 'TAG0002' WHERE FixtureRef = 'M015002'")
        Run(Sub()
                Dim e = Open(Of PostRemediationSurveyEntry)()
                Assert.Equal(All6(), Refs(e))
                e.TaggedOnly.Checked = True
                Assert.Equal({"M015002"}, Refs(e))
                e.UnTaggedOnly.Checked = True
                Assert.Equal({"M015001", "M015003", "M015004", "M015005", "M015006"}, Refs(e))
                Pick(e.Floor, "02")
                Assert.Equal({"M015004", "M015005"}, Refs(e))
                e.ClearButton.PerformClick()
                e.ViewAll.Checked = True
                Assert.Equal(All6(), Refs(e))
            End Sub)
    End Sub

    ''' <summary>J28: each of the four codes opens its fixture; another building's and an unknown code are refused.</summary>
    Private Sub ScanFindsTheFixture(Of TEntry As {Form, New}, TDetail As Form)()
        Prepare("UPDATE FixtureList SET OldCatalogID = 'M01501HW000099.1B-002' WHERE FixtureRef = 'M015002';" &
                "UPDATE FixtureList SET AssetTag = 'TAG0003' WHERE FixtureRef = 'M015003'")
        Dim opened As New List(Of String)
        Run(Sub()
                Dim e = Open(Of TEntry)()
                For Each code As String In {Id1, "M01501HW000099.1B-002", "TAG0003", "M015-xx-004", "K00101GY000150.1B-001", "XYZ"}
                    Symbol.Barcode.Barcode.Scan(code)
                    Pump()
                Next
            End Sub, Acting(Of TDetail)(Sub(d)
                                            opened.Add(Ctl(Of TextBox)(d, "fixtureRef").Text)
                                            Ctl(Of Button)(d, "LogOffButton").PerformClick()
                                        End Sub))
        Assert.Equal({"M015001", "M015002", "M015003", "M015004"}, opened)
        Assert.Contains("Wrong Building! You have Building M015 Selected!", Messages)
        Assert.Contains("Unknown Barcode -" & vbCrLf & "XYZ", Messages)
    End Sub

    <Fact>
    Public Sub J28_FlushScanOfEachKindOfCodeOpensItsFixture()
        ScanFindsTheFixture(Of FlushSurveyEntry, FlushSurveyDetail)()
    End Sub

    <Fact>
    Public Sub J28_PostRemediationScanOfEachKindOfCodeOpensItsFixture()
        ScanFindsTheFixture(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)()
    End Sub

    <Fact>
    Public Sub J29_FlushSelectAndDoubleClickOpenTheRowWithItsFlushTimes()
        Prepare("UPDATE FixtureList SET PreFlushStartDTG = '2024-05-01 08:00:00', PreFlushEndDTG = '2024-05-01 08:10:00' WHERE FixtureRef = 'M015002'")
        Dim seen As New List(Of String)
        Run(Sub()
                Dim e = Open(Of FlushSurveyEntry)()
                e.SurveyDataGrid.CurrentRowIndex = 1
                e.SelectButton.PerformClick()
                e.SurveyDataGrid.CurrentRowIndex = 4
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
    Public Sub J29_PostRemediationSelectAndDoubleClickOpenTheRow()
        Prepare()
        Dim seen As New List(Of String)
        Run(Sub()
                Dim e = Open(Of PostRemediationSurveyEntry)()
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

    ''' <summary>J30: New asks first, then opens the detail as a new record with the next fixture ref (+200 once after Skip-200).</summary>
    Private Sub NewOpensTheNextRef(Of TEntry As {Form, New}, TDetail As Form)()
        Prepare()
        Settings.SetValue("Skip200", "Y")
        Dim seen As New List(Of String)
        Run(Sub()
                Dim e = Open(Of TEntry)()
                Ctl(Of Button)(e, "NewButton").PerformClick()
                Ctl(Of Button)(e, "NewButton").PerformClick()
            End Sub, Acting(Of TDetail)(Sub(d)
                                            seen.Add(Ctl(Of TextBox)(d, "fixtureRef").Text & "|" & Ctl(Of TextBox)(d, "NewRecord").Text & "|" & Ctl(Of TextBox)(d, "iTag").Text)
                                            Ctl(Of Button)(d, "LogOffButton").PerformClick()
                                        End Sub))
        Assert.Equal({"M015207|Y|", "M015007|Y|"}, seen)
        Assert.Equal("N", Settings.GetString("Skip200"))
        Assert.StartsWith("Warning!! you are creating a new record", Messages(0))
    End Sub

    <Fact>
    Public Sub J30_FlushNewOpensTheNextFixtureRef()
        NewOpensTheNextRef(Of FlushSurveyEntry, FlushSurveyDetail)()
    End Sub

    <Fact>
    Public Sub J30_PostRemediationNewOpensTheNextFixtureRef()
        NewOpensTheNextRef(Of PostRemediationSurveyEntry, PostRemediationSurveyDetail)()
    End Sub

    ''' <summary>J31: Delete shows only on a device-added outlet; it deletes the row and queues three deletes.</summary>
    Private Sub DeleteRemovesADeviceAddedOutlet(Of TEntry As {Form, New})()
        Prepare("UPDATE FixtureList SET NewRecord = 'Y' WHERE FixtureRef = 'M015006'")
        Run(Sub()
                Dim e = Open(Of TEntry)()
                Dim grid = Ctl(Of DataGrid)(e, "SurveyDataGrid")
                Dim delete = Ctl(Of Button)(e, "DeleteButton")
                grid.CurrentRowIndex = 1
                Assert.False(delete.Visible)
                delete.PerformClick()
                grid.CurrentRowIndex = 5
                Assert.True(delete.Visible)
                delete.PerformClick()
                Assert.Equal({"M015001", "M015002", "M015003", "M015004", "M015005"}, Refs(e))
            End Sub)
        Assert.Empty(Query("SELECT FixtureRef FROM FixtureList WHERE FixtureRef = 'M015006'"))
        Assert.Equal(5, Query("SELECT FixtureRef FROM FixtureList WHERE BuildingID = 'M015' AND FixtureRef <> ''").Count)
        Assert.Equal({"SQL,delete from FixtureList  WHERE fixtureref = 'M015006';",
                      "SQL,delete from WorkOrderDetailCohort2024  WHERE fixtureref = 'M015006';",
                      "SQL,delete from sampleinventory  WHERE fixtureref = 'M015006';"}, Queued())
    End Sub

    <Fact>
    Public Sub J31_FlushDeleteRemovesOnlyADeviceAddedOutlet()
        DeleteRemovesADeviceAddedOutlet(Of FlushSurveyEntry)()
    End Sub

    <Fact>
    Public Sub J31_PostRemediationDeleteRemovesOnlyADeviceAddedOutlet()
        DeleteRemovesADeviceAddedOutlet(Of PostRemediationSurveyEntry)()
    End Sub

    ''' <summary>J32: a home screen's Survey shows the grid of the current building; Back returns to the home screen.</summary>
    <Fact>
    Public Sub J32_SurveyFromTheHomeScreenAndBackReturnsToIt()
        Prepare()
        Dim grids As New List(Of String)
        Dim entry As Action(Of Form) = Sub(f)
                                           grids.Add(f.GetType().Name & ":" & String.Join(",", Refs(f)))
                                           Ctl(Of Button)(f, "LogOffButton").PerformClick()
                                       End Sub
        Dim back As New List(Of Boolean)
        Run(Sub()
                For Each home As Form In {New Flush, New PostRemediation}
                    Using home
                        Ctl(Of TextBox)(home, "UserName").Text = "tech1"
                        Ctl(Of TextBox)(home, "InspectionType").Text = Inspection
                        home.Show()
                        Dim survey As Button = Ctl(Of Button)(home, "surveyButton")
                        survey.PerformClick()
                        back.Add(survey.Enabled)
                    End Using
                Next
            End Sub, Acting(New Dictionary(Of Type, Action(Of Form)) From {{GetType(FlushSurveyEntry), entry}, {GetType(PostRemediationSurveyEntry), entry}}))
        Assert.Equal({"FlushSurveyEntry:" & String.Join(",", All6()), "PostRemediationSurveyEntry:" & String.Join(",", All6())}, grids)
        Assert.Equal({True, True}, back)
    End Sub
End Class
