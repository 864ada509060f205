Imports System.Text
Partial Class reports


#Region " GPI "
    ''' <summary>
    ''' Writes one HTML form page per seven samples for the building, plus one CSV line per sample
    ''' with a CatalogID. All files go to \my documents\ under names that share one timestamp.
    ''' SampleSequenceType selects padded sequential numbering only when it equals "Sequential
    ''' SampleIDs".
    ''' </summary>
    Sub COCExecute(ByVal fname As String, ByVal CurrentBLDG As String, ByVal UserName As String, ByVal BUILDINGNAME As String, ByVal GEO_DIST As String, ByVal ADDRESS As String, ByVal State_Code As String, ByVal Boro As String, ByVal Zip As String, ByVal SampleSequenceType As String)

        ' The building fields below are plain local copies, filled from the parameters after the
        ' three lookups. They are read only when each page's project block is written, so a change
        ' to one shows on every page of the run alike.
        Dim BldgName As String
        Dim BldgAddress As String
        Dim StateCode As String
        Dim BoroF As String
        Dim ZipF As String
        ' SQLstr is reused by all four queries. Each command is built from it right after it is
        ' assigned, so moving an assignment away from its GetSqlCommand call would send the wrong
        ' statement to that command.
        Dim SQLstr As String
        ' ProjectNo and WorkOrderNo are read from settings once per run, not from the database, so
        ' every page of one run prints the same two numbers.
        Dim ProjectNo As String
        Dim GeoDistrict As String
        ' BuildingID is set only after the lookups, which trim CurrentBLDG for themselves. The
        ' page query further down is the only query that reads this variable.
        Dim BuildingID As String
        Dim WorkOrderNo As String
        ' ClientName and ClientRepAddr are fixed text, not looked up, so the client block is the
        ' same whichever building is chosen.
        Dim ClientName As String
        Dim ClientRepAddr As String
        Dim Projectmanager As String

        ' One set of variables per slot, seven slots per page. Slot n is drawn in the nth fixed
        ' band of the sample table.
        Dim currCatID1, currCatID2, currCatID3, currCatID4, currCatID5, currCatID6, currCatID7 As String
        ' On each pass of the page loop, every slot field is either filled from a row or set to an
        ' empty string. A value from one page therefore never shows up on the next page.
        Dim currSampleType1, currSampleType2, currSampleType3, currSampleType4, currSampleType5, currSampleType6, currSampleType7 As String
        Dim CurrTag1, CurrTag2, CurrTag3, CurrTag4, CurrTag5, CurrTag6, CurrTag7 As String
        Dim CurrFloor1, CurrFloor2, CurrFloor3, CurrFloor4, CurrFloor5, CurrFloor6, CurrFloor7 As String
        Dim currFunc1, currFunc2, currFunc3, currFunc4, currFunc5, currFunc6, currFunc7 As String
        Dim currClosest1, currClosest2, currClosest3, currClosest4, currClosest5, currClosest6, currClosest7 As String
        Dim CurrType1, CurrType2, CurrType3, CurrType4, CurrType5, CurrType6, CurrType7 As String
        ' CurrSampleNo holds text ready to print: a padded number in sequential mode, the stored
        ' value otherwise, "000" for a NULL, and an empty string for a slot with no row.
        Dim CurrSampleNo1, CurrSampleNo2, CurrSampleNo3, CurrSampleNo4, CurrSampleNo5, CurrSampleNo6, CurrSampleNo7 As String
        ' currNote holds the sample ID column. It is printed in the same band as the large sample
        ' number, on the line below it, and it fills the SampleNumber column of the CSV.
        Dim currNote1, currNote2, currNote3, currNote4, currNote5, currNote6, currNote7 As String
        ' currTime holds only the time of day taken from EnteredDTG, formatted by the short time
        ' pattern of the current culture, or an empty string.
        Dim currTime1, currTime2, currTime3, currTime4, currTime5, currTime6, currTime7 As String

        ' Timestamp used in every file name of this run: four-digit year, then month, day, hour,
        ' minute and second, each zero-padded to two digits. For example, month 3 becomes "03".
        Dim ReportNow As Date = Now
        ' The year is not padded because it already has four digits. A run at 9:05:07 in the
        ' morning gives a name ending in "090507". Runs that start within the same second get the
        ' same names, and because every file is opened for append, their output lands in the same
        ' files.
        Dim MyDate As String = Year(ReportNow) & Strings.Right("0" & Month(ReportNow), 2) & Strings.Right("0" & DateAndTime.Day(ReportNow), 2) & Strings.Right("0" & Hour(ReportNow), 2) & Strings.Right("0" & Minute(ReportNow), 2) & Strings.Right("0" & Second(ReportNow), 2)
        ' Page counters are held as strings. Arithmetic goes through Val, and the result is stored
        ' back as text for the file names and the page header.
        Dim basePageX As String = 1
        ' The Integer 1 is stored as the string "1", and Val("1") + 1 gives 2, which is stored
        ' back as "2". StartDate starts empty, so the sampling date prints blank if the date
        ' lookup finds nothing.
        Dim pageTotal As String = 1
        Dim StartDate As String = ""

        ' Starts as False and is set again on every page just before slot seven, so its starting
        ' value is never read.
        Dim incrementPage As Boolean
        ' Counts down as pages are counted, so after the loop it no longer holds the number of
        ' rows.
        Dim totsamples As Integer

        ' Each of the three lookups has its own Try. A failure in one still lets the others run,
        ' and the pages are then written with whatever values were found.
        Try

            ' The Using block disposes the database object at End Using, also when an error is
            ' thrown inside it, before control reaches the Catch.
            Using db As New SQLCEDatabase

                ' count(CatalogID) leaves out rows whose CatalogID is NULL, and the WHERE clause
                ' leaves out empty ones, matching the rows the pages skip. The result only sets
                ' the page total printed on each page and used in the file names.
                SQLstr = "Select count(FixtureList.CatalogID) as countSamples " & _
                        "From SampleInventoryFromField " & _
                        "INNER JOIN FixtureList ON SampleInventoryFromField.FixtureRef = FixtureList.FixtureRef " & _
                        "WHERE FixtureList.BuildingID = @BuildingID AND FixtureList.CatalogID <> '';"

                Dim Cmd As SqlServerCe.SqlCeCommand
                Dim Reader As SqlServerCe.SqlCeDataReader

                ' The building ID is passed as a parameter, so its text is never spliced into the
                ' SQL statement itself.
                Cmd = db.GetSqlCommand(SQLstr)
                ' LTrim(RTrim(...)) removes spaces at both ends, so " 1234 " is sent as "1234".
                ' Every use of CurrentBLDG in this method is trimmed the same way.
                Cmd.Parameters.AddWithValue("@BuildingID", LTrim(RTrim(CurrentBLDG)))
                Reader = db.ExecuteReader(Cmd)
                ' A COUNT query without GROUP BY returns exactly one row, so Read is True whenever
                ' the query runs. With no matching rows the count is 0, the loop below does not
                ' run, and the page total stays 1.
                If Reader.Read Then
                    ' Val reads the count as a number and the result is stored in an Integer.
                    ' totsamples therefore starts as the number of joined rows whose CatalogID is
                    ' neither NULL nor empty.
                    totsamples = Val(Reader.Item("countSamples"))

                    ' Turns the row count into a page count of seven rows per page, at least one
                    ' page. For example, 15 rows go 15, 8, 1, which is two subtractions, so 3
                    ' pages. 14 rows go 14, 7, so 2 pages. 7 rows or none stay at 1 page.
                    Do Until (totsamples <= 7)
                        ' Each pass removes one full page of seven rows. The loop stops once seven
                        ' or fewer are left, because those fit on the last page.
                        totsamples = totsamples - 7
                        ' pageTotal goes through Val and back to text on each pass. For 15 rows it
                        ' goes "1", "2", "3", and for 22 rows it reaches "4".
                        pageTotal = Val(pageTotal) + 1
                    Loop
                End If

            End Using

        Catch ex As Exception
            ' If the count fails, pageTotal keeps the value it had reached, 1 when the query
            ' itself fails, and the method goes on to write the pages.
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message, MsgBoxStyle.OkCancel)
        End Try

        ' The date lookup has its own Try, so a failed date query leaves StartDate empty and does
        ' not touch the page total already worked out.
        Try

            Using db As New SQLCEDatabase
                ' Holds the converted date only briefly. The value that is printed is the short
                ' date string kept in StartDate.
                Dim StartDateSQL As Date

                ' This lookup matches the first four characters of FixtureRef against the trimmed
                ' building ID, while the other two queries join on FixtureList.BuildingID. Only
                ' the first row read sets the date, and the query has no ORDER BY. The same date
                ' is printed on every page.
                SQLstr = "Select SampleDate From SampleInventoryFromField WHERE substring(FixtureRef,1,4) = @BuildingID;"

                Dim Cmd As SqlServerCe.SqlCeCommand
                Dim Reader As SqlServerCe.SqlCeDataReader

                Cmd = db.GetSqlCommand(SQLstr)
                ' Trimmed the same way as in the count query, so both lookups compare against the
                ' same building ID text.
                Cmd.Parameters.AddWithValue("@BuildingID", LTrim(RTrim(CurrentBLDG)))
                Reader = db.ExecuteReader(Cmd)
                ' When no sample row's FixtureRef starts with the building ID, Read is False and
                ' StartDate keeps its empty starting value.
                If Reader.Read Then
                    ' A NULL or unconvertible SampleDate leaves StartDate empty, so the date of
                    ' sampling field prints blank.
                    Try
                        ' CDate on a DBNull value throws, and the Catch below turns that into an
                        ' empty date instead of ending the lookup.
                        StartDateSQL = CDate(Reader.Item("SampleDate"))
                        ' ToShortDateString formats by the current culture, so the order of day,
                        ' month and year on the page follows the device settings.
                        StartDate = StartDateSQL.ToShortDateString
                    Catch ex As Exception
                        StartDate = ""
                    End Try
                End If

            End Using
        Catch ex As Exception
            ' On failure StartDate stays empty and the method continues.
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message, MsgBoxStyle.OkCancel)
        End Try

        ''-------------consultant--------------------------- 
        ClientName = "EXAMPLE SCHOOL AUTHORITY"
        ' Printed beside "Address:" in the client block, in cls_008 at 12.1px. That is larger than
        ' the 7.5px labels around it.
        ClientRepAddr = "100 Example Street, Sampletown, ST 00000"

        ' Projectmanager is the fixed client rep shown beside "Client Rep". ProjManager, read from
        ' the Users table, is the one shown beside "Project Manager".
        Projectmanager = "Mr. John Sample"

        ' Each consultant field starts as an empty string, so a failed or empty Users lookup
        ' leaves blanks on the page rather than a value that cannot be printed.
        Dim CurrentConsContact As String = ""
        Dim CurrentAddress As String = ""
        Dim ProjManager As String = ""
        Dim UserLastName As String = ""
        Dim emailAddr As String = ""
        Dim email2 As String = ""
        ' A failure anywhere in this lookup, including a column name the Users table lacks, leaves
        ' every consultant field at its empty starting value.
        Try

            Using db As New SQLCEDatabase


                ' The user is matched on userID, and the parameter below is filled from this
                ' method's UserName argument.
                SQLstr = "SELECT userID, Password, Supervisor, UserName, ConsultantCompany, ConsultantAddress, " & _
                        "ProjectManager, email1, email2 " & _
                        "FROM Users WHERE userID = @userID"

                Dim CmdName As SqlServerCe.SqlCeCommand = db.GetSqlCommand(SQLstr)
                ' A Nothing user name is sent as an empty string.
                CmdName.Parameters.AddWithValue("@userID", If(UserName, ""))
                ' Only the first row returned is read. If several Users rows share an ID, that
                ' first row supplies every consultant field.
                Dim ReaderName As SqlServerCe.SqlCeDataReader = db.ExecuteReader(CmdName)

                ' With no matching user, the consultant, project manager, inspector and email
                ' fields stay empty and print blank.
                If ReaderName.Read Then

                    ' Each column is checked with IsDBNull before use, because a DBNull cannot be
                    ' converted to a String. A NULL column prints as blank.
                    CurrentConsContact = If(IsDBNull(ReaderName.Item("ConsultantCompany")), "", ReaderName.Item("ConsultantCompany"))
                    CurrentAddress = If(IsDBNull(ReaderName.Item("ConsultantAddress")), "", ReaderName.Item("ConsultantAddress"))

                    ' ProjManager is the name printed beside "Project Manager" in the consultant
                    ' block, in bold cls_010.
                    ProjManager = If(IsDBNull(ReaderName.Item("ProjectManager")), "", ReaderName.Item("ProjectManager"))

                    ' The UserName column is shown beside "Inspector" in the consultant block.
                    UserLastName = If(IsDBNull(ReaderName.Item("UserName")), "", ReaderName.Item("UserName"))
                    ' email1 and email2 fill the two "Email:" lines under "Email results ASAP To:"
                    ' in the laboratory instructions.
                    emailAddr = If(IsDBNull(ReaderName.Item("email1")), "", ReaderName.Item("email1"))
                    email2 = If(IsDBNull(ReaderName.Item("email2")), "", ReaderName.Item("email2"))
                End If

            End Using
        Catch ex As Exception
            ' On failure the consultant fields stay empty and the pages are still written.
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message, MsgBoxStyle.OkCancel)
        End Try

        ' Trimmed the same way as the query parameters, so the printed ID, the queries and the
        ' file names all use the same value.
        BuildingID = LTrim(RTrim(CurrentBLDG))
        ' The name, district, address, state, borough and zip are printed exactly as passed in,
        ' with no trimming, unlike the building ID.
        BldgName = BUILDINGNAME
        GeoDistrict = GEO_DIST
        BldgAddress = ADDRESS
        StateCode = State_Code
        BoroF = Boro
        ZipF = Zip


        ' ProjectNo is printed beside "Project No." and WorkOrderNo beside "W.O. No.". Both are
        ' read once, before any page exists.
        ProjectNo = Settings.GetString("CurrentSurvey")
        WorkOrderNo = Settings.GetString("WorkOrderNo")

        ' Rows come in sample sequence order, with ties broken by FixtureRef. This order sets both
        ' the page order and the CSV order.
        SQLstr = "Select CatalogID, AssetTag, Floor, functionSpace, ClosetRoom, FixtureType, SampleSequenceNumber, " & _
                        "WELDALIASampleID, SampleInventoryFromField.EnteredDTG, sampleType " & _
                        "From SampleInventoryFromField " & _
                        "INNER JOIN FixtureList ON SampleInventoryFromField.FixtureRef = FixtureList.FixtureRef " & _
                        "WHERE BuildingID = @BuildingID " & _
                        "ORDER BY SampleSequenceNumber, SampleInventoryFromField.FixtureRef;"

        ' Unlike the three lookups above, this block has no Catch, so an error while reading or
        ' writing files reaches the caller.
        Using db As New SQLCEDatabase

            ' The reader and the CSV writer are declared outside the page loop because every page
            ' shares them. The reader keeps its place from one page to the next, and the CSV
            ' collects the rows of all pages.
            Dim Cmd As SqlServerCe.SqlCeCommand
            Dim Reader As SqlServerCe.SqlCeDataReader
            Dim filewriter As System.IO.StreamWriter

            Dim FileCOC As String

            ' Built from the row query that was assigned just above the Using block.
            Cmd = db.GetSqlCommand(SQLstr)
            ' The trimmed BuildingID is used here. The other queries trim CurrentBLDG in place,
            ' which gives the same text.
            Cmd.Parameters.AddWithValue("@BuildingID", BuildingID)
            ' The reader is opened once, before any file is created, and only moves forward. Each
            ' row can therefore be placed on one page at most, and pages come out in query order.
            Reader = db.ExecuteReader(Cmd)
            ' The building ID and timestamp are joined with no separator. The file is opened for
            ' append, so an existing file of the same name gains a second header line and more
            ' rows.
            FileCOC = "\my documents\" & "COC_" & LTrim(RTrim(CurrentBLDG)) & MyDate & ".CSV"

            ' Passing True opens the CSV in append mode and creates it when it does not exist. Its
            ' name has no page part, so one CSV serves every page of the run.
            filewriter = New System.IO.StreamWriter(FileCOC, True)
            ' The Try has no Catch. Its Finally closes the CSV whether the loop ends normally or
            ' an error is thrown while a page is written, and any such error then goes on to the
            ' caller.
            Try
            ' The header has ten columns, and the row writes below must keep this order. The
            ' SampleNumber column receives WELDALIASampleID (currNote), and SampleSequenceNumber
            ' receives the formatted sample number.
            filewriter.WriteLine("CatalogID,Tag,Floor,FunctionalSpace,ClosestRoom,Type,SampleSequenceNumber,SampleNumber" & _
                ",SampleType,TimeOfCollection")

            ' Worked trace for 8 usable rows, with pageTotal 2. Page 1 fills all seven slots, so
            ' incrementPage stays True and basePageX becomes "2", which is not above 2. Page 2
            ' fills slot one and blanks slots two to seven, which clears the flag, and the loop
            ' exits once that page is closed. With no rows at all, page 1 is written with seven
            ' blank slots and the CSV holds only its header.
            While True

                ' The page number and total are padded to two digits for the file name. For
                ' example, page 3 of 12 gives "_page_03_of_12_". Three-digit numbers keep only
                ' their last two digits, so 105 becomes "05". All pages and the CSV share the same
                ' timestamp.
                Dim pageFilename As String = "\my documents\" & "COC_" & LTrim(RTrim(CurrentBLDG)) & "_page_" & Strings.Right("0" & basePageX, 2) & "_of_" & Strings.Right("0" & pageTotal, 2) & "_" & MyDate & ".html"

                ' Each page gets its own file, opened for append. It is closed before the loop
                ' decides whether to go on, so the last page is always complete when the loop
                ' exits.
                Using writer As New System.IO.StreamWriter(pageFilename, True)

                ' All seven slots read from one shared reader, in query order. A page takes the
                ' next seven usable rows, and the following page carries on where this one
                ' stopped.
                If ReadFixtureRow(Reader) Then
                    ' Rows whose CatalogID is NULL or an empty string are passed over, so the slot
                    ' takes the next row that has one. If no such row is left, the slot is blanked.

                    currCatID1 = If(IsDBNull(Reader.Item("CatalogID")), "", Reader.Item("CatalogID"))

                    ' Every text field of the row goes through the same IsDBNull guard, so a NULL
                    ' prints blank rather than raising a conversion error.
                    currSampleType1 = If(IsDBNull(Reader.Item("SampleType")), "", Reader.Item("SampleType"))
                    CurrTag1 = If(IsDBNull(Reader.Item("AssetTag")), "", Reader.Item("AssetTag"))
                    CurrFloor1 = If(IsDBNull(Reader.Item("Floor")), "", Reader.Item("Floor"))
                    currFunc1 = If(IsDBNull(Reader.Item("functionSpace")), "", Reader.Item("functionSpace"))
                    currClosest1 = If(IsDBNull(Reader.Item("ClosetRoom")), "", Reader.Item("ClosetRoom"))
                    CurrType1 = If(IsDBNull(Reader.Item("FixtureType")), "", Reader.Item("FixtureType"))

                    ' A NULL sequence number prints as "000" in both numbering modes. A slot with
                    ' no row at all prints an empty string instead.
                    If (Not IsDBNull(Reader.Item("SampleSequenceNumber"))) Then
                        ' Sequential mode pads the number: below 100 the last two characters of
                        ' "00" plus the value are kept, otherwise the last three. For example, 5
                        ' becomes "05", 42 stays "42", 123 stays "123", and 1234 becomes "234".
                        If SampleSequenceType = "Sequential SampleIDs" Then
                            ' In this branch the value is already known not to be NULL, so the
                            ' inner If always yields the column value. At the boundary, 99 becomes
                            ' "0099" and keeps "99", while 100 becomes "00100" and keeps "100".
                            If Val(If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber"))) < 100 Then
                                CurrSampleNo1 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 2)
                            Else
                                ' Keeping three characters drops leading digits from larger
                                ' numbers: 4567 becomes "004567" and prints as "567".
                                CurrSampleNo1 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 3)
                            End If
                        Else
                            ' In any other numbering mode the stored value is printed unchanged.
                            CurrSampleNo1 = Reader.Item("SampleSequenceNumber")
                        End If
                    Else
                        CurrSampleNo1 = "000"

                    End If

                    currNote1 = If(IsDBNull(Reader.Item("WELDALIASampleID")), "", Reader.Item("WELDALIASampleID"))
                    ' The collection time shows only the time part of EnteredDTG. A NULL or
                    ' unconvertible value leaves the time blank and does not stop the page.
                    Try
                        ' CDate turns the stored value into a Date. Only its time part is kept
                        ' below, so two samples taken on different days at the same minute print
                        ' alike.
                        Dim EnteredDate As Date = CDate(Reader.Item("EnteredDTG"))
                        currTime1 = EnteredDate.ToShortTimeString
                    Catch ex As Exception
                        ' The empty time also goes into the CSV, so that row's TimeOfCollection
                        ' column is blank.
                        currTime1 = ""
                    End Try

                Else
                    ' The reader has no rows left, so this slot is blanked. The page still writes
                    ' its labels and empty fields, and the slot adds no CSV line.
                    currCatID1 = ""

                    ' A blanked slot still prints its fixed "TAG:" label, because the label lines
                    ' further down are written without any condition.
                    currSampleType1 = ""
                    CurrTag1 = ""
                    CurrFloor1 = ""
                    currFunc1 = ""
                    currClosest1 = ""
                    CurrType1 = ""
                    CurrSampleNo1 = ""
                    currNote1 = ""
                    currTime1 = ""
                End If
                ' Slots two to seven repeat the slot one steps field for field. A change to how
                ' one slot reads or formats a row has to be made in all seven.
                If ReadFixtureRow(Reader) Then

                    ' Slot two fills the band whose catalog line is at top 200.5 and whose floor,
                    ' space, room and type line is at 214.5.
                    currCatID2 = If(IsDBNull(Reader.Item("CatalogID")), "", Reader.Item("CatalogID"))

                    currSampleType2 = If(IsDBNull(Reader.Item("SampleType")), "", Reader.Item("SampleType"))
                    CurrTag2 = If(IsDBNull(Reader.Item("AssetTag")), "", Reader.Item("AssetTag"))
                    CurrFloor2 = If(IsDBNull(Reader.Item("Floor")), "", Reader.Item("Floor"))
                    currFunc2 = If(IsDBNull(Reader.Item("functionSpace")), "", Reader.Item("functionSpace"))
                    currClosest2 = If(IsDBNull(Reader.Item("ClosetRoom")), "", Reader.Item("ClosetRoom"))
                    CurrType2 = If(IsDBNull(Reader.Item("FixtureType")), "", Reader.Item("FixtureType"))

                    If (Not IsDBNull(Reader.Item("SampleSequenceNumber"))) Then
                        If SampleSequenceType = "Sequential SampleIDs" Then
                            If Val(If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber"))) < 100 Then
                                CurrSampleNo2 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 2)
                            Else
                                CurrSampleNo2 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 3)
                            End If
                        Else
                            ' In non-sequential mode the stored value is assigned as it is, so no
                            ' padding or cutting of digits happens for slot two.
                            CurrSampleNo2 = Reader.Item("SampleSequenceNumber")
                        End If


                    Else
                        CurrSampleNo2 = "000"

                    End If

                    currNote2 = If(IsDBNull(Reader.Item("WELDALIASampleID")), "", Reader.Item("WELDALIASampleID"))
                    Try
                        Dim EnteredDate As Date = CDate(Reader.Item("EnteredDTG"))
                        currTime2 = EnteredDate.ToShortTimeString
                    Catch ex As Exception
                        currTime2 = ""
                    End Try
                Else
                    currCatID2 = ""

                    currSampleType2 = ""
                    CurrTag2 = ""
                    CurrFloor2 = ""
                    currFunc2 = ""
                    currClosest2 = ""
                    CurrType2 = ""
                    CurrSampleNo2 = ""
                    currNote2 = ""
                    currTime2 = ""
                End If
                ' Slot three fills the band whose catalog line is at top 244.5 and whose detail
                ' line is at 256.5.
                If ReadFixtureRow(Reader) Then

                    currCatID3 = If(IsDBNull(Reader.Item("CatalogID")), "", Reader.Item("CatalogID"))

                    currSampleType3 = If(IsDBNull(Reader.Item("SampleType")), "", Reader.Item("SampleType"))
                    CurrTag3 = If(IsDBNull(Reader.Item("AssetTag")), "", Reader.Item("AssetTag"))
                    CurrFloor3 = If(IsDBNull(Reader.Item("Floor")), "", Reader.Item("Floor"))
                    currFunc3 = If(IsDBNull(Reader.Item("functionSpace")), "", Reader.Item("functionSpace"))
                    currClosest3 = If(IsDBNull(Reader.Item("ClosetRoom")), "", Reader.Item("ClosetRoom"))
                    CurrType3 = If(IsDBNull(Reader.Item("FixtureType")), "", Reader.Item("FixtureType"))

                    If (Not IsDBNull(Reader.Item("SampleSequenceNumber"))) Then
                        If SampleSequenceType = "Sequential SampleIDs" Then
                            If Val(If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber"))) < 100 Then
                                CurrSampleNo3 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 2)
                            Else
                                CurrSampleNo3 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 3)
                            End If
                        Else
                            CurrSampleNo3 = Reader.Item("SampleSequenceNumber")
                        End If

                    Else
                        CurrSampleNo3 = "000"

                    End If
                    currNote3 = If(IsDBNull(Reader.Item("WELDALIASampleID")), "", Reader.Item("WELDALIASampleID"))
                    Try
                        Dim EnteredDate As Date = CDate(Reader.Item("EnteredDTG"))
                        currTime3 = EnteredDate.ToShortTimeString
                    Catch ex As Exception
                        currTime3 = ""
                    End Try
                Else
                    currCatID3 = ""

                    currSampleType3 = ""
                    CurrTag3 = ""
                    CurrFloor3 = ""
                    currFunc3 = ""
                    currClosest3 = ""
                    CurrType3 = ""
                    CurrSampleNo3 = ""
                    currNote3 = ""
                    currTime3 = ""
                End If
                ' Slot four fills the band whose catalog line is at top 285 and whose detail line
                ' is at 297.
                If ReadFixtureRow(Reader) Then

                    currCatID4 = If(IsDBNull(Reader.Item("CatalogID")), "", Reader.Item("CatalogID"))

                    currSampleType4 = If(IsDBNull(Reader.Item("SampleType")), "", Reader.Item("SampleType"))
                    CurrTag4 = If(IsDBNull(Reader.Item("AssetTag")), "", Reader.Item("AssetTag"))
                    CurrFloor4 = If(IsDBNull(Reader.Item("Floor")), "", Reader.Item("Floor"))
                    currFunc4 = If(IsDBNull(Reader.Item("functionSpace")), "", Reader.Item("functionSpace"))
                    currClosest4 = If(IsDBNull(Reader.Item("ClosetRoom")), "", Reader.Item("ClosetRoom"))
                    CurrType4 = If(IsDBNull(Reader.Item("FixtureType")), "", Reader.Item("FixtureType"))

                    If (Not IsDBNull(Reader.Item("SampleSequenceNumber"))) Then
                        If SampleSequenceType = "Sequential SampleIDs" Then
                            If Val(If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber"))) < 100 Then
                                CurrSampleNo4 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 2)
                            Else
                                CurrSampleNo4 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 3)
                            End If
                        Else
                            CurrSampleNo4 = Reader.Item("SampleSequenceNumber")
                        End If
                    Else
                        CurrSampleNo4 = "000"

                    End If
                    currNote4 = If(IsDBNull(Reader.Item("WELDALIASampleID")), "", Reader.Item("WELDALIASampleID"))
                    Try
                        Dim EnteredDate As Date = CDate(Reader.Item("EnteredDTG"))
                        currTime4 = EnteredDate.ToShortTimeString
                    Catch ex As Exception
                        currTime4 = ""
                    End Try
                Else
                    currCatID4 = ""

                    currSampleType4 = ""
                    CurrTag4 = ""
                    CurrFloor4 = ""
                    currFunc4 = ""
                    currClosest4 = ""
                    CurrType4 = ""
                    CurrSampleNo4 = ""
                    currNote4 = ""
                    currTime4 = ""
                End If
                ' Slot five fills the band whose catalog line is at top 327 and whose detail line
                ' is at 338.
                If ReadFixtureRow(Reader) Then

                    currCatID5 = If(IsDBNull(Reader.Item("CatalogID")), "", Reader.Item("CatalogID"))

                    currSampleType5 = If(IsDBNull(Reader.Item("SampleType")), "", Reader.Item("SampleType"))
                    CurrTag5 = If(IsDBNull(Reader.Item("AssetTag")), "", Reader.Item("AssetTag"))
                    CurrFloor5 = If(IsDBNull(Reader.Item("Floor")), "", Reader.Item("Floor"))
                    currFunc5 = If(IsDBNull(Reader.Item("functionSpace")), "", Reader.Item("functionSpace"))
                    currClosest5 = If(IsDBNull(Reader.Item("ClosetRoom")), "", Reader.Item("ClosetRoom"))
                    CurrType5 = If(IsDBNull(Reader.Item("FixtureType")), "", Reader.Item("FixtureType"))

                    If (Not IsDBNull(Reader.Item("SampleSequenceNumber"))) Then
                        If SampleSequenceType = "Sequential SampleIDs" Then
                            If Val(If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber"))) < 100 Then
                                CurrSampleNo5 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 2)
                            Else
                                CurrSampleNo5 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 3)
                            End If
                        Else
                            CurrSampleNo5 = Reader.Item("SampleSequenceNumber")
                        End If


                    Else
                        CurrSampleNo5 = "000"

                    End If

                    currNote5 = If(IsDBNull(Reader.Item("WELDALIASampleID")), "", Reader.Item("WELDALIASampleID"))
                    Try
                        Dim EnteredDate As Date = CDate(Reader.Item("EnteredDTG"))
                        currTime5 = EnteredDate.ToShortTimeString
                    Catch ex As Exception
                        currTime5 = ""
                    End Try
                Else

                    currCatID5 = ""

                    currSampleType5 = ""
                    CurrTag5 = ""
                    CurrFloor5 = ""
                    currFunc5 = ""
                    currClosest5 = ""
                    CurrType5 = ""
                    CurrSampleNo5 = ""
                    currNote5 = ""
                    currTime5 = ""
                End If
                ' Slot six fills the band whose catalog line is at top 368 and whose detail line
                ' is at 380. It is the last slot before the one that decides whether the loop goes
                ' on.
                If ReadFixtureRow(Reader) Then

                    currCatID6 = If(IsDBNull(Reader.Item("CatalogID")), "", Reader.Item("CatalogID"))

                    currSampleType6 = If(IsDBNull(Reader.Item("SampleType")), "", Reader.Item("SampleType"))
                    CurrTag6 = If(IsDBNull(Reader.Item("AssetTag")), "", Reader.Item("AssetTag"))
                    CurrFloor6 = If(IsDBNull(Reader.Item("Floor")), "", Reader.Item("Floor"))
                    currFunc6 = If(IsDBNull(Reader.Item("functionSpace")), "", Reader.Item("functionSpace"))
                    currClosest6 = If(IsDBNull(Reader.Item("ClosetRoom")), "", Reader.Item("ClosetRoom"))
                    CurrType6 = If(IsDBNull(Reader.Item("FixtureType")), "", Reader.Item("FixtureType"))

                    If (Not IsDBNull(Reader.Item("SampleSequenceNumber"))) Then
                        If SampleSequenceType = "Sequential SampleIDs" Then
                            If Val(If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber"))) < 100 Then
                                CurrSampleNo6 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 2)
                            Else
                                CurrSampleNo6 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 3)
                            End If
                        Else
                            CurrSampleNo6 = Reader.Item("SampleSequenceNumber")
                        End If
                    Else
                        CurrSampleNo6 = "000"

                    End If

                    currNote6 = If(IsDBNull(Reader.Item("WELDALIASampleID")), "", Reader.Item("WELDALIASampleID"))
                    Try
                        Dim EnteredDate As Date = CDate(Reader.Item("EnteredDTG"))
                        currTime6 = EnteredDate.ToShortTimeString
                    Catch ex As Exception
                        currTime6 = ""
                    End Try
                Else
                    currCatID6 = ""

                    currSampleType6 = ""
                    CurrTag6 = ""
                    CurrFloor6 = ""
                    currFunc6 = ""
                    currClosest6 = ""
                    CurrType6 = ""
                    CurrSampleNo6 = ""
                    currNote6 = ""
                    currTime6 = ""
                End If
                ' Set before slot seven and cleared only when slot seven finds no row, so a page
                ' with fewer than seven rows is always the last page written. A full seventh slot
                ' leaves it True, and the loop then relies on the page-number check below to stop.
                incrementPage = True
                ' Slot seven is the only slot whose outcome decides whether another page follows.
                ' Its band has the catalog line at top 411 and the detail line at 422.
                If ReadFixtureRow(Reader) Then

                    currCatID7 = If(IsDBNull(Reader.Item("CatalogID")), "", Reader.Item("CatalogID"))

                    currSampleType7 = If(IsDBNull(Reader.Item("SampleType")), "", Reader.Item("SampleType"))
                    CurrTag7 = If(IsDBNull(Reader.Item("AssetTag")), "", Reader.Item("AssetTag"))
                    CurrFloor7 = If(IsDBNull(Reader.Item("Floor")), "", Reader.Item("Floor"))
                    currFunc7 = If(IsDBNull(Reader.Item("functionSpace")), "", Reader.Item("functionSpace"))
                    currClosest7 = If(IsDBNull(Reader.Item("ClosetRoom")), "", Reader.Item("ClosetRoom"))
                    CurrType7 = If(IsDBNull(Reader.Item("FixtureType")), "", Reader.Item("FixtureType"))

                    If (Not IsDBNull(Reader.Item("SampleSequenceNumber"))) Then
                        If SampleSequenceType = "Sequential SampleIDs" Then
                            If Val(If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber"))) < 100 Then
                                CurrSampleNo7 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 2)
                            Else
                                CurrSampleNo7 = Strings.Right("00" & If(IsDBNull(Reader.Item("SampleSequenceNumber")), "", Reader.Item("SampleSequenceNumber")), 3)
                            End If
                        Else
                            CurrSampleNo7 = Reader.Item("SampleSequenceNumber")
                        End If


                    Else
                        CurrSampleNo7 = "000"

                    End If
                    currNote7 = If(IsDBNull(Reader.Item("WELDALIASampleID")), "", Reader.Item("WELDALIASampleID"))
                    Try
                        Dim EnteredDate As Date = CDate(Reader.Item("EnteredDTG"))
                        currTime7 = EnteredDate.ToShortTimeString
                    Catch ex As Exception
                        currTime7 = ""
                    End Try
                Else
                    currCatID7 = ""

                    currSampleType7 = ""
                    CurrTag7 = ""
                    CurrFloor7 = ""
                    currFunc7 = ""
                    currClosest7 = ""
                    CurrType7 = ""
                    CurrSampleNo7 = ""
                    currNote7 = ""
                    currTime7 = ""
                    ' An empty slot seven means the reader has no usable rows left, so any further
                    ' page could hold only blank slots. Clearing the flag makes this page the last
                    ' one.
                    incrementPage = False
                End If

                ' The head and style classes are the same on every page. The cls_ names are used
                ' by the div elements below, so a class renamed here must be renamed there too.
                writer.WriteLine("<html>")
                ' A StreamWriter opened with only a path and an append flag writes UTF-8, which
                ' matches the charset declared here.
                writer.WriteLine("<head><meta http-equiv=Content-Type content=""text/html; charset=UTF-8""> ")
                writer.WriteLine("<style type=""text/css""> ")
                ' The style rules are wrapped in <!-- and --> markers. Inside a style element the
                ' CSS parser skips these markers, so the rules still apply.
                writer.WriteLine("<!-- ")
                ' Each class is declared twice with the same settings, once for span and once for
                ' div. Each text line below puts a span inside a div of the same class.
                writer.WriteLine("span.cls_003{font-family:Times,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_003{font-family:Times,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_002{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_002{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none}")
                writer.WriteLine("span.cls_004{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_004{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_005{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_005{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_006{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_006{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_007{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_007{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_009{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_009{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_012{font-family:Arial,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_012{font-family:Arial,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_008{font-family:Arial,serif;font-size:12.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_008{font-family:Arial,serif;font-size:12.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_010{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_010{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_011{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_011{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_021{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_021{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_015{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_015{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_013{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_013{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_014{font-family:Arial,serif;font-size:11.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_014{font-family:Arial,serif;font-size:11.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_023{font-family:Arial,serif;font-size:19.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_023{font-family:Arial,serif;font-size:19.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_022{font-family:Arial,serif;font-size:13.6px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_022{font-family:Arial,serif;font-size:13.6px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_024{font-family:Arial,serif;font-size:6.0px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_024{font-family:Arial,serif;font-size:6.0px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_016{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_016{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_017{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_017{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_018{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_018{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                ' Unlike the other pairs, cls_025 differs between span and div: only the span is
                ' underlined. The first email address sits in such a span.
                writer.WriteLine("span.cls_025{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: underline} ")
                writer.WriteLine("div.cls_025{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_019{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_019{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("span.cls_020{font-family:Arial,serif;font-size:5.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                writer.WriteLine("div.cls_020{font-family:Arial,serif;font-size:5.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                ' Closes the marker that "<!--" opened above.
                writer.WriteLine("--> ")
                writer.WriteLine("</style> ")
                writer.WriteLine("</head> ")

                ' Every element of the body sits inside one absolutely placed box, so the page
                ' keeps its layout at any window width.
                writer.WriteLine("<body> ")
                ' A fixed 792 by 612 pixel box. The margin-left of -396px is half the width, which
                ' centres the box under left:50%. Every field below is placed in pixels inside it.
                writer.WriteLine("<div style=""position:absolute;left:50%;margin-left:-396px;top:0px;width:792px;height:612px;border-style:outset;overflow:hidden""> ")
                ' This first child holds the background image at the top left corner of the box.
                ' The positioned divs after it come later in the document, so they are drawn over
                ' the image.
                writer.WriteLine("<div style=""position:absolute;left:0px;top:0px""> ")
                ' The background is a relative path, so it is looked up next to the page file in
                ' \my documents\. The copy at the end of the method puts it there.
                writer.WriteLine("<img src=""background1.jpg"" width=792 height=612></div> ")

                'Report Title and page number
                writer.WriteLine("<div style=""position:absolute;left:171.50px;top:15.50px"" class=""cls_003""><span class=""cls_003"">POTABLE WATER SAMPLING FOR LEAD CONCENTRATION SAMPLE COLLECTION FORM</span></div> ")
                ' Unpadded here, unlike in the file name, so page 3 of 12 shows as "Page  3 of
                ' 12".
                writer.WriteLine("<div style=""position:absolute;left:729.00px;top:16.50px"" class=""cls_002""><span class=""cls_002"">Page  " & basePageX & " of " & pageTotal & "</span></div> ")

                'Client Information
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:33.50px"" class=""cls_004""><span class=""cls_004"">CLIENT INFORMATION</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:359.00px;top:33.50px"" class=""cls_004""><span class=""cls_004"">CONSULTANT INFORMATION</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:45.00px"" class=""cls_005""><span class=""cls_005"">Name:</span></div> ")
                ' ClientName is printed in blue bold cls_006, the same style as the consultant
                ' name across the page at left 404.5.
                writer.WriteLine("<div style=""position:absolute;left:58.50px;top:43.50px"" class=""cls_006""><span class=""cls_006"">" & ClientName & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:359.00px;top:45.00px"" class=""cls_005""><span class=""cls_005"">Name:</span></div> ")
                ' CurrentConsContact comes from the ConsultantCompany column of the Users row.
                writer.WriteLine("<div style=""position:absolute;left:404.50px;top:43.50px"" class=""cls_006""><span class=""cls_006"">" & CurrentConsContact & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:637.00px;top:46.00px"" class=""cls_007""><span class=""cls_007"">DATE OF SAMPLING:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:54.50px"" class=""cls_005""><span class=""cls_005"">Address:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:359.00px;top:57.00px"" class=""cls_005""><span class=""cls_005"">Address</span></div> ")
                ' The consultant address comes from the Users row and is printed in blue cls_009,
                ' level with the client address.
                writer.WriteLine("<div style=""position:absolute;left:404.50px;top:55.50px"" class=""cls_009""><span class=""cls_009"">" & CurrentAddress & "</span></div> ")
                ' StartDate, the date from the first matched sample row, sits under "DATE OF
                ' SAMPLING:" and is the same on every page.
                writer.WriteLine("<div style=""position:absolute;left:687.00px;top:53.50px"" class=""cls_012""><span class=""cls_012"">" & StartDate & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:62.34px;top:54.00px"" class=""cls_008""><span class=""cls_008"">" & ClientRepAddr & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:359.00px;top:69.00px"" class=""cls_005""><span class=""cls_005"">Project Manager:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:449.50px;top:67.50px"" class=""cls_010""><span class=""cls_010"">" & ProjManager & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:577.50px;top:68.50px"" class=""cls_011""><span class=""cls_011"">Project No.:</span></div> ")
                ' ProjectNo is printed in cls_012 at 10.6px bold, a larger type than the
                ' consultant block's other values.
                writer.WriteLine("<div style=""position:absolute;left:674.50px;top:65.50px"" class=""cls_012""><span class=""cls_012"">" & ProjectNo & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:79.50px"" class=""cls_005""><span class=""cls_005"">Client Rep:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:73.50px;top:78.00px"" class=""cls_010""><span class=""cls_010"">" & Projectmanager & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:193.50px;top:79.00px"" class=""cls_011""><span class=""cls_011"">W.O. No.:</span></div> ")
                ' The work order number sits on the Client Rep line, to the right at left 238.5.
                writer.WriteLine("<div style=""position:absolute;left:238.50px;top:78.00px"" class=""cls_010""><span class=""cls_010"">" & WorkOrderNo & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:359.00px;top:79.50px"" class=""cls_005""><span class=""cls_005"">Inspector:</span></div> ")
                ' UserLastName holds the UserName column of the Users row.
                writer.WriteLine("<div style=""position:absolute;left:404.50px;top:78.00px"" class=""cls_021""><span class=""cls_021"">" & UserLastName & "</span></div> ")

                'Project Information
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:90.00px"" class=""cls_004""><span class=""cls_004"">PROJECT INFORMATION</span></div> ")
                ' The project labels sit at top 101, and their values sit just under them at top
                ' 108.
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG ID:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:73.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG No. /Name:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:344.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">GEO DIST></span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:389.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG Address:</span></div> ")
                ' The trimmed building ID is the value shown under "BLDG ID:", so the page, the
                ' file names and the queries all show the same ID.
                writer.WriteLine("<div style=""position:absolute;left:29.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BuildingID & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:73.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BldgName & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:359.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & GeoDistrict & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:444.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BldgAddress & "</span></div> ")
                ' The borough uses cls_015 at top 111, a smaller bold type placed slightly lower
                ' than the other values in this row.
                writer.WriteLine("<div style=""position:absolute;left:622.50px;top:111.00px"" class=""cls_015""><span class=""cls_015"">" & BoroF & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:712.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & StateCode & "</span></div> ")
                ' The zip at left 748.5 is the rightmost value in the row. Text that runs past the
                ' 792px box is cut off because the box hides overflow.
                writer.WriteLine("<div style=""position:absolute;left:748.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & ZipF & "</span></div> ")

                'Sample Data
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:121.00px"" class=""cls_004""><span class=""cls_004"">SAMPLE DATA</span></div> ")
                ' The column headings below are fixed text and are repeated on every page.
                writer.WriteLine("<div style=""position:absolute;left:274.00px;top:131.50px"" class=""cls_013""><span class=""cls_013"">SAMPLE DESCRIPTION</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:627.50px;top:132.50px"" class=""cls_007""><span class=""cls_007"">Container/</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:631.00px;top:141.00px"" class=""cls_007""><span class=""cls_007"">Sample</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:744.00px;top:141.00px"" class=""cls_004""><span class=""cls_004"">Lead Conc.</span></div> ")
                ' The catalog and tag heading sits over the left column. Each band prints its
                ' catalog ID there, with its tag on the line below.
                writer.WriteLine("<div style=""position:absolute;left:77.50px;top:148.50px"" class=""cls_013""><span class=""cls_013"">FENVIVEL Catalog # / TAG#</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:250.00px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Floor</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:327.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Functional Space</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:453.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Closest Room</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:563.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Type</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:625.50px;top:149.50px"" class=""cls_007""><span class=""cls_007"">No./barcode</span></div> ")
                ' "Time of Collection" sits over the left half of the column where each band's
                ' time is printed, at left 678.
                writer.WriteLine("<div style=""position:absolute;left:674.00px;top:149.50px"" class=""cls_004""><span class=""cls_004"">Time of Collection</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:755.00px;top:149.50px"" class=""cls_004""><span class=""cls_004"">(ppb)</span></div> ")

                ' A CSV line is written only when the trimmed CatalogID is not blank, so blank
                ' slots on the last page add no lines. Fields are joined without quoting, so
                ' commas in the text fields become hyphens to keep the columns under the header.
                If LTrim(RTrim(currCatID1)) <> "" Then
                    ' The values go out in header order, ten fields joined by nine commas, and
                    ' each slot adds at most one line.
                    filewriter.WriteLine(currCatID1 & "," & Replace(CurrTag1, ",", "-") & "," & CurrFloor1 & "," & Replace(currFunc1, ",", "-") & _
                                         "," & Replace(currClosest1, ",", "-") & "," & Replace(CurrType1, ",", "-") & "," & CurrSampleNo1 & _
                                         "," & Replace(currNote1, ",", "-") & "," & currSampleType1 & "," & currTime1)


                End If
                ' Each slot is a fixed band. Tops step by about 40 to 44 px from slot one at 161
                ' down to slot seven at 411, above the chain of custody block at 447.5. An eighth
                ' slot would need the blocks below moved down.
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:161.00px"" class=""cls_014""><span class=""cls_014"">" & currCatID1 & "</span></div> ")


                ' The sample number is printed in cls_023 at 19.1px, the largest text on the page,
                ' at the top right of its band.
                writer.WriteLine("<div style=""position:absolute;left:628.00px;top:155.50px"" class=""cls_023""><span class=""cls_023"">" & CurrSampleNo1 & "</span></div> ")
                ' Slot one's floor, functional space, closest room and type share one line at top
                ' 172.5, under the matching headings at 148.5.
                writer.WriteLine("<div style=""position:absolute;left:257.00px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & CurrFloor1 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:315.50px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & currFunc1 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:454.00px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & currClosest1 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:528.00px;top:172.50px"" class=""cls_011""><span class=""cls_011"">" & CurrType1 & "</span></div> ")

                ' The time goes in cls_022 at 13.6px, beside the sample number and under the "Time
                ' of Collection" heading.
                writer.WriteLine("<div style=""position:absolute;left:678.00px;top:169.00px"" class=""cls_022""><span class=""cls_022"">" & currTime1 & "</span></div> ")
                ' The "TAG:" label is written even for a blank slot. The tag value follows on the
                ' same line at left 43.5.
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:180.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:43.50px;top:180.50px"" class=""cls_014""><span class=""cls_014"">" & CurrTag1 & "</span></div> ")
                ' The sample ID and the sample type share the line at top 179.5, printed at left
                ' 627 and left 745.
                writer.WriteLine("<div style=""position:absolute;left:627.00px;top:179.50px"" class=""cls_008""><span class=""cls_008"">" & currNote1 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:745.00px;top:179.50px"" class=""cls_008""><span class=""cls_008"">" & currSampleType1 & "</span></div> ")

                ' Each slot writes its CSV line just before its own HTML band, so CSV rows keep
                ' the same slot order as the page.
                If LTrim(RTrim(currCatID2)) <> "" Then
                    filewriter.WriteLine(currCatID2 & "," & Replace(CurrTag2, ",", "-") & "," & CurrFloor2 & "," & Replace(currFunc2, ",", "-") & _
                                                             "," & Replace(currClosest2, ",", "-") & "," & Replace(CurrType2, ",", "-") & "," & CurrSampleNo2 & _
                                                             "," & Replace(currNote2, ",", "-") & "," & currSampleType2 & "," & currTime2)


                End If
                ' Slot two's catalog ID, in cls_014 at 11.1px like every slot's catalog and tag
                ' text.
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:200.50px"" class=""cls_014""><span class=""cls_014"">" & currCatID2 & "</span></div> ")



                ' Slot two's sample number sits 5.5px above its catalog line, as in the other
                ' bands.
                writer.WriteLine("<div style=""position:absolute;left:628.00px;top:195.00px"" class=""cls_023""><span class=""cls_023"">" & CurrSampleNo2 & "</span></div> ")

                writer.WriteLine("<div style=""position:absolute;left:257.00px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & CurrFloor2 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:315.50px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & currFunc2 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:454.00px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & currClosest2 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:528.00px;top:214.50px"" class=""cls_011""><span class=""cls_011"">" & CurrType2 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:678.00px;top:211.00px"" class=""cls_022""><span class=""cls_022"">" & currTime2 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:223.00px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:43.50px;top:223.00px"" class=""cls_014""><span class=""cls_014"">" & CurrTag2 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:627.00px;top:222.00px"" class=""cls_008""><span class=""cls_008"">" & currNote2 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:745.00px;top:222.00px"" class=""cls_008""><span class=""cls_008"">" & currSampleType2 & "</span></div> ")

                ' Slot three's CSV line. A slot blanked on the last page has an empty catalog ID
                ' and so adds nothing.
                If LTrim(RTrim(currCatID3)) <> "" Then
                    filewriter.WriteLine(currCatID3 & "," & Replace(CurrTag3, ",", "-") & "," & CurrFloor3 & "," & Replace(currFunc3, ",", "-") & _
                                                             "," & Replace(currClosest3, ",", "-") & "," & Replace(CurrType3, ",", "-") & "," & CurrSampleNo3 & _
                                                             "," & Replace(currNote3, ",", "-") & "," & currSampleType3 & "," & currTime3)


                End If
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:244.50px"" class=""cls_014""><span class=""cls_014"">" & currCatID3 & "</span></div> ")


                ' Slot three's sample number, at the same left edge of 628 as every band.
                writer.WriteLine("<div style=""position:absolute;left:628.00px;top:239.00px"" class=""cls_023""><span class=""cls_023"">" & CurrSampleNo3 & "</span></div> ")

                writer.WriteLine("<div style=""position:absolute;left:257.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & CurrFloor3 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:315.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & currFunc3 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:454.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & currClosest3 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:528.00px;top:256.50px"" class=""cls_011""><span class=""cls_011"">" & CurrType3 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:678.00px;top:253.00px"" class=""cls_022""><span class=""cls_022"">" & currTime3 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:264.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:43.50px;top:264.50px"" class=""cls_014""><span class=""cls_014"">" & CurrTag3 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:627.00px;top:263.50px"" class=""cls_008""><span class=""cls_008"">" & currNote3 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:745.00px;top:263.50px"" class=""cls_008""><span class=""cls_008"">" & currSampleType3 & "</span></div> ")


                ' Slot four's CSV line follows the same ten-column order as the header.
                If LTrim(RTrim(currCatID4)) <> "" Then
                    filewriter.WriteLine(currCatID4 & "," & Replace(CurrTag4, ",", "-") & "," & CurrFloor4 & "," & Replace(currFunc4, ",", "-") & _
                                         "," & Replace(currClosest4, ",", "-") & "," & Replace(CurrType4, ",", "-") & "," & CurrSampleNo4 & _
                                         "," & Replace(currNote4, ",", "-") & "," & currSampleType4 & "," & currTime4)


                End If
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:285.00px"" class=""cls_014""><span class=""cls_014"">" & currCatID4 & "</span></div> ")


                ' Slot four's sample number, 40.5px below slot three's.
                writer.WriteLine("<div style=""position:absolute;left:628.00px;top:279.50px"" class=""cls_023""><span class=""cls_023"">" & CurrSampleNo4 & "</span></div> ")

                writer.WriteLine("<div style=""position:absolute;left:257.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & CurrFloor4 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:315.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & currFunc4 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:454.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & currClosest4 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:528.00px;top:297.00px"" class=""cls_011""><span class=""cls_011"">" & CurrType4 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:678.00px;top:293.50px"" class=""cls_022""><span class=""cls_022"">" & currTime4 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:305.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:43.50px;top:305.50px"" class=""cls_014""><span class=""cls_014"">" & CurrTag4 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:627.00px;top:304.50px"" class=""cls_008""><span class=""cls_008"">" & currNote4 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:745.00px;top:304.50px"" class=""cls_008""><span class=""cls_008"">" & currSampleType4 & "</span></div> ")

                ' Slot five's CSV line. Commas in its text fields are turned into hyphens in the
                ' same way as in the other slots.
                If LTrim(RTrim(currCatID5)) <> "" Then
                    filewriter.WriteLine(currCatID5 & "," & Replace(CurrTag5, ",", "-") & "," & CurrFloor5 & "," & Replace(currFunc5, ",", "-") & _
                                         "," & Replace(currClosest5, ",", "-") & "," & Replace(CurrType5, ",", "-") & "," & CurrSampleNo5 & _
                                         "," & Replace(currNote5, ",", "-") & "," & currSampleType5 & "," & currTime5)


                End If

                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:327.00px"" class=""cls_014""><span class=""cls_014"">" & currCatID5 & "</span></div> ")


                ' Slot five's sample number, at top 321.5.
                writer.WriteLine("<div style=""position:absolute;left:628.00px;top:321.50px"" class=""cls_023""><span class=""cls_023"">" & CurrSampleNo5 & "</span></div> ")

                writer.WriteLine("<div style=""position:absolute;left:257.00px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & CurrFloor5 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:315.00px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & currFunc5 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:454.50px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & currClosest5 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:528.00px;top:338.00px"" class=""cls_011""><span class=""cls_011"">" & CurrType5 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:678.00px;top:334.50px"" class=""cls_022""><span class=""cls_022"">" & currTime5 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:347.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:43.50px;top:347.50px"" class=""cls_014""><span class=""cls_014"">" & CurrTag5 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:627.00px;top:346.50px"" class=""cls_008""><span class=""cls_008"">" & currNote5 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:745.00px;top:346.50px"" class=""cls_008""><span class=""cls_008"">" & currSampleType5 & "</span></div> ")

                ' Slot six's CSV line. It is written only when the trimmed catalog ID is not
                ' blank.
                If LTrim(RTrim(currCatID6)) <> "" Then
                    filewriter.WriteLine(currCatID6 & "," & Replace(CurrTag6, ",", "-") & "," & CurrFloor6 & "," & Replace(currFunc6, ",", "-") & _
                                         "," & Replace(currClosest6, ",", "-") & "," & Replace(CurrType6, ",", "-") & "," & CurrSampleNo6 & _
                                         "," & Replace(currNote6, ",", "-") & "," & currSampleType6 & "," & currTime6)


                End If
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:368.00px"" class=""cls_014""><span class=""cls_014"">" & currCatID6 & "</span></div> ")


                ' Slot six's sample number, at top 362.5.
                writer.WriteLine("<div style=""position:absolute;left:628.00px;top:362.50px"" class=""cls_023""><span class=""cls_023"">" & CurrSampleNo6 & "</span></div> ")

                writer.WriteLine("<div style=""position:absolute;left:257.00px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & CurrFloor6 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:315.00px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & currFunc6 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:454.50px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & currClosest6 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:528.00px;top:380.00px"" class=""cls_011""><span class=""cls_011"">" & CurrType6 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:678.00px;top:376.50px"" class=""cls_022""><span class=""cls_022"">" & currTime6 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:389.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:43.50px;top:389.50px"" class=""cls_014""><span class=""cls_014"">" & CurrTag6 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:627.00px;top:388.50px"" class=""cls_008""><span class=""cls_008"">" & currNote6 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:745.00px;top:388.50px"" class=""cls_008""><span class=""cls_008"">" & currSampleType6 & "</span></div> ")

                ' Slot seven's CSV line is the last line a full page adds to the CSV.
                If LTrim(RTrim(currCatID7)) <> "" Then
                    filewriter.WriteLine(currCatID7 & "," & Replace(CurrTag7, ",", "-") & "," & CurrFloor7 & "," & Replace(currFunc7, ",", "-") & _
                                         "," & Replace(currClosest7, ",", "-") & "," & Replace(CurrType7, ",", "-") & "," & CurrSampleNo7 & _
                                         "," & Replace(currNote7, ",", "-") & "," & currSampleType7 & "," & currTime7)


                End If
                ' Slot seven's catalog line at 411 is the lowest band. Its tag line at 431.5 ends
                ' just above the chain of custody heading at 447.5.
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:411.00px"" class=""cls_014""><span class=""cls_014"">" & currCatID7 & "</span></div> ")


                writer.WriteLine("<div style=""position:absolute;left:628.00px;top:405.50px"" class=""cls_023""><span class=""cls_023"">" & CurrSampleNo7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:257.00px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & CurrFloor7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:315.50px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & currFunc7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:454.50px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & currClosest7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:528.00px;top:422.00px"" class=""cls_011""><span class=""cls_011"">" & CurrType7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:678.00px;top:418.50px"" class=""cls_022""><span class=""cls_022"">" & currTime7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.50px;top:431.50px"" class=""cls_014""><span class=""cls_014"">TAG:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:43.50px;top:431.50px"" class=""cls_014""><span class=""cls_014"">" & CurrTag7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:627.00px;top:430.50px"" class=""cls_008""><span class=""cls_008"">" & currNote7 & "</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:745.00px;top:430.50px"" class=""cls_008""><span class=""cls_008"">" & currSampleType7 & "</span></div> ")

                ' The chain of custody and laboratory blocks are fixed text, the same on every
                ' page apart from the signature image and the two email addresses.
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:447.50px"" class=""cls_004""><span class=""cls_004"">CHAIN OF CUSTODY</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:419.00px;top:447.50px"" class=""cls_004""><span class=""cls_004"">LABORATORY INFORMATION</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Relinquished By:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:133.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Received By:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:268.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Date:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:329.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Time:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:419.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Lab Name:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:606.99px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Date:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:666.99px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Time:</span></div> ")
                ' The "Method of Analysis" label uses cls_024 at 6px, the smallest bold style, so
                ' that it fits near the right edge.
                writer.WriteLine("<div style=""position:absolute;left:733.00px;top:457.50px"" class=""cls_024""><span class=""cls_024"">Method of Analysis:</span></div> ")

                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:476.00px"" class=""cls_007""><span class=""cls_007"">I.</span></div> ")
                ' fname names a .jpg, without extension, looked up next to the page file and drawn
                ' at 70 by 14 pixels.
                writer.WriteLine("<div style=""position:absolute;left:25.00px;top:469.00px"">  <img src=""" & fname & ".jpg"" width=70 height=14></div> ")
                writer.WriteLine("<div style=""position:absolute;left:419.00px;top:476.00px"" class=""cls_007""><span class=""cls_007"">Analyzed By:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:492.00px"" class=""cls_007""><span class=""cls_007"">II.</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:419.00px;top:492.00px"" class=""cls_007""><span class=""cls_007"">QC By:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:507.00px"" class=""cls_007""><span class=""cls_007"">III.</span></div> ")
                ' The shipment method is fixed text beside this label, not read from any data.
                writer.WriteLine("<div style=""position:absolute;left:419.00px;top:507.00px"" class=""cls_007""><span class=""cls_007"">Method of shipment/delivery:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:523.99px;top:507.00px"" class=""cls_007""><span class=""cls_007"">Hand Delievery</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">INSTRUCTIONS TO THE LABORATORY</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:268.50px;top:521.50px"" class=""cls_015""><span class=""cls_015"">Email results ASAP To:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:449.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">Container Info:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:524.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">COMMENTS:</span></div> ")
                writer.WriteLine("<div style=""position:absolute;left:13.00px;top:532.00px"" class=""cls_005""><span class=""cls_005"">Turnaround Time:</span></div> ")
                ' The turnaround time is fixed at five days on every page.
                writer.WriteLine("<div style=""position:absolute;left:87.99px;top:532.00px"" class=""cls_005""><span class=""cls_005"">5 Days</span></div> ")
                ' The first email line is underlined through cls_025. The second one, below, uses
                ' cls_018, which has no underline.
                writer.WriteLine("<div style=""position:absolute;left:269.50px;top:531.50px"" class=""cls_016""><span class=""cls_016"">" & ChrW(&HF053) & "</span><span class=""cls_017"">  Email: </span><span class=""cls_018"">    </span><span class=""cls_025"">" & emailAddr & "</span></div> ")
                ' The subscript 3 is drawn in cls_020 at 5.5px inside a sub element.
                writer.WriteLine("<div style=""position:absolute;left:449.00px;top:531.50px"" class=""cls_019""><span class=""cls_019"">Preservative:  HNO</span><span class=""cls_020""><sub>3</sub></span></div> ")

                ' The second address uses cls_018, blue like cls_025 but with no underline, and
                ' has no spacer span before it.
                writer.WriteLine("<div style=""position:absolute;left:269.50px;top:542.00px"" class=""cls_016""><span class=""cls_016"">" & ChrW(&HF053) & "</span><span class=""cls_017"">  Email: </span><span class=""cls_018"">" & email2 & "</span></div> ")

                writer.WriteLine("<div style=""position:absolute;left:449.00px;top:542.00px"" class=""cls_019""><span class=""cls_019"">Size:</span></div> ")

                ' The container size, like the preservative, is fixed text.
                writer.WriteLine("<div style=""position:absolute;left:494.00px;top:542.00px"" class=""cls_019""><span class=""cls_019"">250 ml</span></div> ")


                ' Closes the 792 by 612 box that was opened right after the body tag.
                writer.WriteLine("</div> ")
                writer.WriteLine("</body> ")
                writer.WriteLine("</html> ")


                ' Close flushes the page to disk. End Using then disposes a writer that is already
                ' closed, which StreamWriter allows.
                writer.Close()
                End Using

                ' Ends after a short page. Otherwise it moves to the next page number, which the
                ' check below compares with pageTotal.
                If Not incrementPage Then
                    ' A short page has just been closed, so leaving here writes no further page
                    ' and no further CSV line.
                    Exit While


                Else

                    ' basePageX goes through Val and back to text, so after page 1 it holds "2".
                    ' The new value is used in the next file name and page header.
                    basePageX = Val(basePageX) + 1
                    ' When the rows fill the pages exactly, slot seven is never empty, so this
                    ' check is the only stop. For example, 14 rows give pageTotal 2, and after
                    ' page 2 basePageX becomes 3 and the loop ends. Without it an extra page of
                    ' blank slots would be written.
                    If Val(basePageX) > Val(pageTotal) Then
                        ' Leaving here skips a page that would show a number above the printed
                        ' total.
                        Exit While
                    End If
                End If
            End While
            Finally

            ' Closed after every page is written, or when an error stops the pages, so the CSV
            ' holds the rows of all written pages in query order.
            filewriter.Close()
            End Try

        End Using

        Dim DESTRemoteFILENAME As String
        Dim SRCremotefilename As String

        ' DESTRemoteFILENAME is the file the copy reads from, and SRCremotefilename, despite its
        ' name, is where the copy is written.
        DESTRemoteFILENAME = "\RennoLor\background1.jpg"

        ' This is the same folder the page files are written to, spelled with capitals. Windows
        ' file names are not case sensitive, so the relative image path in the pages finds this
        ' file.
        SRCremotefilename = "\My Documents\background1.jpg"

        ' The background image is copied into \My Documents only when it is missing, so an
        ' existing copy is never overwritten. This step is outside any Try, so a missing source
        ' file raises to the caller.
        If System.IO.File.Exists(SRCremotefilename) Then

        Else
            ' File.Copy without an overwrite flag raises if the target exists, which the Exists
            ' check above rules out. It also raises when the source file is missing.
            System.IO.File.Copy(DESTRemoteFILENAME, SRCremotefilename)
        End If

        ' Lets pending window messages run before the modal message box is shown.
        System.Windows.Forms.Application.DoEvents()
        ' Shown after all files are written. Its OK or Cancel result is not read.
        MsgBox("Chain of Custody queued to server", MsgBoxStyle.OkCancel)

    End Sub
#End Region

End Class
