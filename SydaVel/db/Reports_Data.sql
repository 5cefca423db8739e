-- Reports_Data.mdb for SQLite: the report tables that the 2.5i upgrade step copies into an older
-- IxvoLor database, with the columns the later steps use; the steps insert the rows.
-- sqlite3 C:/IxvoLor/DB/Reports_Data.mdb < Reports_Data.sql
-- As in Jet, a BIT column never holds Null and starts at 0, and text compares without regard to case.
CREATE TABLE tbl_Reports (fPK varchar(20) COLLATE NOCASE, fName varchar(100) COLLATE NOCASE, fValue varchar(50) COLLATE NOCASE,
  fEnabled BIT NOT NULL DEFAULT 0, fUseDateFilters BIT NOT NULL DEFAULT 0, fStartDateField varchar(50) COLLATE NOCASE,
  fEndDateField varchar(50) COLLATE NOCASE, fTenantReport BIT NOT NULL DEFAULT 0, fAdministratorReport BIT NOT NULL DEFAULT 0);
CREATE TABLE tbl_Report_SQL (fPK varchar(20) COLLATE NOCASE, rReport varchar(20) COLLATE NOCASE, fIndex INTEGER,
  fSQL varchar(255) COLLATE NOCASE, fType INTEGER);
CREATE TABLE tbl_Report_Columns (fPK varchar(20) COLLATE NOCASE, rReport varchar(20) COLLATE NOCASE, fColNumber INTEGER,
  fColName varchar(50) COLLATE NOCASE, fItemSelect INTEGER, fItemSelect2 INTEGER, fSeparator varchar(10) COLLATE NOCASE);
CREATE TABLE tbl_Report_ColumnFormat (fPK varchar(20) COLLATE NOCASE, rReportColumn varchar(20) COLLATE NOCASE,
  fFormat varchar(50) COLLATE NOCASE, fFormat2 varchar(50) COLLATE NOCASE);
CREATE TABLE tbl_Report_SortBy (fPK varchar(20) COLLATE NOCASE, fSortIndex INTEGER, fLabelText varchar(50) COLLATE NOCASE,
  fSQLOrder varchar(255) COLLATE NOCASE, rReport varchar(20) COLLATE NOCASE);
