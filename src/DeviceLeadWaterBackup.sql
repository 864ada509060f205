-- DeviceLeadWaterBackup.sdf, the handheld's backup/state database, as a SQLite file.
-- RadioSemaphore is created by the program itself. The program only empties these three
-- tables (Setup, purge backup tables).

CREATE TABLE DolphinXferBagMovementTimeStamp (
    XferText nvarchar(4000) COLLATE NOCASE
);

CREATE TABLE DolphinXferPick_Up (
    XferText nvarchar(4000) COLLATE NOCASE
);

CREATE TABLE DolphinXferStopStatus (
    XferText nvarchar(4000) COLLATE NOCASE
);
