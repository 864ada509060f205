' Produces the field-verification output for one building: it reads the consultant details of the
' user whose userID equals UserName, queries that building's sample inventory joined to its
' fixture list, and writes a timestamped CSV file starting with a header row, plus a positioned
' HTML page under \my documents\. The page carries client, consultant, building, login/logout and
' signature details, and its title is chosen by CallerModule. One reader is walked in fixed slots
' of seven rows per page, and whether the seventh slot found a row decides if paging continues.
' Option Strict Off lets the reader's Object values be assigned to String and Date locals by
' runtime conversion, which is why DBNull is filtered before each assignment. After the files are
' closed, the page background image is copied next to them and a message box reports completion.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlServerCe
Partial Friend Class reports


    Public Sub VerificationExecute(ByVal fname As String, ByVal CurrentBLDG As String, ByVal UserName As String, ByVal BUILDINGNAME As String, ByVal GEO_DIST As String, ByVal ADDRESS As String, ByVal State_Code As String, ByVal Boro As String, ByVal Zip As String, ByVal SampleSequenceType As String, ByVal CallerModule As String)
        ' In VB.NET the single As String at the end applies to every name in this list, so all
        ' eleven are String; they hold header values copied from the parameters, fixed literals
        ' and settings.
        Dim BLDGID, BLDGNAME, CLIENTNAME, CLIENTADDRESS, bldgaddress, stateNY, ERNO, zipcode, straw, FOCUSAREA, PFI As String

        ' These CatalogID/Tag pairs, together with the Floor, FuncSpace, ClosetRoom, FixtureType,
        ' SampleSeqNUm, SampleNUm and TimeOfCollection locals below, form seven slots (Cohort,
        ' Flush, Walkthrough, PostRemediation, Fixture5, Fixture6, Fixture7); each slot receives
        ' one row per loop pass, in that order, from the shared reader.
        Dim CohortCatalogID As String
        Dim CohortTag As String
        Dim FlushCatalogID As String
        Dim FlushTag As String
        Dim WalkthroughCatalogID As String
        Dim WalkthroughTag As String
        Dim ConsultantCompany As String
        Dim ConsultantAddress As String
        Dim ProjectManager As String
        Dim email1 As String
        Dim email2 As String

        Dim PostRemediationCatalogID As String
        Dim PostRemediationTag As String
        Dim WorkOrderNo As String

        Dim CohortSampleNUm As String
        Dim FlushSampleNUm As String
        Dim WalkthroughSampleNUm As String
        ' Set True before the seventh read of each page and back to False only when that read
        ' finds no row; the paging test after the page is written reads it.
        Dim FirstRecord As Boolean

        Dim CohortFloor As String
        Dim CohortFuncSpace As String
        Dim CohortClosetRoom As String
        Dim CohortFixtureType As String

        Dim FlushFloor As String
        Dim FlushFuncSpace As String
        Dim FlushClosetRoom As String
        Dim FlushFixtureType As String

        Dim WalkthroughFloor As String
        Dim WalkthroughFuncSpace As String
        Dim walkthroughClosetRoom As String
        Dim WalkthroughFixtureType As String

        Dim CohortSampleSeqNUm As String
        Dim FlushSampleSeqNUm As String
        Dim WalkthroughSampleSeqNUm As String

        Dim CohortTimeOfCollection As String
        Dim FlushTimeOfCollection As String
        Dim WalkthroughTimeOfCollection As String

        Dim PostremediationFloor As String
        Dim PostremediationFuncSpace As String
        Dim PostremediationClosetRoom As String
        Dim PostremediationFixtureType As String
        Dim PostRemediationSampleSeqNUm As String
        Dim PostRemediationSampleNUm As String
        Dim PostRemediationTimeOfCollection As String

        Dim Fixture5CatalogID As String
        Dim Fixture5Tag As String
        Dim Fixture5Floor As String
        Dim Fixture5FuncSpace As String
        Dim Fixture5ClosetRoom As String
        Dim Fixture5FixtureType As String
        Dim Fixture5SampleSeqNUm As String
        Dim Fixture5SampleNUm As String
        Dim Fixture5TimeOfCollection As String

        Dim Fixture6CatalogID As String
        Dim Fixture6Tag As String
        Dim Fixture6Floor As String
        Dim Fixture6FuncSpace As String
        Dim Fixture6ClosetRoom As String
        Dim Fixture6FixtureType As String
        Dim Fixture6SampleSeqNUm As String
        Dim Fixture6SampleNUm As String
        Dim Fixture6TimeOfCollection As String

        Dim Fixture7CatalogID As String
        Dim Fixture7Tag As String
        Dim Fixture7Floor As String
        Dim Fixture7FuncSpace As String
        Dim Fixture7ClosetRoom As String
        Dim Fixture7FixtureType As String
        Dim Fixture7SampleSeqNUm As String
        Dim Fixture7SampleNUm As String
        Dim Fixture7TimeOfCollection As String

        ' Scratch Date shared by all seven slots: each slot converts its EnteredDTG into it and
        ' then formats the time from it.
        Dim curdtg As Date
        ' Page counters are kept as strings holding whole numbers; they go through Val when
        ' compared or incremented and are printed as they are in the page header and the file
        ' name.
        Dim NUmOfPages As String
        Dim LogInDTg As String
        Dim NextRO As String
        Dim VerFileName As String
        Dim SQLText As String
        ' One command variable and one reader variable serve both the Users lookup and the
        ' inventory query; the second assignment replaces the first reader.
        Dim sqlCmd As System.Data.SqlServerCe.SqlCeCommand
        Dim rsGridQuery As System.Data.SqlServerCe.SqlCeDataReader

        ' HTMLFileName and fr are rebuilt and reopened on every loop pass, one file per page; fs
        ' is opened once for the CSV and stays open across all passes.
        Dim HTMLFileName As String
        Dim fs As IO.StreamWriter

        Dim fr As IO.StreamWriter
        Dim MM As String
        Dim DD As String
        Dim Yr As String
        Dim HH As String
        Dim Min As String
        Dim Sec As String
        Dim CurDTGstr As String
        Dim UserFullName As String


        '********************************************************************************************************
        '                          DATE STRING
        '********************************************************************************************************
        Dim ReportNow As Date = Now
        ' Each component except the year is left-padded by prefixing "0" and keeping the last two
        ' characters: month 3 gives "03" and stays "03"; month 12 gives "012", trimmed to "12".
        Yr = Year(ReportNow)
        MM = Strings.Right("0" & Month(ReportNow), 2)
        DD = Strings.Right("0" & DateAndTime.Day(ReportNow), 2)
        HH = Strings.Right("0" & Hour(ReportNow), 2)
        Min = Strings.Right("0" & Minute(ReportNow), 2)
        Sec = Strings.Right("0" & Second(ReportNow), 2)
        ' With strings on both sides, + concatenates, giving a fourteen-character
        ' year-month-day-hour-minute-second stamp for a four-digit year; the CSV and every HTML
        ' page of one run use this same stamp, so their names match.
        CurDTGstr = (Yr + MM + DD + HH + Min + Sec)
        '********************************************************************************************************
        NextRO = "1"
        NUmOfPages = "1"
        LogInDTg = ""
        ' Only the first 11 characters of the stored last-login value are kept, for the DATE OF
        ' VISIT field; the full value is printed again beside Time In.
        LogInDTg = Strings.Left([Global].Settings.GetString("LastLoginDTG"), 11)

        ' Client name, address and client representative are fixed literals, so every report
        ' carries the same client block whatever the building.
        CLIENTNAME = "SAMPLE SCHOOL DISTRICT AUTHORITY"
        CLIENTADDRESS = "100 Example Avenue, Sampletown, ZZ 00000"
        PFI = "Alex Sample"
        ' Consultant fields start empty so the page still renders, with blanks, when the Users
        ' lookup fails or finds no row.
        ConsultantCompany = ""
        ConsultantAddress = ""
        ProjectManager = ""
        UserFullName = ""
        email1 = ""
        email2 = ""
        Try
            ' The connection is disposed when this Using block ends, after the needed values have
            ' been copied into locals.
            Using db As New SQLCEDatabase
                ' The user ID is bound through the @userID parameter instead of being spliced into
                ' the SQL text.
                SQLText = "SELECT userID, Password, Supervisor, UserName, ConsultantCompany, ConsultantAddress, ProjectManager, email1, email2 FROM Users WHERE userID = @userID"
                sqlCmd = db.GetSqlCommand(SQLText)
                ' If(UserName, "") binds an empty string when UserName is Nothing, so the
                ' parameter always carries a value.
                sqlCmd.Parameters.Add(New SqlCeParameter("@userID", If(UserName, "")))
                rsGridQuery = db.ExecuteReader(sqlCmd)

                ' Only the first matching user row is read; with no match, the empty defaults set
                ' above remain.
                If rsGridQuery.Read() = True Then
                    ' The IIf guard is needed because converting DBNull to String throws at run
                    ' time; IIf evaluates both branches, which is harmless here because reading a
                    ' DBNull field does not throw by itself.
                    ConsultantCompany = IIf(IsDBNull(rsGridQuery("ConsultantCompany")) = True, "", rsGridQuery("ConsultantCompany"))
                    ConsultantAddress = IIf(IsDBNull(rsGridQuery("ConsultantAddress")) = True, "", rsGridQuery("ConsultantAddress"))
                    ProjectManager = IIf(IsDBNull(rsGridQuery("ProjectManager")) = True, "", rsGridQuery("ProjectManager"))
                    ' The Users.UserName column, not the UserName argument, becomes UserFullName,
                    ' which is printed beside Inspector.
                    UserFullName = IIf(IsDBNull(rsGridQuery("UserName")) = True, "", rsGridQuery("UserName"))
                    email1 = IIf(IsDBNull(rsGridQuery("email1")) = True, "", rsGridQuery("email1"))
                    email2 = IIf(IsDBNull(rsGridQuery("email2")) = True, "", rsGridQuery("email2"))
                End If
            End Using
        Catch ex As Exception
            ' Any failure in the lookup is shown and swallowed; the button pressed is not
            ' examined, and the report continues with whatever consultant values were set before
            ' the failure.
            MsgBox("Error -- Button1Click" & vbCrLf & ex.Message, MsgBoxStyle.OkCancel)
        End Try

        ' The trimmed building ID is used both as the query parameter and in the printed header;
        ' the file names trim CurrentBLDG again on their own.
        BLDGID = LTrim(RTrim(CurrentBLDG))
        BLDGNAME = BUILDINGNAME
        FOCUSAREA = GEO_DIST
        bldgaddress = ADDRESS
        stateNY = State_Code
        ' ERNO takes the Boro argument and is printed between the building address and the state
        ' code.
        ERNO = Boro
        zipcode = Zip

        ' Both values come from settings: CurrentSurvey is printed as Project No. and WorkOrderNo
        ' as W.O. No.
        straw = [Global].Settings.GetString("CurrentSurvey")
        WorkOrderNo = [Global].Settings.GetString("WorkOrderNo")

        '********************************************************************************************************
        '********************************************************************************************************
        '                                Coding to pull up Cohort,Flush and Walkthrough
        '********************************************************************************************************
        SQLText = "Select CatalogID, AssetTag, Floor, functionSpace, ClosetRoom, FixtureType, SampleSequenceNumber, WELDALIASampleID, SampleInventoryFromField.EnteredDTG From SampleInventoryFromField INNER JOIN FixtureList ON SampleInventoryFromField.FixtureRef = FixtureList.FixtureRef WHERE BuildingID = @BuildingID ORDER BY SampleSequenceNumber, SampleInventoryFromField.FixtureRef;"
        ' This block is outside any Try, so a failure while opening the database, running the
        ' query or creating the CSV reaches the caller; the inner Try/Finally covers only the work
        ' done after the CSV writer exists.
        Using targetDB As New SQLCEDatabase()
            sqlCmd = targetDB.GetSqlCommand(SQLText)
            ' Rows are filtered by the trimmed building ID and ordered by SampleSequenceNumber,
            ' then FixtureRef, which is the order in which the slots below are filled.
            sqlCmd.Parameters.Add(New SqlCeParameter("@BuildingID", BLDGID))
            ' The reader starts before the first row; every ReadFixtureRow call below advances
            ' this same reader, so all slots on all passes share one forward-only cursor.
            rsGridQuery = targetDB.ExecuteReader(sqlCmd)

            '********************************************************************************************************
            '********************************************************************************************************
            '                            CREATE POTABLE WATER SANPLING VERIFICATION CSV FILE
            '********************************************************************************************************
            VerFileName = "\my documents\" & "VER_" & LTrim(RTrim(CurrentBLDG)) & CurDTGstr & ".CSV"
            ' Opened in append mode; the name combines the trimmed building ID with the
            ' seconds-resolution stamp, so two runs for the same building within one second would
            ' append to the same file.
            fs = New StreamWriter(VerFileName, True)
            ' The Finally closes both writers whether the loop finishes or throws.
            Try
            ' Nine column names, matching the nine values each slot collects.
            fs.WriteLine("CatalogID" & "," & "Tag" & "," & "Floor" & "," & "FunctionalSpace" & "," & "ClosestRoom" & "," & "Type" & "," & "SampleSequenceNumber" & "," & "SampleNumber" & "," & "TimeOfCollection")
            ' Each pass builds one HTML page and consumes up to seven qualifying rows from the
            ' reader.
            Do
                '********************************************************************************************************
                '********************************************************************************************************
                '                                Create VER_billding ID.html
                '********************************************************************************************************

                HTMLFileName = "\my documents\" & "VER_" & LTrim(RTrim(CurrentBLDG)) & "_page_" & Strings.Right("0" & NextRO, 2) & "_of_" & Strings.Right("0" & NUmOfPages, 2) & "_" & CurDTGstr & ".html"
                ' Both page numbers are padded to two digits: with NextRO "1" and NUmOfPages "1"
                ' the name becomes VER_<building>_page_01_of_01_<stamp>.html; append mode is used
                ' as for the CSV.
                fr = New StreamWriter(HTMLFileName, True)

                ' Slot 1 (Cohort) takes the first qualifying row of this page; each later slot
                ' calls ReadFixtureRow again on the same reader, so the slots fill strictly in
                ' query order.
                If ReadFixtureRow(rsGridQuery) = True Then
                    ' ReadFixtureRow skips rows whose CatalogID is NULL or empty, so the slot takes
                    ' the next row that has one. A single slot can therefore consume several rows.
                    ' The rows skipped here never appear on any page or in any slot.

                    CohortCatalogID = IIf(IsDBNull(rsGridQuery("CatalogID")) = True, "", rsGridQuery("CatalogID"))
                    CohortTag = IIf(IsDBNull(rsGridQuery("AssetTag")) = True, "", rsGridQuery("AssetTag"))
                    CohortFloor = IIf(IsDBNull(rsGridQuery("Floor")) = True, "", rsGridQuery("Floor"))
                    CohortFuncSpace = IIf(IsDBNull(rsGridQuery("functionSpace")) = True, "", rsGridQuery("functionSpace"))
                    CohortClosetRoom = IIf(IsDBNull(rsGridQuery("ClosetRoom")) = True, "", rsGridQuery("ClosetRoom"))
                    CohortFixtureType = IIf(IsDBNull(rsGridQuery("FixtureType")) = True, "", rsGridQuery("FixtureType"))

                    ' Sequence number formatting: a null value becomes "000"; any
                    ' SampleSequenceType other than "Sequential SampleIDs" keeps the stored value
                    ' unchanged; the sequential type pads according to the value, as traced below.
                    If IsDBNull(rsGridQuery("SampleSequenceNumber")) = False Then
                        ' Any other text, including an empty or Nothing SampleSequenceType, takes
                        ' the unpadded branch.
                        If SampleSequenceType <> "Sequential SampleIDs" Then
                            ' The stored value passes through Option Strict Off conversion with no
                            ' padding, so 7 is shown as "7".
                            CohortSampleSeqNUm = rsGridQuery("SampleSequenceNumber")
                        Else
                            ' Val of the value chooses the width: for 7, "00" & 7 is "007" and the
                            ' last two characters give "07"; for 42, "0042" gives "42".
                            If Val(IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber"))) < 100 Then
                                CohortSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 2)
                            Else
                                ' Values of 100 or more keep three characters: 123 becomes "00123"
                                ' and then "123".
                                CohortSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 3)
                            End If
                        End If
                    Else
                        ' A null sequence number is shown as "000" in every slot, whatever
                        ' SampleSequenceType is set.
                        CohortSampleSeqNUm = "000"
                    End If

                    ' WELDALIASampleID supplies the slot's sample number, the eighth CSV column.
                    CohortSampleNUm = IIf(IsDBNull(rsGridQuery("WELDALIASampleID")) = True, "", rsGridQuery("WELDALIASampleID"))
                    Try
                        ' Assigning the field to a Date throws when EnteredDTG is DBNull or not
                        ' convertible; the Catch turns that into an empty time instead of aborting
                        ' the page.
                        curdtg = rsGridQuery("EnteredDTG")
                        ' ToShortTimeString formats with the device's current culture, so the text
                        ' changes with the regional settings.
                        CohortTimeOfCollection = curdtg.ToShortTimeString()
                    Catch ex As Exception
                        CohortTimeOfCollection = ""

                    End Try

                Else
                    ' When no further qualifying row is returned, every field of the slot is
                    ' blanked so no value from an earlier pass carries over.
                    CohortCatalogID = ""
                    CohortTag = ""
                    CohortFloor = ""
                    CohortFuncSpace = ""
                    CohortClosetRoom = ""
                    CohortFixtureType = ""
                    CohortSampleSeqNUm = ""
                    CohortSampleNUm = ""
                    CohortTimeOfCollection = ""

                End If
                ' Slot 2 (Flush) takes the next qualifying row after slot 1; its field,
                ' sequence-number and time rules are the same as slot 1.
                If ReadFixtureRow(rsGridQuery) = True Then

                    FlushCatalogID = IIf(IsDBNull(rsGridQuery("CatalogID")) = True, "", rsGridQuery("CatalogID"))
                    FlushTag = IIf(IsDBNull(rsGridQuery("AssetTag")) = True, "", rsGridQuery("AssetTag"))
                    FlushFloor = IIf(IsDBNull(rsGridQuery("Floor")) = True, "", rsGridQuery("Floor"))
                    FlushFuncSpace = IIf(IsDBNull(rsGridQuery("functionSpace")) = True, "", rsGridQuery("functionSpace"))
                    FlushClosetRoom = IIf(IsDBNull(rsGridQuery("ClosetRoom")) = True, "", rsGridQuery("ClosetRoom"))
                    FlushFixtureType = IIf(IsDBNull(rsGridQuery("FixtureType")) = True, "", rsGridQuery("FixtureType"))
                    If IsDBNull(rsGridQuery("SampleSequenceNumber")) = False Then
                        If SampleSequenceType <> "Sequential SampleIDs" Then
                            FlushSampleSeqNUm = rsGridQuery("SampleSequenceNumber")
                        Else
                            If Val(IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber"))) < 100 Then
                                FlushSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 2)
                            Else
                                FlushSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 3)
                            End If
                        End If
                    Else
                        FlushSampleSeqNUm = "000"
                    End If

                    FlushSampleNUm = IIf(IsDBNull(rsGridQuery("WELDALIASampleID")) = True, "", rsGridQuery("WELDALIASampleID"))
                    Try
                        curdtg = rsGridQuery("EnteredDTG")
                        FlushTimeOfCollection = curdtg.ToShortTimeString()
                    Catch ex As Exception
                        FlushTimeOfCollection = ""

                    End Try
                Else
                    FlushCatalogID = ""
                    FlushTag = ""
                    FlushFloor = ""
                    FlushFuncSpace = ""
                    FlushClosetRoom = ""
                    FlushFixtureType = ""
                    FlushSampleSeqNUm = ""
                    FlushSampleNUm = ""
                    FlushTimeOfCollection = ""
                End If


                ' Slot 3 (Walkthrough) takes the third qualifying row of the page under the same
                ' rules.
                If ReadFixtureRow(rsGridQuery) = True Then


                    WalkthroughCatalogID = IIf(IsDBNull(rsGridQuery("CatalogID")) = True, "", rsGridQuery("CatalogID"))
                    WalkthroughTag = IIf(IsDBNull(rsGridQuery("AssetTag")) = True, "", rsGridQuery("AssetTag"))
                    WalkthroughFloor = IIf(IsDBNull(rsGridQuery("Floor")) = True, "", rsGridQuery("Floor"))
                    WalkthroughFuncSpace = IIf(IsDBNull(rsGridQuery("functionSpace")) = True, "", rsGridQuery("functionSpace"))
                    walkthroughClosetRoom = IIf(IsDBNull(rsGridQuery("ClosetRoom")) = True, "", rsGridQuery("ClosetRoom"))
                    WalkthroughFixtureType = IIf(IsDBNull(rsGridQuery("FixtureType")) = True, "", rsGridQuery("FixtureType"))
                    If IsDBNull(rsGridQuery("SampleSequenceNumber")) = False Then
                        If SampleSequenceType <> "Sequential SampleIDs" Then
                            WalkthroughSampleSeqNUm = rsGridQuery("SampleSequenceNumber")
                        Else
                            If Val(IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber"))) < 100 Then
                                WalkthroughSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 2)
                            Else
                                WalkthroughSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 3)
                            End If
                        End If
                    Else
                        WalkthroughSampleSeqNUm = "000"
                    End If
                    WalkthroughSampleNUm = IIf(IsDBNull(rsGridQuery("WELDALIASampleID")) = True, "", rsGridQuery("WELDALIASampleID"))
                    Try
                        curdtg = rsGridQuery("EnteredDTG")
                        WalkthroughTimeOfCollection = curdtg.ToShortTimeString()
                    Catch ex As Exception
                        WalkthroughTimeOfCollection = ""
                    End Try
                Else
                    WalkthroughCatalogID = ""
                    WalkthroughTag = ""
                    WalkthroughFloor = ""
                    WalkthroughFuncSpace = ""
                    walkthroughClosetRoom = ""
                    WalkthroughFixtureType = ""
                    WalkthroughSampleSeqNUm = ""
                    WalkthroughSampleNUm = ""
                    WalkthroughTimeOfCollection = ""

                End If

                ' Slot 4 (PostRemediation), same rules; VB identifiers are case-insensitive, so
                ' the mixed PostRemediation/Postremediation casing refers to the declared locals
                ' either way, as does walkthroughClosetRoom above.
                If ReadFixtureRow(rsGridQuery) = True Then

                    PostRemediationCatalogID = IIf(IsDBNull(rsGridQuery("CatalogID")) = True, "", rsGridQuery("CatalogID"))
                    PostRemediationTag = IIf(IsDBNull(rsGridQuery("AssetTag")) = True, "", rsGridQuery("AssetTag"))
                    PostremediationFloor = IIf(IsDBNull(rsGridQuery("Floor")) = True, "", rsGridQuery("Floor"))
                    PostremediationFuncSpace = IIf(IsDBNull(rsGridQuery("functionSpace")) = True, "", rsGridQuery("functionSpace"))
                    PostremediationClosetRoom = IIf(IsDBNull(rsGridQuery("ClosetRoom")) = True, "", rsGridQuery("ClosetRoom"))
                    PostremediationFixtureType = IIf(IsDBNull(rsGridQuery("FixtureType")) = True, "", rsGridQuery("FixtureType"))
                    If IsDBNull(rsGridQuery("SampleSequenceNumber")) = False Then
                        If SampleSequenceType <> "Sequential SampleIDs" Then
                            PostRemediationSampleSeqNUm = rsGridQuery("SampleSequenceNumber")
                        Else
                            If Val(IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber"))) < 100 Then
                                PostRemediationSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 2)
                            Else
                                PostRemediationSampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 3)
                            End If
                        End If
                    Else
                        PostRemediationSampleSeqNUm = "000"
                    End If
                    PostRemediationSampleNUm = IIf(IsDBNull(rsGridQuery("WELDALIASampleID")) = True, "", rsGridQuery("WELDALIASampleID"))
                    Try
                        curdtg = rsGridQuery("EnteredDTG")
                        PostRemediationTimeOfCollection = curdtg.ToShortTimeString()
                    Catch ex As Exception
                        PostRemediationTimeOfCollection = ""
                    End Try

                Else
                    PostRemediationCatalogID = ""
                    PostRemediationTag = ""
                    PostremediationFloor = ""
                    PostremediationFuncSpace = ""
                    PostremediationClosetRoom = ""
                    PostremediationFixtureType = ""
                    PostRemediationSampleSeqNUm = ""
                    PostRemediationSampleNUm = ""
                    PostRemediationTimeOfCollection = ""

                End If

                ' Slot 5 takes the fifth qualifying row of the page under the same rules.
                If ReadFixtureRow(rsGridQuery) = True Then

                    Fixture5CatalogID = IIf(IsDBNull(rsGridQuery("CatalogID")) = True, "", rsGridQuery("CatalogID"))
                    Fixture5Tag = IIf(IsDBNull(rsGridQuery("AssetTag")) = True, "", rsGridQuery("AssetTag"))
                    Fixture5Floor = IIf(IsDBNull(rsGridQuery("Floor")) = True, "", rsGridQuery("Floor"))
                    Fixture5FuncSpace = IIf(IsDBNull(rsGridQuery("functionSpace")) = True, "", rsGridQuery("functionSpace"))
                    Fixture5ClosetRoom = IIf(IsDBNull(rsGridQuery("ClosetRoom")) = True, "", rsGridQuery("ClosetRoom"))
                    Fixture5FixtureType = IIf(IsDBNull(rsGridQuery("FixtureType")) = True, "", rsGridQuery("FixtureType"))
                    If IsDBNull(rsGridQuery("SampleSequenceNumber")) = False Then
                        If SampleSequenceType <> "Sequential SampleIDs" Then
                            Fixture5SampleSeqNUm = rsGridQuery("SampleSequenceNumber")
                        Else
                            If Val(IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber"))) < 100 Then
                                Fixture5SampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 2)
                            Else
                                Fixture5SampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 3)
                            End If
                        End If
                    Else
                        Fixture5SampleSeqNUm = "000"
                    End If
                    Fixture5SampleNUm = IIf(IsDBNull(rsGridQuery("WELDALIASampleID")) = True, "", rsGridQuery("WELDALIASampleID"))
                    Try
                        curdtg = rsGridQuery("EnteredDTG")
                        Fixture5TimeOfCollection = curdtg.ToShortTimeString()
                    Catch ex As Exception
                        Fixture5TimeOfCollection = ""
                    End Try

                Else
                    Fixture5CatalogID = ""
                    Fixture5Tag = ""
                    Fixture5Floor = ""
                    Fixture5FuncSpace = ""
                    Fixture5ClosetRoom = ""
                    Fixture5FixtureType = ""
                    Fixture5SampleSeqNUm = ""
                    Fixture5SampleNUm = ""
                    Fixture5TimeOfCollection = ""

                End If

                ' Slot 6, same rules; after it only the seventh slot remains, and that slot alone
                ' decides whether another page is attempted.
                If ReadFixtureRow(rsGridQuery) = True Then

                    Fixture6CatalogID = IIf(IsDBNull(rsGridQuery("CatalogID")) = True, "", rsGridQuery("CatalogID"))
                    Fixture6Tag = IIf(IsDBNull(rsGridQuery("AssetTag")) = True, "", rsGridQuery("AssetTag"))
                    Fixture6Floor = IIf(IsDBNull(rsGridQuery("Floor")) = True, "", rsGridQuery("Floor"))
                    Fixture6FuncSpace = IIf(IsDBNull(rsGridQuery("functionSpace")) = True, "", rsGridQuery("functionSpace"))
                    Fixture6ClosetRoom = IIf(IsDBNull(rsGridQuery("ClosetRoom")) = True, "", rsGridQuery("ClosetRoom"))
                    Fixture6FixtureType = IIf(IsDBNull(rsGridQuery("FixtureType")) = True, "", rsGridQuery("FixtureType"))
                    If IsDBNull(rsGridQuery("SampleSequenceNumber")) = False Then
                        If SampleSequenceType <> "Sequential SampleIDs" Then
                            Fixture6SampleSeqNUm = rsGridQuery("SampleSequenceNumber")
                        Else
                            If Val(IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber"))) < 100 Then
                                Fixture6SampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 2)
                            Else
                                Fixture6SampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 3)
                            End If
                        End If
                    Else
                        Fixture6SampleSeqNUm = "000"
                    End If
                    Fixture6SampleNUm = IIf(IsDBNull(rsGridQuery("WELDALIASampleID")) = True, "", rsGridQuery("WELDALIASampleID"))
                    Try
                        curdtg = rsGridQuery("EnteredDTG")
                        Fixture6TimeOfCollection = curdtg.ToShortTimeString()
                    Catch ex As Exception
                        Fixture6TimeOfCollection = ""
                    End Try

                Else
                    Fixture6CatalogID = ""
                    Fixture6Tag = ""
                    Fixture6Floor = ""
                    Fixture6FuncSpace = ""
                    Fixture6ClosetRoom = ""
                    Fixture6FixtureType = ""
                    Fixture6SampleSeqNUm = ""
                    Fixture6SampleNUm = ""
                    Fixture6TimeOfCollection = ""

                End If


                ' Another page is assumed possible; this is reset on every pass so a value from a
                ' previous pass never carries into this one.
                FirstRecord = True

                ' Slot 7: a successful read leaves FirstRecord True.
                If ReadFixtureRow(rsGridQuery) = True Then

                    Fixture7CatalogID = IIf(IsDBNull(rsGridQuery("CatalogID")) = True, "", rsGridQuery("CatalogID"))
                    Fixture7Tag = IIf(IsDBNull(rsGridQuery("AssetTag")) = True, "", rsGridQuery("AssetTag"))
                    Fixture7Floor = IIf(IsDBNull(rsGridQuery("Floor")) = True, "", rsGridQuery("Floor"))
                    Fixture7FuncSpace = IIf(IsDBNull(rsGridQuery("functionSpace")) = True, "", rsGridQuery("functionSpace"))
                    Fixture7ClosetRoom = IIf(IsDBNull(rsGridQuery("ClosetRoom")) = True, "", rsGridQuery("ClosetRoom"))
                    Fixture7FixtureType = IIf(IsDBNull(rsGridQuery("FixtureType")) = True, "", rsGridQuery("FixtureType"))
                    If IsDBNull(rsGridQuery("SampleSequenceNumber")) = False Then
                        If SampleSequenceType <> "Sequential SampleIDs" Then
                            Fixture7SampleSeqNUm = rsGridQuery("SampleSequenceNumber")
                        Else
                            If Val(IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber"))) < 100 Then
                                Fixture7SampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 2)
                            Else
                                Fixture7SampleSeqNUm = Strings.Right("00" & IIf(IsDBNull(rsGridQuery("SampleSequenceNumber")) = True, "", rsGridQuery("SampleSequenceNumber")), 3)
                            End If
                        End If
                    Else
                        Fixture7SampleSeqNUm = "000"
                    End If
                    Fixture7SampleNUm = IIf(IsDBNull(rsGridQuery("WELDALIASampleID")) = True, "", rsGridQuery("WELDALIASampleID"))
                    Try
                        curdtg = rsGridQuery("EnteredDTG")
                        Fixture7TimeOfCollection = curdtg.ToShortTimeString()
                    Catch ex As Exception
                        Fixture7TimeOfCollection = ""
                    End Try

                Else
                    Fixture7CatalogID = ""
                    Fixture7Tag = ""
                    Fixture7Floor = ""
                    Fixture7FuncSpace = ""
                    Fixture7ClosetRoom = ""
                    Fixture7FixtureType = ""
                    Fixture7SampleSeqNUm = ""
                    Fixture7SampleNUm = ""
                    Fixture7TimeOfCollection = ""
                    ' No seventh row means the data ran out within this page, so this page is the
                    ' last one written.
                    FirstRecord = False

                End If



                ' The page markup is written line by line, with header values concatenated
                ' directly into it.
                fr.WriteLine("<html>")
                fr.WriteLine("<head><meta http-equiv=Content-Type content=""text/html; charset=UTF-8""> ")
                fr.WriteLine("<style type=""text/css""> ")
                fr.WriteLine("<!-- ")
                ' Each text style is declared for both span and div with the same font settings,
                ' except cls_025, whose span is underlined while its div is not; the elements
                ' below pair a div class with an inner span class.
                fr.WriteLine("span.cls_003{font-family:Times,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_003{font-family:Times,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_002{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_002{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none}")
                fr.WriteLine("span.cls_004{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_004{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_005{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_005{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_006{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_006{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_007{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_007{font-family:Arial,serif;font-size:6.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_009{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_009{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_012{font-family:Arial,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_012{font-family:Arial,serif;font-size:10.6px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_008{font-family:Arial,serif;font-size:12.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_008{font-family:Arial,serif;font-size:12.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_010{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_010{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_011{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_011{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_021{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_021{font-family:Arial,serif;font-size:9.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_015{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_015{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_013{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_013{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_014{font-family:Arial,serif;font-size:11.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_014{font-family:Arial,serif;font-size:11.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_023{font-family:Arial,serif;font-size:19.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_023{font-family:Arial,serif;font-size:19.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_022{font-family:Arial,serif;font-size:13.6px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_022{font-family:Arial,serif;font-size:13.6px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_024{font-family:Arial,serif;font-size:6.0px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_024{font-family:Arial,serif;font-size:6.0px;color:rgb(0,0,0);font-weight:bold;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_016{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_016{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_017{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_017{font-family:Arial,serif;font-size:7.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_018{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_018{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_025{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: underline} ")
                fr.WriteLine("div.cls_025{font-family:""Calibri"",serif;font-size:8.1px;color:rgb(0,0,255);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_019{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_019{font-family:Arial,serif;font-size:8.1px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("span.cls_020{font-family:Arial,serif;font-size:5.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("div.cls_020{font-family:Arial,serif;font-size:5.5px;color:rgb(0,0,0);font-weight:normal;font-style:normal;text-decoration: none} ")
                fr.WriteLine("--> ")
                fr.WriteLine("</style> ")
                fr.WriteLine("</head> ")
                fr.WriteLine("<body> ")
                ' The frame is fixed at 792 by 612 pixels; left 50% with a margin of minus half
                ' the width (396) centres it horizontally, and every element inside is placed by
                ' absolute pixel offsets from its top-left corner.
                fr.WriteLine("<div style=""position:absolute;left:50%;margin-left:-396px;top:0px;width:792px;height:612px;border-style:outset;overflow:hidden""> ")
                fr.WriteLine("<div style=""position:absolute;left:0px;top:0px""> ")
                ' The background path is relative to the HTML file, so it resolves to the
                ' background1.jpg copied into the same folder after the loop.
                fr.WriteLine("<img src=""background1.jpg"" width=792 height=612></div> ")
                ' The title is chosen from CallerModule; a value matching none of the four cases
                ' writes no title line, and the rest of the page is unchanged.
                Select Case CallerModule
                    Case "Cohort"
                        fr.WriteLine("<div style=""position:absolute;left:171.50px;top:15.50px"" class=""cls_003""><span class=""cls_003"">POTABLE WATER SAMPLING FOR LEAD CONCENTRATION FIELD VERIFICATION -- COHORT SAMPLING</span></div> ")
                    Case "Flush"
                        fr.WriteLine("<div style=""position:absolute;left:171.50px;top:15.50px"" class=""cls_003""><span class=""cls_003"">POTABLE WATER SAMPLING FOR LEAD CONCENTRATION FIELD VERIFICATION -- FLUSH</span></div> ")
                    Case "WalkThrough"
                        fr.WriteLine("<div style=""position:absolute;left:171.50px;top:15.50px"" class=""cls_003""><span class=""cls_003"">POTABLE WATER SAMPLING FOR LEAD CONCENTRATION FIELD VERIFICATION -- READINESS INSPECTION</span></div> ")
                    Case "PostRemediation"
                        fr.WriteLine("<div style=""position:absolute;left:171.50px;top:15.50px"" class=""cls_003""><span class=""cls_003"">POTABLE WATER SAMPLING FOR LEAD CONCENTRATION FIELD VERIFICATION -- POST REMEDIATION SAMPLING</span></div> ")
                End Select
                ' The page counter text uses the current NextRO and NUmOfPages strings, so it
                ' shows "Page 1 of 1" on the first pass.
                fr.WriteLine("<div style=""position:absolute;left:729.00px;top:16.50px"" class=""cls_002""><span class=""cls_002"">Page  " & NextRO & " of " & NUmOfPages & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:33.50px"" class=""cls_004""><span class=""cls_004"">CLIENT INFORMATION</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:359.00px;top:33.50px"" class=""cls_004""><span class=""cls_004"">CONSULTANT INFORMATION</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:45.00px"" class=""cls_005""><span class=""cls_005"">Name:</span></div> ")
                ' The client block comes from the fixed literals and the consultant block from the
                ' Users row read earlier.
                fr.WriteLine("<div style=""position:absolute;left:58.50px;top:43.50px"" class=""cls_006""><span class=""cls_006"">" & CLIENTNAME & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:359.00px;top:45.00px"" class=""cls_005""><span class=""cls_005"">Name:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:404.50px;top:43.50px"" class=""cls_006""><span class=""cls_006"">" & ConsultantCompany & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:637.00px;top:46.00px"" class=""cls_007""><span class=""cls_007"">DATE OF VISIT:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:54.50px"" class=""cls_005""><span class=""cls_005"">Address:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:359.00px;top:57.00px"" class=""cls_005""><span class=""cls_005"">Address</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:404.50px;top:55.50px"" class=""cls_009""><span class=""cls_009"">" & ConsultantAddress & "</span></div> ")
                ' The truncated login value is printed under DATE OF VISIT.
                fr.WriteLine("<div style=""position:absolute;left:687.00px;top:53.50px"" class=""cls_012""><span class=""cls_012"">" & LogInDTg & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:62.34px;top:54.00px"" class=""cls_008""><span class=""cls_008"">" & CLIENTADDRESS & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:359.00px;top:69.00px"" class=""cls_005""><span class=""cls_005"">Project Manager:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:449.50px;top:67.50px"" class=""cls_010""><span class=""cls_010"">" & ProjectManager & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:577.50px;top:68.50px"" class=""cls_011""><span class=""cls_011"">Project No.:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:674.50px;top:65.50px"" class=""cls_012""><span class=""cls_012"">" & straw & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:79.50px"" class=""cls_005""><span class=""cls_005"">Client Rep:</span></div> ")
                ' The client representative is the fixed PFI literal; the W.O. No. next to it
                ' comes from the WorkOrderNo setting.
                fr.WriteLine("<div style=""position:absolute;left:73.50px;top:78.00px"" class=""cls_010""><span class=""cls_010"">" & PFI & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:193.50px;top:79.00px"" class=""cls_011""><span class=""cls_011"">W.O. No.:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:238.50px;top:78.00px"" class=""cls_010""><span class=""cls_010"">" & WorkOrderNo & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:359.00px;top:79.50px"" class=""cls_005""><span class=""cls_005"">Inspector:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:404.50px;top:78.00px"" class=""cls_021""><span class=""cls_010"">" & UserFullName & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:90.00px"" class=""cls_004""><span class=""cls_004"">PROJECT INFORMATION</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG ID:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:73.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG No. /Name:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:344.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">GEO DIST></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:389.00px;top:101.00px"" class=""cls_007""><span class=""cls_007"">BLDG Address:</span></div> ")
                ' Project row: building ID, name, GEO_DIST, address, Boro, state code and zip,
                ' each at a fixed x position on the same line.
                fr.WriteLine("<div style=""position:absolute;left:29.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BLDGID & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:73.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & BLDGNAME & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:359.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & FOCUSAREA & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:444.00px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & bldgaddress & "</span></div> ")
                ' The div names cls_015, but the inner span uses cls_012, and the span's own class
                ' sets the font of the text.
                fr.WriteLine("<div style=""position:absolute;left:622.50px;top:111.00px"" class=""cls_015""><span class=""cls_012"">" & ERNO & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:712.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & stateNY & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:748.50px;top:108.00px"" class=""cls_012""><span class=""cls_012"">" & zipcode & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:121.00px"" class=""cls_004""><span class=""cls_004""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:274.00px;top:131.50px"" class=""cls_013""><span class=""cls_013""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:627.50px;top:132.50px"" class=""cls_007""><span class=""cls_007""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:631.00px;top:141.00px"" class=""cls_007""><span class=""cls_007""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:744.00px;top:141.00px"" class=""cls_004""><span class=""cls_004""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:77.50px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Authorized Representative</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:250.00px;top:148.50px"" class=""cls_013""><span class=""cls_013""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:327.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">Signature</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:453.01px;top:148.50px"" class=""cls_013""><span class=""cls_013""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:563.01px;top:148.50px"" class=""cls_013""><span class=""cls_013"">In/Out</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:625.50px;top:149.50px"" class=""cls_007""><span class=""cls_007""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:674.00px;top:149.50px"" class=""cls_004""><span class=""cls_004"">Time of Collection</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:755.00px;top:149.50px"" class=""cls_004""><span class=""cls_004""></span></div> ")
                ' The login name comes straight from settings, not from the Users lookup.
                fr.WriteLine("<div style=""position:absolute;left:13.50px;top:161.00px"" class=""cls_014""><span class=""cls_012"">" & [Global].Settings.GetString("LogInName") & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:628.00px;top:155.50px"" class=""cls_023""><span class=""cls_023""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:257.00px;top:172.50px"" class=""cls_011""><span class=""cls_011""></span></div> ")
                ' The LoginSignatureJPG setting is used verbatim as the img source and scaled to
                ' 70 by 14 pixels.
                fr.WriteLine("<div style=""position:absolute;left:315.50px;top:172.50px"">  <img src=""" & [Global].Settings.GetString("LoginSignatureJPG") & """ width=70 height=14></div> ")
                fr.WriteLine("<div style=""position:absolute;left:454.00px;top:172.50px"" class=""cls_011""><span class=""cls_011""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:528.00px;top:172.50px"" class=""cls_011""><span class=""cls_012"">Time In</span></div> ")
                ' The full LastLoginDTG setting appears here, while DATE OF VISIT shows only its
                ' first 11 characters.
                fr.WriteLine("<div style=""position:absolute;left:678.00px;top:169.00px"" class=""cls_022""><span class=""cls_012"">" & [Global].Settings.GetString("LastLoginDTG") & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.50px;top:180.50px"" class=""cls_014""><span class=""cls_014""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:43.50px;top:180.50px"" class=""cls_014""><span class=""cls_014""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:627.00px;top:179.50px"" class=""cls_008""><span class=""cls_008""></span></div> ")
                ' The logout rows mirror the login rows about 40 pixels lower and use the LogOut
                ' settings.
                fr.WriteLine("<div style=""position:absolute;left:13.50px;top:200.50px"" class=""cls_014""><span class=""cls_012"">" & [Global].Settings.GetString("LogOutName") & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:628.00px;top:195.00px"" class=""cls_023""><span class=""cls_023""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:257.00px;top:214.50px"" class=""cls_011""><span class=""cls_011""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:315.50px;top:214.50px"">  <img src=""" & [Global].Settings.GetString("LogoutSignatureJPG") & """ width=70 height=14></div> ")
                fr.WriteLine("<div style=""position:absolute;left:454.00px;top:214.50px"" class=""cls_011""><span class=""cls_011""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:528.00px;top:214.50px"" class=""cls_011""><span class=""cls_012"">Time Out</span></div> ")

                ' LastLogoutDTG appears untruncated beside Time Out.
                fr.WriteLine("<div style=""position:absolute;left:678.00px;top:211.00px"" class=""cls_022""><span class=""cls_012"">" & [Global].Settings.GetString("LastLogoutDTG") & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.50px;top:223.00px"" class=""cls_014""><span class=""cls_014""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:43.50px;top:223.00px"" class=""cls_014""><span class=""cls_014""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:627.00px;top:222.00px"" class=""cls_008""><span class=""cls_008""></span></div> ")
                ' Consultant signature section; several of the divs here hold empty text and only
                ' occupy positions in the layout.
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:447.50px"" class=""cls_004""><span class=""cls_004"">CONSULTANT SIGNATURES</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:419.00px;top:447.50px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Consultant</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:133.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">Date/Time</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:268.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:329.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:419.00px;top:457.00px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:606.99px;top:457.00px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:666.99px;top:457.00px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:733.00px;top:457.50px"" class=""cls_024""><span class=""cls_024"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:476.00px"" class=""cls_007""><span class=""cls_007"">I.</span></div> ")
                ' The consultant signature image path is the fname argument plus ".jpg", resolved
                ' relative to the page's folder unless fname is rooted.
                fr.WriteLine("<div style=""position:absolute;left:25.00px;top:469.00px"">  <img src=""" & fname & ".jpg"" width=70 height=14></div> ")
                ' The ConsultantOutDTG setting gives the date/time printed beside signature line
                ' I.
                fr.WriteLine("<div style=""position:absolute;left:133.00px;top:476.00px"" class=""cls_022""><span class=""cls_007"">" & [Global].Settings.GetString("ConsultantOutDTG") & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:492.00px"" class=""cls_007""><span class=""cls_007"">II.</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:419.00px;top:492.00px"" class=""cls_007""><span class=""cls_007""></span></div> ")

                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:507.00px"" class=""cls_007""><span class=""cls_007"">III.</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:419.00px;top:507.00px"" class=""cls_007""><span class=""cls_007"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:523.99px;top:507.00px"" class=""cls_007""><span class=""cls_007""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:268.50px;top:521.50px"" class=""cls_015""><span class=""cls_015"">Consultant Email:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:449.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:524.00px;top:523.00px"" class=""cls_004""><span class=""cls_004"">COMMENTS:</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:13.00px;top:532.00px"" class=""cls_005""><span class=""cls_005"">" & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:87.99px;top:532.00px"" class=""cls_005""><span class=""cls_005""></span></div> ")
                ' ChrW(&HF053) is a private-use character whose glyph depends on the font that
                ' renders it; email1 uses cls_025, the underlined span style.
                fr.WriteLine("<div style=""position:absolute;left:269.50px;top:531.50px"" class=""cls_016""><span class=""cls_016"">" & ChrW(&HF053) & "</span><span class=""cls_017"">  Email: </span><span class=""cls_018"">    </span><span class=""cls_025"">" & email1 & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:449.00px;top:531.50px"" class=""cls_019""><span class=""cls_019""></span><span class=""cls_020""><sub></sub></span></div> ")
                ' email2 uses cls_018, the same font and colour without the underline.
                fr.WriteLine("<div style=""position:absolute;left:269.50px;top:542.00px"" class=""cls_016""><span class=""cls_016"">" & ChrW(&HF053) & "</span><span class=""cls_017"">  Email: </span><span class=""cls_018"">" & email2 & "</span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:449.00px;top:542.00px"" class=""cls_019""><span class=""cls_019""></span></div> ")
                fr.WriteLine("<div style=""position:absolute;left:494.00px;top:542.00px"" class=""cls_019""><span class=""cls_019""></span></div> ")
                fr.WriteLine("</div> ")
                fr.WriteLine("</body> ")
                fr.WriteLine("</html> ")
                ' The page is closed before the paging decision, so the file is complete even when
                ' the loop exits here.
                fr.Close()
                ' Paging continues only when the seventh slot found a row and the next page number
                ' is still within NUmOfPages.
                If FirstRecord = True Then
                    ' Val returns a Double, so 1 + 1 gives 2, and Option Strict Off converts it
                    ' back to the string "2".
                    NextRO = Val(NextRO) + 1
                    ' With the starting values, NextRO becomes "2" and Val("2") > Val("1"), so the
                    ' loop exits after page 1.
                    If Val(NextRO) > Val(NUmOfPages) Then

                        Exit Do
                    End If
                Else
                    ' Fewer than seven qualifying rows remained, so no further page is built.
                    Exit Do
                End If
            Loop
            ' The CSV writer spans the whole loop and is closed after the last page or when a
            ' page fails.
            Finally
                ' fr is Nothing if the first page's writer was never created; after a normal pass
                ' it is already closed, and closing a closed StreamWriter again raises no error.
                If fr IsNot Nothing Then fr.Close()
                ' The CSV writer is closed last, which flushes its buffered content to disk.
                fs.Close()
            End Try
        End Using


        Dim src2 As String
        Dim des2 As String
        ' Source and destination of the page background; the copy is made after the pages are
        ' written, and the HTML refers to it by bare name from the same folder.
        src2 = "\RennoLor\background1.jpg"
        des2 = "\My Documents\background1.jpg"
        ' The copy happens only when the destination is missing, so an existing background is
        ' never overwritten; File.Copy throws if the source is absent, and nothing here catches
        ' that.
        If IO.File.Exists(des2) = False Then
            IO.File.Copy(src2, des2)
        End If

        ' Lets pending window messages run before the modal message box appears.
        System.Windows.Forms.Application.DoEvents()
        ' The OkCancel result is not examined; both buttons end the method the same way.
        MsgBox("Verification queued to server", MsgBoxStyle.OkCancel)

    End Sub
End Class
