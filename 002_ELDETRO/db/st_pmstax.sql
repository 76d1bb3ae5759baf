-- Tax side file pmstaxN.accdb template (st_pmstax.accdb, ADOStrcnn5_TaxDB). The *_TaxAc tables are made by the Tax Account Preparation code (mdlTaxDetails) and linked into the company file.
-- SQLite schema of the Access template st_pmstax.accdb. Built from the table and column names the
-- program's own SQL, DAO recordsets and Seek indexes use (not from the original template,
-- which is not in the repository). The file keeps its .accdb name but holds SQLite:
--   sqlite3 "$BIN/st_pmstax.accdb" < 002_ELDETRO/db/st_pmstax.sql
-- Conventions: text columns TEXT COLLATE NOCASE; numbers DOUBLE (INT where the code's own DDL
-- says integer); dates DATETIME, stored as 'yyyy-MM-dd HH:mm:ss'; Yes/No BOOLEAN (-1/0, as Jet stores them);
-- AutoNumber INTEGER PRIMARY KEY. A DAO index named N on table T is the
-- SQLite index "T_N" (Access index names are per table, SQLite's per file).

CREATE TABLE ParentNode (
  sno INT,
  DbID TEXT COLLATE NOCASE
);

CREATE TABLE Chal_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE CompanyOrder_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Credit_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Debit_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE OrderIn_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Pack_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Pur_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE PurReturn_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Quotation_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE ReplaceIn_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE ReplaceOut_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Sale_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE SaleReturn_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Tin_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE TinReturn_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE Tout_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

CREATE TABLE ToutReturn_TaxAc (
  InvNo TEXT COLLATE NOCASE,
  pno1 INT,
  BatchNo TEXT COLLATE NOCASE,
  ProdPos INT
);

