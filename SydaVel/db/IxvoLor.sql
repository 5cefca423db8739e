-- The IxvoLor database at version 2.8f, for SQLite (the ADODB stand-in opens it as the Access file):
-- sqlite3 C:/IxvoLor/DB/IxvoLor.mdb < IxvoLor.sql
-- As in Jet, a BIT column never holds Null and starts at 0 (True is -1).
-- As in Jet, text compares and sorts without regard to case (COLLATE NOCASE).
CREATE TABLE tbl_Configuration (fManagementCompany varchar(100) COLLATE NOCASE, fServiceProvider varchar(100) COLLATE NOCASE,
  fServiceProviderPhone varchar(20) COLLATE NOCASE, fDatabaseVersion varchar(12) COLLATE NOCASE, fLastInvoiceNumber INTEGER,
  rManagementCompanyAddress varchar(20) COLLATE NOCASE, fDBKey varchar(255) COLLATE NOCASE, fWebURL varchar(255) COLLATE NOCASE DEFAULT 'http://',
  rMasterTenant varchar(20) COLLATE NOCASE DEFAULT '', fSessionTimeout INTEGER DEFAULT 5,
  fInstallFolder varchar(255) COLLATE NOCASE DEFAULT 'c:\IxvoLor\webServer\IxvoLor\',
  fMAXRequestHours INTEGER DEFAULT 10, fMAXRequestMinutes INTEGER DEFAULT 0,
  fMINRequestHours INTEGER DEFAULT 0, fMINRequestMinutes INTEGER DEFAULT 30,
  fManagementPhone varchar(20) COLLATE NOCASE, fManagementEmail varchar(70) COLLATE NOCASE, fUseNewInvoiceCalculator BIT NOT NULL DEFAULT 0,
  fLocalURL varchar(100) COLLATE NOCASE, fAccessPhoneNumber varchar(30) COLLATE NOCASE, fInputTimeoutIntervals INTEGER,
  fMaxCallLengthIntervals INTEGER, fMaxRetryLimit INTEGER);
CREATE TABLE tbl_Address (fPK varchar(20) COLLATE NOCASE, fStreet varchar(100) COLLATE NOCASE, fStreet2 varchar(100) COLLATE NOCASE, fStreet3 varchar(100) COLLATE NOCASE,
  fCity varchar(50) COLLATE NOCASE, rState_Province varchar(20) COLLATE NOCASE, fZip_PostalCode varchar(20) COLLATE NOCASE, fZipMinor varchar(10) COLLATE NOCASE,
  fCountryOther varchar(50) COLLATE NOCASE, fDescription varchar(50) COLLATE NOCASE, fDeleted BIT NOT NULL DEFAULT 0);
CREATE TABLE tbl_State_Province_Country (fPK varchar(20) COLLATE NOCASE, fStateCode2 varchar(2) COLLATE NOCASE, fCountryName varchar(50) COLLATE NOCASE);
CREATE TABLE tbl_Tenant (fPK varchar(20) COLLATE NOCASE, fName varchar(100) COLLATE NOCASE, rMailingAddress varchar(20) COLLATE NOCASE, rBillingAddress varchar(20) COLLATE NOCASE,
  rBillingContact varchar(20) COLLATE NOCASE, rSite varchar(20) COLLATE NOCASE, rSchedule varchar(20) COLLATE NOCASE, fDeleted BIT NOT NULL DEFAULT 0,
  fLogoFile varchar(255) COLLATE NOCASE DEFAULT '', fSupervisorTenant BIT NOT NULL DEFAULT 0, fFlatRateBilling DOUBLE DEFAULT 0.0);
CREATE TABLE tbl_User (fPK varchar(20) COLLATE NOCASE, fFirstName varchar(50) COLLATE NOCASE, fLastName varchar(50) COLLATE NOCASE, fFullName varchar(100) COLLATE NOCASE,
  fPassword varchar(255) COLLATE NOCASE, rTenant varchar(20) COLLATE NOCASE, fLogin varchar(40) COLLATE NOCASE, fPhoneNumber varchar(30) COLLATE NOCASE,
  fAccountAdministrator BIT NOT NULL DEFAULT 0, fSuperUser BIT NOT NULL DEFAULT 0, fDeleted BIT NOT NULL DEFAULT 0,
  fIndirectLogin BIT NOT NULL DEFAULT 0, rRootUser varchar(20) COLLATE NOCASE, fEmail varchar(255) COLLATE NOCASE);
