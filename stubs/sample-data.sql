-- Sample rows for the database the local SFTP server offers (stubs/sftp-server.sh loads this into
-- Download/DeviceLeadWater<yyyyMMddHHmm>.sdf after src/DeviceLeadWater.sql). Made up for testing.
-- Sign on as tech1 / tech1. Buildings M015 and K001.
-- CatalogID (21 characters, see calculateNewCatID and CheckForSpecialCharacters): BLDG(4) + floor(2)
-- + SpaceUseLookup.SpaceCode(2) + room(6, zero-padded) + fixture number(2, ".1" for 1) +
-- OutletLookup.OutletTypeCode(1) + "-" + last 3 digits of FixtureRef.

INSERT INTO Users (userID, Password, Supervisor, UserName, ConsultantCompany, ConsultantAddress, ProjectManager, email1, email2)
VALUES ('tech1', 'tech1', 'N', 'Test Technician', 'Sample Consulting', '1 Main St', 'Pat Manager', 'tech1@example.com', '');

INSERT INTO ActiveBuildings (BLDG, BName, Address, GEO_DIST, Boro) VALUES
 ('M015', 'P.S. 15 Sample School', '333 East 4 Street', '01', 'M'),
 ('K001', 'I.S. 123 Test Academy', '100 Irving Avenue', '32', 'K');

INSERT INTO OutletLookup (OutletType, OutletTypeCode, Scope) VALUES
 ('Bubbler', 'B', 'Yes'),
 ('Classroom Sink', 'C', 'Yes'),
 ('Kitchen Sink', 'K', 'Yes'),
 ('Ice Machine', 'I', 'Yes'),
 ('Nurse Sink', 'N', 'Yes'),
 ('Slop Sink', 'S', 'No'),
 ('Hose Bib', 'H', 'No');

INSERT INTO SpaceUseLookup (SpaceCode, SpaceDescription) VALUES
 ('CR', 'Classroom'),
 ('CF', 'Cafeteria'),
 ('KT', 'Kitchen'),
 ('GY', 'Gymnasium'),
 ('HW', 'Hallway'),
 ('NO', 'Nurse Office'),
 ('CU', 'Custodial');

INSERT INTO FixtureList (BuildingID, FixtureRef, Floor, FunctionSpace, ClosetRoom, FixtureType, CatalogID, SpaceUseCode, FixtureNumber, OldCatalogID, AssetTag) VALUES
 ('M015', 'M015001', '01', 'Hallway',      '101', 'Bubbler',        'M01501HW000101.1B-001', 'HW', '1', '', ''),
 ('M015', 'M015002', '01', 'Cafeteria',    '110', 'Bubbler',        'M01501CF000110.1B-002', 'CF', '1', '', ''),
 ('M015', 'M015003', '01', 'Kitchen',      '112', 'Kitchen Sink',   'M01501KT000112.1K-003', 'KT', '1', '', ''),
 ('M015', 'M015004', '02', 'Classroom',    '204', 'Classroom Sink', 'M01502CR000204.1C-004', 'CR', '1', '', ''),
 ('M015', 'M015005', '02', 'Classroom',    '204', 'Classroom Sink', 'M01502CR000204.2C-005', 'CR', '2', '', ''),
 ('M015', 'M015006', '03', 'Nurse Office', '301', 'Nurse Sink',     'M01503NO000301.1N-006', 'NO', '1', '', ''),
 ('K001', 'K001001', '01', 'Gymnasium',    '150', 'Bubbler',        'K00101GY000150.1B-001', 'GY', '1', '', ''),
 ('K001', 'K001002', '01', 'Kitchen',      '120', 'Ice Machine',    'K00101KT000120.1I-002', 'KT', '1', '', ''),
 ('K001', 'K001003', '02', 'Classroom',    '215', 'Classroom Sink', 'K00102CR000215.1C-003', 'CR', '1', '', ''),
 ('K001', 'K001004', '02', 'Hallway',      '200', 'Bubbler',        'K00102HW000200.1B-004', 'HW', '1', '', ''),
 ('K001', 'K001005', '03', 'Classroom',    '312', 'Classroom Sink', 'K00103CR000312.1C-005', 'CR', '1', '', '');
