-- DeviceLeadWater.sdf, the handheld's main database, as a SQLite file.
-- Only the tables and columns the program reads and writes. FixtureList has its original
-- columns only: Login_Load (FixFixtureList) adds the others with ALTER TABLE, and the
-- SampleInventoryFromField table, the first time it runs. ActiveBuildings gets State_Code
-- and zip the same way; it holds BuildingAssetTag from the start, as Setup's Select School reads
-- it before any log in. Text compares without regard to case, as in SQL CE.

CREATE TABLE FixtureList (
    BuildingID nchar(4) COLLATE NOCASE,
    FixtureRef nchar(7) COLLATE NOCASE,
    Floor nvarchar(7) COLLATE NOCASE,
    FunctionSpace nvarchar(25) COLLATE NOCASE,
    ClosetRoom nvarchar(25) COLLATE NOCASE,
    FixtureType nvarchar(25) COLLATE NOCASE,
    CatalogID nvarchar(25) COLLATE NOCASE,
    SpaceUseCode nchar(2) COLLATE NOCASE,
    AssetTag nvarchar(8) COLLATE NOCASE,
    OldCatalogID nvarchar(25) COLLATE NOCASE,
    FixtureNumber nvarchar(4) COLLATE NOCASE,
    ReplacedFrom nvarchar(25) COLLATE NOCASE,
    ReplacedBy nvarchar(25) COLLATE NOCASE
);

CREATE TABLE ActiveBuildings (
    BLDG nchar(4) COLLATE NOCASE NOT NULL PRIMARY KEY,
    BName nvarchar(100) COLLATE NOCASE,
    Address nvarchar(100) COLLATE NOCASE,
    GEO_DIST nvarchar(10) COLLATE NOCASE,
    Boro nvarchar(25) COLLATE NOCASE,
    "FLOOR AREA WELDALIA" nvarchar(25) COLLATE NOCASE,
    t_e_a_m nvarchar(25) COLLATE NOCASE,
    lastname nvarchar(50) COLLATE NOCASE,
    firstname nvarchar(50) COLLATE NOCASE,
    BuildingAssetTag nvarchar(10) COLLATE NOCASE
);

CREATE TABLE Users (
    userID nvarchar(25) COLLATE NOCASE NOT NULL PRIMARY KEY,
    Password nvarchar(25) COLLATE NOCASE,
    Supervisor nvarchar(50) COLLATE NOCASE,
    UserName nvarchar(50) COLLATE NOCASE,
    ConsultantCompany nvarchar(50) COLLATE NOCASE,
    ConsultantAddress nvarchar(100) COLLATE NOCASE,
    ProjectManager nvarchar(50) COLLATE NOCASE,
    email1 nvarchar(100) COLLATE NOCASE,
    email2 nvarchar(100) COLLATE NOCASE
);

CREATE TABLE OutletLookup (
    OutletType nvarchar(50) COLLATE NOCASE NOT NULL PRIMARY KEY,
    OutletTypeCode nchar(1) COLLATE NOCASE,
    Scope nvarchar(3) COLLATE NOCASE
);

CREATE TABLE SpaceUseLookup (
    SpaceCode nchar(2) COLLATE NOCASE,
    SpaceDescription nvarchar(25) COLLATE NOCASE
);

CREATE TABLE LogInOutTracking (
    BuildingID nchar(4) COLLATE NOCASE,
    DTG nvarchar(25) COLLATE NOCASE,
    LastLoginDTG nvarchar(25) COLLATE NOCASE,
    LastLogoutDTG nvarchar(25) COLLATE NOCASE,
    LoginSignatureJPG nvarchar(100) COLLATE NOCASE,
    LogoutSignatureJPG nvarchar(100) COLLATE NOCASE,
    LogInName nvarchar(50) COLLATE NOCASE,
    LogOutName nvarchar(50) COLLATE NOCASE
);

CREATE TABLE TimeViolations (
    LastDTG nvarchar(25) COLLATE NOCASE,
    DTG nvarchar(25) COLLATE NOCASE,
    CurrentBldg nchar(4) COLLATE NOCASE,
    EnteredBy nvarchar(25) COLLATE NOCASE,
    terminalSN nvarchar(25) COLLATE NOCASE
);

-- The program only empties this table (Setup).
CREATE TABLE UploadTable (
    UploadText nvarchar(4000) COLLATE NOCASE
);

-- The program only writes this table: a Replace records the replaced outlet as gone here, and
-- queues that insert only once it has run.
CREATE TABLE SampleInventory (
    FixtureRef nchar(7) COLLATE NOCASE,
    CatalogID nvarchar(25) COLLATE NOCASE,
    OnOriginalInventory nvarchar(3) COLLATE NOCASE,
    FixtureLabeled nvarchar(3) COLLATE NOCASE,
    SampleCollected nvarchar(3) COLLATE NOCASE,
    Issue nvarchar(25) COLLATE NOCASE,
    IssueType nvarchar(25) COLLATE NOCASE,
    IssueNotes nvarchar(255) COLLATE NOCASE,
    Decommissioned nvarchar(6) COLLATE NOCASE,
    consultant nvarchar(25) COLLATE NOCASE,
    SampleType nvarchar(10) COLLATE NOCASE,
    EnteredBy nvarchar(25) COLLATE NOCASE,
    SurveyVersionID nvarchar(25) COLLATE NOCASE,
    CLASSIFCATION nvarchar(50) COLLATE NOCASE,
    sampleDate nvarchar(25) COLLATE NOCASE
);

-- The blank row the survey screens keep for the current building (FixtureRef ''): the start-up
-- schema repair reads the first FixtureList row and so needs one.
INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, AssetTag, OldCatalogID)
    VALUES ('K001', '', '', '', '', '', '', '', '', '');
