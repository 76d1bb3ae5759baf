-- Side file pmswtN.accdb template (st_pmswt.accdb, ADOStrcnn3).
-- SQLite schema of the Access template st_pmswt.accdb. Built from the table and column names the
-- program's own SQL, DAO recordsets and Seek indexes use (not from the original template,
-- which is not in the repository). The file keeps its .accdb name but holds SQLite:
--   sqlite3 "$BIN/st_pmswt.accdb" < 002_ELDETRO/db/st_pmswt.sql
-- Conventions: text columns TEXT COLLATE NOCASE; numbers DOUBLE (INT where the code's own DDL
-- says integer); dates DATETIME, stored as 'yyyy-MM-dd HH:mm:ss'; Yes/No BOOLEAN (-1/0, as Jet stores them);
-- AutoNumber INTEGER PRIMARY KEY. A DAO index named N on table T is the
-- SQLite index "T_N" (Access index names are per table, SQLite's per file).

CREATE TABLE ParentNode (
  sno INT,
  DbID TEXT COLLATE NOCASE
);

CREATE TABLE appactivities (
  exeprocid DOUBLE,
  CompName TEXT COLLATE NOCASE,
  LoginName TEXT COLLATE NOCASE,
  LoginDateTime DATETIME,
  RefreshDateTime DATETIME
);

CREATE TABLE challaninvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE creditinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE debitinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE invnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE journalinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE moneyinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE packinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE purchaseinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE quotationinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE salesinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE transferininvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE transferoutinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE voucherinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE billadjustmentinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE breakageinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE companyorderinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE mjournalinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE productinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE sampleinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE surplusinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE replaceininvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE shortageinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);

CREATE TABLE stocktransferinvnolist (
  invno TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  usingstatus DOUBLE DEFAULT 0,
  windowid TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  invdate DATETIME
);
