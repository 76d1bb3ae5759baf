-- Side file pmsurN.accdb template (st_pmsur.accdb, ADOStrcnn4; internalpara is linked into the company file).
-- SQLite schema of the Access template st_pmsur.accdb. Built from the table and column names the
-- program's own SQL, DAO recordsets and Seek indexes use (not from the original template,
-- which is not in the repository). The file keeps its .accdb name but holds SQLite:
--   sqlite3 "$BIN/st_pmsur.accdb" < 002_ELDETRO/db/st_pmsur.sql
-- Conventions: text columns TEXT COLLATE NOCASE; numbers DOUBLE (INT where the code's own DDL
-- says integer); dates DATETIME, stored as 'yyyy-MM-dd HH:mm:ss'; Yes/No BOOLEAN (-1/0, as Jet stores them);
-- AutoNumber INTEGER PRIMARY KEY. A DAO index named N on table T is the
-- SQLite index "T_N" (Access index names are per table, SQLite's per file).

CREATE TABLE ParentNode (
  sno INT,
  DbID TEXT COLLATE NOCASE
);

CREATE TABLE AppUser (
  sno DOUBLE
);

CREATE TABLE CompActParty (
  CompName TEXT COLLATE NOCASE
);

CREATE TABLE CompActProd (
  CompName TEXT COLLATE NOCASE
);

CREATE TABLE CompAtt (
  CompName TEXT COLLATE NOCASE,
  logindate DATETIME,
  now DATETIME
);

CREATE TABLE CompChemical (
  Chemicalname TEXT COLLATE NOCASE,
  Druggroup TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE CompChemicalContraInddetail (
  ContraIndication TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE CompChemicalDosagedetail (
  Dosage TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE CompChemicalInddetail (
  Indication TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE CompChemicalSideeffectdetail (
  Sideeffect TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE CompContraInd (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE CompDiagnosis (
  Diagnosisname TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE Compdosage (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE CompDrugGroup (
  Diagnosis TEXT COLLATE NOCASE,
  Druggroup TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE CompParty (
  pcode DOUBLE,
  Activity TEXT COLLATE NOCASE
);

CREATE TABLE CompProd (
  pno1 DOUBLE,
  Activity TEXT COLLATE NOCASE
);

CREATE TABLE CompSideeffect (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE DiagDoneMaster (
  sname TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE DiagMaster (
  Sname TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE doctorprescription (
  sno TEXT COLLATE NOCASE,
  sdate DATETIME,
  doctorname DOUBLE,
  regno TEXT COLLATE NOCASE,
  Patientname TEXT COLLATE NOCASE,
  fatherhusbandname TEXT COLLATE NOCASE,
  mobileno TEXT COLLATE NOCASE,
  problem TEXT COLLATE NOCASE,
  diagnosis TEXT COLLATE NOCASE,
  prescription TEXT COLLATE NOCASE,
  nextvisitdate DATETIME,
  consultfees DOUBLE,
  validdays DOUBLE,
  cashreceipt DOUBLE,
  consultAfterDay DOUBLE,
  problemCode TEXT COLLATE NOCASE,
  diagDoneCode TEXT COLLATE NOCASE,
  precautionCode TEXT COLLATE NOCASE,
  PrescriptionExpireDate DATETIME
);

CREATE TABLE Dosage (
  dosageno DOUBLE,
  dosagename TEXT COLLATE NOCASE
);

CREATE TABLE EcommerceTableList (
  TableName TEXT COLLATE NOCASE
);

CREATE TABLE InDetailVariety (
  batchno TEXT COLLATE NOCASE,
  pno1 DOUBLE
);

CREATE TABLE internalpara (
  FieldName1 TEXT COLLATE NOCASE,
  FieldValue1 DOUBLE
);

CREATE TABLE loyaltyredeem (
  invno TEXT COLLATE NOCASE,
  productpos DOUBLE,
  rateperpoint DOUBLE
);

CREATE TABLE loyaltysaledetail (
  schemeno TEXT COLLATE NOCASE,
  pcode DOUBLE,
  [DATABASE] DOUBLE,
  PWD DOUBLE,
  COMPCODE DOUBLE,
  gno DOUBLE,
  invno TEXT COLLATE NOCASE,
  PNO1 DOUBLE,
  pointtaken TEXT COLLATE NOCASE,
  pointtakenvalue DOUBLE,
  RedeemValidFrom TEXT COLLATE NOCASE,
  RedeemValidTo TEXT COLLATE NOCASE,
  totalpoint DOUBLE,
  totalpointvalue DOUBLE
);

CREATE TABLE loyaltysettinggroupprodcomp (
  sno TEXT COLLATE NOCASE,
  excludedCompNo TEXT COLLATE NOCASE,
  excludedGroupNo TEXT COLLATE NOCASE,
  excludedProdNo TEXT COLLATE NOCASE
);

CREATE TABLE mailcontainer (
  sno TEXT COLLATE NOCASE,
  Attaddress TEXT COLLATE NOCASE,
  Mailfooter TEXT COLLATE NOCASE,
  Mailmatter TEXT COLLATE NOCASE,
  Mailsubject TEXT COLLATE NOCASE,
  msgType TEXT COLLATE NOCASE,
  Pemail TEXT COLLATE NOCASE,
  pName TEXT COLLATE NOCASE,
  smsFrom TEXT COLLATE NOCASE,
  cdate DATETIME
);

CREATE TABLE medicineRecommended (
  sno TEXT COLLATE NOCASE,
  medicinename TEXT COLLATE NOCASE,
  dosage TEXT COLLATE NOCASE,
  noofdays DOUBLE
);

CREATE TABLE OutDetailVariety (
  batchno TEXT COLLATE NOCASE,
  pno1 DOUBLE
);

CREATE TABLE partybiometricdetail (
  Pcode DOUBLE,
  F1 TEXT COLLATE NOCASE,
  F10 TEXT COLLATE NOCASE,
  F2 TEXT COLLATE NOCASE,
  F3 TEXT COLLATE NOCASE,
  F4 TEXT COLLATE NOCASE,
  F5 TEXT COLLATE NOCASE,
  F6 TEXT COLLATE NOCASE,
  F7 TEXT COLLATE NOCASE,
  F8 TEXT COLLATE NOCASE,
  F9 TEXT COLLATE NOCASE
);

CREATE TABLE patient (
  patientno TEXT COLLATE NOCASE,
  patientname TEXT COLLATE NOCASE,
  fatherhusbandname TEXT COLLATE NOCASE,
  address TEXT COLLATE NOCASE,
  age DOUBLE,
  city TEXT COLLATE NOCASE,
  weight DOUBLE,
  regno TEXT COLLATE NOCASE,
  presexpiredate DATETIME,
  ageText TEXT COLLATE NOCASE,
  sex TEXT COLLATE NOCASE,
  dob TEXT COLLATE NOCASE,
  credit DOUBLE,
  debit DOUBLE,
  pcode DOUBLE
);

CREATE TABLE PrecautionMaster (
  sname TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE prescriptionDiagnosisDetail (
  sno TEXT COLLATE NOCASE,
  regno TEXT COLLATE NOCASE,
  diagnosisName TEXT COLLATE NOCASE,
  diagnosisValue TEXT COLLATE NOCASE,
  diagnosisNo DOUBLE
);

CREATE TABLE ProblemMaster (
  sname TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE purchaseDetailVariety (
  batchno TEXT COLLATE NOCASE,
  pno1 DOUBLE
);

CREATE TABLE RegularCust (
  Sno TEXT COLLATE NOCASE,
  Sdate DATETIME,
  pcode DOUBLE,
  Doctorno DOUBLE,
  Remarks TEXT COLLATE NOCASE
);

CREATE TABLE RegularCustdetail (
  Pno1 DOUBLE,
  Quantity DOUBLE,
  Sno TEXT COLLATE NOCASE,
  ForDays DOUBLE
);

CREATE TABLE saleDetailVariety (
  batchno TEXT COLLATE NOCASE,
  pno1 DOUBLE
);

CREATE TABLE smscontainer (
  sno TEXT COLLATE NOCASE,
  msgText TEXT COLLATE NOCASE,
  msgType TEXT COLLATE NOCASE,
  phone TEXT COLLATE NOCASE,
  pName TEXT COLLATE NOCASE,
  smsFrom TEXT COLLATE NOCASE,
  cdate DATETIME
);

CREATE TABLE smstemplate (
  sno TEXT COLLATE NOCASE,
  Name TEXT COLLATE NOCASE,
  Content TEXT COLLATE NOCASE,
  MdDate TEXT COLLATE NOCASE,
  SenderName TEXT COLLATE NOCASE,
  EntityID TEXT COLLATE NOCASE,
  TemplateID TEXT COLLATE NOCASE
);

CREATE TABLE stockVariety (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  "1" DOUBLE,
  "2" DOUBLE,
  "3" DOUBLE,
  "4" DOUBLE,
  "5" DOUBLE,
  "6" DOUBLE,
  "7" DOUBLE,
  "8" DOUBLE,
  "9" DOUBLE,
  "10" DOUBLE,
  "11" DOUBLE,
  "12" DOUBLE,
  "13" DOUBLE,
  "14" DOUBLE,
  "15" DOUBLE,
  "16" DOUBLE,
  "17" DOUBLE,
  "18" DOUBLE,
  "19" DOUBLE,
  "20" DOUBLE,
  "21" DOUBLE,
  "22" DOUBLE,
  "23" DOUBLE,
  "24" DOUBLE,
  "25" DOUBLE,
  "26" DOUBLE,
  "27" DOUBLE,
  "28" DOUBLE,
  "29" DOUBLE,
  "30" DOUBLE
);

CREATE TABLE Userlog (
  sno TEXT COLLATE NOCASE,
  username TEXT COLLATE NOCASE,
  udate DATETIME,
  utime DATETIME,
  rtype TEXT COLLATE NOCASE,
  Recno TEXT COLLATE NOCASE,
  cname TEXT COLLATE NOCASE,
  [action] TEXT COLLATE NOCASE,
  effectedpage TEXT COLLATE NOCASE,
  details TEXT COLLATE NOCASE
);

CREATE TABLE userlogproduct (
  batchno TEXT COLLATE NOCASE,
  discount DOUBLE,
  pno1 DOUBLE,
  productpos DOUBLE,
  rate DOUBLE,
  sno TEXT COLLATE NOCASE,
  status TEXT COLLATE NOCASE
);