CREATE TABLE tbl_Zone (fPK varchar(20) COLLATE NOCASE, fZoneNumber INTEGER, fName varchar(100) COLLATE NOCASE, fOPCTagName varchar(100) COLLATE NOCASE,
  fDeviceAddress INTEGER, fInstanceNumber INTEGER, fDeleted BIT NOT NULL DEFAULT 0, rRate varchar(20) COLLATE NOCASE,
  fObjectCode varchar(20) COLLATE NOCASE, fAttribute varchar(50) COLLATE NOCASE, fEtherlink_Address varchar(20) COLLATE NOCASE, fBACnet BIT NOT NULL DEFAULT 0,
  fBACnetDeviceCode INTEGER, rRelatedZone varchar(20) COLLATE NOCASE);
CREATE TABLE rel_Tenants_to_Zones (rTenant varchar(20) COLLATE NOCASE, rZone varchar(20) COLLATE NOCASE, fZoneMultiplier DOUBLE);
CREATE TABLE rel_Users_to_Zones (rUser varchar(20) COLLATE NOCASE, rZone varchar(20) COLLATE NOCASE);
CREATE TABLE tbl_BillingRate (fPK varchar(20) COLLATE NOCASE, fName varchar(100) COLLATE NOCASE, fRate DOUBLE, rUnits varchar(20) COLLATE NOCASE, rControlType varchar(20) COLLATE NOCASE);
CREATE TABLE tbl_BillingUnits (fPK varchar(20) COLLATE NOCASE, fName varchar(50) COLLATE NOCASE);
CREATE TABLE tbl_ControlType (fPK varchar(20) COLLATE NOCASE, fName varchar(50) COLLATE NOCASE);
CREATE TABLE tbl_BACnetDevices (fPK varchar(20) COLLATE NOCASE, fCode INTEGER, fName varchar(60) COLLATE NOCASE);
CREATE TABLE tbl_Schedule (fPK varchar(20) COLLATE NOCASE, fName varchar(100) COLLATE NOCASE, rCreator varchar(20) COLLATE NOCASE, fDeleted BIT NOT NULL DEFAULT 0);
CREATE TABLE tbl_Schedule_Segments (fPK varchar(20) COLLATE NOCASE, rSchedule varchar(20) COLLATE NOCASE, fStartHour INTEGER,
  fStartMinute INTEGER DEFAULT 0, rScheduleState varchar(20) COLLATE NOCASE);
CREATE TABLE tbl_Holidays (fPK varchar(20) COLLATE NOCASE, fHoliday DATETIME, fDescription varchar(100) COLLATE NOCASE);

INSERT INTO tbl_State_Province_Country (fPK, fStateCode2, fCountryName) VALUES
('05000000000000000001', 'AL', 'USA'),
('05000000000000000002', 'AK', 'USA'),
('05000000000000000003', 'AZ', 'USA'),
('05000000000000000004', 'AR', 'USA'),
('053A4765EDDB4B9480CB', 'CA', 'USA'),
('05000000000000000006', 'CO', 'USA'),
('05000000000000000007', 'CT', 'USA'),
('05000000000000000008', 'DE', 'USA'),
('05000000000000000009', 'DC', 'USA'),
('05000000000000000010', 'FL', 'USA'),
('05000000000000000011', 'GA', 'USA'),
('05000000000000000012', 'HI', 'USA'),
('05000000000000000013', 'ID', 'USA'),
('05000000000000000014', 'IL', 'USA'),
('05000000000000000015', 'IN', 'USA'),
('05000000000000000016', 'IA', 'USA'),
('05000000000000000017', 'KS', 'USA'),
('05000000000000000018', 'KY', 'USA'),
('05000000000000000019', 'LA', 'USA'),
('05000000000000000020', 'ME', 'USA'),
('05000000000000000021', 'MD', 'USA'),
('05000000000000000022', 'MA', 'USA'),
('05000000000000000023', 'MI', 'USA'),
('05000000000000000024', 'MN', 'USA'),
('05000000000000000025', 'MS', 'USA'),
('05000000000000000026', 'MO', 'USA'),
('05000000000000000027', 'MT', 'USA'),
('05000000000000000028', 'NE', 'USA'),
('05000000000000000029', 'NV', 'USA'),
('05000000000000000030', 'NH', 'USA'),
('05000000000000000031', 'NJ', 'USA'),
('05000000000000000032', 'NM', 'USA'),
('05000000000000000033', 'NY', 'USA'),
('05000000000000000034', 'NC', 'USA'),
('05000000000000000035', 'ND', 'USA'),
('05000000000000000036', 'OH', 'USA'),
('05000000000000000037', 'OK', 'USA'),
('05000000000000000038', 'OR', 'USA'),
('05000000000000000039', 'PA', 'USA'),
('05000000000000000040', 'RI', 'USA'),
('05000000000000000041', 'SC', 'USA'),
('05000000000000000042', 'SD', 'USA'),
('05000000000000000043', 'TN', 'USA'),
('05000000000000000044', 'TX', 'USA'),
('05000000000000000045', 'UT', 'USA'),
('05000000000000000046', 'VT', 'USA'),
('05000000000000000047', 'VA', 'USA'),
('05000000000000000048', 'WA', 'USA'),
('05000000000000000049', 'WV', 'USA'),
('05000000000000000050', 'WI', 'USA'),
('05000000000000000051', 'WY', 'USA'),
('05000000000000000052', 'AB', 'Canada'),
('05000000000000000053', 'BC', 'Canada'),
('05000000000000000054', 'MB', 'Canada'),
('05000000000000000055', 'NB', 'Canada'),
('05000000000000000056', 'NL', 'Canada'),
('05000000000000000057', 'NS', 'Canada'),
('05000000000000000058', 'NT', 'Canada'),
('05000000000000000059', 'NU', 'Canada'),
('05000000000000000060', 'ON', 'Canada'),
('05000000000000000061', 'PE', 'Canada'),
('05000000000000000062', 'QC', 'Canada'),
('05000000000000000063', 'SK', 'Canada'),
('05000000000000000064', 'YT', 'Canada');
INSERT INTO tbl_Address (fPK, fStreet, fStreet2, fStreet3, fCity, rState_Province, fZip_PostalCode, fZipMinor, fCountryOther, fDescription)
  VALUES ('06000000000000000001', '100 Main Street', '', '', 'San Jose', '053A4765EDDB4B9480CB', '95113', '', '', 'Mailing Address'),
         ('06000000000000000002', '100 Main Street', '', '', 'San Jose', '053A4765EDDB4B9480CB', '95113', '', '', 'Mailing Address');
