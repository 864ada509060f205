' Builds a paged sample collection form for one building and writes it as HTML pages of seven
' fixture rows each, plus one CSV that lists every fixture row placed on a page. All data comes
' from a local SQL Server Compact database. SurveyExecute first runs three small queries: one for
' the page total, one for the walkthrough date, and one for the signed-in user's consultant
' details. It then opens a single reader over the joined fixture and sample rows, and each page
' asks ReadFixtureRow for up to seven rows in turn. Seven sets of slot variables are filled and
' the page and its CSV lines are written before the next page starts. At the end a background
' image is copied beside the pages and a message box is shown.
Imports System.Data.SqlServerCe
Imports System.IO

Partial Friend Class reports


    ''' <summary>
    ''' BUILDINGNAME, GEO_DIST, ADDRESS, State_Code, Boro and Zip are printed on every page header
    ''' exactly as passed. CurrentBLDG, trimmed of surrounding spaces, is the key for the building
    ''' queries and is also part of every file name. UserName selects the Users row that supplies
    ''' the consultant block. SampleSequenceType chooses between raw and zero-padded sequence
    ''' numbers, and fname names the image placed in the chain of custody block. Nothing is
    ''' returned; the results are the files written and the message boxes shown.
    ''' </summary>
    Public Sub SurveyExecute(ByVal fname As String, _
                            ByVal CurrentBLDG As String, _
                            ByVal UserName As String, _
                            ByVal BUILDINGNAME As String, _
                            ByVal GEO_DIST As String, _
                            ByVal ADDRESS As String, _
                            ByVal State_Code As String, _
                            ByVal Boro As String, _
                            ByVal Zip As String, _
                            ByVal SampleSequenceType As String, _
                            ByVal CallerModule As String)


        ' MyString holds the SQL text of whichever query is being prepared and is overwritten
        ' before each one, so each command has to be built from it right after it is assigned.
        Dim MyString As String
        ' The page counters are kept as text. Arithmetic on them goes through Val, and the result
        ' is assigned back as a string. The same text then appears in the file names and in the
        ' "Page x of y" label.
        Dim pageNum As String, CatalogID As String, numOFPages As String, OldCatalogID As String
        ' Slot variables come in families, one family per field. The unsuffixed name holds the
        ' first of the seven rows on a page, and suffixes 1 to 6 hold rows two to seven. The slot
        ' blocks below fill them in that order and the write-out blocks read them in the same
        ' order, so a new field has to be handled in every slot.
        Dim CatalogID1 As String, CatalogID2 As String, CatalogID3 As String, CatalogID4 As String, CatalogID5 As String, CatalogID6 As String, CatalogID7 As String
        Dim OldCatalogID1 As String, OldCatalogID2 As String, OldCatalogID3 As String, OldCatalogID4 As String, OldCatalogID5 As String, OldCatalogID6 As String, OldCatalogID7 As String

        ' These families carry the fixture-side flags, reasons, notes and times. They go to the
        ' CSV only and never appear on the HTML page, and their commas have already been turned
        ' into hyphens when they are read.
        Dim DecomFixture As String, DecomFixture1 As String, DecomFixture2 As String, DecomFixture3 As String, DecomFixture4 As String, DecomFixture5 As String, DecomFixture6 As String, DecomFixture7 As String
        Dim DNEFixture As String, DNEFixture1 As String, DNEFixture2 As String, DNEFixture3 As String, DNEFixture4 As String, DNEFixture5 As String, DNEFixture6 As String, DNEFixture7 As String
        Dim OOOFixture As String, OOOFixture1 As String, OOOFixture2 As String, OOOFixture3 As String, OOOFixture4 As String, OOOFixture5 As String, OOOFixture6 As String, OOOFixture7 As String
        Dim NewFixture As String, NewFixture1 As String, NewFixture2 As String, NewFixture3 As String, NewFixture4 As String, NewFixture5 As String, NewFixture6 As String, NewFixture7 As String
        Dim InaccessFixture As String, InaccessFixture1 As String, InaccessFixture2 As String, InaccessFixture3 As String, InaccessFixture4 As String, InaccessFixture5 As String, InaccessFixture6 As String, InaccessFixture7 As String
        Dim OOOReasons As String, OOOReasons1 As String, OOOReasons2 As String, OOOReasons3 As String, OOOReasons4 As String, OOOReasons5 As String, OOOReasons6 As String, OOOReasons7 As String
        Dim InaccessReasons As String, InaccessReasons1 As String, InaccessReasons2 As String, InaccessReasons3 As String, InaccessReasons4 As String, InaccessReasons5 As String, InaccessReasons6 As String, InaccessReasons7 As String
        Dim Issues As String, Issues1 As String, Issues2 As String, Issues3 As String, Issues4 As String, Issues5 As String, Issues6 As String, Issues7 As String
        Dim ByEnteredBy As String, ByEnteredBy1 As String, ByEnteredBy2 As String, ByEnteredBy3 As String, ByEnteredBy4 As String, ByEnteredBy5 As String, ByEnteredBy6 As String, ByEnteredBy7 As String
        Dim EnteredDTGFx As String, EnteredDTGFx1 As String, EnteredDTGFx2 As String, EnteredDTGFx3 As String, EnteredDTGFx4 As String, EnteredDTGFx5 As String, EnteredDTGFx6 As String, EnteredDTGFx7 As String
        Dim WalkThrough As String, WalkThrough1 As String, WalkThrough2 As String, WalkThrough3 As String, WalkThrough4 As String, WalkThrough5 As String, WalkThrough6 As String, WalkThrough7 As String
        Dim WalkthroughDTG As String, WalkthroughDTG1 As String, WalkthroughDTG2 As String, WalkthroughDTG3 As String, WalkthroughDTG4 As String, WalkthroughDTG5 As String, WalkthroughDTG6 As String, WalkthroughDTG7 As String
        Dim PreFlushScan As String, PreFlushScan1 As String, PreFlushScan2 As String, PreFlushScan3 As String, PreFlushScan4 As String, PreFlushScan5 As String, PreFlushScan6 As String, PreFlushScan7 As String
        Dim PreFlushStartDTG As String, PreFlushStartDTG1 As String, PreFlushStartDTG2 As String, PreFlushStartDTG3 As String, PreFlushStartDTG4 As String, PreFlushStartDTG5 As String, PreFlushStartDTG6 As String, PreFlushStartDTG7 As String
        Dim PreFlushEndDTG As String, PreFlushEndDTG1 As String, PreFlushEndDTG2 As String, PreFlushEndDTG3 As String, PreFlushEndDTG4 As String, PreFlushEndDTG5 As String, PreFlushEndDTG6 As String, PreFlushEndDTG7 As String
        ' COSampleType goes only to the last CSV column. Unlike the fixture flags above it, it is
        ' read and written without comma replacement.
        Dim COSampleType As String, COSampleType1 As String, COSampleType2 As String, COSampleType3 As String, COSampleType4 As String, COSampleType5 As String, COSampleType6 As String, COSampleType7 As String
        Dim COAssetTag As String, COAssetTag1 As String, COAssetTag2 As String, COAssetTag3 As String, COAssetTag4 As String, COAssetTag5 As String, COAssetTag6 As String, COAssetTag7 As String
        Dim COFloor As String, COFloor1 As String, COFloor2 As String, COFloor3 As String, COFloor4 As String, COFloor5 As String, COFloor6 As String, COFloor7 As String
        Dim COFunctionSpace As String, COFunctionSpace1 As String, COFunctionSpace2 As String, COFunctionSpace3 As String, COFunctionSpace4 As String, COFunctionSpace5 As String, COFunctionSpace6 As String, COFunctionSpace7 As String
        Dim COClosetRoom As String, COClosetRoom1 As String, COClosetRoom2 As String, COClosetRoom3 As String, COClosetRoom4 As String, COClosetRoom5 As String, COClosetRoom6 As String, COClosetRoom7 As String
        Dim COFixtureType As String, COFixtureType1 As String, COFixtureType2 As String, COFixtureType3 As String, COFixtureType4 As String, COFixtureType5 As String, COFixtureType6 As String, COFixtureType7 As String
        ' SampleSequNo holds the display form of the sequence number chosen by SampleSequenceType.
        ' It is "000" for a row whose sequence is NULL and an empty string for a slot with no row,
        ' so a printed page tells an unsampled fixture apart from an empty line.
        Dim SampleSequNo As String, SampleSequNo1 As String, SampleSequNo2 As String, SampleSequNo3 As String, SampleSequNo4 As String, SampleSequNo5 As String, SampleSequNo6 As String, SampleSequNo7 As String
        Dim WELDALIASampleID As String, WELDALIASampleID1 As String, WELDALIASampleID2 As String, WELDALIASampleID3 As String, WELDALIASampleID4 As String, WELDALIASampleID5 As String, WELDALIASampleID6 As String, WELDALIASampleID7 As String
        ' TimeOfCollection holds the short time form of the sample row's EnteredDTG. It is an
        ' empty string when that value is NULL or cannot be converted.
        Dim TimeOfCollection As String, TimeOfCollection1 As String, TimeOfCollection2 As String, TimeOfCollection3 As String, TimeOfCollection4 As String, TimeOfCollection5 As String, TimeOfCollection6 As String, TimeOfCollection7 As String

        ' tName and tAddress receive fixed client values below and are printed in the client block
        ' of every page, whatever the building.
        Dim tName As String
        Dim tAddress As String

        ' ClName takes the BUILDINGNAME argument and is printed under "BLDG No. /Name". ClRep is
        ' fixed text printed beside "Client Rep:".
        Dim ClName As String
        Dim ClRep As String

        ' These start empty and are filled only when the Users lookup finds a row. Otherwise the
        ' consultant name, address, project manager, inspector and both email lines print blank.
        Dim ConsultantAddress As String
        Dim ConsultantName As String
        Dim PM As String
        Dim UserN As String
        Dim em1 As String
        Dim em2 As String

        ' BLDGName ends up holding the trimmed building ID rather than a name. It is bound to the
        ' main query and printed under "BLDG ID". The other BLDG fields are the caller's arguments
        ' copied unchanged.
        Dim BLDGName As String
        Dim BLDGGeoDist As String
        Dim BLDGAddress As String
        Dim BLDGState As String
        Dim BLDGBoro As String
        Dim BLDGZip As String
        ' CurrentWalkThrough stays empty unless the walkthrough query returns a value CDate can
        ' convert. It is printed beside "DATE OF SAMPLING" on every page.
        Dim CurrentWalkThrough As String


        'Get Current Date and Time for Naming of Queued files
        'YYYYMMDDHHMMSS

        Dim ReportNow As Date = Now
        ' Every part except the four-digit year is padded to two digits by prefixing "0" and
        ' keeping the right two characters. A month of 3 gives "03", 12 stays "12", and a time of
        ' 9:05:03 adds "090503", so the stamp is always 14 digits. It is taken once, so the CSV
        ' and every page of one run share it. Two runs in the same second would share file names,
        ' and because the writers append, both runs would add to the same files.
        Dim CurrentDTG As String = Year(ReportNow) & Strings.Right("0" & Month(ReportNow), 2) & Strings.Right("0" & DateAndTime.Day(ReportNow), 2) & Strings.Right("0" & Hour(ReportNow), 2) & Strings.Right("0" & Minute(ReportNow), 2) & Strings.Right("0" & Second(ReportNow), 2)

        ' Both counters start at "1", so a failed or empty count query still leads to a single
        ' page labelled "Page 1 of 1".
        pageNum = "1"
        numOFPages = "1"

        ' The walkthrough date starts blank so a page can still be printed when no fixture of the
        ' building has one.
        CurrentWalkThrough = ""

        'Get number of pages for the building
        Try
            ' Each query opens its own SQLCEDatabase in a Using block, so it is disposed when its
            ' block ends. A failure in one block shows a message and leaves the later blocks to
            ' run with their defaults.
            Using Db As New SQLCEDatabase()
                ' The count runs over the same join as the report query below, so a fixture with
                ' several sample rows counts once per row. COUNT of a column skips NULLs and the
                ' WHERE clause skips empty ones, matching the rows the slot reading passes over.
                MyString = "Select count(FixtureList.CatalogID) as countSamples From SampleInventoryFromField RIGHT OUTER JOIN FixtureList ON SampleInventoryFromField.FixtureRef = FixtureList.FixtureRef WHERE FixtureList.BuildingID = @BuildingID AND FixtureList.CatalogID <> '';"
                ' The SQL text holds a named parameter and AddWithValue binds the building ID to
                ' it, so the ID is passed as a value and not spliced into the SQL.
                Dim someCmd As System.Data.SqlServerCe.SqlCeCommand = Db.GetSqlCommand(MyString)
                ' LTrim and RTrim strip surrounding spaces only, so " B12 " and "B12" select the
                ' same fixtures. The same trimmed value is bound in every building query and used
                ' in the file names.
                someCmd.Parameters.AddWithValue("@BuildingID", LTrim(RTrim(CurrentBLDG)))
                Dim someReader As System.Data.SqlServerCe.SqlCeDataReader = Db.ExecuteReader(someCmd)
                If someReader.Read Then
                    ' Val converts the count. With 0 to 7 rows the loop below does not run, and
                    ' the count stays at one page.
                    Dim icounter As Integer = Val((someReader("countSamples")))
                    ' Adds one page for every seven rows beyond the first seven, which is a
                    ' ceiling division by 7. With 15 rows the counter goes 15 → 8 → 1, two
                    ' passes, so 3 pages. With 14 it goes 14 → 7, one pass, so 2 pages. With 7 or
                    ' fewer it stays at 1.
                    Do While (icounter > 7)
                        ' Val turns the page text into a number, and the sum is stored back as
                        ' text. After two passes numOFPages holds "3".
                        numOFPages = Val(numOFPages) + 1
                        icounter = icounter - 7
                    Loop
                End If
            End Using
        Catch ex As Exception
            ' The message carries only the exception text. numOFPages keeps the value it had
            ' reached, which is "1" when the failure comes before the count is read, and the
            ' report goes on.
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message)
        End Try


        ' The walkthrough date is fetched in its own guarded block, so a failure shows a message
        ' and leaves the page header's date blank without stopping the report.
        Try
            Using Db As New SQLCEDatabase()
                ' This query matches fixtures by the first four characters of FixtureRef, not by
                ' BuildingID, and keeps only rows that have a walkthrough date. With no ORDER BY,
                ' the query does not fix which matching row comes back first, and only that first
                ' row is used.
                MyString = "Select WalkThroughDTG From FixtureList WHERE substring(FixtureRef,1,4) = @BuildingID AND WalkThroughDTG IS NOT NULL;"
                Dim someCmd As System.Data.SqlServerCe.SqlCeCommand = Db.GetSqlCommand(MyString)
                someCmd.Parameters.AddWithValue("@BuildingID", LTrim(RTrim(CurrentBLDG)))
                Dim someReader As System.Data.SqlServerCe.SqlCeDataReader = Db.ExecuteReader(someCmd)

                ' A single Read is made, so any further matching rows are ignored.
                If someReader.Read Then
                    Try
                        ' CDate converts the stored value and ToShortDateString formats it by the
                        ' device's current culture settings. Any value CDate cannot convert goes
                        ' to the Catch below and leaves the date blank instead of ending the
                        ' report.
                        CurrentWalkThrough = CDate((someReader("WalkThroughDTG"))).ToShortDateString
                    Catch ex As Exception
                        CurrentWalkThrough = ""
                    End Try
                End If
            End Using
        Catch ex As Exception
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message)
        End Try


        ' Client name and address are fixed text. They do not depend on the building, the user or
        ' the database.
        tName = "METRO SCHOOL BOARD"
        tAddress = "100 Sample Street, Springfield, ST 00000"

        ClRep = "Mr. John Sample"
        ' The consultant fields start empty, so a missing or failed Users lookup still produces
        ' pages, with blank consultant values.
        ConsultantName = ""
        ConsultantAddress = ""
        PM = ""
        UserN = ""
        em1 = ""
        em2 = ""


        'Get User Info for consultant info
        Try
            Using Db As New SQLCEDatabase()
                ' Only the first row matching the user ID is read. From it the company, address,
                ' project manager, user name and both email addresses are copied. The user name
                ' appears as Inspector and the two addresses appear in the laboratory
                ' instructions.
                MyString = "SELECT userID, Password, Supervisor, UserName, ConsultantCompany, ConsultantAddress, ProjectManager, email1, email2 FROM Users WHERE userID = @userID"
                Dim srCmd As System.Data.SqlServerCe.SqlCeCommand = Db.GetSqlCommand(MyString)
                ' This If is the two-argument coalescing form, so a Nothing UserName becomes an
                ' empty string before it is bound to the parameter.
                srCmd.Parameters.AddWithValue("@userID", If(UserName, ""))
                Dim srReader As System.Data.SqlServerCe.SqlCeDataReader = Db.ExecuteReader(srCmd)

                If srReader.Read Then
                    ' Each column is tested with IsDBNull first because a DBNull cannot be
                    ' assigned to a String. A non-null value is converted to text by the implicit
                    ' assignment.
                    ConsultantName = If((IsDBNull(srReader("ConsultantCompany"))), "", srReader("ConsultantCompany"))
                    ConsultantAddress = If((IsDBNull(srReader("ConsultantAddress"))), "", srReader("ConsultantAddress"))
                    PM = If((IsDBNull(srReader("ProjectManager"))), "", srReader("ProjectManager"))
                    UserN = If((IsDBNull(srReader("UserName"))), "", srReader("UserName"))
                    em1 = If((IsDBNull(srReader("email1"))), "", srReader("email1"))
                    em2 = If((IsDBNull(srReader("email2"))), "", srReader("email2"))
                End If
            End Using
        Catch ex As Exception
            ' Same message format as the other setup blocks. The report continues with the empty
            ' consultant defaults set above.
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message)
        End Try

        BLDGName = LTrim(RTrim(CurrentBLDG))
        ' The name, geo district, address, state, borough and zip are copied unchanged from the
        ' arguments and printed in the project information line of each page.
        ClName = BUILDINGNAME
        BLDGGeoDist = GEO_DIST
        BLDGAddress = ADDRESS
        BLDGState = State_Code
        BLDGBoro = Boro
        BLDGZip = Zip

        'Fields we need from sample inv table
        '--------------------------------------------------------------------
        'SampleSequenceNumber
        'AssetTag
        'FloorNo
        'SpaceNumber
        'ClosetRoom
        'FixtureType

        'Fields we need from fixture table
        ' Join sampleinventoryFromField.FixtureRef with fixturelist.fixtureref
        '--------------------------------------------------------------------
        'OldCatalogID
        'Decommissioned
        'DoesNotExist
        'OutOfOrder
        'NewRecord
        'Inaccessible
        'OOOReason
        'InaccessibleReason
        'issue
        'EnteredBy
        'EnteredDTG

        Dim CurrentSurveyNo As String = [Global].Settings.GetString("CurrentSurvey")

        'Find Work Order Number.
        Dim WorkOrderNo = [Global].Settings.GetString("WorkOrderNo")

        ' The RIGHT OUTER JOIN keeps every fixture of the building, even one with no sample row.
        ' For such a fixture the sample-side columns, such as SampleSequenceNumber, WELDALIASampleID
        ' and EnteredDTG, come back NULL. The ORDER BY decides which fixtures share a page and the
        ' order of the CSV rows. SQL Server Compact sorts NULL before any value in ascending
        ' order, so fixtures without a sample row come first.
        MyString = "Select CatalogID, AssetTag, Floor, functionSpace, ClosetRoom, FixtureType, SampleSequenceNumber, WELDALIASampleID, SampleInventoryFromField.EnteredDTG, " &
        "OldCatalogID, Decommissioned, DoesNotExist, OutOfOrder, NewRecord, Inaccessible, OOOReason, InaccessibleReason, issue, FixtureList.EnteredBy, EnteredDTGFixtureList, WalkThrough, WalkthroughDTG, " &
        " PreFlushScan, PreFlushStartDTG, PreFlushEndDTG, SampleType From SampleInventoryFromField RIGHT  OUTER JOIN FixtureList ON SampleInventoryFromField.FixtureRef = FixtureList.FixtureRef WHERE BuildingID = @BuildingID ORDER BY SampleSequenceNumber, SampleInventoryFromField.FixtureRef;"

        ' An exception anywhere in this block ends the run with its message, before the image
        ' copy and the queued message.
        Try
            ' The single reader opened here is shared by every page. ReadFixtureRow advances it
            ' one row at a time, so slot 1 of page 2 continues from the row after the one slot 7
            ' of page 1 took. Re-running the query inside the loop would start the fixture list
            ' again.
            Using Db As New SQLCEDatabase()
                Dim qCmd As System.Data.SqlServerCe.SqlCeCommand = Db.GetSqlCommand(MyString)
                ' This is the same trimmed ID the page count used, and that count covers the
                ' same joined rows, one per sample row of a fixture.
                qCmd.Parameters.AddWithValue("@BuildingID", BLDGName)
                ' The reader follows the ORDER BY of the main query, so rows reach the slots and
                ' the CSV in sequence-number order.
                Dim qReader As System.Data.SqlServerCe.SqlCeDataReader = Db.ExecuteReader(qCmd)
                ' hfile is rebuilt at the top of every page with that page's number.
                Dim hfile As String

                ' The CSV name is "VER_", the trimmed building ID and the 14-digit stamp run
                ' together with no separator. It sits in the same documents folder as the pages,
                ' and one CSV serves all pages of the run.
                Dim CSVFileName As String = "\my documents\VER_" & LTrim(RTrim(CurrentBLDG)) & CurrentDTG & ".CSV"
                ' The True argument opens the file in append mode. If a file with this name
                ' already exists, a second header and its rows are added after the old content.
                Dim OutFile = New StreamWriter(CSVFileName, True)

                ' The header has 26 columns. Every row written below lists its 26 values in this
                ' order, with WELDALIASampleID under SampleNumber. Adding a field means changing this
                ' header and all seven row builders together.
                OutFile.WriteLine("CatalogID,Tag,Floor,FunctionalSpace,ClosestRoom,Type,SampleSequenceNumber,SampleNumber,TimeOfCollection,OldCatalogID,Decommissioned,DoesNotExist,OutOfOrder,NewRecord,Inaccessible,OOOReason,InaccessibleReason,issue,EnteredBy,EnteredDTGFixtureList,WalkThrough,WalkthroughDTG,PreFlushScan,PreFlushStartDTG,PreFlushEndDTG,SampleType")

                'loop thru pages
                Do
                    ' Page numbers in the name are padded to two digits with the same
                    ' right-two-characters step: page 3 of 12 gives "_page_03_of_12_". A number of
                    ' 100 or more keeps only its last two digits, so 105 appears as "05".
                    hfile = "\my documents\VER_" & LTrim(RTrim(CurrentBLDG)) & "_page_" & Strings.Right("0" & pageNum, 2) & "_of_" & Strings.Right("0" & numOFPages, 2) & "_" & CurrentDTG & ".html"


                    ' A new writer is opened for every page, also in append mode, and is closed
                    ' only after the whole page has been written.
                    Dim htmlFile As StreamWriter = New StreamWriter(hfile, True)

                    ' Every slot block has this shape. When ReadFixtureRow finds a row with a
                    ' catalog ID, the slot's variables are read from that row. When it reports
                    ' none left, every variable of the slot is set to an empty string, and since
                    ' the reader has reached its end, the later slots of the page are blanked as
                    ' well.
                    If ReadFixtureRow(qReader) Then

                        ' Fixture-side text has every comma turned into a hyphen as it is read, so
                        ' these values can go straight into the comma-separated row without
                        ' shifting its 26 columns. Replace receives the column value as an Object
                        ' and converts it to text first, so a non-text column is formatted by the
                        ' default string conversion.
                        OldCatalogID = If((IsDBNull(qReader("OldCatalogID"))), "", Replace(qReader("OldCatalogID"), ",", "-"))
                        DecomFixture = If((IsDBNull(qReader("Decommissioned"))), "", Replace(qReader("Decommissioned"), ",", "-"))
                        DNEFixture = If((IsDBNull(qReader("DoesNotExist"))), "", Replace(qReader("DoesNotExist"), ",", "-"))
                        OOOFixture = If((IsDBNull(qReader("OutOfOrder"))), "", Replace(qReader("OutOfOrder"), ",", "-"))
                        NewFixture = If((IsDBNull(qReader("NewRecord"))), "", Replace(qReader("NewRecord"), ",", "-"))
                        InaccessFixture = If((IsDBNull(qReader("Inaccessible"))), "", Replace(qReader("Inaccessible"), ",", "-"))
                        OOOReasons = If((IsDBNull(qReader("OOOReason"))), "", Replace(qReader("OOOReason"), ",", "-"))
                        InaccessReasons = If((IsDBNull(qReader("InaccessibleReason"))), "", Replace(qReader("InaccessibleReason"), ",", "-"))
                        ' The issue text also loses its line breaks so that one record stays on
                        ' one CSV line. Commas become hyphens, each carriage return becomes a
                        ' space and each line feed is removed. "a,b" followed by CR, LF and "c"
                        ' ends as "a-b c".
                        Issues = If((IsDBNull(qReader("issue"))), "", Replace(Replace(Replace(qReader("issue"), ",", "-"), vbCr, " "), vbLf, ""))
                        ' The query selects FixtureList.EnteredBy, and the reader returns it under
                        ' the plain column name EnteredBy used here.
                        ByEnteredBy = If((IsDBNull(qReader("EnteredBy"))), "", Replace(qReader("EnteredBy"), ",", "-"))
                        ' EnteredDTGFixtureList is the fixture-side entry time and goes to the CSV
                        ' only. The page's time of collection comes from the sample-side
                        ' EnteredDTG instead.
                        EnteredDTGFx = If((IsDBNull(qReader("EnteredDTGFixtureList"))), "", Replace(qReader("EnteredDTGFixtureList"), ",", "-"))

                        WalkThrough = If((IsDBNull(qReader("WalkThrough"))), "", Replace(qReader("WalkThrough"), ",", "-"))
                        ' This per-row walkthrough value is written to the CSV. The date in the
                        ' page header comes from the separate walkthrough query made earlier.
                        WalkthroughDTG = If((IsDBNull(qReader("WalkthroughDTG"))), "", Replace(qReader("WalkthroughDTG"), ",", "-"))
                        PreFlushScan = If((IsDBNull(qReader("PreFlushScan"))), "", Replace(qReader("PreFlushScan"), ",", "-"))
                        PreFlushStartDTG = If((IsDBNull(qReader("PreFlushStartDTG"))), "", Replace(qReader("PreFlushStartDTG"), ",", "-"))
                        PreFlushEndDTG = If((IsDBNull(qReader("PreFlushEndDTG"))), "", Replace(qReader("PreFlushEndDTG"), ",", "-"))

                        ' ReadFixtureRow has already made sure CatalogID is neither NULL nor
                        ' empty, so this slot always gets a non-empty catalog ID. It is kept
                        ' without comma replacement on the page and in the CSV.
                        CatalogID = If((IsDBNull(qReader("CatalogID"))), "", qReader("CatalogID"))
                        COSampleType = If((IsDBNull(qReader("SampleType"))), "", qReader("SampleType"))

                        ' These sample-description fields keep their commas here because the page
                        ' shows them as stored. The CSV builders replace commas in all of them
                        ' except the floor.
                        COAssetTag = If((IsDBNull(qReader("AssetTag"))), "", qReader("AssetTag"))
                        COFloor = If((IsDBNull(qReader("Floor"))), "", qReader("Floor"))
                        COFunctionSpace = If((IsDBNull(qReader("functionSpace"))), "", qReader("functionSpace"))
                        COClosetRoom = If((IsDBNull(qReader("ClosetRoom"))), "", qReader("ClosetRoom"))
                        COFixtureType = If((IsDBNull(qReader("FixtureType"))), "", qReader("FixtureType"))

                        ' A NULL sequence, as for a fixture with no sample row, skips all
                        ' formatting and gives "000".
                        If Not IsDBNull(qReader("SampleSequenceNumber")) Then
                            ' Only the exact text "Sequential SampleIDs" turns padding on. Any
                            ' other mode, including an empty or Nothing argument, copies the
                            ' stored value unchanged.
                            If (SampleSequenceType <> "Sequential SampleIDs") Then
                                SampleSequNo = qReader("SampleSequenceNumber")
                            Else
                                ' In sequential mode a value under 100 is padded to two digits and
                                ' anything larger is cut to its last three. 7 becomes "007" and
                                ' then "07", 42 stays "42", 123 stays "123", and 1234 becomes
                                ' "234". Val reads leading digits only, so "12A" is compared as
                                ' 12.
                                If Val(If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber"))) < 100 Then
                                    SampleSequNo = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 2)
                                Else
                                    SampleSequNo = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 3)

                                End If
                            End If
                        Else
                            SampleSequNo = "000"
                        End If

                        ' WELDALIASampleID is shown under the sequence number in the Container/Sample
                        ' column and written to the CSV SampleNumber column.
                        WELDALIASampleID = If((IsDBNull(qReader("WELDALIASampleID"))), "", qReader("WELDALIASampleID"))

                        Try
                            ' EnteredDTG is a sample-side column, so a fixture with no sample row
                            ' yields DBNull here. CDate then throws, and the Catch leaves the time
                            ' blank instead of ending the report. A valid value is shown in the
                            ' device's short time format.
                            TimeOfCollection = CDate((qReader("EnteredDTG"))).ToShortTimeString
                        Catch ex As Exception
                            TimeOfCollection = ""
                        End Try
                    Else
                        ' Blanking is needed because the slot variables live for the whole method.
                        ' Without it, a page whose rows ran out would repeat the previous page's
                        ' values in its empty slots, on the page and, through the non-blank
                        ' catalog ID test, in the CSV.
                        CatalogID = ""
                        COSampleType = ""
                        COAssetTag = ""
                        COFloor = ""
                        COFunctionSpace = ""
                        COClosetRoom = ""
                        COFixtureType = ""
                        SampleSequNo = ""
                        WELDALIASampleID = ""
                        TimeOfCollection = ""
                        OldCatalogID = ""
                        DecomFixture = ""
                        DNEFixture = ""
                        OOOFixture = ""
                        NewFixture = ""
                        InaccessFixture = ""
                        OOOReasons = ""
                        InaccessReasons = ""
                        Issues = ""
                        ByEnteredBy = ""
                        EnteredDTGFx = ""
                        WalkThrough = ""
                        WalkthroughDTG = ""
                        PreFlushScan = ""

                        PreFlushStartDTG = ""
                        PreFlushEndDTG = ""
                    End If
                    'Fixture 2
                    If ReadFixtureRow(qReader) Then

                        ' Slot 2 uses suffix 1 and is filled exactly like slot 1. Its values are
                        ' drawn between tops 195 and 223 on the page, and its CSV line comes
                        ' second for the page.
                        OldCatalogID1 = If((IsDBNull(qReader("OldCatalogID"))), "", Replace(qReader("OldCatalogID"), ",", "-"))
                        DecomFixture1 = If((IsDBNull(qReader("Decommissioned"))), "", Replace(qReader("Decommissioned"), ",", "-"))
                        DNEFixture1 = If((IsDBNull(qReader("DoesNotExist"))), "", Replace(qReader("DoesNotExist"), ",", "-"))
                        OOOFixture1 = If((IsDBNull(qReader("OutOfOrder"))), "", Replace(qReader("OutOfOrder"), ",", "-"))
                        NewFixture1 = If((IsDBNull(qReader("NewRecord"))), "", Replace(qReader("NewRecord"), ",", "-"))
                        InaccessFixture1 = If((IsDBNull(qReader("Inaccessible"))), "", Replace(qReader("Inaccessible"), ",", "-"))
                        OOOReasons1 = If((IsDBNull(qReader("OOOReason"))), "", Replace(qReader("OOOReason"), ",", "-"))
                        InaccessReasons1 = If((IsDBNull(qReader("InaccessibleReason"))), "", Replace(qReader("InaccessibleReason"), ",", "-"))
                        Issues1 = If((IsDBNull(qReader("issue"))), "", Replace(Replace(Replace(qReader("issue"), ",", "-"), vbCr, " "), vbLf, ""))
                        ByEnteredBy1 = If((IsDBNull(qReader("EnteredBy"))), "", Replace(qReader("EnteredBy"), ",", "-"))
                        EnteredDTGFx1 = If((IsDBNull(qReader("EnteredDTGFixtureList"))), "", Replace(qReader("EnteredDTGFixtureList"), ",", "-"))

                        WalkThrough1 = If((IsDBNull(qReader("WalkThrough"))), "", Replace(qReader("WalkThrough"), ",", "-"))
                        WalkthroughDTG1 = If((IsDBNull(qReader("WalkthroughDTG"))), "", Replace(qReader("WalkthroughDTG"), ",", "-"))


                        PreFlushScan1 = If((IsDBNull(qReader("PreFlushScan"))), "", Replace(qReader("PreFlushScan"), ",", "-"))
                        PreFlushStartDTG1 = If((IsDBNull(qReader("PreFlushStartDTG"))), "", Replace(qReader("PreFlushStartDTG"), ",", "-"))
                        PreFlushEndDTG1 = If((IsDBNull(qReader("PreFlushEndDTG"))), "", Replace(qReader("PreFlushEndDTG"), ",", "-"))

                        CatalogID1 = If((IsDBNull(qReader("CatalogID"))), "", qReader("CatalogID"))
                        COSampleType1 = If((IsDBNull(qReader("SampleType"))), "", qReader("SampleType"))
                        COAssetTag1 = If((IsDBNull(qReader("AssetTag"))), "", qReader("AssetTag"))
                        COFloor1 = If((IsDBNull(qReader("Floor"))), "", qReader("Floor"))
                        COFunctionSpace1 = If((IsDBNull(qReader("functionSpace"))), "", qReader("functionSpace"))
                        COClosetRoom1 = If((IsDBNull(qReader("ClosetRoom"))), "", qReader("ClosetRoom"))
                        COFixtureType1 = If((IsDBNull(qReader("FixtureType"))), "", qReader("FixtureType"))

                        If Not IsDBNull(qReader("SampleSequenceNumber")) Then
                            If (SampleSequenceType <> "Sequential SampleIDs") Then
                                SampleSequNo1 = qReader("SampleSequenceNumber")
                            Else
                                If Val(If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber"))) < 100 Then
                                    SampleSequNo1 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 2)
                                Else
                                    SampleSequNo1 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 3)

                                End If
                            End If
                        Else
                            SampleSequNo1 = "000"
                        End If
                        ' The sample ID keeps its commas here so the page shows it as stored.
                        ' Commas are replaced only when the CSV line is built.
                        WELDALIASampleID1 = If((IsDBNull(qReader("WELDALIASampleID"))), "", qReader("WELDALIASampleID"))


                        Try
                            ' Every slot converts its time in its own Try, so one bad value blanks
                            ' only that slot's time and leaves the rest of the page intact.
                            TimeOfCollection1 = CDate((qReader("EnteredDTG"))).ToShortTimeString
                        Catch ex As Exception
                            TimeOfCollection1 = ""
                        End Try

                    Else
                        ' Once any slot is blanked, every later slot on the page is blanked too,
                        ' because the reader has no rows left.
                        CatalogID1 = ""
                        COSampleType1 = ""
                        COAssetTag1 = ""
                        COFloor1 = ""
                        COFunctionSpace1 = ""
                        COClosetRoom1 = ""
                        COFixtureType1 = ""
                        SampleSequNo1 = ""
                        WELDALIASampleID1 = ""
                        TimeOfCollection1 = ""
                        OldCatalogID1 = ""

                        DecomFixture1 = ""
                        DNEFixture1 = ""
                        OOOFixture1 = ""
                        NewFixture1 = ""
                        InaccessFixture1 = ""
                        OOOReasons1 = ""
                        InaccessReasons1 = ""
                        Issues1 = ""
                        ByEnteredBy1 = ""
                        EnteredDTGFx1 = ""

                        WalkThrough1 = ""
                        WalkthroughDTG1 = ""


                        PreFlushScan1 = ""
                        PreFlushStartDTG1 = ""
                        PreFlushEndDTG1 = ""
                    End If

                    'Fixture 3
                    If ReadFixtureRow(qReader) Then

                        ' Slot 3 uses suffix 2. Its row is drawn between tops 239 and 264.5 on the
                        ' page.
                        OldCatalogID2 = If((IsDBNull(qReader("OldCatalogID"))), "", Replace(qReader("OldCatalogID"), ",", "-"))
                        DecomFixture2 = If((IsDBNull(qReader("Decommissioned"))), "", Replace(qReader("Decommissioned"), ",", "-"))
                        DNEFixture2 = If((IsDBNull(qReader("DoesNotExist"))), "", Replace(qReader("DoesNotExist"), ",", "-"))
                        OOOFixture2 = If((IsDBNull(qReader("OutOfOrder"))), "", Replace(qReader("OutOfOrder"), ",", "-"))
                        NewFixture2 = If((IsDBNull(qReader("NewRecord"))), "", Replace(qReader("NewRecord"), ",", "-"))
                        InaccessFixture2 = If((IsDBNull(qReader("Inaccessible"))), "", Replace(qReader("Inaccessible"), ",", "-"))
                        OOOReasons2 = If((IsDBNull(qReader("OOOReason"))), "", Replace(qReader("OOOReason"), ",", "-"))
                        InaccessReasons2 = If((IsDBNull(qReader("InaccessibleReason"))), "", Replace(qReader("InaccessibleReason"), ",", "-"))
                        Issues2 = If((IsDBNull(qReader("issue"))), "", Replace(Replace(Replace(qReader("issue"), ",", "-"), vbCr, " "), vbLf, ""))
                        ByEnteredBy2 = If((IsDBNull(qReader("EnteredBy"))), "", Replace(qReader("EnteredBy"), ",", "-"))
                        EnteredDTGFx2 = If((IsDBNull(qReader("EnteredDTGFixtureList"))), "", Replace(qReader("EnteredDTGFixtureList"), ",", "-"))

                        WalkThrough2 = If((IsDBNull(qReader("WalkThrough"))), "", Replace(qReader("WalkThrough"), ",", "-"))
                        WalkthroughDTG2 = If((IsDBNull(qReader("WalkthroughDTG"))), "", Replace(qReader("WalkthroughDTG"), ",", "-"))


                        PreFlushScan2 = If((IsDBNull(qReader("PreFlushScan"))), "", Replace(qReader("PreFlushScan"), ",", "-"))
                        PreFlushStartDTG2 = If((IsDBNull(qReader("PreFlushStartDTG"))), "", Replace(qReader("PreFlushStartDTG"), ",", "-"))
                        PreFlushEndDTG2 = If((IsDBNull(qReader("PreFlushEndDTG"))), "", Replace(qReader("PreFlushEndDTG"), ",", "-"))

                        CatalogID2 = If((IsDBNull(qReader("CatalogID"))), "", qReader("CatalogID"))
                        COSampleType2 = If((IsDBNull(qReader("SampleType"))), "", qReader("SampleType"))
                        COAssetTag2 = If((IsDBNull(qReader("AssetTag"))), "", qReader("AssetTag"))
                        COFloor2 = If((IsDBNull(qReader("Floor"))), "", qReader("Floor"))
                        COFunctionSpace2 = If((IsDBNull(qReader("functionSpace"))), "", qReader("functionSpace"))
                        COClosetRoom2 = If((IsDBNull(qReader("ClosetRoom"))), "", qReader("ClosetRoom"))
                        COFixtureType2 = If((IsDBNull(qReader("FixtureType"))), "", qReader("FixtureType"))

                        If Not IsDBNull(qReader("SampleSequenceNumber")) Then
                            If (SampleSequenceType <> "Sequential SampleIDs") Then
                                SampleSequNo2 = qReader("SampleSequenceNumber")
                            Else
                                If Val(If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber"))) < 100 Then
                                    SampleSequNo2 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 2)
                                Else
                                    SampleSequNo2 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 3)

                                End If
                            End If
                        Else
                            SampleSequNo2 = "000"
                        End If
                        WELDALIASampleID2 = If((IsDBNull(qReader("WELDALIASampleID"))), "", qReader("WELDALIASampleID"))

                        Try
                            TimeOfCollection2 = CDate((qReader("EnteredDTG"))).ToShortTimeString
                        Catch ex As Exception
                            TimeOfCollection2 = ""
                        End Try

                    Else
                        ' Blank slots still produce all their HTML elements, only with empty text,
                        ' so every page has the same layout whatever its row count.
                        CatalogID2 = ""
                        COSampleType2 = ""
                        COAssetTag2 = ""
                        COFloor2 = ""
                        COFunctionSpace2 = ""
                        COClosetRoom2 = ""
                        COFixtureType2 = ""

                        SampleSequNo2 = ""
                        WELDALIASampleID2 = ""
                        TimeOfCollection2 = ""

                        OldCatalogID2 = ""

                        DecomFixture2 = ""
                        DNEFixture2 = ""
                        OOOFixture2 = ""
                        NewFixture2 = ""
                        InaccessFixture2 = ""
                        OOOReasons2 = ""
                        InaccessReasons2 = ""
                        Issues2 = ""
                        ByEnteredBy2 = ""
                        EnteredDTGFx2 = ""

                        WalkThrough2 = ""
                        WalkthroughDTG2 = ""


                        PreFlushScan2 = ""
                        PreFlushStartDTG2 = ""
                        PreFlushEndDTG2 = ""
                    End If

                    'Fixture 4
                    If ReadFixtureRow(qReader) Then

                        ' Slot 4 uses suffix 3 and is drawn between tops 279.5 and 305.5, at the
                        ' middle of the sample data area.
                        OldCatalogID3 = If((IsDBNull(qReader("OldCatalogID"))), "", Replace(qReader("OldCatalogID"), ",", "-"))
                        DecomFixture3 = If((IsDBNull(qReader("Decommissioned"))), "", Replace(qReader("Decommissioned"), ",", "-"))
                        DNEFixture3 = If((IsDBNull(qReader("DoesNotExist"))), "", Replace(qReader("DoesNotExist"), ",", "-"))
                        OOOFixture3 = If((IsDBNull(qReader("OutOfOrder"))), "", Replace(qReader("OutOfOrder"), ",", "-"))
                        NewFixture3 = If((IsDBNull(qReader("NewRecord"))), "", Replace(qReader("NewRecord"), ",", "-"))
                        InaccessFixture3 = If((IsDBNull(qReader("Inaccessible"))), "", Replace(qReader("Inaccessible"), ",", "-"))
                        OOOReasons3 = If((IsDBNull(qReader("OOOReason"))), "", Replace(qReader("OOOReason"), ",", "-"))
                        InaccessReasons3 = If((IsDBNull(qReader("InaccessibleReason"))), "", Replace(qReader("InaccessibleReason"), ",", "-"))
                        Issues3 = If((IsDBNull(qReader("issue"))), "", Replace(Replace(Replace(qReader("issue"), ",", "-"), vbCr, " "), vbLf, ""))
                        ByEnteredBy3 = If((IsDBNull(qReader("EnteredBy"))), "", Replace(qReader("EnteredBy"), ",", "-"))
                        EnteredDTGFx3 = If((IsDBNull(qReader("EnteredDTGFixtureList"))), "", Replace(qReader("EnteredDTGFixtureList"), ",", "-"))

                        WalkThrough3 = If((IsDBNull(qReader("WalkThrough"))), "", Replace(qReader("WalkThrough"), ",", "-"))
                        WalkthroughDTG3 = If((IsDBNull(qReader("WalkthroughDTG"))), "", Replace(qReader("WalkthroughDTG"), ",", "-"))


                        PreFlushScan3 = If((IsDBNull(qReader("PreFlushScan"))), "", Replace(qReader("PreFlushScan"), ",", "-"))
                        PreFlushStartDTG3 = If((IsDBNull(qReader("PreFlushStartDTG"))), "", Replace(qReader("PreFlushStartDTG"), ",", "-"))
                        PreFlushEndDTG3 = If((IsDBNull(qReader("PreFlushEndDTG"))), "", Replace(qReader("PreFlushEndDTG"), ",", "-"))

                        CatalogID3 = If((IsDBNull(qReader("CatalogID"))), "", qReader("CatalogID"))
                        COSampleType3 = If((IsDBNull(qReader("SampleType"))), "", qReader("SampleType"))
                        COAssetTag3 = If((IsDBNull(qReader("AssetTag"))), "", qReader("AssetTag"))
                        COFloor3 = If((IsDBNull(qReader("Floor"))), "", qReader("Floor"))
                        COFunctionSpace3 = If((IsDBNull(qReader("functionSpace"))), "", qReader("functionSpace"))
                        COClosetRoom3 = If((IsDBNull(qReader("ClosetRoom"))), "", qReader("ClosetRoom"))
                        COFixtureType3 = If((IsDBNull(qReader("FixtureType"))), "", qReader("FixtureType"))

                        If Not IsDBNull(qReader("SampleSequenceNumber")) Then
                            If (SampleSequenceType <> "Sequential SampleIDs") Then
                                SampleSequNo3 = qReader("SampleSequenceNumber")
                            Else
                                If Val(If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber"))) < 100 Then
                                    SampleSequNo3 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 2)
                                Else
                                    SampleSequNo3 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 3)

                                End If
                            End If
                        Else
                            SampleSequNo3 = "000"
                        End If
                        WELDALIASampleID3 = If((IsDBNull(qReader("WELDALIASampleID"))), "", qReader("WELDALIASampleID"))

                        Try
                            TimeOfCollection3 = CDate((qReader("EnteredDTG"))).ToShortTimeString
                        Catch ex As Exception
                            TimeOfCollection3 = ""
                        End Try

                    Else
                        ' A blanked slot gets an empty sequence number, not "000", so it shows
                        ' nothing in the Container/Sample column.
                        CatalogID3 = ""
                        COSampleType3 = ""
                        COAssetTag3 = ""
                        COFloor3 = ""
                        COFunctionSpace3 = ""
                        COClosetRoom3 = ""
                        COFixtureType3 = ""

                        SampleSequNo3 = ""
                        WELDALIASampleID3 = ""
                        TimeOfCollection3 = ""

                        OldCatalogID3 = ""

                        DecomFixture3 = ""
                        DNEFixture3 = ""
                        OOOFixture3 = ""
                        NewFixture3 = ""
                        InaccessFixture3 = ""
                        OOOReasons3 = ""
                        InaccessReasons3 = ""
                        Issues3 = ""
                        ByEnteredBy3 = ""
                        EnteredDTGFx3 = ""

                        WalkThrough3 = ""
                        WalkthroughDTG3 = ""


                        PreFlushScan3 = ""
                        PreFlushStartDTG3 = ""
                        PreFlushEndDTG3 = ""
                    End If

                    'Fixture 5
                    If ReadFixtureRow(qReader) Then

                        ' Slot 5 uses suffix 4 and is drawn between tops 321.5 and 347.5.
                        OldCatalogID4 = If((IsDBNull(qReader("OldCatalogID"))), "", Replace(qReader("OldCatalogID"), ",", "-"))
                        DecomFixture4 = If((IsDBNull(qReader("Decommissioned"))), "", Replace(qReader("Decommissioned"), ",", "-"))
                        DNEFixture4 = If((IsDBNull(qReader("DoesNotExist"))), "", Replace(qReader("DoesNotExist"), ",", "-"))
                        OOOFixture4 = If((IsDBNull(qReader("OutOfOrder"))), "", Replace(qReader("OutOfOrder"), ",", "-"))
                        NewFixture4 = If((IsDBNull(qReader("NewRecord"))), "", Replace(qReader("NewRecord"), ",", "-"))
                        InaccessFixture4 = If((IsDBNull(qReader("Inaccessible"))), "", Replace(qReader("Inaccessible"), ",", "-"))
                        OOOReasons4 = If((IsDBNull(qReader("OOOReason"))), "", Replace(qReader("OOOReason"), ",", "-"))
                        InaccessReasons4 = If((IsDBNull(qReader("InaccessibleReason"))), "", Replace(qReader("InaccessibleReason"), ",", "-"))
                        Issues4 = If((IsDBNull(qReader("issue"))), "", Replace(Replace(Replace(qReader("issue"), ",", "-"), vbCr, " "), vbLf, ""))
                        ByEnteredBy4 = If((IsDBNull(qReader("EnteredBy"))), "", Replace(qReader("EnteredBy"), ",", "-"))
                        EnteredDTGFx4 = If((IsDBNull(qReader("EnteredDTGFixtureList"))), "", Replace(qReader("EnteredDTGFixtureList"), ",", "-"))

                        WalkThrough4 = If((IsDBNull(qReader("WalkThrough"))), "", Replace(qReader("WalkThrough"), ",", "-"))
                        WalkthroughDTG4 = If((IsDBNull(qReader("WalkthroughDTG"))), "", Replace(qReader("WalkthroughDTG"), ",", "-"))


                        PreFlushScan4 = If((IsDBNull(qReader("PreFlushScan"))), "", Replace(qReader("PreFlushScan"), ",", "-"))
                        PreFlushStartDTG4 = If((IsDBNull(qReader("PreFlushStartDTG"))), "", Replace(qReader("PreFlushStartDTG"), ",", "-"))
                        PreFlushEndDTG4 = If((IsDBNull(qReader("PreFlushEndDTG"))), "", Replace(qReader("PreFlushEndDTG"), ",", "-"))

                        CatalogID4 = If((IsDBNull(qReader("CatalogID"))), "", qReader("CatalogID"))
                        COSampleType4 = If((IsDBNull(qReader("SampleType"))), "", qReader("SampleType"))
                        COAssetTag4 = If((IsDBNull(qReader("AssetTag"))), "", qReader("AssetTag"))
                        COFloor4 = If((IsDBNull(qReader("Floor"))), "", qReader("Floor"))
                        COFunctionSpace4 = If((IsDBNull(qReader("functionSpace"))), "", qReader("functionSpace"))
                        COClosetRoom4 = If((IsDBNull(qReader("ClosetRoom"))), "", qReader("ClosetRoom"))
                        COFixtureType4 = If((IsDBNull(qReader("FixtureType"))), "", qReader("FixtureType"))

                        If Not IsDBNull(qReader("SampleSequenceNumber")) Then
                            If (SampleSequenceType <> "Sequential SampleIDs") Then
                                SampleSequNo4 = qReader("SampleSequenceNumber")
                            Else
                                If Val(If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber"))) < 100 Then
                                    SampleSequNo4 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 2)
                                Else
                                    SampleSequNo4 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 3)

                                End If
                            End If
                        Else
                            SampleSequNo4 = "000"
                        End If
                        WELDALIASampleID4 = If((IsDBNull(qReader("WELDALIASampleID"))), "", qReader("WELDALIASampleID"))

                        Try
                            TimeOfCollection4 = CDate((qReader("EnteredDTG"))).ToShortTimeString
                        Catch ex As Exception
                            TimeOfCollection4 = ""
                        End Try

                    Else
                        ' Blanking slot 5 means at most four rows were left for this page.
                        CatalogID4 = ""
                        COSampleType4 = ""
                        COAssetTag4 = ""
                        COFloor4 = ""
                        COFunctionSpace4 = ""
                        COClosetRoom4 = ""
                        COFixtureType4 = ""

                        SampleSequNo4 = ""
                        WELDALIASampleID4 = ""
                        TimeOfCollection4 = ""

                        OldCatalogID4 = ""

                        DecomFixture4 = ""
                        DNEFixture4 = ""
                        OOOFixture4 = ""
                        NewFixture4 = ""
                        InaccessFixture4 = ""
                        OOOReasons4 = ""
                        InaccessReasons4 = ""
                        Issues4 = ""
                        ByEnteredBy4 = ""
                        EnteredDTGFx4 = ""

                        WalkThrough4 = ""
                        WalkthroughDTG4 = ""


                        PreFlushScan4 = ""
                        PreFlushStartDTG4 = ""
                        PreFlushEndDTG4 = ""
                    End If

                    'Fixture 6
                    If ReadFixtureRow(qReader) Then

                        ' Slot 6 uses suffix 5 and is drawn between tops 362.5 and 389.5.
                        OldCatalogID5 = If((IsDBNull(qReader("OldCatalogID"))), "", Replace(qReader("OldCatalogID"), ",", "-"))
                        DecomFixture5 = If((IsDBNull(qReader("Decommissioned"))), "", Replace(qReader("Decommissioned"), ",", "-"))
                        DNEFixture5 = If((IsDBNull(qReader("DoesNotExist"))), "", Replace(qReader("DoesNotExist"), ",", "-"))
                        OOOFixture5 = If((IsDBNull(qReader("OutOfOrder"))), "", Replace(qReader("OutOfOrder"), ",", "-"))
                        NewFixture5 = If((IsDBNull(qReader("NewRecord"))), "", Replace(qReader("NewRecord"), ",", "-"))
                        InaccessFixture5 = If((IsDBNull(qReader("Inaccessible"))), "", Replace(qReader("Inaccessible"), ",", "-"))
                        OOOReasons5 = If((IsDBNull(qReader("OOOReason"))), "", Replace(qReader("OOOReason"), ",", "-"))
                        InaccessReasons5 = If((IsDBNull(qReader("InaccessibleReason"))), "", Replace(qReader("InaccessibleReason"), ",", "-"))
                        Issues5 = If((IsDBNull(qReader("issue"))), "", Replace(Replace(Replace(qReader("issue"), ",", "-"), vbCr, " "), vbLf, ""))
                        ByEnteredBy5 = If((IsDBNull(qReader("EnteredBy"))), "", Replace(qReader("EnteredBy"), ",", "-"))
                        EnteredDTGFx5 = If((IsDBNull(qReader("EnteredDTGFixtureList"))), "", Replace(qReader("EnteredDTGFixtureList"), ",", "-"))

                        WalkThrough5 = If((IsDBNull(qReader("WalkThrough"))), "", Replace(qReader("WalkThrough"), ",", "-"))
                        WalkthroughDTG5 = If((IsDBNull(qReader("WalkthroughDTG"))), "", Replace(qReader("WalkthroughDTG"), ",", "-"))


                        PreFlushScan5 = If((IsDBNull(qReader("PreFlushScan"))), "", Replace(qReader("PreFlushScan"), ",", "-"))
                        PreFlushStartDTG5 = If((IsDBNull(qReader("PreFlushStartDTG"))), "", Replace(qReader("PreFlushStartDTG"), ",", "-"))
                        PreFlushEndDTG5 = If((IsDBNull(qReader("PreFlushEndDTG"))), "", Replace(qReader("PreFlushEndDTG"), ",", "-"))

                        CatalogID5 = If((IsDBNull(qReader("CatalogID"))), "", qReader("CatalogID"))
                        COSampleType5 = If((IsDBNull(qReader("SampleType"))), "", qReader("SampleType"))
                        COAssetTag5 = If((IsDBNull(qReader("AssetTag"))), "", qReader("AssetTag"))
                        COFloor5 = If((IsDBNull(qReader("Floor"))), "", qReader("Floor"))
                        COFunctionSpace5 = If((IsDBNull(qReader("functionSpace"))), "", qReader("functionSpace"))
                        COClosetRoom5 = If((IsDBNull(qReader("ClosetRoom"))), "", qReader("ClosetRoom"))
                        COFixtureType5 = If((IsDBNull(qReader("FixtureType"))), "", qReader("FixtureType"))

                        If Not IsDBNull(qReader("SampleSequenceNumber")) Then
                            If (SampleSequenceType <> "Sequential SampleIDs") Then
                                SampleSequNo5 = qReader("SampleSequenceNumber")
                            Else
                                If Val(If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber"))) < 100 Then
                                    SampleSequNo5 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 2)
                                Else
                                    SampleSequNo5 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 3)

                                End If
                            End If
                        Else
                            SampleSequNo5 = "000"
                        End If
                        WELDALIASampleID5 = If((IsDBNull(qReader("WELDALIASampleID"))), "", qReader("WELDALIASampleID"))

                        Try
                            TimeOfCollection5 = CDate((qReader("EnteredDTG"))).ToShortTimeString
                        Catch ex As Exception
                            TimeOfCollection5 = ""
                        End Try

                    Else
                        ' Blanking slot 6 means at most five rows were left, so the slot 7 read
                        ' that follows also finds none and ends the loop.
                        CatalogID5 = ""
                        COSampleType5 = ""
                        COAssetTag5 = ""
                        COFloor5 = ""
                        COFunctionSpace5 = ""
                        COClosetRoom5 = ""
                        COFixtureType5 = ""

                        SampleSequNo5 = ""
                        WELDALIASampleID5 = ""
                        TimeOfCollection5 = ""

                        OldCatalogID5 = ""

                        DecomFixture5 = ""
                        DNEFixture5 = ""
                        OOOFixture5 = ""
                        NewFixture5 = ""
                        InaccessFixture5 = ""
                        OOOReasons5 = ""
                        InaccessReasons5 = ""
                        Issues5 = ""
                        ByEnteredBy5 = ""
                        EnteredDTGFx5 = ""

                        WalkThrough5 = ""
                        WalkthroughDTG5 = ""


                        PreFlushScan5 = ""
                        PreFlushStartDTG5 = ""
                        PreFlushEndDTG5 = ""
                    End If

                    ' prpagebreak records whether slot 7 got a row. It is set to True for each
                    ' page and cleared only in slot 7's blanking branch, so a page with a free
                    ' last slot is taken as the final page without checking the page count.
                    Dim prpagebreak As Boolean = True

                    'Fixture 7
                    If ReadFixtureRow(qReader) Then

                        ' Slot 7 uses suffix 6 and is drawn between tops 405.5 and 431.5. It is
                        ' the last read on the page, and whether it finds a row decides whether
                        ' the loop may go on.
                        OldCatalogID6 = If((IsDBNull(qReader("OldCatalogID"))), "", Replace(qReader("OldCatalogID"), ",", "-"))
                        DecomFixture6 = If((IsDBNull(qReader("Decommissioned"))), "", Replace(qReader("Decommissioned"), ",", "-"))
                        DNEFixture6 = If((IsDBNull(qReader("DoesNotExist"))), "", Replace(qReader("DoesNotExist"), ",", "-"))
                        OOOFixture6 = If((IsDBNull(qReader("OutOfOrder"))), "", Replace(qReader("OutOfOrder"), ",", "-"))
                        NewFixture6 = If((IsDBNull(qReader("NewRecord"))), "", Replace(qReader("NewRecord"), ",", "-"))
                        InaccessFixture6 = If((IsDBNull(qReader("Inaccessible"))), "", Replace(qReader("Inaccessible"), ",", "-"))
                        OOOReasons6 = If((IsDBNull(qReader("OOOReason"))), "", Replace(qReader("OOOReason"), ",", "-"))
                        InaccessReasons6 = If((IsDBNull(qReader("InaccessibleReason"))), "", Replace(qReader("InaccessibleReason"), ",", "-"))
                        Issues6 = If((IsDBNull(qReader("issue"))), "", Replace(Replace(Replace(qReader("issue"), ",", "-"), vbCr, " "), vbLf, ""))
                        ByEnteredBy6 = If((IsDBNull(qReader("EnteredBy"))), "", Replace(qReader("EnteredBy"), ",", "-"))
                        EnteredDTGFx6 = If((IsDBNull(qReader("EnteredDTGFixtureList"))), "", Replace(qReader("EnteredDTGFixtureList"), ",", "-"))

                        WalkThrough6 = If((IsDBNull(qReader("WalkThrough"))), "", Replace(qReader("WalkThrough"), ",", "-"))
                        WalkthroughDTG6 = If((IsDBNull(qReader("WalkthroughDTG"))), "", Replace(qReader("WalkthroughDTG"), ",", "-"))


                        PreFlushScan6 = If((IsDBNull(qReader("PreFlushScan"))), "", Replace(qReader("PreFlushScan"), ",", "-"))
                        PreFlushStartDTG6 = If((IsDBNull(qReader("PreFlushStartDTG"))), "", Replace(qReader("PreFlushStartDTG"), ",", "-"))
                        PreFlushEndDTG6 = If((IsDBNull(qReader("PreFlushEndDTG"))), "", Replace(qReader("PreFlushEndDTG"), ",", "-"))

                        CatalogID6 = If((IsDBNull(qReader("CatalogID"))), "", qReader("CatalogID"))
                        COSampleType6 = If((IsDBNull(qReader("SampleType"))), "", qReader("SampleType"))
                        COAssetTag6 = If((IsDBNull(qReader("AssetTag"))), "", qReader("AssetTag"))
                        COFloor6 = If((IsDBNull(qReader("Floor"))), "", qReader("Floor"))
                        COFunctionSpace6 = If((IsDBNull(qReader("functionSpace"))), "", qReader("functionSpace"))
                        COClosetRoom6 = If((IsDBNull(qReader("ClosetRoom"))), "", qReader("ClosetRoom"))
                        COFixtureType6 = If((IsDBNull(qReader("FixtureType"))), "", qReader("FixtureType"))

                        If Not IsDBNull(qReader("SampleSequenceNumber")) Then
                            If (SampleSequenceType <> "Sequential SampleIDs") Then
                                SampleSequNo6 = qReader("SampleSequenceNumber")
                            Else
                                If Val(If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber"))) < 100 Then
                                    SampleSequNo6 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 2)
                                Else
                                    SampleSequNo6 = Strings.Right("00" & If((IsDBNull(qReader("SampleSequenceNumber"))), "", qReader("SampleSequenceNumber")), 3)

                                End If
                            End If
                        Else
                            SampleSequNo6 = "000"
                        End If
                        WELDALIASampleID6 = If((IsDBNull(qReader("WELDALIASampleID"))), "", qReader("WELDALIASampleID"))

                        Try
                            TimeOfCollection6 = CDate((qReader("EnteredDTG"))).ToShortTimeString
                        Catch ex As Exception
                            TimeOfCollection6 = ""
                        End Try

                    Else
                        CatalogID6 = ""
                        COSampleType6 = ""
                        COAssetTag6 = ""
                        COFloor6 = ""
                        COFunctionSpace6 = ""
                        COClosetRoom6 = ""
                        COFixtureType6 = ""
                        SampleSequNo6 = ""
                        WELDALIASampleID6 = ""
                        TimeOfCollection6 = ""
                        ' Clearing this flag ends the page loop once this page is written. With 10
                        ' rows, page 2 gets rows 8 to 10 in slots 1 to 3, slot 7 finds nothing,
                        ' and the loop exits before pageNum moves to 3.
                        prpagebreak = False

                        OldCatalogID6 = ""

                        DecomFixture6 = ""
                        DNEFixture6 = ""
                        OOOFixture6 = ""
                        NewFixture6 = ""
                        InaccessFixture6 = ""
                        OOOReasons6 = ""
                        InaccessReasons6 = ""
                        Issues6 = ""
                        ByEnteredBy6 = ""
                        EnteredDTGFx6 = ""

                        WalkThrough6 = ""
                        WalkthroughDTG6 = ""


                        PreFlushScan6 = ""
                        PreFlushStartDTG6 = ""
                        PreFlushEndDTG6 = ""
                    End If

                    ' The page is written even when every slot is blank. With no fixture rows at
                    ' all, page 1 is still produced, the CSV holds only its header, and the loop
                    ' then stops.
                    htmlFile.WriteLine("<html>")
                    htmlFile.WriteLine("<head><meta http-equiv=Content-Type content=""text/html; charset=UTF-8""> ")
                    ' The embedded style sheet defines each font class twice, once for div and
                    ' once for span, and the positioned elements below refer to them by class
                    ' name. The rules sit inside HTML comment markers within the style element.
                    htmlFile.WriteLine("<style type=""text/css""> ")
                    htmlFile.WriteLine("<!-- ")
                    ' cls_003 is the bold 10.6 px Times style used for the form title at the top
                    ' of each page.
                    htmlFile.WriteLine("span.cls_003{font-family:Times,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_003{font-family:Times,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_002{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_002{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none}")
                    htmlFile.WriteLine("span.cls_004{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_004{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_005{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_005{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_006{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_006{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_007{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_007{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_009{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_009{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_012{font-family:Arial,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_012{font-family:Arial,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_008{font-family:Arial,serif;font-size:12.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_008{font-family:Arial,serif;font-size:12.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_010{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_010{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_011{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_011{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_021{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_021{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_015{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_015{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_013{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_013{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_014{font-family:Arial,serif;font-size:11.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_014{font-family:Arial,serif;font-size:11.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    ' cls_023 at 19.1 px is the largest text class and is used only for the
                    ' per-row sequence numbers.
                    htmlFile.WriteLine("span.cls_023{font-family:Arial,serif;font-size:19.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_023{font-family:Arial,serif;font-size:19.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_022{font-family:Arial,serif;font-size:13.6px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_022{font-family:Arial,serif;font-size:13.6px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_024{font-family:Arial,serif;font-size:6.0px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_024{font-family:Arial,serif;font-size:6.0px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_016{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_016{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_017{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_017{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_018{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_018{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                    ' Only the span form of cls_025 is underlined. It styles the first email
                    ' address in the laboratory instructions.
                    htmlFile.WriteLine("span.cls_025{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: underline} ")
                    htmlFile.WriteLine("div.cls_025{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_019{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_019{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("span.cls_020{font-family:Arial,serif;font-size:5.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("div.cls_020{font-family:Arial,serif;font-size:5.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                    htmlFile.WriteLine("--> ")
                    htmlFile.WriteLine("</style> ")
                    htmlFile.WriteLine("</head> ")
                    htmlFile.WriteLine("<body> ")
                    ' The outer box is 792 by 612 pixels, which is 11 by 8.5 inches at 72 pixels
                    ' per inch. It is centred by setting its left edge at 50% and pulling it back
                    ' by half its width, 396 pixels. Everything inside is positioned absolutely
                    ' against it, and anything outside is clipped by the hidden overflow.
                    htmlFile.WriteLine("<div style=""position:absolute;left:50%;margin-left:-396px;top:0px;width:792px;height:612px;border-style:outset;overflow:hidden""> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:0px;top:0px""> ")
                    ' The background image is referenced by bare file name, so it is looked up in
                    ' the folder of the HTML file. The copy step at the end of the method puts
                    ' background1.jpg in that documents folder.
                    htmlFile.WriteLine("<img src=""background1.jpg"" width=792 height=612></div> ")

                    ' The form title is fixed text, the same on every page.
                    htmlFile.WriteLine("<div style=""position:absolute;left:171.50px;top:15.50px"" class=""cls_003""><span class=""cls_003"">POTABLE WATER SAMPLING FOR LEAD CONCENTRATION SAMPLE COLLECTION FORM</span></div> ")
                    ' The label uses the same pageNum and numOFPages text as the file name but
                    ' without padding, so page 3 of 12 reads "Page 3 of 12".
                    htmlFile.WriteLine("<div style=""position:absolute;left:729.00px;top:16.50px"" class=""cls_002""><span class=""cls_002"">Page  " & pageNum & " of " & numOFPages & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:33.50px"" class=""cls_004""><span class=""cls_004"">CLIENT INFORMATION</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:359.00px;top:33.50px"" class=""cls_004""><span class=""cls_004"">CONSULTANT INFORMATION</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:45.00px"" class=""cls_005""><span class=""cls_005"">Name:</span></div> ")
                    ' Client and consultant values sit in two columns, with labels at left 13 and
                    ' 359 and values a little to the right of each label.
                    htmlFile.WriteLine("<div style=""position:absolute;left:58.50px;top:43.50px"" class=""cls_006""><span class=""cls_006"">" & tName & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:359.00px;top:45.00px"" class=""cls_005""><span class=""cls_005"">Name:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:404.50px;top:43.50px"" class=""cls_006""><span class=""cls_006"">" & ConsultantName & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:637.00px;top:46.00px"" class=""cls_007""><span class=""cls_007"">DATE OF SAMPLING:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:54.50px"" class=""cls_005""><span class=""cls_005"">Address:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:359.00px;top:57.00px"" class=""cls_005""><span class=""cls_005"">Address</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:404.50px;top:55.50px"" class=""cls_009""><span class=""cls_009"">" & ConsultantAddress & "</span></div> ")
                    ' The walkthrough date from the second query is printed here, or nothing when
                    ' it was not found or could not be converted.
                    htmlFile.WriteLine("<div style=""position:absolute;left:687.00px;top:53.50px"" class=""cls_012""><span class=""cls_012"">" & CurrentWalkThrough & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:62.34px;top:54.00px"" class=""cls_008""><span class=""cls_008"">" & tAddress & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:359.00px;top:69.00px"" class=""cls_005""><span class=""cls_005"">Project Manager:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:449.50px;top:67.50px"" class=""cls_010""><span class=""cls_010"">" & PM & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:577.50px;top:68.50px"" class=""cls_011""><span class=""cls_011"">Project No.:</span></div> ")
                    ' The survey number from settings is printed as the project number. The work
                    ' order number from settings follows beside "W.O. No.".
                    htmlFile.WriteLine("<div style=""position:absolute;left:674.50px;top:65.50px"" class=""cls_012""><span class=""cls_012"">" & CurrentSurveyNo & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:79.50px"" class=""cls_005""><span class=""cls_005"">Client Rep:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:73.50px;top:78.00px"" class=""cls_010""><span class=""cls_010"">" & ClRep & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:193.50px;top:79.00px"" class=""cls_011""><span class=""cls_011"">W.O. No.:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:238.50px;top:78.00px"" class=""cls_010""><span class=""cls_010"">" & WorkOrderNo & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:359.00px;top:79.50px"" class=""cls_005""><span class=""cls_005"">Inspector:</span></div> ")
                    ' The Users row's UserName is shown as the inspector, or nothing when the
                    ' lookup found no row.
                    htmlFile.WriteLine("<div style=""position:absolute;left:404.50px;top:78.00px"" class=""cls_021""><span class=""cls_021"">" & UserN & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:90.00px"" class=""cls_004""><span class=""cls_004"">PROJECT INFORMATION</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG ID:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:73.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG No. /Name:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:344.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">GEO DIST></span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:389.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG Address:</span></div> ")
                    ' The trimmed building ID is printed under "BLDG ID". Name, geo district,
                    ' address, state and zip share top 108, while the borough sits slightly lower
                    ' at 111 in the bold 8.1 px class.
                    htmlFile.WriteLine("<div style=""position:absolute;left:29.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BLDGName & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:73.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & ClName & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:359.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BLDGGeoDist & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:444.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BLDGAddress & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:622.50px;top:111.00px"" class=""cls_015""><span class=""cls_015"">" & BLDGBoro & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:712.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BLDGState & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:748.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BLDGZip & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:121.00px"" class=""cls_004""><span class=""cls_004"">SAMPLE DATA</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:274.00px;top:131.50px"" class=""cls_013""><span class=""cls_013"">SAMPLE DESCRIPTION</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.50px;top:132.50px"" class=""cls_007""><span class=""cls_007"">Container/</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:631.00px;top:141.00px"" class=""cls_007""><span class=""cls_007"">Sample</span></div> ")
                    ' These are headings only. No value is ever written under the lead
                    ' concentration column.
                    htmlFile.WriteLine("<div style=""position:absolute;left:744.00px;top:141.00px"" class=""cls_004""><span class=""cls_004"">Lead Conc.</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:77.50px;top:148.50px"" class=""cls_013""><span class=""cls_013"">MSB Catalog # / TAG#</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:250.00px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Floor</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:327.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Functional Space</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:453.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Closest Room</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:563.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Type</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:625.50px;top:149.50px"" class=""cls_007""><span class=""cls_007"">No./barcode</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:674.00px;top:149.50px"" class=""cls_004""><span class=""cls_004"">Time of Collection</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:755.00px;top:149.50px"" class=""cls_004""><span class=""cls_004"">(ppb)</span></div> ")

                    ' A CSV row is written only when the trimmed CatalogID is non-blank. A blank
                    ' slot still gets its HTML row, drawn with empty text. The page shows the text
                    ' fields as stored; in the CSV their commas become hyphens.
                    If LTrim(RTrim(CatalogID)) <> "" Then

                        OutFile.WriteLine(CatalogID & "," & Replace(COAssetTag, ",", "-") & "," & COFloor & "," & Replace(COFunctionSpace, ",", "-") & "," & Replace(COClosetRoom, ",", "-") _
                                          & "," & Replace(COFixtureType, ",", "-") & "," & SampleSequNo & "," & Replace(WELDALIASampleID, ",", "-") _
                                          & "," & TimeOfCollection & "," & OldCatalogID & "," & DecomFixture _
                                          & "," & DNEFixture & "," & OOOFixture & "," & NewFixture _
                                          & "," & InaccessFixture & "," & OOOReasons & "," & InaccessReasons & "," & Issues & "," & ByEnteredBy _
                                          & "," & EnteredDTGFx & "," & WalkThrough & "," & WalkthroughDTG _
                                          & "," & PreFlushScan & "," & PreFlushStartDTG & "," & PreFlushEndDTG _
                                          & "," & COSampleType)

                    End If
                    ' Slot 1's catalog ID is the top line of the first row. The catalog ID tops
                    ' for slots 1 to 7 run 161, 200.5, 244.5, 285, 327, 368 and 411, about 40 to
                    ' 44 pixels apart, and each slot's other fields are placed relative to its
                    ' row.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:161.00px"" class=""cls_014""><span class=""cls_014"">" & CatalogID & "</span></div> ")
                    ' The sequence number is the largest text on the row, at 19.1 px in class
                    ' cls_023, with WELDALIASampleID drawn below it.
                    htmlFile.WriteLine("<div style=""position:absolute;left:628.00px;top:155.50px"" class=""cls_023""><span class=""cls_023"">" & SampleSequNo & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:257.00px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & COFloor & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:315.50px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & COFunctionSpace & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:454.00px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & COClosetRoom & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:528.00px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & COFixtureType & "</span></div> ")
                    ' The time of collection is printed in the 13.6 px cls_022 class under the
                    ' "Time of Collection" heading.
                    htmlFile.WriteLine("<div style=""position:absolute;left:678.00px;top:169.00px"" class=""cls_022""><span class=""cls_022"">" & TimeOfCollection & "</span></div> ")
                    ' The asset tag gets its own second line with a fixed "TAG:" label, under the
                    ' catalog number heading.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:180.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:43.50px;top:180.50px"" class=""cls_014""><span class=""cls_014"">" & COAssetTag & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.00px;top:179.50px"" class=""cls_008""><span class=""cls_008"">" & WELDALIASampleID & "</span></div> ")

                    ' A catalog ID made only of spaces passes ReadFixtureRow, so it takes a slot
                    ' and is drawn on the page. It fails this trimmed test, though, and gets no
                    ' CSV line.
                    If LTrim(RTrim(CatalogID1)) <> "" Then

                        OutFile.WriteLine(CatalogID1 & "," & Replace(COAssetTag1, ",", "-") & "," & COFloor1 & "," & Replace(COFunctionSpace1, ",", "-") & "," & Replace(COClosetRoom1, ",", "-") _
                                          & "," & Replace(COFixtureType1, ",", "-") & "," & SampleSequNo1 & "," & Replace(WELDALIASampleID1, ",", "-") _
                                          & "," & TimeOfCollection1 & "," & OldCatalogID1 & "," & DecomFixture1 _
                                          & "," & DNEFixture1 & "," & OOOFixture1 & "," & NewFixture1 _
                                          & "," & InaccessFixture1 & "," & OOOReasons1 & "," & InaccessReasons1 & "," & Issues1 & "," & ByEnteredBy1 _
                                          & "," & EnteredDTGFx1 & "," & WalkThrough1 & "," & WalkthroughDTG1 _
                                          & "," & PreFlushScan1 & "," & PreFlushStartDTG1 & "," & PreFlushEndDTG1 _
                                          & "," & COSampleType1)

                    End If
                    ' Slot 2's row starts at top 200.5, 39.5 pixels below slot 1.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:200.50px"" class=""cls_014""><span class=""cls_014"">" & CatalogID1 & "</span></div> ")
                    ' Each sequence number sits 5.5 pixels above its catalog ID. Here that is 195
                    ' against 200.5, and the same offset holds for every row.
                    htmlFile.WriteLine("<div style=""position:absolute;left:628.00px;top:195.00px"" class=""cls_023""><span class=""cls_023"">" & SampleSequNo1 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:257.00px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & COFloor1 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:315.50px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & COFunctionSpace1 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:454.00px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & COClosetRoom1 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:528.00px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & COFixtureType1 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:678.00px;top:211.00px"" class=""cls_022""><span class=""cls_022"">" & TimeOfCollection1 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:223.00px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:43.50px;top:223.00px"" class=""cls_014""><span class=""cls_014"">" & COAssetTag1 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.00px;top:222.00px"" class=""cls_008""><span class=""cls_008"">" & WELDALIASampleID1 & "</span></div> ")

                    ' CSV lines follow slot order, which follows the query's ORDER BY, so the CSV
                    ' lists the rows in the same order as the pages.
                    If LTrim(RTrim(CatalogID2)) <> "" Then

                        OutFile.WriteLine(CatalogID2 & "," & Replace(COAssetTag2, ",", "-") & "," & COFloor2 & "," & Replace(COFunctionSpace2, ",", "-") & "," & Replace(COClosetRoom2, ",", "-") _
                                          & "," & Replace(COFixtureType2, ",", "-") & "," & SampleSequNo2 & "," & Replace(WELDALIASampleID2, ",", "-") _
                                          & "," & TimeOfCollection2 & "," & OldCatalogID2 & "," & DecomFixture2 _
                                          & "," & DNEFixture2 & "," & OOOFixture2 & "," & NewFixture2 _
                                          & "," & InaccessFixture2 & "," & OOOReasons2 & "," & InaccessReasons2 & "," & Issues2 & "," & ByEnteredBy2 _
                                          & "," & EnteredDTGFx2 & "," & WalkThrough2 & "," & WalkthroughDTG2 _
                                          & "," & PreFlushScan2 & "," & PreFlushStartDTG2 & "," & PreFlushEndDTG2 _
                                          & "," & COSampleType2)

                    End If
                    ' Slot 3's row starts at top 244.5, with its field line at 256.5 and its tag
                    ' line at 264.5.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:244.50px"" class=""cls_014""><span class=""cls_014"">" & CatalogID2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:628.00px;top:239.00px"" class=""cls_023""><span class=""cls_023"">" & SampleSequNo2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:257.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & COFloor2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:315.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & COFunctionSpace2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:454.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & COClosetRoom2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:528.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & COFixtureType2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:678.00px;top:253.00px"" class=""cls_022""><span class=""cls_022"">" & TimeOfCollection2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:264.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:43.50px;top:264.50px"" class=""cls_014""><span class=""cls_014"">" & COAssetTag2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.00px;top:263.50px"" class=""cls_008""><span class=""cls_008"">" & WELDALIASampleID2 & "</span></div> ")

                    ' Slot 4's CSV line uses the same 26-column order as the header written before
                    ' the loop.
                    If LTrim(RTrim(CatalogID3)) <> "" Then

                        OutFile.WriteLine(CatalogID3 & "," & Replace(COAssetTag3, ",", "-") & "," & COFloor3 & "," & Replace(COFunctionSpace3, ",", "-") & "," & Replace(COClosetRoom3, ",", "-") _
                                          & "," & Replace(COFixtureType3, ",", "-") & "," & SampleSequNo3 & "," & Replace(WELDALIASampleID3, ",", "-") _
                                          & "," & TimeOfCollection3 & "," & OldCatalogID3 & "," & DecomFixture3 _
                                          & "," & DNEFixture3 & "," & OOOFixture3 & "," & NewFixture3 _
                                          & "," & InaccessFixture3 & "," & OOOReasons3 & "," & InaccessReasons3 & "," & Issues3 & "," & ByEnteredBy3 _
                                          & "," & EnteredDTGFx3 & "," & WalkThrough3 & "," & WalkthroughDTG3 _
                                          & "," & PreFlushScan3 & "," & PreFlushStartDTG3 & "," & PreFlushEndDTG3 _
                                          & "," & COSampleType3)

                    End If
                    ' Slot 4's row starts at top 285, the fourth of the seven row positions.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:285.00px"" class=""cls_014""><span class=""cls_014"">" & CatalogID3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:628.00px;top:279.50px"" class=""cls_023""><span class=""cls_023"">" & SampleSequNo3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:257.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & COFloor3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:315.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & COFunctionSpace3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:454.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & COClosetRoom3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:528.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & COFixtureType3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:678.00px;top:293.50px"" class=""cls_022""><span class=""cls_022"">" & TimeOfCollection3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:305.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:43.50px;top:305.50px"" class=""cls_014""><span class=""cls_014"">" & COAssetTag3 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.00px;top:304.50px"" class=""cls_008""><span class=""cls_008"">" & WELDALIASampleID3 & "</span></div> ")

                    ' Slot 5's CSV line is skipped whenever the slot was blanked, so the CSV never
                    ' holds empty rows.
                    If LTrim(RTrim(CatalogID4)) <> "" Then

                        OutFile.WriteLine(CatalogID4 & "," & Replace(COAssetTag4, ",", "-") & "," & COFloor4 & "," & Replace(COFunctionSpace4, ",", "-") & "," & Replace(COClosetRoom4, ",", "-") _
                                          & "," & Replace(COFixtureType4, ",", "-") & "," & SampleSequNo4 & "," & Replace(WELDALIASampleID4, ",", "-") _
                                          & "," & TimeOfCollection4 & "," & OldCatalogID4 & "," & DecomFixture4 _
                                          & "," & DNEFixture4 & "," & OOOFixture4 & "," & NewFixture4 _
                                          & "," & InaccessFixture4 & "," & OOOReasons4 & "," & InaccessReasons4 & "," & Issues4 & "," & ByEnteredBy4 _
                                          & "," & EnteredDTGFx4 & "," & WalkThrough4 & "," & WalkthroughDTG4 _
                                          & "," & PreFlushScan4 & "," & PreFlushStartDTG4 & "," & PreFlushEndDTG4 _
                                          & "," & COSampleType4)

                    End If
                    ' Slot 5's row starts at top 327.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:327.00px"" class=""cls_014""><span class=""cls_014"">" & CatalogID4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:628.00px;top:321.50px"" class=""cls_023""><span class=""cls_023"">" & SampleSequNo4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:257.00px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & COFloor4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:315.00px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & COFunctionSpace4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:454.50px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & COClosetRoom4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:528.00px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & COFixtureType4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:678.00px;top:334.50px"" class=""cls_022""><span class=""cls_022"">" & TimeOfCollection4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:347.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:43.50px;top:347.50px"" class=""cls_014""><span class=""cls_014"">" & COAssetTag4 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.00px;top:346.50px"" class=""cls_008""><span class=""cls_008"">" & WELDALIASampleID4 & "</span></div> ")

                    ' Slot 6's CSV line follows the same rule as the others: it is written only
                    ' when its trimmed catalog ID is not blank.
                    If LTrim(RTrim(CatalogID5)) <> "" Then

                        OutFile.WriteLine(CatalogID5 & "," & Replace(COAssetTag5, ",", "-") & "," & COFloor5 & "," & Replace(COFunctionSpace5, ",", "-") & "," & Replace(COClosetRoom5, ",", "-") _
                                          & "," & Replace(COFixtureType5, ",", "-") & "," & SampleSequNo5 & "," & Replace(WELDALIASampleID5, ",", "-") _
                                          & "," & TimeOfCollection5 & "," & OldCatalogID5 & "," & DecomFixture5 _
                                          & "," & DNEFixture5 & "," & OOOFixture5 & "," & NewFixture5 _
                                          & "," & InaccessFixture5 & "," & OOOReasons5 & "," & InaccessReasons5 & "," & Issues5 & "," & ByEnteredBy5 _
                                          & "," & EnteredDTGFx5 & "," & WalkThrough5 & "," & WalkthroughDTG5 _
                                          & "," & PreFlushScan5 & "," & PreFlushStartDTG5 & "," & PreFlushEndDTG5 _
                                          & "," & COSampleType5)

                    End If
                    ' Slot 6's row starts at top 368.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:368.00px"" class=""cls_014""><span class=""cls_014"">" & CatalogID5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:628.00px;top:362.50px"" class=""cls_023""><span class=""cls_023"">" & SampleSequNo5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:257.00px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & COFloor5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:315.00px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & COFunctionSpace5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:454.50px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & COClosetRoom5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:528.00px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & COFixtureType5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:678.00px;top:376.50px"" class=""cls_022""><span class=""cls_022"">" & TimeOfCollection5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:389.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:43.50px;top:389.50px"" class=""cls_014""><span class=""cls_014"">" & COAssetTag5 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.00px;top:388.50px"" class=""cls_008""><span class=""cls_008"">" & WELDALIASampleID5 & "</span></div> ")

                    ' When slot 7 has a CSV line, prpagebreak is True, so the loop continues to
                    ' another page unless the page count shows this page was the last.
                    If LTrim(RTrim(CatalogID6)) <> "" Then

                        OutFile.WriteLine(CatalogID6 & "," & Replace(COAssetTag6, ",", "-") & "," & COFloor6 & "," & Replace(COFunctionSpace6, ",", "-") & "," & Replace(COClosetRoom6, ",", "-") _
                                          & "," & Replace(COFixtureType6, ",", "-") & "," & SampleSequNo6 & "," & Replace(WELDALIASampleID6, ",", "-") _
                                          & "," & TimeOfCollection6 & "," & OldCatalogID6 & "," & DecomFixture6 _
                                          & "," & DNEFixture6 & "," & OOOFixture6 & "," & NewFixture6 _
                                          & "," & InaccessFixture6 & "," & OOOReasons6 & "," & InaccessReasons6 & "," & Issues6 & "," & ByEnteredBy6 _
                                          & "," & EnteredDTGFx6 & "," & WalkThrough6 & "," & WalkthroughDTG6 _
                                          & "," & PreFlushScan6 & "," & PreFlushStartDTG6 & "," & PreFlushEndDTG6 _
                                          & "," & COSampleType6)

                    End If
                    ' Slot 7's row starts at top 411. Its tag line at 431.5 is the lowest data on
                    ' the page, just above the chain of custody block at 447.5.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:411.00px"" class=""cls_014""><span class=""cls_014"">" & CatalogID6 & "</span></div> ")

                    htmlFile.WriteLine("<div style=""position:absolute;left:628.00px;top:405.50px"" class=""cls_023""><span class=""cls_023"">" & SampleSequNo6 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:257.00px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & COFloor6 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:315.50px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & COFunctionSpace6 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:454.50px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & COClosetRoom6 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:528.00px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & COFixtureType6 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:678.00px;top:418.50px"" class=""cls_022""><span class=""cls_022"">" & TimeOfCollection6 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.50px;top:431.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:43.50px;top:431.50px"" class=""cls_014""><span class=""cls_014"">" & COAssetTag6 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:627.00px;top:430.50px"" class=""cls_008""><span class=""cls_008"">" & WELDALIASampleID6 & "</span></div> ")
                    ' The chain of custody and laboratory blocks are fixed text on every page. The
                    ' only parts that change are the fname image and the two email addresses.
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:447.50px"" class=""cls_004""><span class=""cls_004"">CHAIN OF CUSTODY</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:419.00px;top:447.50px"" class=""cls_004""><span class=""cls_004"">LABORATORY INFORMATION</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Relinquished By:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:133.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Received By:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:268.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Date:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:329.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Time:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:419.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Lab Name:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:606.99px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Date:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:666.99px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Time:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:733.00px;top:457.50px"" class=""cls_024""><span class=""cls_024"">Method of Analysis:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:476.00px"" class=""cls_007""><span class=""cls_007"">I.</span></div> ")
                    ' fname is used only here, as the base name of a JPEG referenced relative to
                    ' the page. The image is sized 70 by 14 and placed beside the "I." line;
                    ' nothing in this method creates or copies it.
                    htmlFile.WriteLine("<div style=""position:absolute;left:25.00px;top:469.00px"">  <img src=""" & fname & ".jpg"" width=70 height=14></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:419.00px;top:476.00px"" class=""cls_007""><span class=""cls_007"">Analyzed By:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:492.00px"" class=""cls_007""><span class=""cls_007"">II.</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:419.00px;top:492.00px"" class=""cls_007""><span class=""cls_007"">QC By:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:507.00px"" class=""cls_007""><span class=""cls_007"">III.</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:419.00px;top:507.00px"" class=""cls_007""><span class=""cls_007"">Method of shipment/delivery:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:523.99px;top:507.00px"" class=""cls_007""><span class=""cls_007"">Hand Delievery</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">INSTRUCTIONS TO THE LABORATORY</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:268.50px;top:521.50px"" class=""cls_015""><span class=""cls_015"">Email results ASAP To:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:449.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">Container Info:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:524.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">COMMENTS:</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:13.00px;top:532.00px"" class=""cls_005""><span class=""cls_005"">Turnaround Time:</span></div> ")
                    ' The turnaround time is fixed text and does not come from the database or the
                    ' settings.
                    htmlFile.WriteLine("<div style=""position:absolute;left:87.99px;top:532.00px"" class=""cls_005""><span class=""cls_005"">5 Days</span></div> ")
                    ' The first email address from the Users row goes in the underlined cls_025
                    ' span. The leading character comes from a fixed code point and is styled with
                    ' cls_016.
                    htmlFile.WriteLine("<div style=""position:absolute;left:269.50px;top:531.50px"" class=""cls_016""><span class=""cls_016"">" & ChrW(&HF053) & "</span><span class=""cls_017"">  Email: </span><span class=""cls_018"">    </span><span class=""cls_025"">" & em1 & "</span></div> ")
                    ' The preservative label writes the 3 as a subscript using the 5.5 px cls_020
                    ' class.
                    htmlFile.WriteLine("<div style=""position:absolute;left:449.00px;top:531.50px"" class=""cls_019""><span class=""cls_019"">Preservative:  HNO</span><span class=""cls_020""><sub>3</sub></span></div> ")
                    ' The second email address uses cls_018, the non-underlined form of the same
                    ' blue style.
                    htmlFile.WriteLine("<div style=""position:absolute;left:269.50px;top:542.00px"" class=""cls_016""><span class=""cls_016"">" & ChrW(&HF053) & "</span><span class=""cls_017"">  Email: </span><span class=""cls_018"">" & em2 & "</span></div> ")
                    htmlFile.WriteLine("<div style=""position:absolute;left:449.00px;top:542.00px"" class=""cls_019""><span class=""cls_019"">Size:</span></div> ")
                    ' The container size is fixed text, like the preservative above it.
                    htmlFile.WriteLine("<div style=""position:absolute;left:494.00px;top:542.00px"" class=""cls_019""><span class=""cls_019"">250 ml</span></div> ")
                    ' These lines close the page box, the body and the document, so each page file
                    ' is a complete HTML document on its own.
                    htmlFile.WriteLine("</div> ")
                    htmlFile.WriteLine("</body> ")
                    htmlFile.WriteLine("</html> ")

                    'Close the html
                    htmlFile.Close()
                    ' The page writer has already been closed, so the final page is complete on
                    ' disk even when the loop ends here.
                    If Not prpagebreak Then Exit Do
                    ' Val turns "2" into 2 and adds 1, and the result is stored back as "3". That
                    ' text is then used in the next page's file name and label.
                    pageNum = Val(pageNum) + 1
                    ' This stops the run at the page count taken up front. With 14 rows, page 2
                    ' fills slot 7, so prpagebreak stays True, and this test stops the loop
                    ' because page 3 is greater than 2.
                    If (Val(pageNum) > Val(numOFPages)) Then
                        ' Both exits lead to closing the CSV just below. The reader and the
                        ' database are released when the Using block ends.
                        Exit Do
                    End If
                Loop

                ' The CSV is closed only after the last page because every page may add lines to
                ' it.
                OutFile.Close()

            End Using
        Catch ex As Exception
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        'copy background image
        Dim strFile1 As String = "\RennoLor\background1.jpg"
        ' The source is a fixed folder path. The target is the documents folder the pages are
        ' written to, so their bare image reference resolves there.
        Dim strFile2 As String = "\My Documents\background1.jpg"
        ' The image is copied only when absent, so an existing background in the documents folder
        ' is kept. File.Copy without the overwrite flag throws when the target exists, and this
        ' check avoids that.
        If Not File.Exists(strFile2) Then
            ' This step lies outside any Try, so a missing source file makes File.Copy throw to
            ' the caller and the final message is not shown.
            File.Copy(strFile1, strFile2)
        End If

        ' DoEvents lets pending window messages be processed, such as repaints after the earlier
        ' message boxes, before the final modal box appears.
        System.Windows.Forms.Application.DoEvents()
        ' This message is shown once the pages are written and the copy step above completes.
        MsgBox("Verification queued to server")

    End Sub

    ' Reads on to the next row whose CatalogID is neither NULL nor an empty string. Rows without
    ' one, such as the placeholder row a survey screen adds, take no slot on the page and never
    ' reach the CSV. False when no such row is left, and the slot is then blanked.
    Private Function ReadFixtureRow(ByVal qReader As SqlCeDataReader) As Boolean
        ' Reads rows until one has a usable CatalogID. Every skipped row is consumed here, so no
        ' later slot can take it.
        Do
            ' When Read returns False the reader is at its end, and the function stops without a
            ' match.
            If Not qReader.Read Then Return False
        Loop Until Not IsDBNull(qReader("CatalogID")) AndAlso qReader("CatalogID") <> ""
        ' True leaves the reader positioned on the accepted row, where the caller's slot block
        ' then reads all its columns.
        Return True
    End Function

End Class
