Imports RennoLor

''' <summary>
''' The Cohort and WalkThrough kinds: the survey entry (fixture grid) and the survey
''' detail (one fixture), on the sample database with M015 as the current building, after Login's
''' start-up migration, each entry opened as its home screen opens it.
''' </summary>
<Collection("ui")>
Public Class SurveyCohortWalkThroughTests

    ''' <summary>
    ''' Used both as the stored InspectionType setting and as the text put in each entry's
    ''' InspectionType box; the expected queue lines name WorkOrderDetailCohort2023 and
    ''' WALKTHROUGH-COHORT2023.
    ''' </summary>
    Private Const Inspection As String = "Cohort2023 Initial Survey"

    ''' <summary>A failure inside a script that runs on a modal form, rethrown after the run.</summary>
    Private scriptError As Exception

    ''' <summary>
    ''' Every test calls this before RunUi, so the building and inspection are in the settings
    ''' before any form reads them.
    ''' </summary>
    Private Shared Sub Start()
        Fresh()
        Settings.SetValue("CurrentBLDG", "M015")
        Settings.SetValue("InspectionType", Inspection)
    End Sub

    ''' <summary>Lets posted work (scans) and painting run.</summary>
    Private Shared Sub Pump(Optional ByVal ms As Integer = 200)
        ' Pump runs on the UI thread itself, so it has to keep dispatching messages with DoEvents
        ' instead of blocking; the 10 ms sleep stops the loop from spinning, so the default 200 ms
        ' gives about twenty passes.
        Dim until As Date = Now.AddMilliseconds(ms)
        While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>
    ''' Runs Login's start-up (which migrates the fresh database) and then body on a survey entry
    ''' of type T, filled in as Cohort / Walkthrough's surveyButton_Click fill it.
    ''' </summary>
    Private Sub WithEntry(Of T As {Form, New})(ByVal body As Action(Of T), Optional ByVal answer As Func(Of String, Form, Boolean) = Nothing)
        ' Cleared per run so that an error kept from an earlier script is not rethrown here.
        scriptError = Nothing
        RunUi(Sub()
                  ' Login's start-up migrates the fresh database, so the entry form below opens on
                  ' the migrated tables; Login is disposed before the entry opens.
                  Using lg As New Login
                      lg.Show()
                      ' Only its start-up is wanted here; its queue monitor would go on ticking.
                      lg.QueueCheckTimer.Enabled = False
                  End Using
                  ' The three boxes are filled before Show, so whatever the form does on Load
                  ' already sees the user, the version and the inspection.
                  Using f As New T
                      DirectCast(Member(f, "UserName"), TextBox).Text = "Test Technician"
                      DirectCast(Member(f, "Version"), Label).Text = "2.29"
                      DirectCast(Member(f, "InspectionType"), TextBox).Text = Inspection
                      f.Show()
                      ' Lets the entry's loading work and grid painting run before the test body
                      ' touches the form.
                      Pump()
                      body(f)
                  End Using
              End Sub, answer)
        ' The script's exception was caught on the UI thread so that its form could close;
        ' rethrowing it here makes the test fail with that cause and not with a later assertion.
        If scriptError IsNot Nothing Then Throw New Exception("script: " & scriptError.ToString(), scriptError)
    End Sub

    ''' <summary>A Friend control or component of a form, for the helpers both kinds share.</summary>
    Private Shared Function Member(ByVal f As Object, ByVal name As String) As Object
        ' Controls declared WithEvents are properties in VB, so GetProperty finds them; a name
        ' that does not exist gives Nothing, and GetValue on it throws.
        Return f.GetType().GetProperty(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(f)
    End Function

    ''' <summary>
    ''' An answerer that runs script once on the first modal form of type T (from that form's own
    ''' message loop, so that message boxes the script opens are answered too); other forms go to rest.
    ''' </summary>
    Private Function OnForm(Of T As Form)(ByVal script As Action(Of T), Optional ByVal rest As Func(Of String, Form, Boolean) = Nothing) As Func(Of String, Form, Boolean)
        ' The timer offers the same open form again every 100 ms, so this flag, captured per
        ' answerer, makes the script run only on the first offer.
        Dim done As Boolean = False
        Return Function(text, f)
                   If TypeOf f Is T Then
                       If Not done Then
                           done = True
                           ' Posting the script lets the tick handler return at once, so the timer
                           ' goes on answering message boxes that the script opens while the
                           ' script runs inside the modal form's message loop.
                           f.BeginInvoke(New MethodInvoker(Sub()
                                                               Try
                                                                   script(DirectCast(f, T))
                                                               Catch ex As Exception
                                                                   ' Closing the form ends its modal loop, so the run
                                                                   ' goes on and ends instead of waiting out RunUi's
                                                                   ' two-minute limit.
                                                                   scriptError = ex
                                                                   f.Close()
                                                               End Try
                                                           End Sub))
                       End If
                       ' True on every later tick as well, so RunUi leaves this form to the script
                       ' even while it is still running.
                       Return True
                   End If
                   ' Forms of other types go to rest; with no rest the result is False, and RunUi
                   ' then presses the first button of a message box.
                   Return rest IsNot Nothing AndAlso rest(text, f)
               End Function
    End Function

    ''' <summary>An answerer that presses button on the message box whose text starts with prefix.</summary>
    Private Shared Function Answer(ByVal prefix As String, ByVal button As String, Optional ByVal rest As Func(Of String, Form, Boolean) = Nothing) As Func(Of String, Form, Boolean)
        Return Function(text, f)
                   ' Only message boxes have text, so other forms never match; Click ignores the
                   ' ampersand, so Yes also matches a button captioned &Yes.
                   If text IsNot Nothing AndAlso text.StartsWith(prefix) Then
                       Click(f, button)
                       Return True
                   End If
                   Return rest IsNot Nothing AndAlso rest(text, f)
               End Function
    End Function

    Private Shared Function Refs(ByVal entry As Object) As List(Of String)
        Dim ds As DataSet = Member(entry, "DeviceLeadWaterDataSet")
        ' Reads the table behind the grid, in its row order, and drops the four-character building
        ' prefix, so M015005 gives 005; the filter tests expect this table itself to shrink.
        Return ds.Tables("FixtureListGrid").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("FixtureRef")).Substring(4)).ToList()
    End Function

    ''' <summary>Picks the list item whose text is (or, with contains, holds) text, as a user does.</summary>
    Private Shared Sub Pick(ByVal c As ComboBox, ByVal text As String, Optional ByVal contains As Boolean = False)
        For i As Integer = 0 To c.Items.Count - 1
            ' Items can be bound rows, so the shown text is compared; setting SelectedIndex raises
            ' the change event as a user's pick does.
            Dim item As String = c.GetItemText(c.Items(i))
            If item = text OrElse (contains AndAlso item.Contains(text)) Then
                c.SelectedIndex = i
                Return
            End If
        Next
        ' A wrong item text fails the test here instead of leaving the list unchanged.
        Throw New ArgumentException("no item " & text & " in " & c.Name)
    End Sub

    ''' <summary>Makes the grid row of fixture M015+ref the current one.</summary>
    Private Shared Sub GoToRow(ByVal entry As Object, ByVal ref As String)
        ' The ref must be one of Refs' three-digit suffixes, e.g. 005; the short pump lets the
        ' row-change handlers run before the caller goes on.
        DirectCast(Member(entry, "SurveyDataGrid"), DataGrid).CurrentRowIndex = Refs(entry).IndexOf(ref)
        Pump(50)
    End Sub

    Private Shared Sub Db(ByVal sql As String)
        ' Query executes any statement on the main database; an UPDATE reads no rows and its empty
        ' list is dropped.
        Query(sql)
    End Sub


    <Fact>
    Public Sub CohortSurveyOpensFromTheHomeScreenWithTheBuildingsFixturesAndBackCloses()
        Start()
        Dim rows As List(Of String) = Nothing
        Dim entryClosed As Boolean = False
        RunUi(Sub()
                  Using lg As New Login
                      lg.Show()
                  End Using
                  Using home As New Cohort
                      home.Show()
                      ' The click opens the entry modally, and OnForm's script reads its rows and
                      ' logs off; entryClosed is set only once that modal call has returned.
                      home.surveyButton.PerformClick()
                      entryClosed = True
                  End Using
              End Sub,
              OnForm(Of CohortSurveyEntry)(Sub(e)
                                               rows = Refs(e)
                                               e.LogOffButton.PerformClick()
                                           End Sub))
        Assert.Equal({"001", "002", "003", "004", "005", "006"}, rows)
        Assert.True(entryClosed)
        ' The building's blank record is back, and only one.
        Assert.Equal({"M015"}, Query("SELECT BuildingID FROM FixtureList WHERE FixtureRef = ''"))
    End Sub

    <Fact>
    Public Sub CohortFiltersNarrowTheGridAndClearResets()
        Start()
        ' Each change gives a single fixture a value that no other has, so the old-ID, tag,
        ' replaced-from and replaced-by filters each narrow to one known row: 003, 004, 006 and
        ' 001.
        Db("UPDATE FixtureList SET OldCatalogID = 'M01501KT000112.1K-903' WHERE FixtureRef = 'M015003'")
        Db("UPDATE FixtureList SET AssetTag = 'TAG004' WHERE FixtureRef = 'M015004'")
        Db("UPDATE FixtureList SET ReplacedFrom = 'M01503NO000301.1N-906' WHERE FixtureRef = 'M015006'")
        Db("UPDATE FixtureList SET ReplacedBy = 'M01501HW000101.1B-901' WHERE FixtureRef = 'M015001'")
        Dim seen As New List(Of String)
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                ' Records the step's name with the refs left in the grid, so the expected list
                ' reads as a trace of every step.
                Dim look = Sub(name As String) seen.Add(name & ":" & String.Join(" ", Refs(f)))
                Pick(f.Floor, "02") : look("floor")
                ' After each filter its own clear button must bring back all six fixtures, the x
                ' entries in the expected list.
                f.ClearFloorRutton.PerformClick() : look("x")
                Pick(f.FunctionalSpace, "KT Kitchen") : look("space")
                f.ClearFuncSpaceButton.PerformClick() : look("x")
                Pick(f.ClosestRoom, "204", True) : look("room")
                f.ClearClosestRoomButton.PerformClick() : look("x")
                Pick(f.FixtureType, "Nurse Sink") : look("type")
                f.ClearTypeButton.PerformClick() : look("x")
                Pick(f.FixtureNumber, "002") : look("number")
                f.ClearFixtureButton.PerformClick() : look("x")
                Pick(f.CatID, "M01501HW000101.1B-001") : look("catid")
                ' Both clear buttons are pressed here before the full grid is checked.
                f.ClearCatIDButton.PerformClick() : f.ClearFixtureButton.PerformClick() : look("x")
                Pick(f.OldCatID, "M01501KT000112.1K-903") : look("old")
                f.ClearOldCatIDButton.PerformClick() : look("x")
                Pick(f.AssetTag, "TAG004") : look("tag")
                f.ClearAssetTagButtonButton.PerformClick() : look("x")
                ' After the setup only 004 has a tag, so tagged shows it alone and untagged shows
                ' the other five.
                f.TaggedOnly.Checked = True : look("tagged")
                f.UnTaggedOnly.Checked = True : look("untagged")
                f.ViewAll.Checked = True : look("all")
                f.ReplacedFrom.CheckState = CheckState.Checked : look("from")
                f.ReplacedBy.CheckState = CheckState.Checked : look("by")
                ' The replaced-by box is unticked and floor 01 picked without a check, so that the
                ' general Clear must reset a checkbox and a list together.
                f.ReplacedBy.CheckState = CheckState.Unchecked
                Pick(f.Floor, "01")
                f.ClearButton.PerformClick() : look("clear")
            End Sub)
        Dim all As String = "x:001 002 003 004 005 006"
        Assert.Equal({"floor:004 005", all, "space:003", all, "room:004 005", all, "type:006", all,
                      "number:002", all, "catid:001", all, "old:003", all, "tag:004", all,
                      "tagged:004", "untagged:001 002 003 005 006", "all:001 002 003 004 005 006",
                      "from:006", "by:001", "clear:001 002 003 004 005 006"}, seen)
    End Sub

    <Fact>
    Public Sub WalkThroughVerifiedRadiosFollowTheWalkThroughFlag()
        Start()
        Dim seen As New List(Of String)
        WithEntry(Of WalkThroughSurveyEntry)(
            Sub(f)
                ' The flag is set after the entry has loaded, so the expected lists show the
                ' radios re-reading FixtureList: tagged gives 002 though no fixture has an asset
                ' tag.
                Db("UPDATE FixtureList SET WalkThrough = 'Y' WHERE FixtureRef = 'M015002'")
                f.TaggedOnly.Checked = True : seen.Add(String.Join(" ", Refs(f)))
                f.UnTaggedOnly.Checked = True : seen.Add(String.Join(" ", Refs(f)))
                f.ViewAll.Checked = True : seen.Add(String.Join(" ", Refs(f)))
            End Sub)
        Assert.Equal({"002", "001 003 004 005 006", "001 002 003 004 005 006"}, seen)
    End Sub


    ''' <summary>The four lookups of a scan, in order, each opening its fixture in the detail.</summary>
    Private Sub ScanFindsEachKindOfCode(Of TEntry As {Form, New}, TDetail As Form)()
        ' Shared by both kinds; the type arguments choose the entry form and the detail form that
        ' a scan should open.
        Start()
        Db("UPDATE FixtureList SET OldCatalogID = 'M01501KT000112.1K-903' WHERE FixtureRef = 'M015003'")
        Db("UPDATE FixtureList SET AssetTag = 'TAG004' WHERE FixtureRef = 'M015004'")
        Dim opened As New List(Of String)
        Dim answer As Func(Of String, Form, Boolean) =
            Function(text, f)
                ' Each detail records its fixture and is closed at once, so the next scan goes to
                ' the entry again.
                If TypeOf f Is TDetail Then
                    opened.Add(DirectCast(Member(f, "fixtureRef"), TextBox).Text)
                    f.Close()
                    Return True
                End If
                Return False
            End Function
        WithEntry(Of TEntry)(
            Sub(f)
                ' In order: a current catalog ID, an old catalog ID, an asset tag and a fixture
                ' code, which the test expects to open 001, 003, 004 and 005; 600 ms leaves time
                ' for the detail to open and be answered.
                For Each code As String In {"M01501HW000101.1B-001", "M01501KT000112.1K-903", "TAG004", "M015-ANY-005"}
                    Symbol.Barcode.Barcode.Scan(code)
                    Pump(600)
                Next
            End Sub, answer)
        Assert.Equal({"M015001", "M015003", "M015004", "M015005"}, opened)
        ' These messages come up during the scans and get their first button from RunUi, and the
        ' fixtures are still opened.
        Assert.Contains(Messages, Function(m) m.StartsWith("Error - This is an Old CatalogID. It has already been re-assigned as"))
        Assert.Contains(Messages, Function(m) m.StartsWith("This is not a known CatalogID for fixtureM01502CR000204.2C-005"))
    End Sub

    <Fact>
    Public Sub CohortScanFindsCatalogOldCatalogTagAndFixtureRef()
        ScanFindsEachKindOfCode(Of CohortSurveyEntry, CohortSurveyDetail)()
    End Sub

    <Fact>
    Public Sub WalkThroughScanFindsCatalogOldCatalogTagAndFixtureRef()
        ScanFindsEachKindOfCode(Of WalkThroughSurveyEntry, WalkThroughSurveyDetail)()
    End Sub

    <Fact>
    Public Sub WalkThroughScanRefusesAnotherBuildingAndAnUnknownCode()
        Start()
        Dim detailOpened As Boolean = False
        WithEntry(Of WalkThroughSurveyEntry)(
            Sub(f)
                ' A code of another building while M015 is selected, then one that matches
                ' nothing; neither may open the detail.
                Symbol.Barcode.Barcode.Scan("K00101GY000150.1B-001")
                Pump(400)
                Symbol.Barcode.Barcode.Scan("ZZ9")
                Pump(400)
            End Sub,
            Function(text, f)
                If TypeOf f Is WalkThroughSurveyDetail Then detailOpened = True : f.Close() : Return True
                Return False
            End Function)
        Assert.False(detailOpened)
        ' Exactly these two messages, in this order, and no others.
        Assert.Equal({"Wrong Building! You have Building M015 Selected!", "Unknown Barcode -" & vbCrLf & "ZZ9"}, Messages)
    End Sub


    <Fact>
    Public Sub CohortSelectOpensTheRowsFixtureInTheDetail()
        Start()
        Dim got As String = Nothing
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                f.TaggedOnly.Checked = True   ' no M015 fixture is tagged: the grid is empty
                ' Select on an empty grid must open nothing; the empty Messages at the end shows
                ' it raised no message box either.
                f.SelectButton.PerformClick()
                f.ViewAll.Checked = True
                GoToRow(f, "005")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of CohortSurveyDetail)(Sub(d)
                                              ' An unchanged record opens with NewRecord N and
                                              ' Save disabled.
                                              got = String.Join("|", d.fixtureRef.Text, d.iTag.Text, d.Floor.Text, d.FunctionalSpace.Text, d.ClosetRoom.Text, d.FixtureType.Text, d.FixtureNumber.Text, d.NewRecord.Text, d.SaveButton.Enabled)
                                              d.LogOffButton.PerformClick()
                                          End Sub))
        Assert.Equal("M015005|M01502CR000204.2C-005|02|Classroom|204|Classroom Sink|2|N|False", got)
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub WalkThroughDoubleClickOpensTheRowsFixtureInTheDetail()
        Start()
        Dim got As String = Nothing
        WithEntry(Of WalkThroughSurveyEntry)(
            Sub(f)
                GoToRow(f, "003")
                Dim grid As DataGrid = f.SurveyDataGrid
                ' OnDoubleClick is protected, so it is invoked by reflection to raise the grid's
                ' DoubleClick on the current row.
                grid.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {EventArgs.Empty})
            End Sub,
            OnForm(Of WalkThroughSurveyDetail)(Sub(d)
                                                   got = String.Join("|", d.fixtureRef.Text, d.iTag.Text, d.FunctionalSpace.Text, d.FixtureType.Text, d.FixtureNumber.Text)
                                                   d.LogOffButton.PerformClick()
                                               End Sub))
        Assert.Equal("M015003|M01501KT000112.1K-003|Kitchen|Kitchen Sink|1", got)
    End Sub


    <Fact>
    Public Sub WalkThroughNewTakesTheNextRefSkipping200OnceAndOpensANewRecord()
        Start()
        ' With Skip200 on, the first New adds 200 to the next number 7, giving 207, and turns the
        ' flag off; the detail is closed unsaved each time, and the second New gives 007.
        Settings.SetValue("Skip200", "Y")
        Dim got As New List(Of String)
        Dim answer As Func(Of String, Form, Boolean) =
            Function(text, f)
                If TypeOf f Is WalkThroughSurveyDetail Then
                    got.Add(DirectCast(Member(f, "fixtureRef"), TextBox).Text & " " & DirectCast(Member(f, "NewRecord"), TextBox).Text)
                    f.Close()
                    Return True
                End If
                Return False
            End Function
        WithEntry(Of WalkThroughSurveyEntry)(
            Sub(f)
                f.NewButton.PerformClick()
                f.NewButton.PerformClick()
            End Sub, answer)
        Assert.Equal({"M015207 Y", "M015007 Y"}, got)
        Assert.Equal("N", Settings.GetString("Skip200"))
    End Sub

    ''' <summary>New, then the detail filled in and Save-Close: the outlet is on the device only.</summary>
    Private Function AddOutlet() As Func(Of String, Form, Boolean)
        ' Saving builds the new catalog ID from these picks, M01501HW000105.1B-007 in the queued
        ' insert below.
        Return OnForm(Of CohortSurveyDetail)(Sub(d)
                                                 Pick(d.Floor, "01")
                                                 Pick(d.FunctionalSpace, "Hallway")
                                                 d.ClosetRoom.Text = "105"
                                                 Pick(d.FixtureType, "Bubbler")
                                                 Pick(d.FixtureNumber, "1")
                                                 d.SaveCloseButton.PerformClick()
                                             End Sub)
    End Function

    <Fact>
    Public Sub CohortNewOutletIsSavedAndOnlyItCanBeDeleted()
        Start()
        Dim deleteShown As New List(Of Boolean)
        Dim after As List(Of String) = Nothing
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                f.NewButton.PerformClick()
                ' Delete is offered only for the outlet added on this device: hidden on 001, shown
                ' on the new 007.
                GoToRow(f, "001") : deleteShown.Add(f.DeleteButton.Visible)
                GoToRow(f, "007") : deleteShown.Add(f.DeleteButton.Visible)
                f.DeleteButton.PerformClick()
                after = Refs(f)
            End Sub, AddOutlet())
        Assert.Equal({False, True}, deleteShown)
        Assert.Equal({"001", "002", "003", "004", "005", "006"}, after)
        ' The row is gone from the device, while the queue keeps both the insert and the three
        ' deletes in its lines.
        Assert.Empty(Query("SELECT FixtureRef FROM FixtureList WHERE FixtureRef = 'M015007'"))
        Dim q As List(Of String) = QueuedLines()
        Assert.Contains("SQL,insert into FixtureList (buildingID, FixtureRef, Floor, ClosetRoom, FixtureType, CatalogID, FunctionSpace, SpaceUseCode, AssetTag, ModifiedBy, NewRecord, fixtureNumber)VALUES('M015', 'M015007', '01', '105', 'Bubbler', 'M01501HW000105.1B-007', 'Hallway', 'HW', '', 'Test Technician', 'Y', '1');", q)
        Assert.Contains("SQL,delete from FixtureList  WHERE fixtureref = 'M015007';", q)
        Assert.Contains("SQL,delete from sampleinventory  WHERE fixtureref = 'M015007';", q)
        Assert.Contains("SQL,delete from WorkOrderDetailCohort2023  WHERE fixtureref = 'M015007';", q)
    End Sub


    <Fact>
    Public Sub CohortEditRebuildsTheCatalogIDAndSaveIsOnlyOfferedForAValidOne()
        Start()
        ' A 5-character tag is one the tag rules accept, so it does not hold Save back.
        Db("UPDATE FixtureList SET AssetTag = 'TAG05' WHERE FixtureRef = 'M015004'")
        Dim ids As New List(Of String)
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                GoToRow(f, "004")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of CohortSurveyDetail)(Sub(d)
                                              ' Records the rebuilt catalog ID with whether Save
                                              ' is enabled after each change.
                                              Dim look = Sub() ids.Add(d.NewCatID.Text & " " & d.SaveButton.Enabled)
                                              Pick(d.FixtureNumber, "12") : look()
                                              Pick(d.Floor, "03") : look()
                                              d.ClosetRoom.Text = "LIBRARY1" : look()
                                              Pick(d.FunctionalSpace, "Gymnasium") : look()
                                              Pick(d.FixtureType, "Bubbler") : look()
                                              Pick(d.Floor, "00") : look()
                                              d.LogOffButton.PerformClick()
                                          End Sub, Answer("Exit", "Yes")))
        ' Each pick changes only its own part of M01502CR000204.1C-004: number 12 fills both
        ' places of .1, floor 02 becomes 03, room LIBRARY1 is cut to LIBRY1, space CR becomes GY,
        ' type C becomes B, and floor 00 turns Save off.
        Assert.Equal({"M01502CR00020412C-004 True", "M01503CR00020412C-004 True", "M01503CRLIBRY112C-004 True",
                      "M01503GYLIBRY112C-004 True", "M01503GYLIBRY112B-004 True", "M01500GYLIBRY112B-004 False"}, ids)
    End Sub


    <Fact>
    Public Sub CohortStatusFlagsExcludeEachOtherAndSaveWithTheirReason()
        Start()
        Dim seen As New List(Of String)
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                GoToRow(f, "002")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of CohortSurveyDetail)(Sub(d)
                                              ' Records the four status boxes, then whether the
                                              ' out-of-order and inaccessible reason lists are
                                              ' shown.
                                              Dim look = Sub(name As String) seen.Add(name & ":" & d.OutofOrder.Checked & d.Inaccessible.Checked & d.Decommissioned.Checked & d.DoesNotExist.Checked & " " & d.OOOReason.Visible & d.InaccessibleReason.Visible)
                                              ' Each tick is expected to clear the other three,
                                              ' and only out-of-order and inaccessible show a
                                              ' reason list.
                                              d.OutofOrder.CheckState = CheckState.Checked : look("ooo")
                                              Pick(d.OOOReason, "Clogged Drain")
                                              d.Decommissioned.CheckState = CheckState.Checked : look("decom")
                                              d.DoesNotExist.CheckState = CheckState.Checked : look("dne")
                                              d.Inaccessible.CheckState = CheckState.Checked : look("inacc")
                                              Pick(d.InaccessibleReason, "No Room Key")
                                              d.SaveCloseButton.PerformClick()
                                          End Sub))
        Assert.Equal({"ooo:TrueFalseFalseFalse TrueFalse", "decom:FalseFalseTrueFalse FalseFalse",
                      "dne:FalseFalseFalseTrue FalseFalse", "inacc:FalseTrueFalseFalse FalseTrue"}, seen)
        ' Only the last status survives the save, with its reason.
        Assert.Equal({"N|N|N|Y|No Room Key"}, Query("SELECT OutofOrder || '|' || Decommissioned || '|' || DoesNotExist || '|' || Inaccessible || '|' || InaccessibleReason FROM FixtureList WHERE FixtureRef = 'M015002'"))
        Assert.Contains(QueuedLines(), Function(l) l.StartsWith("SQL,insert into SampleInventory") AndAlso l.Contains("VALUES('M015002', 'M01501CF000110.1B-002', 'No', 'Yes', 'No', 'Yes', 'Inaccessible', 'No Room Key','ACTIVE', 'Re-Labeling', 'WalkThr', 'Test Technician', 'WALKTHROUGH-COHORT2023', "))
    End Sub


    ''' <summary>Types tag into the detail's AssetTag box, as a user does, and presses Execute.</summary>
    Private Shared Sub TypeTag(ByVal tagBox As TextBox, ByVal execute As Button, ByVal tag As String)
        ' The box gets focus before its text is set, as when a user types into it.
        tagBox.Focus()
        tagBox.Text = tag
        execute.PerformClick()
    End Sub

    <Fact>
    Public Sub CohortTagByHandMustBe5To8CharactersUnusedAndNoSampleIDAndBlankDeletes()
        Start()
        Db("UPDATE FixtureList SET AssetTag = 'TAG004' WHERE FixtureRef = 'M015004'")
        Db("UPDATE FixtureList SET AssetTag = 'OLDTAG' WHERE FixtureRef = 'M015001'")
        Dim tags As New List(Of String)
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                ' A SampleID from the field inventory, inserted once the entry is open, so that
                ' the tag check finds it assigned to 003.
                Db("INSERT INTO SampleInventoryFromField (WELDALIASampleID, FixtureRef, SampleType) VALUES ('S12345', 'M015003', 'initial')")
                GoToRow(f, "001")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of CohortSurveyDetail)(Sub(d)
                                              ' In order: four characters, nine characters, a tag
                                              ' already on 004, a SampleID, a blank, and a valid
                                              ' unused tag.
                                              For Each t As String In {"AB12", "ABCDEFGHI", "TAG004", "S12345", "", "NEWTAG"}
                                                  TypeTag(d.AssetTag, d.ExecuteManualButton, t)
                                                  tags.Add(d.AssetTag.Text & " " & d.SaveButton.Enabled)
                                              Next
                                              d.SaveCloseButton.PerformClick()
                                          End Sub))
        ' Each refused tag leaves OLDTAG with Save off; the blank one is answered with the first
        ' button of the delete question and shows as delete with Save on.
        Assert.Equal({"OLDTAG False", "OLDTAG False", "OLDTAG False", "OLDTAG False", "delete True", "NEWTAG True"}, tags)
        Assert.Equal({"Invalid Tag Format!" & vbCrLf & "Tag: AB12" & vbCrLf & "Not Saving.",
                      "Invalid Tag Format!" & vbCrLf & "Tag: ABCDEFGHI" & vbCrLf & "Not Saving.",
                      "Tag  TAG004 Already assigned to M01502CR000204.1C-004" & vbCrLf & "Not Saving.",
                      "Tag  S12345 is an assigned SampleID for M015003" & vbCrLf & "Not Saving.",
                      "Do you want to delete the tag?"}, Messages)
        Assert.Equal({"NEWTAG"}, Query("SELECT AssetTag FROM FixtureList WHERE FixtureRef = 'M015001'"))
    End Sub


    <Fact>
    Public Sub CohortScannedTagAndNewNumberAreSavedLocallyAndQueued()
        Start()
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                GoToRow(f, "004")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of CohortSurveyDetail)(Sub(d)
                                              ' The scan is posted work, so Pump lets it reach the
                                              ' detail's tag box before Save-Close.
                                              Pick(d.FixtureNumber, "3")
                                              Symbol.Barcode.Barcode.Scan("CTAG04")
                                              Pump()
                                              d.SaveCloseButton.PerformClick()
                                          End Sub))
        ' Number 3 turns .1C into .3C, the previous ID is kept as OldCatalogID, and the scanned
        ' tag is stored.
        Assert.Equal({"M01502CR000204.3C-004|M01502CR000204.1C-004|CTAG04|3"}, Query("SELECT CatalogID || '|' || OldCatalogID || '|' || AssetTag || '|' || FixtureNumber FROM FixtureList WHERE FixtureRef = 'M015004'"))
        Dim q As List(Of String) = QueuedLines()
        Assert.Contains("SQL,UPDATE FixtureList SET Floor = '02', ClosetRoom = '204', FixtureType = 'Classroom Sink', FixtureNumber = '3', CatalogID = 'M01502CR000204.3C-004',  FunctionSpace = 'Classroom', SpaceUseCode  = 'CR', OldCatalogID = 'M01502CR000204.1C-004', AssetTag = 'CTAG04', ModifiedBy = 'Test Technician' WHERE buildingID = 'M015' AND FixtureRef = 'M015004';", q)
        Assert.Contains("SQL,UPDATE WorkOrderDetailCohort2023 SET CatalogID = 'M01502CR000204.3C-004', ModifiedBy = 'Test Technician' WHERE buildingID = 'M015' AND FixtureRef = 'M015004';", q)
        Assert.Contains(q, Function(l) l.StartsWith("SQL,insert into SampleInventory") AndAlso l.Contains("VALUES('M015004', 'M01502CR000204.3C-004', 'No', 'Yes', 'No', 'No', 'No Issue', '','ACTIVE', 'Re-Labeling', 'WalkThr', 'Test Technician', 'WALKTHROUGH-COHORT2023', "))
        Assert.Contains(q, Function(l) l.StartsWith("SQL,UPDATE WorkOrderDetailCohort2023 SET DECOMMISSIONED = 'N', IssueType = 'No Issue', dateCompletion = ") AndAlso l.EndsWith("WHERE buildingID = 'M015' AND FixtureRef = 'M015004';"))
    End Sub

    <Fact>
    Public Sub WalkThroughSaveOfAScannedTagMarksTheFixtureWalkedThrough()
        Start()
        WithEntry(Of WalkThroughSurveyEntry)(
            Sub(f)
                GoToRow(f, "006")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of WalkThroughSurveyDetail)(Sub(d)
                                                   Symbol.Barcode.Barcode.Scan("WTAG06")
                                                   Pump()
                                                   d.SaveCloseButton.PerformClick()
                                               End Sub))
        Assert.Equal({"WTAG06|Y|M01503NO000301.1N-006"}, Query("SELECT AssetTag || '|' || WalkThrough || '|' || CatalogID FROM FixtureList WHERE FixtureRef = 'M015006'"))
        ' Only the first ten characters of the stored date are compared with today.
        Assert.Equal(Now.ToString("yyyy-MM-dd"), Query("SELECT WalkThroughDTG FROM FixtureList WHERE FixtureRef = 'M015006'")(0).Substring(0, 10))
        Dim q As List(Of String) = QueuedLines()
        Assert.Contains(q, Function(l) l.StartsWith("SQL,UPDATE FixtureList SET Floor = '03', ClosetRoom = '301', FixtureType = 'Nurse Sink', FixtureNumber = '1', CatalogID = 'M01503NO000301.1N-006', FunctionSpace = 'Nurse Office', ") AndAlso
                            l.EndsWith(" AssetTag = 'WTAG06', ModifiedBy = 'Test Technician' WHERE buildingID = 'M015' AND FixtureRef = 'M015006';"))
        Assert.Contains(q, Function(l) l.StartsWith("SQL,insert into SampleInventory") AndAlso l.Contains("'WALKTHROUGH-COHORT2023'"))
    End Sub


    ''' <summary>Replace on fixture 003, the new outlet typed in and saved.</summary>
    Private Sub ReplaceMakesANewOutletAndTheOldOneDNE(Of TEntry As {Form, New}, TDetail As Form)(ByVal replace As Func(Of TDetail, Button))
        ' The two kinds differ only in the button that starts the replace, which the caller passes
        ' in; the answerer says Yes to the replace question.
        Start()
        Dim shown As String = Nothing
        WithEntry(Of TEntry)(
            Sub(f)
                GoToRow(f, "003")
                DirectCast(Member(f, "SelectButton"), Button).PerformClick()
            End Sub,
            OnForm(Of TDetail)(Sub(d)
                                   replace(d).PerformClick()
                                   ' Read right after the replace: the new ref 007, the old
                                   ' catalog ID as ReplacedFrom, NewRecord Y and an empty iTag.
                                   shown = String.Join("|", DirectCast(Member(d, "fixtureRef"), TextBox).Text, DirectCast(Member(d, "ReplacedFrom"), TextBox).Text, DirectCast(Member(d, "NewRecord"), TextBox).Text, DirectCast(Member(d, "iTag"), TextBox).Text)
                                   Pick(DirectCast(Member(d, "FixtureType"), ComboBox), "Kitchen Sink")
                                   Pick(DirectCast(Member(d, "FixtureNumber"), ComboBox), "2")
                                   DirectCast(Member(d, "SaveCloseButton"), Button).PerformClick()
                               End Sub, Answer("Do you want to replace this outlet?", "Yes")))
        Assert.Equal("M015007|M01501KT000112.1K-003|Y|", shown)
        ' Kitchen Sink number 2 gives the new outlet .2K-007, and the old fixture is marked as not
        ' existing and replaced by it.
        Assert.Equal({"M01501KT000112.2K-007|M01501KT000112.1K-003|Y"}, Query("SELECT CatalogID || '|' || ReplacedFrom || '|' || NewRecord FROM FixtureList WHERE FixtureRef = 'M015007'"))
        Assert.Equal({"Y|M01501KT000112.2K-007"}, Query("SELECT DoesNotExist || '|' || ReplacedBy FROM FixtureList WHERE FixtureRef = 'M015003'"))
        Assert.Contains("SQL,Update fixtureList SET ReplacedBy = 'M01501KT000112.2K-007' WHERE FixtureRef = 'M015003';", QueuedLines())
    End Sub

    <Fact>
    Public Sub CohortReplaceMakesANewOutletAndTheOldOneDoesNotExist()
        ReplaceMakesANewOutletAndTheOldOneDNE(Of CohortSurveyEntry, CohortSurveyDetail)(Function(d) d.SaveCloseButton)
        Assert.Contains(QueuedLines(), Function(l) l.Contains("VALUES('M015003', 'M01501KT000112.1K-003', 'Yes', 'Yes', 'No', 'Does Not Exist', 'REPLACED'"))
    End Sub

    <Fact>
    Public Sub WalkThroughReplaceMakesANewOutletAndTheOldOneDoesNotExist()
        ReplaceMakesANewOutletAndTheOldOneDNE(Of WalkThroughSurveyEntry, WalkThroughSurveyDetail)(Function(d) d.ReplaceButton)
    End Sub


    <Fact>
    Public Sub CohortSamplesOpensTheSampleDetailOfThisFixtureButNotWhileUnsaved()
        Start()
        Dim got As New List(Of String)
        WithEntry(Of CohortSurveyEntry)(
            Sub(f)
                GoToRow(f, "002")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of CohortSurveyDetail)(Sub(d)
                                              ' The sample detail opens modally and goes to the
                                              ' rest answerer, which records it and closes it.
                                              d.SamplesButton.PerformClick()
                                              Pick(d.FixtureNumber, "2")
                                              ' Once a field has changed, Samples is expected to
                                              ' be disabled until a save.
                                              got.Add("after edit " & d.SamplesButton.Enabled)
                                              d.LogOffButton.PerformClick()
                                          End Sub,
                                          Function(text, f)
                                              If TypeOf f Is CohortSampleDetail Then
                                                  got.Add(DirectCast(f, CohortSampleDetail).fixtureRef.Text & " " & DirectCast(f, CohortSampleDetail).iTag.Text)
                                                  f.Close()
                                                  Return True
                                              End If
                                              Return False
                                          End Function))
        Assert.Equal({"M015002 M01501CF000110.1B-002", "after edit False"}, got)
    End Sub


    <Fact>
    Public Sub WalkThroughCancelWithUnsavedChangesAsksFirst()
        Start()
        Dim states As New List(Of String)
        ' Only the first exit question is answered No; the second gets RunUi's default first
        ' button.
        Dim no As Boolean = True
        WithEntry(Of WalkThroughSurveyEntry)(
            Sub(f)
                GoToRow(f, "001")
                f.SelectButton.PerformClick()
            End Sub,
            OnForm(Of WalkThroughSurveyDetail)(Sub(d)
                                                   Pick(d.Floor, "02")
                                                   ' The button reads Cancel once there is an unsaved
                                                   ' change, and answering No keeps the detail open.
                                                   d.LogOffButton.PerformClick()
                                                   states.Add(d.LogOffButton.Text & " " & d.Visible)
                                                   ' The second press asks again, the first button is
                                                   ' taken, and the detail closes with floor 01 left
                                                   ' unsaved.
                                                   d.LogOffButton.PerformClick()
                                               End Sub,
                                               Function(text, f)
                                                   If no AndAlso text = "Exit without Saving - Are You Sure?" Then
                                                       no = False
                                                       Click(f, "No")
                                                       Return True
                                                   End If
                                                   Return False
                                               End Function))
        Assert.Equal({"Cancel True"}, states)
        Assert.Equal({"Exit without Saving - Are You Sure?", "Exit without Saving - Are You Sure?"}, Messages)
        Assert.Equal({"01"}, Query("SELECT Floor FROM FixtureList WHERE FixtureRef = 'M015001'"))
    End Sub
End Class