INSERT INTO tbl_Configuration (fManagementCompany, fServiceProvider, fServiceProviderPhone, fDatabaseVersion,
  fLastInvoiceNumber, rManagementCompanyAddress, fWebURL, rMasterTenant, fManagementPhone, fManagementEmail,
  fLocalURL, fAccessPhoneNumber, fInputTimeoutIntervals, fMaxCallLengthIntervals, fMaxRetryLimit)
  VALUES ('Building Management', 'Service Provider', '(555) 010-0100', '2.8f', 0, '06000000000000000001',
  'http://localhost/', '15AF76663AE34459A46F', '(555) 010-0101', 'manager@example.com', 'http://localhost/', '', 3, 20, 3);
INSERT INTO tbl_BillingUnits (fPK, fName) VALUES ('18A8A3F0B6554E83B1C3', '$/hour');
INSERT INTO tbl_ControlType (fPK, fName) VALUES ('17B2EFAF6F854211BDD5', 'HVAC'),
  ('1782E837E18941AB8FBB', 'Lighting'), ('17D6B31DA7814EBEBDAD', 'HVAC + Lighting');
INSERT INTO tbl_BillingRate (fPK, fName, fRate, rUnits, rControlType)
  VALUES ('11E77790B16E431ABF1A', 'Default', 0, '18A8A3F0B6554E83B1C3', '17D6B31DA7814EBEBDAD');
INSERT INTO tbl_Schedule (fPK, fName, rCreator) VALUES ('02E2CD757C654AF4AD1E', 'Default', '1477A1302CE8491E971F');
INSERT INTO tbl_Schedule_Segments (fPK, rSchedule, fStartHour, rScheduleState)
  VALUES ('12000000000000000001', '02E2CD757C654AF4AD1E', 0, '2290897FF2B94B8795EB');
INSERT INTO tbl_Tenant (fPK, fName, rMailingAddress, rBillingAddress, rBillingContact, rSite, rSchedule)
  VALUES ('15AF76663AE34459A46F', 'Building Management', '06000000000000000002', '06000000000000000002', '', '', '02E2CD757C654AF4AD1E');
INSERT INTO tbl_User (fPK, fFirstName, fLastName, fFullName, fPassword, rTenant, fLogin, fPhoneNumber, fAccountAdministrator, fSuperUser)
  VALUES ('1477A1302CE8491E971F', 'System', 'Administrator', 'System Administrator', 'admin', '15AF76663AE34459A46F', 'admin', '', -1, -1),
         ('140460A1995449189167', 'Not', 'Authorized', 'Not Authorized', 'nonauth', '15AF76663AE34459A46F', 'nonauth', '', 0, 0);
INSERT INTO tbl_BACnetDevices (fPK, fCode, fName) VALUES ('68000000000000000001', 1, 'DorroTo ASIC/1'),
  ('68000000000000000002', 2, 'DorroTo ASIC/2'), ('68000000000000000003', 3, 'DorroTo ASIC/3'),
  ('68000000000000000004', 4, 'JCI FX-PCV'), ('68000000000000000005', 5, 'SimplyVAV 8-x');
