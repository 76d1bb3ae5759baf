-- Company list pms.accdb: master table, StateMaster (seeded by Sk_FrmOrganisationInfo on first load) and backupinfo. pms.accdb also holds every company table, because a new company is made by copying it: build it from st_pmsw.sql followed by this file.
-- SQLite schema of the Access template pms.accdb. Built from the table and column names the
-- program's own SQL, DAO recordsets and Seek indexes use (not from the original template,
-- which is not in the repository). The file keeps its .accdb name but holds SQLite:
--   cat 002_ELDETRO/db/st_pmsw.sql 002_ELDETRO/db/pms.sql | sqlite3 "$BIN/pms.accdb"
-- Conventions: text columns TEXT COLLATE NOCASE; numbers DOUBLE (INT where the code's own DDL
-- says integer); dates DATETIME, stored as 'yyyy-MM-dd HH:mm:ss'; Yes/No BOOLEAN (-1/0, as Jet stores them);
-- AutoNumber INTEGER PRIMARY KEY. A DAO index named N on table T is the
-- SQLite index "T_N" (Access index names are per table, SQLite's per file).

CREATE TABLE backupinfo (
  sno TEXT COLLATE NOCASE,
  CheckRealTimeBackup BOOLEAN DEFAULT 0,
  TotalFile DOUBLE,
  RealTime TEXT COLLATE NOCASE,
  backupreminderdays DOUBLE,
  backuppath TEXT COLLATE NOCASE,
  Autobackuppath TEXT COLLATE NOCASE,
  beforeopening TEXT COLLATE NOCASE,
  emergencybackup TEXT COLLATE NOCASE,
  whileclosing TEXT COLLATE NOCASE,
  Alterbackuppath TEXT COLLATE NOCASE,
  CloudStartTime DATETIME,
  StartPmsCloud TEXT COLLATE NOCASE,
  UseAlterPath TEXT COLLATE NOCASE,
  backupdate DATETIME,
  backuptype TEXT COLLATE NOCASE,
  ForDays DOUBLE
);
CREATE INDEX "backupinfo_backupinfo1" ON backupinfo (sno);

CREATE TABLE master (
  name TEXT COLLATE NOCASE,
  companyno TEXT COLLATE NOCASE,
  datafile TEXT COLLATE NOCASE,
  DefaultCompany BOOLEAN DEFAULT 0,
  appstyle DOUBLE,
  cstno TEXT COLLATE NOCASE,
  agtrpreyear DOUBLE,
  agtrtjun DOUBLE,
  partytype DOUBLE,
  adharno TEXT COLLATE NOCASE,
  authorisedPerson TEXT COLLATE NOCASE,
  businessPenNo TEXT COLLATE NOCASE,
  digitalsignature TEXT COLLATE NOCASE,
  orgnature TEXT COLLATE NOCASE,
  pancardno TEXT COLLATE NOCASE,
  address1 TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  bstno TEXT COLLATE NOCASE,
  city TEXT COLLATE NOCASE,
  dlno TEXT COLLATE NOCASE,
  email TEXT COLLATE NOCASE,
  faxno TEXT COLLATE NOCASE,
  gstintype DOUBLE,
  nature TEXT COLLATE NOCASE,
  phone1 TEXT COLLATE NOCASE,
  phone2 TEXT COLLATE NOCASE,
  phone3 TEXT COLLATE NOCASE,
  pincode TEXT COLLATE NOCASE,
  Regno TEXT COLLATE NOCASE,
  sectorid DOUBLE,
  shortname TEXT COLLATE NOCASE,
  state TEXT COLLATE NOCASE,
  TeleGram TEXT COLLATE NOCASE,
  website TEXT COLLATE NOCASE,
  baccountNo TEXT COLLATE NOCASE,
  bbranchcode TEXT COLLATE NOCASE,
  bbranchName TEXT COLLATE NOCASE,
  bname TEXT COLLATE NOCASE,
  IFSCCODE TEXT COLLATE NOCASE,
  sectorname TEXT COLLATE NOCASE,
  statecode TEXT COLLATE NOCASE,
  Bakn1QrCodeImage TEXT COLLATE NOCASE,
  Bakn2QrCodeImage TEXT COLLATE NOCASE
);

CREATE TABLE StateMaster (
  StateName TEXT COLLATE NOCASE,
  StateType TEXT COLLATE NOCASE,
  StateCode TEXT COLLATE NOCASE,
  StateShortCode TEXT COLLATE NOCASE
);

