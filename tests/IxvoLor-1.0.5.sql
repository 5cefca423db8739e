-- Run after the seed: the tables that openDatabase's upgrade steps change, as a database from before
-- the version stamp (1.0.5) holds them, with a few rows.
DROP TABLE tbl_Configuration;
DROP TABLE tbl_Tenant;
DROP TABLE tbl_User;
DROP TABLE tbl_Zone;
DROP TABLE tbl_BACnetDevices;
ALTER TABLE tbl_Schedule_Segments DROP COLUMN fStartMinute;
CREATE TABLE tbl_Configuration (fText1 varchar(100), fInt1 INTEGER);
CREATE TABLE tbl_Tenant (fPK varchar(20), fName varchar(100), rMailingAddress varchar(20), rBillingAddress varchar(20),
  rBillingContact varchar(20), rSite varchar(20), rSchedule varchar(20), fDeleted BIT NOT NULL DEFAULT 0);
CREATE TABLE tbl_User (fPK varchar(20), fFirstName varchar(50), fLastName varchar(50), fFullName varchar(100),
  fPassword varchar(255), rTenant varchar(20), fDeleted BIT NOT NULL DEFAULT 0);
CREATE TABLE tbl_Zone (fPK varchar(20), fZoneNumber INTEGER, fName varchar(100), fOPCTagName varchar(100),
  fDeviceAddress INTEGER, fTimerInstance INTEGER, fDeleted BIT NOT NULL DEFAULT 0, rRate varchar(20));
CREATE TABLE tbl_Pending_Overrides (fPK varchar(20));
CREATE TABLE tbl_Activity_Audit (fPK varchar(20), fCallConfirmedDate DATETIME, fCallConfirmedTime DATETIME);
CREATE TABLE tbl_Executed_Overrides (fPK varchar(20), rZone varchar(20), rActivity varchar(20), fStartDate DATETIME,
  fStartTime DATETIME, fEndDate DATETIME, fEndTime DATETIME, eventstart DATETIME, eventend DATETIME, name varchar(100), zone INTEGER);
CREATE TABLE tbl_Executed_Overrides_OLD (fPK varchar(20), rZone varchar(20), fStartDate DATETIME, fStartTime DATETIME,
  fEndDate DATETIME, fEndTime DATETIME);
INSERT INTO tbl_Configuration (fText1, fInt1) VALUES ('Harbor Point Properties', 1042);
INSERT INTO tbl_Tenant (fPK, fName, rMailingAddress, rBillingAddress, rBillingContact, rSite, rSchedule)
  VALUES ('15000000000000000001', 'Harbor Point Properties', '06000000000000000002', '06000000000000000002', '', '', '02E2CD757C654AF4AD1E');
INSERT INTO tbl_User (fPK, fFirstName, fLastName, fFullName, fPassword, rTenant)
  VALUES ('14000000000000000002', 'Bo', 'Ng', 'Bo Ng', NULL, '15000000000000000001'),
         ('14000000000000000001', 'Ann', 'Lee', 'Ann Lee', 'harbor42', '15000000000000000001');
INSERT INTO tbl_Activity_Audit (fPK, fCallConfirmedDate, fCallConfirmedTime)
  VALUES ('50000000000000000001', '2016-03-01 00:00:00', '1899-12-30 18:05:00'), ('50000000000000000002', NULL, NULL);
INSERT INTO tbl_Executed_Overrides (fPK, rZone, rActivity) VALUES
  ('40000000000000000011', '20000000000000000002', '50000000000000000001'),
  ('40000000000000000012', '20000000000000000002', '50000000000000000002');
INSERT INTO tbl_Zone (fPK, fZoneNumber, fName, fOPCTagName, fDeviceAddress, fTimerInstance, rRate)
  VALUES ('20000000000000000001', 1, 'Lobby', 'ASI', 12, 1, '11E77790B16E431ABF1A'),
         ('20000000000000000002', 2, 'Gym', 'ASI', 12, 4, '11E77790B16E431ABF1A');
INSERT INTO tbl_Executed_Overrides_OLD (fPK, rZone, fStartDate, fStartTime, fEndDate, fEndTime) VALUES
  ('40000000000000000001', '20000000000000000002', '2016-03-01 00:00:00', '1899-12-30 18:00:00', '2016-03-01 00:00:00', '1899-12-30 20:00:00'),
  ('40000000000000000002', '20000000000000000002', '2015-12-31 00:00:00', '1899-12-30 18:00:00', '2015-12-31 00:00:00', '1899-12-30 19:00:00');
