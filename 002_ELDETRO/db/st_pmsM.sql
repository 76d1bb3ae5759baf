-- Manufacturing side file pmsMN.accdb template (st_pmsM.accdb, PmsConMfg/DorlelioConMfg).
-- SQLite schema of the Access template st_pmsM.accdb. Built from the table and column names the
-- program's own SQL, DAO recordsets and Seek indexes use (not from the original template,
-- which is not in the repository). The file keeps its .accdb name but holds SQLite:
--   sqlite3 "$BIN/st_pmsM.accdb" < 002_ELDETRO/db/st_pmsM.sql
-- Conventions: text columns TEXT COLLATE NOCASE; numbers DOUBLE (INT where the code's own DDL
-- says integer); dates DATETIME, stored as 'yyyy-MM-dd HH:mm:ss'; Yes/No BOOLEAN (-1/0, as Jet stores them);
-- AutoNumber INTEGER PRIMARY KEY. A DAO index named N on table T is the
-- SQLite index "T_N" (Access index names are per table, SQLite's per file).

CREATE TABLE ParentNode (
  sno INT,
  DbID TEXT COLLATE NOCASE
);

CREATE TABLE batchtable (
  batchtablename TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE,
  BatchSizeUnit TEXT COLLATE NOCASE,
  BatchSizeLt TEXT COLLATE NOCASE,
  fnoofitems TEXT COLLATE NOCASE,
  finout BOOLEAN DEFAULT 0,
  snoofitems DOUBLE,
  convchargeperunit DOUBLE,
  aa TEXT COLLATE NOCASE,
  ProductNo TEXT COLLATE NOCASE,
  sinout TEXT COLLATE NOCASE
);

CREATE TABLE batchtabledetail1 (
  Sno TEXT COLLATE NOCASE,
  pno TEXT COLLATE NOCASE,
  batchtablename TEXT COLLATE NOCASE,
  quantity DOUBLE
);

CREATE TABLE batchtabledetail2 (
  Pno TEXT COLLATE NOCASE,
  batchtablename TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  Unit DOUBLE
);

CREATE TABLE batchtabledetail3 (
  Batchtablename TEXT COLLATE NOCASE,
  Pno TEXT COLLATE NOCASE,
  costpercentage TEXT COLLATE NOCASE,
  Quantity DOUBLE
);

CREATE TABLE batchtabledetail4 (
  Batchtablename TEXT COLLATE NOCASE,
  Prodsno DOUBLE
);

CREATE TABLE bmrdetail (
  Stepno TEXT COLLATE NOCASE
);

CREATE TABLE bmrprocedure (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE bmrsteps (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE mfgstockdetail (
  Date DATETIME,
  Protocol TEXT COLLATE NOCASE,
  ConvQty DOUBLE,
  Qty DOUBLE,
  Sno TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE
);

CREATE TABLE processingchargedetail (
  Processingname TEXT COLLATE NOCASE,
  Chargeno DOUBLE,
  Percent TEXT COLLATE NOCASE,
  Amount TEXT COLLATE NOCASE
);

CREATE TABLE processingsdetail (
  Processingname TEXT COLLATE NOCASE,
  ProdSno DOUBLE,
  Quantity DOUBLE
);

CREATE TABLE prodcharge (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE prodgrouptype (
  Groupname TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE
);

CREATE TABLE prodsection (
  ProdSname TEXT COLLATE NOCASE,
  ProdSno DOUBLE
);

CREATE TABLE prodstart (
  ProtocolName TEXT COLLATE NOCASE,
  Sdate DATETIME,
  Sno TEXT COLLATE NOCASE,
  CompleteDate DATETIME,
  Batchno TEXT COLLATE NOCASE,
  BatchSize TEXT COLLATE NOCASE,
  BMRNo TEXT COLLATE NOCASE,
  CommDate DATETIME,
  Expdate DATETIME,
  Mfgdate DATETIME
);

-- Manufacturing masters that the program names only by screen (a guess: code and name).
CREATE TABLE eqmaster (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE eqissue (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE bmreqdetail (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE bmrmfgrecord (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE prodstartbmrdetail (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE protocolbmrdetail (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE islip (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE islipprodgroup (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE isliptype (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE rqtable (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE rqtabletype (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE rqreturn (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE rqreturntype (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE rordertype (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE freqmaster (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE prodanalysismaster (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE packprodanalysis (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE rawprodanalysis (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE finprodanalysis (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE waterprodanalysis (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE wateranalysis (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE dailymfgwater (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE wasting (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
-- Procedure steps of a batch manufacturing record (SK_ModBMRProcedure reads Procedure).
CREATE TABLE BatchMfgrecorddetail (Sno TEXT COLLATE NOCASE, Procedure TEXT COLLATE NOCASE);
CREATE TABLE dailyconsumption (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE planning (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);
CREATE TABLE prodcomposition (Sno TEXT COLLATE NOCASE, Sname TEXT COLLATE NOCASE);

-- st_pmsw.sql holds only a short form of them; these are the columns the code reads and writes.
CREATE TABLE processing (
  processingname TEXT COLLATE NOCASE,
  dateofprocessing DATETIME,
  sno TEXT COLLATE NOCASE,
  BatchNo TEXT COLLATE NOCASE,
  BatchSizeLt TEXT COLLATE NOCASE,
  BatchSizeUnit TEXT COLLATE NOCASE,
  mfgdate DATETIME,
  expdate DATETIME,
  RNoRM TEXT COLLATE NOCASE,
  RNoPM TEXT COLLATE NOCASE,
  planforprocessing TEXT COLLATE NOCASE,
  WorkMan DOUBLE,
  inquantity DOUBLE,
  outquantity DOUBLE,
  inqty DOUBLE,
  FromAmount DOUBLE,
  outqty DOUBLE,
  ToAmount DOUBLE,
  naration TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  ProdLoss DOUBLE,
  RejQty DOUBLE,
  rejrate DOUBLE,
  psqty DOUBLE,
  MfgCost DOUBLE,
  OtherCost DOUBLE,
  othercostper DOUBLE,
  TotalCost DOUBLE,
  totalhrs DOUBLE,
  Prodno DOUBLE,
  QCQty DOUBLE,
  MfgStockConv DOUBLE
);
CREATE TABLE processingindetail (
  processingname TEXT COLLATE NOCASE,
  inpno1 DOUBLE,
  inpno1qty DOUBLE,
  batchno TEXT COLLATE NOCASE,
  arno DOUBLE,
  rate DOUBLE,
  Godownname TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);
CREATE TABLE processingoutdetail (
  processingname TEXT COLLATE NOCASE,
  outpno1 DOUBLE,
  outpno1qty DOUBLE,
  batchno TEXT COLLATE NOCASE,
  rate DOUBLE,
  GodownName TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);
CREATE TABLE xxx (
  Sno TEXT COLLATE NOCASE,
  [No] TEXT COLLATE NOCASE,
  Name TEXT COLLATE NOCASE,
  CL TEXT COLLATE NOCASE,
  Date DATETIME,
  Time DATETIME,
  loggedinuser TEXT COLLATE NOCASE,
  loggedindatetime DATETIME,
  windowid TEXT COLLATE NOCASE,
  exeprocid DOUBLE
);
