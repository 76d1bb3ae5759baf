-- Company data file template (st_pmsw.accdb): copied by the Re-Arrange/CopyDb code; pms.accdb holds the same tables, and a new company pmsN.accdb is a copy of pms.accdb.
-- SQLite schema of the Access template st_pmsw.accdb. Built from the table and column names the
-- program's own SQL, DAO recordsets and Seek indexes use (not from the original template,
-- which is not in the repository). The file keeps its .accdb name but holds SQLite:
--   sqlite3 "$BIN/st_pmsw.accdb" < 002_ELDETRO/db/st_pmsw.sql
-- Conventions: text columns TEXT COLLATE NOCASE; numbers DOUBLE (INT where the code's own DDL
-- says integer); dates DATETIME, stored as 'yyyy-MM-dd HH:mm:ss'; Yes/No BOOLEAN (-1/0, as Jet stores them);
-- AutoNumber INTEGER PRIMARY KEY. A DAO index named N on table T is the
-- SQLite index "T_N" (Access index names are per table, SQLite's per file).

CREATE TABLE adjustvalue (
  fromno TEXT COLLATE NOCASE,
  tono TEXT COLLATE NOCASE,
  amount DOUBLE,
  type DOUBLE,
  orderby DOUBLE,
  Totype TEXT COLLATE NOCASE
);

CREATE TABLE advancetax (
  invtype TEXT COLLATE NOCASE,
  MNO TEXT COLLATE NOCASE,
  AccountNo DOUBLE,
  TaxPercent DOUBLE,
  OnAmount DOUBLE,
  TaxAmount DOUBLE
);

CREATE TABLE area (
  areano TEXT COLLATE NOCASE,
  stateno TEXT COLLATE NOCASE,
  Areaname TEXT COLLATE NOCASE,
  creationdate DATETIME
);

CREATE TABLE asm (
  asmno DOUBLE,
  asmname TEXT COLLATE NOCASE,
  rsmno DOUBLE,
  dateofjoin DATETIME,
  pcode DOUBLE,
  accountstatus TEXT COLLATE NOCASE
);
CREATE INDEX "asm_asm1" ON asm (asmno);

CREATE TABLE balancesheet (
  gtype TEXT COLLATE NOCASE,
  groupaccno DOUBLE,
  groupunder DOUBLE,
  clbalance DOUBLE
);

-- The conversion (recipe) master (JK_ModRecipeMaster) and the export (SK_ModExportData) keep these in the company file too.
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
  Unit TEXT COLLATE NOCASE
);

CREATE TABLE billadjustment (
  Billdetails TEXT COLLATE NOCASE,
  BillType TEXT COLLATE NOCASE,
  BillAdjustments TEXT COLLATE NOCASE,
  Type DOUBLE,
  Billno TEXT COLLATE NOCASE,
  Mop TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  Mno TEXT COLLATE NOCASE,
  Collectedby DOUBLE,
  TMno TEXT COLLATE NOCASE,
  Billseries TEXT COLLATE NOCASE,
  Sdate DATETIME,
  CashAccount DOUBLE,
  ChequeAccount DOUBLE,
  DisAccount DOUBLE,
  Pcode DOUBLE,
  districtno DOUBLE,
  Salespersonno DOUBLE,
  Total DOUBLE,
  Discount DOUBLE,
  Gross DOUBLE,
  Mopdate DATETIME,
  Mopno TEXT COLLATE NOCASE,
  Typedate DATETIME,
  Billgross DOUBLE,
  Billpaid DOUBLE,
  ChqAmt DOUBLE,
  Billdate DATETIME,
  Cleardate TEXT COLLATE NOCASE,
  TCLEARDATE DATETIME,
  TMOP TEXT COLLATE NOCASE,
  TMOPDATE DATETIME,
  TMOPNO TEXT COLLATE NOCASE,
  Todate DATETIME
);

CREATE TABLE BillSeries (
  SeriesName TEXT COLLATE NOCASE,
  BillType TEXT COLLATE NOCASE,
  invoicetype DOUBLE,
  PrintRecordName TEXT COLLATE NOCASE,
  SeriesSize DOUBLE,
  PrintRecordNameWin TEXT COLLATE NOCASE,
  SerialNo TEXT COLLATE NOCASE,
  isdefault DOUBLE,
  retailUse DOUBLE,
  godownname TEXT COLLATE NOCASE,
  SeriesDese TEXT COLLATE NOCASE,
  InterDosRecordName TEXT COLLATE NOCASE,
  InterWinRecordName TEXT COLLATE NOCASE
);
CREATE INDEX "BillSeries_billseries1" ON BillSeries (SeriesName);

CREATE TABLE billseriescompdetail (
  Serialno TEXT COLLATE NOCASE,
  companyno TEXT COLLATE NOCASE,
  Seriesname TEXT COLLATE NOCASE
);

CREATE TABLE billserieshqtrdetail (
  Serialno TEXT COLLATE NOCASE,
  districtno DOUBLE,
  Seriesname TEXT COLLATE NOCASE
);

CREATE TABLE breakage (
  invno TEXT COLLATE NOCASE,
  invdate DATETIME,
  expfromdate DATETIME,
  expupto DATETIME,
  gross DOUBLE,
  noitem DOUBLE,
  calculationon TEXT COLLATE NOCASE,
  INVMODE TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  total DOUBLE
);
CREATE INDEX "breakage_sale1" ON breakage (invno);

CREATE TABLE breakagedetail (
  invno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  freequantity DOUBLE,
  quantity DOUBLE,
  expdate DATETIME,
  godownname TEXT COLLATE NOCASE,
  mrp DOUBLE,
  rate DOUBLE,
  amount DOUBLE,
  ProductPos DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  pno2 DOUBLE,
  status TEXT COLLATE NOCASE,
  total DOUBLE
);
CREATE INDEX "breakagedetail_saledetail1" ON breakagedetail (invno);

CREATE TABLE challan (
  sno TEXT COLLATE NOCASE,
  sdate DATETIME,
  convert BOOLEAN DEFAULT 0,
  con_inv TEXT COLLATE NOCASE,
  cashdiscount DOUBLE,
  cashdiscountper DOUBLE,
  invno TEXT COLLATE NOCASE,
  challandate DATETIME,
  duedate DATETIME,
  lrdate DATETIME,
  orderdate DATETIME,
  frieght DOUBLE,
  Con_InvType TEXT COLLATE NOCASE,
  convert_tin BOOLEAN DEFAULT 0,
  invdate DATETIME,
  noofcases DOUBLE,
  orderno TEXT COLLATE NOCASE,
  pcode DOUBLE,
  rdpermitno TEXT COLLATE NOCASE,
  transport TEXT COLLATE NOCASE,
  con_invTin TEXT COLLATE NOCASE,
  lrno TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  SalesManJrlNo TEXT COLLATE NOCASE,
  TOTAL DOUBLE,
  gross DOUBLE,
  invoicetype DOUBLE,
  cashdiscountamount DOUBLE,
  proddis DATETIME,
  prodtax DOUBLE,
  roundedoff DOUBLE
);
CREATE INDEX "challan_purchase1" ON challan (sno);

CREATE TABLE challandetail (
  pno1 DOUBLE,
  sno TEXT COLLATE NOCASE,
  batchno TEXT COLLATE NOCASE,
  qtybilled DOUBLE,
  qtyfree DOUBLE,
  taxper TEXT COLLATE NOCASE,
  actualrate DOUBLE,
  purchaserate DOUBLE,
  mrp DOUBLE,
  convqty DOUBLE,
  discountper DOUBLE,
  qtyrepl DOUBLE,
  godownname TEXT COLLATE NOCASE,
  productpos DOUBLE,
  discountamount DOUBLE,
  Expdate DATETIME,
  falsescheme TEXT COLLATE NOCASE,
  scheme TEXT COLLATE NOCASE,
  AutoInc INTEGER PRIMARY KEY,
  total DOUBLE,
  Conv_Inv TEXT COLLATE NOCASE,
  discount1 DOUBLE,
  discount2 DOUBLE,
  discount3 DOUBLE,
  discount4 DOUBLE,
  excise DOUBLE,
  netrate DOUBLE,
  salerate DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  cstsuffered TEXT COLLATE NOCASE,
  excisecstamt DOUBLE,
  fexcise TEXT COLLATE NOCASE,
  instrate DOUBLE,
  NetAmount DOUBLE,
  packing TEXT COLLATE NOCASE,
  Pratewexcise DOUBLE,
  schdis TEXT COLLATE NOCASE,
  tax DOUBLE,
  traderate DOUBLE,
  orgmrp DOUBLE,
  pcount DOUBLE
);

CREATE TABLE claim (
  Claimno TEXT COLLATE NOCASE,
  Claimdate DATETIME,
  Pcode DOUBLE,
  Settleddate DATETIME,
  Total DOUBLE,
  PSno TEXT COLLATE NOCASE,
  Remarks TEXT COLLATE NOCASE,
  SettledAmount DOUBLE,
  Type TEXT COLLATE NOCASE,
  Settledmatter TEXT COLLATE NOCASE
);

CREATE TABLE claimdetail (
  Claimno TEXT COLLATE NOCASE,
  Pno1 DOUBLE,
  Amount DOUBLE,
  Matter TEXT COLLATE NOCASE
);

CREATE TABLE clear (
  sno DOUBLE,
  fromdate DATETIME,
  sdate DATETIME,
  todate DATETIME,
  pcode DOUBLE
);
CREATE INDEX "clear_sno" ON clear (sno);

CREATE TABLE cleardetail (
  sno DOUBLE,
  selection TEXT COLLATE NOCASE,
  [no] TEXT COLLATE NOCASE,
  Cleardate TEXT COLLATE NOCASE
);
CREATE INDEX "cleardetail_sno" ON cleardetail (sno);

CREATE TABLE combodiscount (
  plancode DOUBLE,
  planname TEXT COLLATE NOCASE,
  partycode DOUBLE,
  fromdate DATETIME,
  todate DATETIME,
  fromtime DATETIME,
  totime DATETIME,
  isactive BOOLEAN DEFAULT 0,
  dayname TEXT COLLATE NOCASE
);

CREATE TABLE combodiscountdetail (
  plancode DOUBLE,
  pno1 DOUBLE,
  qty DOUBLE,
  prdtype DOUBLE
);

CREATE TABLE commission (
  Salesman TEXT COLLATE NOCASE,
  AcGroup TEXT COLLATE NOCASE,
  doctor TEXT COLLATE NOCASE,
  Pcode TEXT COLLATE NOCASE,
  Todate DATETIME,
  Sno TEXT COLLATE NOCASE,
  Sdate DATETIME,
  Fromdate DATETIME,
  Noofitems DOUBLE
);

CREATE TABLE commissiondetail (
  company DOUBLE,
  Partycode DOUBLE,
  pno1 DOUBLE,
  gno DOUBLE,
  Sno TEXT COLLATE NOCASE,
  Commissionper DOUBLE,
  FromAmt DOUBLE,
  ToAmt DOUBLE,
  Commissionperqty DOUBLE,
  Fromqty DOUBLE,
  ProdLevel4 DOUBLE,
  Toqty DOUBLE
);

CREATE TABLE commtt (
  commttno DOUBLE,
  commttdate DATETIME,
  remarks TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  noofitem DOUBLE,
  amount DOUBLE,
  headqtr TEXT COLLATE NOCASE,
  msrno DOUBLE
);
CREATE INDEX "commtt_commtt1" ON commtt (commttno);

CREATE TABLE commttdetail (
  commttno TEXT COLLATE NOCASE,
  commttdate DATETIME,
  commttdonedate DATETIME,
  invdate DATETIME,
  commttamt DOUBLE,
  invamt DOUBLE,
  outamt DOUBLE,
  paidamt DOUBLE,
  invno TEXT COLLATE NOCASE,
  invtype TEXT COLLATE NOCASE
);

CREATE TABLE comp (
  Compno TEXT COLLATE NOCASE,
  compname TEXT COLLATE NOCASE,
  CompChno TEXT COLLATE NOCASE
);
CREATE INDEX "comp_composition1" ON comp (Compno);

CREATE TABLE company (
  name TEXT COLLATE NOCASE,
  shortname TEXT COLLATE NOCASE,
  companyinfo TEXT COLLATE NOCASE,
  yearfrom DATETIME,
  yearto DATETIME,
  prodid DOUBLE,
  statecode TEXT COLLATE NOCASE,
  prefix TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  city TEXT COLLATE NOCASE,
  phone1 TEXT COLLATE NOCASE,
  pincode TEXT COLLATE NOCASE,
  address1 TEXT COLLATE NOCASE,
  bstno TEXT COLLATE NOCASE,
  nature TEXT COLLATE NOCASE,
  phone2 TEXT COLLATE NOCASE,
  cstno TEXT COLLATE NOCASE,
  dlno TEXT COLLATE NOCASE,
  phone3 TEXT COLLATE NOCASE,
  state TEXT COLLATE NOCASE,
  email TEXT COLLATE NOCASE,
  sectorid DOUBLE,
  suffix TEXT COLLATE NOCASE,
  faxno TEXT COLLATE NOCASE,
  rdlog TEXT COLLATE NOCASE,
  website TEXT COLLATE NOCASE,
  partytype DOUBLE,
  adharno TEXT COLLATE NOCASE,
  agtrpreyear DOUBLE,
  agtrtjun DOUBLE,
  BAckupPath TEXT COLLATE NOCASE,
  pancardno TEXT COLLATE NOCASE,
  authorisedPerson TEXT COLLATE NOCASE,
  Bakn1QrCodeImage TEXT COLLATE NOCASE,
  Bakn2QrCodeImage TEXT COLLATE NOCASE,
  businessPenNo TEXT COLLATE NOCASE,
  digitalsignature TEXT COLLATE NOCASE,
  orgnature TEXT COLLATE NOCASE,
  sectorname TEXT COLLATE NOCASE,
  appstyle DOUBLE,
  baccountNo TEXT COLLATE NOCASE,
  Bank1UPIID TEXT COLLATE NOCASE,
  bbranchcode TEXT COLLATE NOCASE,
  bbranchName TEXT COLLATE NOCASE,
  bname TEXT COLLATE NOCASE,
  gstintype DOUBLE,
  IFSCCODE TEXT COLLATE NOCASE,
  Regno TEXT COLLATE NOCASE,
  TeleGram TEXT COLLATE NOCASE,
  closing BOOLEAN DEFAULT 0,
  Bank1AccountHolderName TEXT COLLATE NOCASE,
  Bank2AccountHolderName TEXT COLLATE NOCASE,
  Bank2AccountNo TEXT COLLATE NOCASE,
  Bank2BankName TEXT COLLATE NOCASE,
  Bank2BranchCode TEXT COLLATE NOCASE,
  Bank2BranchName TEXT COLLATE NOCASE,
  Bank2IFSCCode TEXT COLLATE NOCASE,
  Bank2UPIID TEXT COLLATE NOCASE,
  OldDataFile TEXT COLLATE NOCASE,
  Pyearfrom TEXT COLLATE NOCASE,
  Pyearto TEXT COLLATE NOCASE,
  cname TEXT COLLATE NOCASE
);

CREATE TABLE companyinvestmentsalesman (
  CompanyPcode TEXT COLLATE NOCASE,
  SalesmanPcode TEXT COLLATE NOCASE
);

CREATE TABLE companylist (
  datafile TEXT COLLATE NOCASE,
  companyno TEXT COLLATE NOCASE,
  Appstyle DOUBLE,
  name TEXT COLLATE NOCASE
);

CREATE TABLE companyorder (
  sno TEXT COLLATE NOCASE,
  date DATETIME,
  CalculationOn TEXT COLLATE NOCASE,
  pcode DOUBLE,
  salespersonno DOUBLE,
  narration TEXT COLLATE NOCASE,
  lrdate DATETIME,
  noofitem DOUBLE,
  gross DOUBLE,
  saleeffectivedate DATETIME,
  proddis DOUBLE,
  prodtax DOUBLE,
  total DOUBLE,
  otheradj DOUBLE,
  footer TEXT COLLATE NOCASE,
  header TEXT COLLATE NOCASE,
  fromdate DATETIME,
  todate DATETIME,
  roundedoff DOUBLE,
  totalsalesday DOUBLE,
  totalstockday DOUBLE,
  lrno TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  transport TEXT COLLATE NOCASE,
  EntryTime DATETIME
);
CREATE INDEX "companyorder_companyorder1" ON companyorder (sno);

CREATE TABLE companyorderbilldetails (
  Sno TEXT COLLATE NOCASE,
  Invno TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE
);

CREATE TABLE companyorderdetail (
  pno1 DOUBLE,
  sno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  free DOUBLE,
  rate DOUBLE,
  ReleaseQty DOUBLE,
  taxper TEXT COLLATE NOCASE,
  batchno TEXT COLLATE NOCASE,
  discountper DOUBLE,
  amount DOUBLE,
  discountamount DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  mrp DOUBLE,
  netamount DOUBLE,
  netrate DOUBLE,
  TAX DOUBLE,
  scheme TEXT COLLATE NOCASE,
  ProductPos DOUBLE,
  Actualrate DOUBLE,
  Godownname TEXT COLLATE NOCASE,
  Ordergentype TEXT COLLATE NOCASE,
  Packing TEXT COLLATE NOCASE
);

CREATE TABLE companyscheme (
  sno TEXT COLLATE NOCASE,
  header TEXT COLLATE NOCASE,
  ToDate DATETIME,
  footer TEXT COLLATE NOCASE,
  FrmDate DATETIME,
  narration TEXT COLLATE NOCASE,
  date DATETIME,
  noofitem DOUBLE,
  calculationon TEXT COLLATE NOCASE,
  pcode DOUBLE,
  remarks2 TEXT COLLATE NOCASE
);
CREATE INDEX "companyscheme_companyscheme1" ON companyscheme (sno);

CREATE TABLE companyschemedetail (
  pno1 DOUBLE,
  sno TEXT COLLATE NOCASE,
  FirstPno1Qty DOUBLE,
  free DOUBLE,
  quantity DOUBLE,
  SecondPno1Qty DOUBLE,
  FirstPno1 TEXT COLLATE NOCASE,
  fromdate DATETIME,
  groupname TEXT COLLATE NOCASE,
  SecondPno1 TEXT COLLATE NOCASE,
  todate DATETIME
);

CREATE TABLE companysub (
  cname TEXT COLLATE NOCASE,
  dbname TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE compindication (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE config (
  sysName TEXT COLLATE NOCASE,
  user DOUBLE,
  diskid TEXT COLLATE NOCASE,
  up1 TEXT COLLATE NOCASE,
  up2 TEXT COLLATE NOCASE,
  up3 TEXT COLLATE NOCASE,
  up4 TEXT COLLATE NOCASE,
  up5 TEXT COLLATE NOCASE,
  diskid2 TEXT COLLATE NOCASE,
  serialno TEXT COLLATE NOCASE
);
CREATE INDEX "config_sysname" ON config (sysName);

CREATE TABLE contactbook (
  contacttype TEXT COLLATE NOCASE,
  partyno DOUBLE,
  partyname TEXT COLLATE NOCASE,
  name TEXT COLLATE NOCASE,
  address TEXT COLLATE NOCASE,
  city TEXT COLLATE NOCASE,
  district TEXT COLLATE NOCASE,
  state TEXT COLLATE NOCASE,
  pincode TEXT COLLATE NOCASE,
  phone1 TEXT COLLATE NOCASE,
  phone2 TEXT COLLATE NOCASE,
  mobile1 TEXT COLLATE NOCASE,
  mobile2 TEXT COLLATE NOCASE,
  fax TEXT COLLATE NOCASE,
  email TEXT COLLATE NOCASE,
  specialreminderdetailno DOUBLE,
  operatorno DOUBLE,
  contactno TEXT COLLATE NOCASE,
  contactimage TEXT COLLATE NOCASE
);

CREATE TABLE contactlist (
  mail TEXT COLLATE NOCASE,
  pname TEXT COLLATE NOCASE,
  mobile TEXT COLLATE NOCASE,
  city TEXT COLLATE NOCASE,
  SNO TEXT COLLATE NOCASE
);

CREATE TABLE coupondetail (
  pno1 DOUBLE
);

CREATE TABLE cpaneldata (
  itempos DOUBLE,
  itemname TEXT COLLATE NOCASE,
  itemcaption TEXT COLLATE NOCASE,
  imageno DOUBLE,
  itemstatus DOUBLE,
  menuname TEXT COLLATE NOCASE
);

CREATE TABLE cpanelmaster (
  itempos DOUBLE,
  itemname TEXT COLLATE NOCASE,
  menuname TEXT COLLATE NOCASE
);

CREATE TABLE credit (
  creditno TEXT COLLATE NOCASE,
  creditdate DATETIME,
  postinginaccount BOOLEAN DEFAULT 0,
  Gross DOUBLE,
  pcode DOUBLE,
  paid DOUBLE,
  remarks TEXT COLLATE NOCASE,
  cashdiscountamt DOUBLE,
  freight DOUBLE,
  roundedoff DOUBLE,
  amount DOUBLE,
  csno DOUBLE,
  numberd DOUBLE,
  lessdiscount DOUBLE,
  prodtax DOUBLE,
  noofitem DOUBLE,
  transport TEXT COLLATE NOCASE,
  IRN TEXT COLLATE NOCASE,
  SERIESNAME TEXT COLLATE NOCASE,
  AckDt TEXT COLLATE NOCASE,
  AckNo TEXT COLLATE NOCASE,
  lrdate DATETIME,
  lrno TEXT COLLATE NOCASE,
  address1 TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  adjustment DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  claimdate DATETIME,
  nofcases DOUBLE,
  PartyDistanceInKM TEXT COLLATE NOCASE,
  privatemark TEXT COLLATE NOCASE,
  salespersonno DOUBLE,
  TransModeNo TEXT COLLATE NOCASE,
  vehicleno DOUBLE,
  reasonofreturn TEXT COLLATE NOCASE,
  pregst DOUBLE,
  cashdiscounton DOUBLE,
  cashdiscountper DOUBLE,
  rmdate DATETIME,
  rmtime DATETIME,
  challanno TEXT COLLATE NOCASE,
  challandate DATETIME,
  bank TEXT COLLATE NOCASE,
  orderno TEXT COLLATE NOCASE,
  orderdate DATETIME,
  sorderby TEXT COLLATE NOCASE,
  intactcase DOUBLE,
  nonintactcase DOUBLE,
  rdpermit TEXT COLLATE NOCASE,
  placeofsupply TEXT COLLATE NOCASE,
  addressofsupply TEXT COLLATE NOCASE,
  statecodesupply TEXT COLLATE NOCASE,
  supdeliveryissame DOUBLE,
  placeofdelivery TEXT COLLATE NOCASE,
  addressofdelivery TEXT COLLATE NOCASE,
  deliverystate TEXT COLLATE NOCASE,
  hname TEXT COLLATE NOCASE,
  ward TEXT COLLATE NOCASE,
  refbyname TEXT COLLATE NOCASE,
  doctorno DOUBLE,
  invtype DOUBLE,
  bstno TEXT COLLATE NOCASE,
  gstintype DOUBLE,
  refno TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE
);
CREATE INDEX "credit_credit1" ON credit (creditno);

CREATE TABLE creditdetail (
  creditno DOUBLE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  amount DOUBLE,
  quantityfree DOUBLE,
  discount DOUBLE,
  taxtype TEXT COLLATE NOCASE,
  productpos DOUBLE,
  Status TEXT COLLATE NOCASE,
  rate1 DOUBLE,
  retinvno TEXT COLLATE NOCASE,
  expdate DATETIME,
  RetInvDate DATETIME,
  mrp DOUBLE,
  qtyrepl DOUBLE,
  taxamount DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  Godownname TEXT COLLATE NOCASE,
  rate2 DOUBLE,
  discountper DOUBLE,
  scheme TEXT COLLATE NOCASE,
  orgmrp DOUBLE,
  pcount DOUBLE,
  orgrate DOUBLE,
  SalesPersonNo DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  batchtoprint2 TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  hsncode TEXT COLLATE NOCASE,
  typeofhsncode TEXT COLLATE NOCASE
);
CREATE INDEX "creditdetail_creditdetail1" ON creditdetail (creditno);

CREATE TABLE CreditEinvoice (
  creditno TEXT COLLATE NOCASE,
  IRN TEXT COLLATE NOCASE,
  AckNo TEXT COLLATE NOCASE,
  AckDt TEXT COLLATE NOCASE,
  QrCode INT
);

CREATE TABLE Cusparty (
  ReportName TEXT COLLATE NOCASE,
  Grid1 TEXT COLLATE NOCASE,
  Grid2 TEXT COLLATE NOCASE
);

CREATE TABLE customreport (
  SNo TEXT COLLATE NOCASE,
  PrintFileName TEXT COLLATE NOCASE,
  ReportHeader BOOLEAN DEFAULT 0,
  ReportName TEXT COLLATE NOCASE
);

CREATE TABLE debit (
  creditno TEXT COLLATE NOCASE,
  creditdate DATETIME,
  postinginaccount BOOLEAN DEFAULT 0,
  Gross DOUBLE,
  pcode DOUBLE,
  Paid DOUBLE,
  remarks TEXT COLLATE NOCASE,
  roundedoff DOUBLE,
  OtherAdj DOUBLE,
  amount DOUBLE,
  lessdiscount DOUBLE,
  csno DOUBLE,
  Transport TEXT COLLATE NOCASE,
  IRN TEXT COLLATE NOCASE,
  prodtax DOUBLE,
  AckDt TEXT COLLATE NOCASE,
  AckNo TEXT COLLATE NOCASE,
  Lrdate DATETIME,
  Lrno TEXT COLLATE NOCASE,
  PartyDistanceInKM TEXT COLLATE NOCASE,
  TransModeNo TEXT COLLATE NOCASE,
  vehicleno DOUBLE,
  noofitem DOUBLE,
  seriesname TEXT COLLATE NOCASE
);
CREATE INDEX "debit_credit1" ON debit (creditno);

CREATE TABLE debitdetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  creditno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  taxtype TEXT COLLATE NOCASE,
  amount DOUBLE,
  discount DOUBLE,
  productpos DOUBLE,
  Status TEXT COLLATE NOCASE,
  rate1 DOUBLE,
  mrp DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  taxamount DOUBLE,
  Godownname TEXT COLLATE NOCASE,
  Expdate DATETIME,
  rate2 DOUBLE,
  discountper DOUBLE,
  retinvdate DATETIME,
  retinvno TEXT COLLATE NOCASE,
  orgmrp DOUBLE,
  pcount DOUBLE,
  scheme TEXT COLLATE NOCASE,
  orgrate DOUBLE
);

CREATE TABLE debiteinvoice (
  creditno TEXT COLLATE NOCASE,
  QrCode TEXT COLLATE NOCASE
);

CREATE TABLE delerec (
  Rectype TEXT COLLATE NOCASE,
  Sdate DATETIME,
  Recno TEXT COLLATE NOCASE,
  Stime DATETIME,
  RecnoFldtype DOUBLE,
  Sno TEXT COLLATE NOCASE,
  Status TEXT COLLATE NOCASE,
  Delby TEXT COLLATE NOCASE,
  DFLD TEXT COLLATE NOCASE,
  DFLDVAL TEXT COLLATE NOCASE,
  DTBL TEXT COLLATE NOCASE,
  DTBLNOFLD TEXT COLLATE NOCASE,
  MFLD TEXT COLLATE NOCASE,
  MFLDVAL TEXT COLLATE NOCASE,
  MTBL TEXT COLLATE NOCASE,
  RecnoFld TEXT COLLATE NOCASE,
  StockBatchFld TEXT COLLATE NOCASE,
  StockPnoFld TEXT COLLATE NOCASE,
  StockQtyCal DOUBLE,
  StockQtyFld DOUBLE,
  SFLD TEXT COLLATE NOCASE,
  SFLDVAL TEXT COLLATE NOCASE,
  STBL TEXT COLLATE NOCASE
);

CREATE TABLE discount (
  partycode DOUBLE,
  companycode DOUBLE,
  prodcode DOUBLE,
  groupname TEXT COLLATE NOCASE,
  ToAmt DOUBLE,
  Statecode DOUBLE,
  cash DOUBLE,
  credit DOUBLE,
  FromAmt DOUBLE,
  lessby DOUBLE,
  ordervalueDis BOOLEAN DEFAULT 0,
  fromqty DOUBLE,
  FromDt DATETIME,
  ToDt DATETIME,
  toqty DOUBLE,
  QuantityValueRange BOOLEAN DEFAULT 0,
  cash2 DOUBLE,
  taxper TEXT COLLATE NOCASE,
  cashdis DOUBLE,
  credit2 DOUBLE,
  credit3 DOUBLE,
  credit4 DOUBLE,
  credit5 DOUBLE,
  disamt DOUBLE,
  Level1no DOUBLE,
  Level2no DOUBLE,
  Level3no DOUBLE,
  Level4no DOUBLE,
  Rsdis DOUBLE,
  remarks TEXT COLLATE NOCASE
);

CREATE TABLE discountsupp (
  Partycode TEXT COLLATE NOCASE,
  Prodcode TEXT COLLATE NOCASE,
  companycode TEXT COLLATE NOCASE,
  Taxplan DOUBLE,
  cash DOUBLE,
  credit DOUBLE,
  lessby DOUBLE,
  groupname TEXT COLLATE NOCASE,
  cashdis DOUBLE,
  credit2 DOUBLE,
  Scheme TEXT COLLATE NOCASE
);

CREATE TABLE distributionpara (
  recordname TEXT COLLATE NOCASE,
  ProductPrintName BOOLEAN DEFAULT 0,
  ProductPrintNameCol DOUBLE,
  ProductPrintNamePrintSize DOUBLE,
  Prodgroup BOOLEAN DEFAULT 0,
  ProdgroupCol DOUBLE,
  ProdgroupPrintsize DOUBLE,
  Rack BOOLEAN DEFAULT 0,
  RackCol DOUBLE,
  RackPrintName TEXT COLLATE NOCASE,
  productcodestyle DOUBLE,
  mrpstyle DOUBLE,
  MfgPrintStyle DOUBLE,
  Getup BOOLEAN DEFAULT 0,
  GetupCol DOUBLE,
  GetupSize DOUBLE,
  TaxCol DOUBLE,
  CompositionPrintsize DOUBLE,
  ProdCompPrintSize DOUBLE,
  RplQtyAlign DOUBLE,
  salerateprintsize DOUBLE,
  FreeAmtPrintSize DOUBLE,
  MrpTotal BOOLEAN DEFAULT 0,
  saleratestyle DOUBLE,
  excise BOOLEAN DEFAULT 0,
  Productmultiline BOOLEAN DEFAULT 0,
  RplQty BOOLEAN DEFAULT 0,
  TotQty BOOLEAN DEFAULT 0,
  Weight BOOLEAN DEFAULT 0,
  FreeAmtType DOUBLE,
  InstRate BOOLEAN DEFAULT 0,
  FreeAmt BOOLEAN DEFAULT 0,
  Godown BOOLEAN DEFAULT 0,
  MrpTotalPrintSize DOUBLE,
  salerateAlign DOUBLE,
  traderateAlign DOUBLE,
  traderatestyle DOUBLE,
  TRateAmount BOOLEAN DEFAULT 0,
  DiscountRsQty BOOLEAN DEFAULT 0,
  DisForNet BOOLEAN DEFAULT 0,
  ExcisePrintSize DOUBLE,
  NetRateStyle DOUBLE,
  RplQtyPrintSize DOUBLE,
  TradeDisAmt BOOLEAN DEFAULT 0,
  Composition BOOLEAN DEFAULT 0,
  dispertot BOOLEAN DEFAULT 0,
  exptoprint BOOLEAN DEFAULT 0,
  InstRatePrintSize DOUBLE,
  MarginAmt BOOLEAN DEFAULT 0,
  MrpTotalWithFree BOOLEAN DEFAULT 0,
  DiscountRsqtyprintsize DOUBLE,
  DisForNetPrintSize DOUBLE,
  ExcisePrint TEXT COLLATE NOCASE,
  FreeAmtPrint DOUBLE,
  GodownPrintName TEXT COLLATE NOCASE,
  InstRatePrint DOUBLE,
  MrpTotalCol DOUBLE,
  MrpTotalPrint DOUBLE,
  RplQtyPrint DOUBLE,
  TotQtyPrint DOUBLE,
  TRateAmountPrint DOUBLE,
  TRateAmountPrintSize DOUBLE,
  DSize BOOLEAN DEFAULT 0,
  ProdComp BOOLEAN DEFAULT 0,
  TotMarginAmt BOOLEAN DEFAULT 0,
  DiscountRsQtyPrint DOUBLE,
  DisForNetPrint TEXT COLLATE NOCASE,
  FreeAmtCol DOUBLE,
  GodownCol DOUBLE,
  GodownPrintSize DOUBLE,
  TotQtyCol DOUBLE,
  TradeDisAmtPrintName TEXT COLLATE NOCASE,
  traderateprintsize DOUBLE,
  MrpTotalStyle DOUBLE,
  dispertotSize DOUBLE,
  ExciseCol DOUBLE,
  NetAmountStyle DOUBLE,
  RackPrintSize DOUBLE,
  RplQtyCol DOUBLE,
  TRateAmountCol DOUBLE,
  WtCol DOUBLE,
  InstRateCol DOUBLE,
  QtyFormat TEXT COLLATE NOCASE,
  CompositionPrintName TEXT COLLATE NOCASE,
  DiscountRsQtyCol DOUBLE,
  DisForNetCol DOUBLE,
  dispertotPrintName TEXT COLLATE NOCASE,
  DSizeCol DOUBLE,
  DSizePrintSize DOUBLE,
  exptoprintname TEXT COLLATE NOCASE,
  MarginAmtPrintName TEXT COLLATE NOCASE,
  MarginAmtStyle DOUBLE,
  ProdCompPrintName TEXT COLLATE NOCASE,
  TotMarginAmtPrintName TEXT COLLATE NOCASE,
  TradeDisAmtCol DOUBLE,
  WtPrintName TEXT COLLATE NOCASE,
  WtPrintSize DOUBLE,
  WtPrintStyle DOUBLE,
  expToprintformat TEXT COLLATE NOCASE,
  CompositionCol DOUBLE,
  dispertotCol DOUBLE,
  exptoprintcol DOUBLE,
  MarginAmtCol DOUBLE,
  MarginAmtSize DOUBLE,
  ProdCompCol DOUBLE,
  TotMarginAmtCol DOUBLE,
  TotMarginAmtSize DOUBLE,
  TradeDisAmtSize DOUBLE,
  NetRatePrintSize DOUBLE,
  ProdCompType DOUBLE,
  CaseRateStyle DOUBLE,
  PieceQtyStyle DOUBLE,
  UnitStyle DOUBLE,
  PRODUCT_HSN BOOLEAN DEFAULT 0,
  CGST_TAX BOOLEAN DEFAULT 0,
  CGST_TAXPER BOOLEAN DEFAULT 0,
  IGST_TAX BOOLEAN DEFAULT 0,
  IGST_TAXPER BOOLEAN DEFAULT 0,
  salesman BOOLEAN DEFAULT 0,
  salesmanPrintsize TEXT COLLATE NOCASE,
  SGST_TAX BOOLEAN DEFAULT 0,
  SGST_TAXPER BOOLEAN DEFAULT 0,
  TAXABLE_AMT BOOLEAN DEFAULT 0,
  CaseRate BOOLEAN DEFAULT 0,
  PieceQty BOOLEAN DEFAULT 0,
  UnitName TEXT COLLATE NOCASE,
  CaseRateCol DOUBLE,
  PieceQtyCol DOUBLE,
  PRODUCT_HSN_COL TEXT COLLATE NOCASE,
  PRODUCT_HSN_PRINTSIZE TEXT COLLATE NOCASE,
  salesmanCol TEXT COLLATE NOCASE,
  UnitNameCol TEXT COLLATE NOCASE,
  CESS_TAX BOOLEAN DEFAULT 0,
  CESS_TAXPER BOOLEAN DEFAULT 0,
  DIS3_AMT BOOLEAN DEFAULT 0,
  DIS3_PER BOOLEAN DEFAULT 0,
  DIS4_AMT BOOLEAN DEFAULT 0,
  DIS4_PER BOOLEAN DEFAULT 0,
  SPECIFICCESS_PER BOOLEAN DEFAULT 0,
  SPECIFICCESS_TAX BOOLEAN DEFAULT 0,
  CaseRatePrintName TEXT COLLATE NOCASE,
  CESS_TAX_COL DOUBLE,
  CESS_TAXPER_COL DOUBLE,
  CGST_TAX_COL DOUBLE,
  CGST_TAXPER_COL DOUBLE,
  DIS3_AMT_COL DOUBLE,
  DIS3_PER_COL TEXT COLLATE NOCASE,
  DIS4_AMT_COL DOUBLE,
  DIS4_PER_COL TEXT COLLATE NOCASE,
  IGST_TAX_COL DOUBLE,
  IGST_TAXPER_COL DOUBLE,
  PieceQtyPrintName TEXT COLLATE NOCASE,
  PRODUCT_HSN_PRINTNAME TEXT COLLATE NOCASE,
  salesmanPrintName TEXT COLLATE NOCASE,
  SGST_TAX_COL DOUBLE,
  SGST_TAXPER_COL DOUBLE,
  SPECIFICCESS_COL TEXT COLLATE NOCASE,
  SPECIFICCESS_TAX_COL DOUBLE,
  TAXABLE_AMT_COL DOUBLE,
  UnitNamePrintName TEXT COLLATE NOCASE
);
CREATE INDEX "distributionpara_distributionpara1" ON distributionpara (recordname);

CREATE TABLE distributionparameter (
  recordname TEXT COLLATE NOCASE,
  RemarksStyle DOUBLE,
  HeadLine10 TEXT COLLATE NOCASE,
  InWordsPosition DOUBLE,
  hlinestyle DOUBLE,
  ProductOrder DOUBLE,
  printcreditadj BOOLEAN DEFAULT 0,
  customfooter BOOLEAN DEFAULT 0,
  productheader BOOLEAN DEFAULT 0,
  pheadertype DOUBLE,
  bottomlinestyle DOUBLE,
  Line10 DOUBLE,
  Line11 DOUBLE,
  Line12 DOUBLE,
  Line13 DOUBLE,
  Line14 DOUBLE,
  Line15 DOUBLE,
  page2 BOOLEAN DEFAULT 0,
  snocol DOUBLE,
  productprintsize DOUBLE,
  pagelength DOUBLE,
  hline BOOLEAN DEFAULT 0,
  mfgprintsize DOUBLE,
  qty BOOLEAN DEFAULT 0,
  product BOOLEAN DEFAULT 0,
  sno BOOLEAN DEFAULT 0,
  line2 TEXT COLLATE NOCASE,
  mrp BOOLEAN DEFAULT 0,
  salerate BOOLEAN DEFAULT 0,
  page2pos DOUBLE,
  batch BOOLEAN DEFAULT 0,
  mfg BOOLEAN DEFAULT 0,
  productcol DOUBLE,
  expdate BOOLEAN DEFAULT 0,
  productcode BOOLEAN DEFAULT 0,
  mfgdate BOOLEAN DEFAULT 0,
  traderate BOOLEAN DEFAULT 0,
  qtyalign DOUBLE,
  footersize DOUBLE,
  page2posline DOUBLE,
  invoiceprintno DOUBLE,
  productcodeprintsize DOUBLE,
  qtycol DOUBLE,
  expdateformat TEXT COLLATE NOCASE,
  mrpprint DOUBLE,
  line1 TEXT COLLATE NOCASE,
  partynameprintsize TEXT COLLATE NOCASE,
  mfgcol DOUBLE,
  mrpcol DOUBLE,
  pagewithoutheader DOUBLE,
  saleratecol DOUBLE,
  salerateprint DOUBLE,
  batchcol DOUBLE,
  productcodecol DOUBLE,
  batchprintsize DOUBLE,
  PageHeaderSize DOUBLE,
  qtyfreelot DOUBLE,
  traderatecol DOUBLE,
  printmidstyle DOUBLE,
  traderateprint DOUBLE,
  Printtaxtype BOOLEAN DEFAULT 0,
  netdiscvalue DOUBLE,
  TaxPrintsize DOUBLE,
  prodlinesize DOUBLE,
  expdatecol DOUBLE,
  mfgdatecol DOUBLE,
  mfgprint TEXT COLLATE NOCASE,
  expdateprint TEXT COLLATE NOCASE,
  mfgdateprint TEXT COLLATE NOCASE,
  taxalign DOUBLE,
  ProductCodealign TEXT COLLATE NOCASE,
  free BOOLEAN DEFAULT 0,
  actualratescheme DOUBLE,
  pack BOOLEAN DEFAULT 0,
  PackQtyalign DOUBLE,
  pagebreakline DOUBLE,
  flatrateprint DOUBLE,
  noofitemprint DOUBLE,
  amountrate BOOLEAN DEFAULT 0,
  packprintsize DOUBLE,
  netsalerate BOOLEAN DEFAULT 0,
  netsaleamount BOOLEAN DEFAULT 0,
  RemarksPrint TEXT COLLATE NOCASE,
  Qtywithpack BOOLEAN DEFAULT 0,
  short BOOLEAN DEFAULT 0,
  Customhead BOOLEAN DEFAULT 0,
  netsaleamountcol DOUBLE,
  BatchToPrint BOOLEAN DEFAULT 0,
  casecalculation BOOLEAN DEFAULT 0,
  companyhead BOOLEAN DEFAULT 0,
  leakage BOOLEAN DEFAULT 0,
  pagetotal DOUBLE,
  taxrate BOOLEAN DEFAULT 0,
  totalfree BOOLEAN DEFAULT 0,
  totalqty BOOLEAN DEFAULT 0,
  amountratecol DOUBLE,
  amountrateprint DOUBLE,
  netsaleamountprint DOUBLE,
  privatemarkprint DOUBLE,
  cases BOOLEAN DEFAULT 0,
  DisALPrint BOOLEAN DEFAULT 0,
  flatrate BOOLEAN DEFAULT 0,
  Multimrp BOOLEAN DEFAULT 0,
  Nettotal BOOLEAN DEFAULT 0,
  PackQty BOOLEAN DEFAULT 0,
  IntimationPrintName TEXT COLLATE NOCASE,
  Productprint TEXT COLLATE NOCASE,
  Snoprint TEXT COLLATE NOCASE,
  discountamount BOOLEAN DEFAULT 0,
  Vline BOOLEAN DEFAULT 0,
  BatchToPrintAlign TEXT COLLATE NOCASE,
  netsaleratecol DOUBLE,
  noofitemcol DOUBLE,
  packcol DOUBLE,
  privatemark BOOLEAN DEFAULT 0,
  Taxamount BOOLEAN DEFAULT 0,
  totalcases BOOLEAN DEFAULT 0,
  BatchToPrintNameSize DOUBLE,
  casescol DOUBLE,
  discountrate BOOLEAN DEFAULT 0,
  discountratecol DOUBLE,
  DiscountRs BOOLEAN DEFAULT 0,
  ExtraLines DOUBLE,
  footerline TEXT COLLATE NOCASE,
  freecol DOUBLE,
  headersize DOUBLE,
  invoicedateprint TEXT COLLATE NOCASE,
  invoicenoprint TEXT COLLATE NOCASE,
  netsalerateprint DOUBLE,
  packingprint TEXT COLLATE NOCASE,
  PackQtyPrintSize DOUBLE,
  PageB_FText TEXT COLLATE NOCASE,
  PageC_FText TEXT COLLATE NOCASE,
  Partynameprint TEXT COLLATE NOCASE,
  ProductCodeprint TEXT COLLATE NOCASE,
  qtysize DOUBLE,
  shortcol DOUBLE,
  Taxamountcol DOUBLE,
  taxratecol DOUBLE,
  Actualcases BOOLEAN DEFAULT 0,
  Amountontax BOOLEAN DEFAULT 0,
  beforeinvoicehead TEXT COLLATE NOCASE,
  headrefby BOOLEAN DEFAULT 0,
  interestdiscountbillprint BOOLEAN DEFAULT 0,
  NetwithoutRS BOOLEAN DEFAULT 0,
  PackInv BOOLEAN DEFAULT 0,
  printoutstanding BOOLEAN DEFAULT 0,
  printpaymentadj BOOLEAN DEFAULT 0,
  amountprint DOUBLE,
  bankprint TEXT COLLATE NOCASE,
  batchprint TEXT COLLATE NOCASE,
  BatchToPrintName TEXT COLLATE NOCASE,
  bstnoprint TEXT COLLATE NOCASE,
  casesprint TEXT COLLATE NOCASE,
  challandateprint TEXT COLLATE NOCASE,
  challannoprint TEXT COLLATE NOCASE,
  cstprint TEXT COLLATE NOCASE,
  discount1print DOUBLE,
  discount2print DOUBLE,
  discount3print DOUBLE,
  discount4print DOUBLE,
  discount5print DOUBLE,
  discountbyprodprint DOUBLE,
  DiscountRsPrintSize DOUBLE,
  dlnoprint TEXT COLLATE NOCASE,
  freeprint TEXT COLLATE NOCASE,
  freightpaidprint DOUBLE,
  grandtotalprint DOUBLE,
  HeadLine1 TEXT COLLATE NOCASE,
  HeadLine2 TEXT COLLATE NOCASE,
  HeadLine3 TEXT COLLATE NOCASE,
  HeadLine4 TEXT COLLATE NOCASE,
  HeadLine5 TEXT COLLATE NOCASE,
  HeadLine6 TEXT COLLATE NOCASE,
  HeadLine7 TEXT COLLATE NOCASE,
  HeadLine8 TEXT COLLATE NOCASE,
  HeadLine9 TEXT COLLATE NOCASE,
  invoicehead TEXT COLLATE NOCASE,
  leakagecol DOUBLE,
  leakageprint TEXT COLLATE NOCASE,
  lessdiscountprint DOUBLE,
  lrdateprint TEXT COLLATE NOCASE,
  lrnoprint TEXT COLLATE NOCASE,
  netpayableprint TEXT COLLATE NOCASE,
  noofcasesprint TEXT COLLATE NOCASE,
  orderdateprint TEXT COLLATE NOCASE,
  ordernoprint TEXT COLLATE NOCASE,
  otheradjprint TEXT COLLATE NOCASE,
  PackInvPrint TEXT COLLATE NOCASE,
  PackQtyPrint DOUBLE,
  proddiscountpos DOUBLE,
  qtyprint DOUBLE,
  rdpermitprint TEXT COLLATE NOCASE,
  roundedoffprint DOUBLE,
  shortprint TEXT COLLATE NOCASE,
  Taxamountprint DOUBLE,
  taxrateprint DOUBLE,
  throughprint TEXT COLLATE NOCASE,
  VlineSize DOUBLE,
  actualratecol DOUBLE,
  Amounttotal BOOLEAN DEFAULT 0,
  asmprint TEXT COLLATE NOCASE,
  BatchToPrintCol DOUBLE,
  cashcredit BOOLEAN DEFAULT 0,
  compheadapp BOOLEAN DEFAULT 0,
  Discount1printon BOOLEAN DEFAULT 0,
  Discount1printper BOOLEAN DEFAULT 0,
  discountamountprint DOUBLE,
  Discountbeforetax BOOLEAN DEFAULT 0,
  discountrateprint DOUBLE,
  DiscountRsPrint DOUBLE,
  Discounttotal BOOLEAN DEFAULT 0,
  duedateprint TEXT COLLATE NOCASE,
  forcompany BOOLEAN DEFAULT 0,
  FullAddress BOOLEAN DEFAULT 0,
  interestdiscountbillprintname TEXT COLLATE NOCASE,
  lastline TEXT COLLATE NOCASE,
  Lessnetpayable BOOLEAN DEFAULT 0,
  Line3 TEXT COLLATE NOCASE,
  Line4 TEXT COLLATE NOCASE,
  Line5 TEXT COLLATE NOCASE,
  Line6 TEXT COLLATE NOCASE,
  Line7 TEXT COLLATE NOCASE,
  Line8 TEXT COLLATE NOCASE,
  Line9 TEXT COLLATE NOCASE,
  msrprint TEXT COLLATE NOCASE,
  PackQtyCol DOUBLE,
  PageBreakLineChar TEXT COLLATE NOCASE,
  pageend DOUBLE,
  privatemarkauto BOOLEAN DEFAULT 0,
  privatemarkcol DOUBLE,
  ProdLineSpace DOUBLE,
  SubTotalCashDis BOOLEAN DEFAULT 0,
  Subtotalotheradj BOOLEAN DEFAULT 0,
  Subtotalproddiscount BOOLEAN DEFAULT 0,
  Subtotaltax BOOLEAN DEFAULT 0,
  Subtotaltot BOOLEAN DEFAULT 0,
  Taxtotal BOOLEAN DEFAULT 0,
  TradeDiscountPrint DOUBLE,
  asm BOOLEAN DEFAULT 0,
  discountamountcol DOUBLE,
  duedate BOOLEAN DEFAULT 0,
  msr BOOLEAN DEFAULT 0,
  TaxTotalCol DOUBLE,
  TradeDiscount BOOLEAN DEFAULT 0,
  DiscountRsCol DOUBLE,
  IntimationType DOUBLE,
  PackInvCol DOUBLE,
  totalvaluepos DOUBLE,
  TradeDiscountcol DOUBLE,
  bottomstyle DOUBLE,
  lastlinespace DOUBLE,
  PageBreakStyle DOUBLE,
  totalmidlinespace DOUBLE,
  MrpTotalWithFree BOOLEAN DEFAULT 0,
  lastlinesapace TEXT COLLATE NOCASE,
  advance TEXT COLLATE NOCASE,
  shortagecol TEXT COLLATE NOCASE,
  GENERIC TEXT COLLATE NOCASE,
  PANASONIC TEXT COLLATE NOCASE,
  TVS TEXT COLLATE NOCASE
);
CREATE INDEX "distributionparameter_distributionparameter1" ON distributionparameter (recordname);

CREATE TABLE district (
  districtno TEXT COLLATE NOCASE,
  districtname TEXT COLLATE NOCASE,
  areano TEXT COLLATE NOCASE,
  creationdate DATETIME
);
CREATE INDEX "district_district1" ON district (districtno);

CREATE TABLE doctor (
  sno DOUBLE,
  pname TEXT COLLATE NOCASE,
  AddInformation DOUBLE,
  regno TEXT COLLATE NOCASE,
  address1 TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  city TEXT COLLATE NOCASE,
  phone1 TEXT COLLATE NOCASE,
  qualification TEXT COLLATE NOCASE,
  ConsultFees DOUBLE,
  ValidDays DOUBLE,
  specname TEXT COLLATE NOCASE,
  PrescriptionExpireDate DATETIME,
  DoctorPrintName TEXT COLLATE NOCASE
);

CREATE TABLE downlm (
  licno TEXT COLLATE NOCASE,
  mobileno TEXT COLLATE NOCASE
);

CREATE TABLE dsm (
  dsmno DOUBLE,
  dsmname TEXT COLLATE NOCASE,
  dateofjoin DATETIME,
  pcode DOUBLE,
  accountstatus TEXT COLLATE NOCASE
);

CREATE TABLE einvoice (
  gross DOUBLE,
  invdate DATETIME,
  invno TEXT COLLATE NOCASE,
  IRN TEXT COLLATE NOCASE,
  noitem DOUBLE,
  pcode DOUBLE
);

CREATE TABLE emidetail (
  jrlno TEXT COLLATE NOCASE,
  paid DOUBLE,
  emino TEXT COLLATE NOCASE,
  MONTHNO DOUBLE,
  EMIMONTH DATETIME
);

CREATE TABLE EWayApiSetting (
  GSTIN TEXT COLLATE NOCASE,
  UserName TEXT COLLATE NOCASE,
  Password TEXT COLLATE NOCASE,
  AspUserId TEXT COLLATE NOCASE,
  AspPassword TEXT COLLATE NOCASE,
  AuthToken TEXT COLLATE NOCASE,
  TokenExpiry DATETIME,
  BackupUrl2 TEXT COLLATE NOCASE,
  TrialMode BOOLEAN DEFAULT 0
);

CREATE TABLE EWayApiTestSetting (
  GSTIN TEXT COLLATE NOCASE,
  UserName TEXT COLLATE NOCASE,
  Password TEXT COLLATE NOCASE,
  AuthToken TEXT COLLATE NOCASE,
  TokenExpiry DATETIME,
  TrialMode BOOLEAN DEFAULT 0
);

CREATE TABLE factorymaster (
  Sname TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE footerdetail (
  mdate DATETIME,
  mno TEXT COLLATE NOCASE,
  pcode DOUBLE,
  cramount DOUBLE,
  dramount DOUBLE,
  Type TEXT COLLATE NOCASE,
  acctype TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  AutoInc INTEGER PRIMARY KEY,
  Partycode DOUBLE,
  OnAmount DOUBLE,
  OnAmountPer DOUBLE
);

CREATE TABLE footerpartydetail (
  Pcode TEXT COLLATE NOCASE,
  Ftype TEXT COLLATE NOCASE
);

CREATE TABLE formd11detail (
  Invno TEXT COLLATE NOCASE
);

CREATE TABLE fyear (
  fdate DATETIME,
  noofitems DOUBLE,
  todate DATETIME
);

CREATE TABLE fyeardetail (
  fdate DATETIME,
  todate DATETIME,
  month TEXT COLLATE NOCASE
);

CREATE TABLE godown (
  godownname TEXT COLLATE NOCASE,
  shop BOOLEAN DEFAULT 0,
  GodownNo TEXT COLLATE NOCASE
);
CREATE INDEX "godown_godown2" ON godown (godownname);

CREATE TABLE griddata (
  CompanyHeader BOOLEAN DEFAULT 0,
  Noofpages BOOLEAN DEFAULT 0,
  PageFooter BOOLEAN DEFAULT 0,
  Reportdatetime BOOLEAN DEFAULT 0,
  ReportHeader BOOLEAN DEFAULT 0,
  Sno DOUBLE,
  Griddata TEXT COLLATE NOCASE,
  Header TEXT COLLATE NOCASE,
  ReportdatetimeLocation TEXT COLLATE NOCASE,
  Field1 DATETIME,
  Field2 TEXT COLLATE NOCASE,
  Field3 TEXT COLLATE NOCASE,
  Field4 TEXT COLLATE NOCASE,
  Field5 TEXT COLLATE NOCASE
);

CREATE TABLE [group] (
  gno DOUBLE,
  groupname TEXT COLLATE NOCASE,
  SpecialRemarks TEXT COLLATE NOCASE,
  billingon TEXT COLLATE NOCASE,
  Grppos DOUBLE,
  allownegativestock TEXT COLLATE NOCASE,
  stopbilling TEXT COLLATE NOCASE
);
CREATE INDEX "group_group1" ON [group] (gno);
CREATE INDEX "group_group2" ON [group] (groupname);

CREATE TABLE groupaccount (
  groupaccno DOUBLE,
  groupname TEXT COLLATE NOCASE,
  grouptype TEXT COLLATE NOCASE,
  groupunder DOUBLE,
  accountbook TEXT COLLATE NOCASE
);
CREATE INDEX "groupaccount_groupaccount1" ON groupaccount (groupaccno);
CREATE INDEX "groupaccount_groupaccount2" ON groupaccount (groupname);

CREATE TABLE hold (
  invno DOUBLE,
  invdate DATETIME,
  postinginaccount DOUBLE,
  postinginreport DOUBLE,
  gross DOUBLE,
  calculationon TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  noitem DOUBLE,
  remarks2 TEXT COLLATE NOCASE,
  total DOUBLE
);
CREATE INDEX "hold_sale1" ON hold (invno);

CREATE TABLE holddetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  invno DOUBLE,
  quantity DOUBLE,
  freequantity DOUBLE,
  expdate DATETIME,
  godownname TEXT COLLATE NOCASE,
  rate DOUBLE,
  mrp DOUBLE,
  productPos DOUBLE,
  packing TEXT COLLATE NOCASE,
  amount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  pno2 DOUBLE
);

CREATE TABLE hsnmaster (
  HSNNo TEXT COLLATE NOCASE
);

CREATE TABLE impexdata (
  ExdataType TEXT COLLATE NOCASE,
  ImportFrom TEXT COLLATE NOCASE,
  ImportTo TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE,
  Sno DOUBLE,
  SourceTbl TEXT COLLATE NOCASE,
  SourceTblFields TEXT COLLATE NOCASE,
  ExtTable TEXT COLLATE NOCASE,
  Planno TEXT COLLATE NOCASE
);

CREATE TABLE impexdatadetail (
  Sno DOUBLE,
  add1 TEXT COLLATE NOCASE,
  add2 TEXT COLLATE NOCASE,
  ImpType TEXT COLLATE NOCASE,
  OtherTable TEXT COLLATE NOCASE,
  Relation TEXT COLLATE NOCASE,
  SourceCol TEXT COLLATE NOCASE,
  TargetCol TEXT COLLATE NOCASE,
  NoDuplicate BOOLEAN DEFAULT 0
);

CREATE TABLE impexdataplan (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);

CREATE TABLE invalidchar (
  kchar TEXT COLLATE NOCASE
);

CREATE TABLE inventory (
  inventoryno DOUBLE,
  dateofinventory DATETIME,
  Pcode DOUBLE,
  Seconmasterrate BOOLEAN DEFAULT 0,
  amount DOUBLE,
  calculationon TEXT COLLATE NOCASE,
  noofitem DOUBLE,
  quantity DOUBLE
);
CREATE INDEX "inventory_inventory1" ON inventory (inventoryno);

CREATE TABLE inventorydetail (
  pno DOUBLE,
  inventoryno DOUBLE,
  quantity DOUBLE,
  rate DOUBLE,
  closingquantity DOUBLE,
  transitquantity DOUBLE,
  CdtAmt DOUBLE,
  CdtQty DOUBLE,
  OpAmt DOUBLE,
  OpQty DOUBLE,
  PryAmt DOUBLE,
  PryQty DOUBLE,
  amount DOUBLE
);

CREATE TABLE inventorydetailtransitsale (
  inventoryno DOUBLE,
  transitinvno TEXT COLLATE NOCASE
);

CREATE TABLE inventorydetailtransittout (
  inventoryno DOUBLE,
  transitinvno TEXT COLLATE NOCASE
);

CREATE TABLE invmaxno (
  Itype TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  SeriesN TEXT COLLATE NOCASE,
  maxinvdate DATETIME
);

CREATE TABLE invprodwisetaxdetail (
  INVNO TEXT COLLATE NOCASE,
  invtype TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  RECPOS DOUBLE,
  cgstonamt DOUBLE,
  cgsttaxper DOUBLE,
  cgsttaxamt DOUBLE,
  sgstonamt DOUBLE,
  sgsttaxper DOUBLE,
  sgsttaxamt DOUBLE,
  igstonamt DOUBLE,
  igsttaxper DOUBLE,
  igsttaxamt DOUBLE,
  cessonamt DOUBLE,
  cesstaxper DOUBLE,
  cesstaxamt DOUBLE,
  tax1onamt DOUBLE,
  tax1taxper DOUBLE,
  tax1taxamt DOUBLE
);

CREATE TABLE invtaxdetail (
  Invno TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE,
  Account TEXT COLLATE NOCASE,
  Accountname TEXT COLLATE NOCASE,
  TaxOnAmt DOUBLE,
  TaxAmt DOUBLE,
  FreeSaleAmount DOUBLE,
  MrpFreeValue DOUBLE,
  MrpQtyFreeValue DOUBLE,
  MrpValue DOUBLE,
  NetAmount DOUBLE,
  SaleAmount DOUBLE,
  TotalFreeSaleAmount DOUBLE,
  TotalMrpFreeValue DOUBLE,
  TotalMrpQtyFreeValue DOUBLE,
  TotalMrpValue DOUBLE,
  TotalNetAmount DOUBLE,
  TotalSaleAmount DOUBLE,
  accountorder DOUBLE,
  TaxPer TEXT COLLATE NOCASE,
  bstno TEXT COLLATE NOCASE,
  cstno TEXT COLLATE NOCASE,
  Invdate DATETIME,
  partyname TEXT COLLATE NOCASE,
  pcode DOUBLE,
  sdate DATETIME
);

CREATE TABLE jobstatusmaster (
  JobStatusTypeNo DOUBLE,
  Name TEXT COLLATE NOCASE,
  SerialNo TEXT COLLATE NOCASE
);

CREATE TABLE journal (
  mno TEXT COLLATE NOCASE,
  mdate DATETIME,
  narration TEXT COLLATE NOCASE,
  csno DOUBLE,
  numberd DOUBLE,
  fromwhere DOUBLE,
  mop TEXT COLLATE NOCASE,
  noofitem DOUBLE,
  cleardate TEXT COLLATE NOCASE,
  mopbank TEXT COLLATE NOCASE,
  mopdate DATETIME,
  mopno TEXT COLLATE NOCASE,
  moppay TEXT COLLATE NOCASE,
  type TEXT COLLATE NOCASE,
  autoinc INTEGER PRIMARY KEY
);
CREATE INDEX "journal_journal1" ON journal (mno);

CREATE TABLE journaldetail (
  mno TEXT COLLATE NOCASE,
  dramount DOUBLE,
  cramount DOUBLE,
  pcode DOUBLE,
  mdate DATETIME,
  acctype TEXT COLLATE NOCASE,
  paid DOUBLE,
  padjustment DOUBLE
);
CREATE INDEX "journaldetail_journaldetail1" ON journaldetail (mno);

CREATE TABLE letter (
  letterno DOUBLE,
  lettername TEXT COLLATE NOCASE,
  letterbody TEXT COLLATE NOCASE
);
CREATE INDEX "letter_letter1" ON letter (letterno);

CREATE TABLE lettermaster (
  letterno DOUBLE,
  printheadqtr BOOLEAN DEFAULT 0,
  lettername TEXT COLLATE NOCASE,
  companyheader BOOLEAN DEFAULT 0,
  currentdate DATETIME,
  letterdate DATETIME,
  reportheader BOOLEAN DEFAULT 0,
  body1 TEXT COLLATE NOCASE,
  body2 TEXT COLLATE NOCASE,
  body3 TEXT COLLATE NOCASE,
  subject TEXT COLLATE NOCASE,
  thankingyou TEXT COLLATE NOCASE,
  reportattach TEXT COLLATE NOCASE,
  body1space DOUBLE,
  body2space DOUBLE,
  body3space DOUBLE,
  subjectspace DOUBLE,
  thankingyouspace DOUBLE,
  totypeno TEXT COLLATE NOCASE,
  totype TEXT COLLATE NOCASE
);
CREATE INDEX "lettermaster_lettermaster1" ON lettermaster (letterno);

CREATE TABLE lettersenddetail (
  letterno TEXT COLLATE NOCASE,
  lettername TEXT COLLATE NOCASE,
  pcode DOUBLE,
  lettersentdate DATETIME,
  defaultrefText TEXT COLLATE NOCASE,
  refno TEXT COLLATE NOCASE,
  refvalue DOUBLE,
  fromdate DATETIME,
  todate DATETIME
);

CREATE TABLE levelproducts (
  Levelno DOUBLE,
  pno1 DOUBLE
);

CREATE TABLE loyaltycardtype (
  LoylityAc TEXT COLLATE NOCASE,
  CardName TEXT COLLATE NOCASE,
  CardTypeNo TEXT COLLATE NOCASE
);

CREATE TABLE loyaltyparty (
  CvalidDate DATETIME,
  CardType TEXT COLLATE NOCASE,
  pcode DOUBLE,
  CardNo TEXT COLLATE NOCASE,
  CardNoText TEXT COLLATE NOCASE
);

CREATE TABLE LR (
  Sno DOUBLE,
  Sdate DATETIME,
  Noofitems DOUBLE,
  commttdate DATETIME,
  commttno TEXT COLLATE NOCASE
);
CREATE INDEX "LR_commtt1" ON LR (Sno);

CREATE TABLE lrDetail (
  Sno TEXT COLLATE NOCASE,
  Invno TEXT COLLATE NOCASE,
  LRno TEXT COLLATE NOCASE,
  lrdate DATETIME,
  Type TEXT COLLATE NOCASE,
  Transport TEXT COLLATE NOCASE,
  DueDate DATETIME,
  Frieght DOUBLE,
  nofcases DOUBLE,
  courierdate DATETIME,
  invdate DATETIME,
  permitno TEXT COLLATE NOCASE,
  commttdate DATETIME,
  commttno TEXT COLLATE NOCASE,
  couriername TEXT COLLATE NOCASE,
  courierno TEXT COLLATE NOCASE,
  invtype TEXT COLLATE NOCASE,
  noofcases DOUBLE
);

CREATE TABLE lrdispatchdetail (
  commttno TEXT COLLATE NOCASE
);

CREATE TABLE mailsms (
  smsurl TEXT COLLATE NOCASE,
  smsfield TEXT COLLATE NOCASE,
  smstomgt TEXT COLLATE NOCASE,
  Attachtype TEXT COLLATE NOCASE,
  sendfooter DOUBLE,
  SMTPPort DOUBLE,
  email_id TEXT COLLATE NOCASE,
  Password TEXT COLLATE NOCASE,
  SMTP_Server TEXT COLLATE NOCASE,
  SSL DOUBLE,
  defaultfooter TEXT COLLATE NOCASE,
  defaultmailtext TEXT COLLATE NOCASE,
  defaultsubject TEXT COLLATE NOCASE,
  AuthoriseNoReplyMail DOUBLE,
  POP_Server TEXT COLLATE NOCASE,
  defsms DOUBLE,
  comport TEXT COLLATE NOCASE
);

CREATE TABLE mailsmssetting (
  smstype TEXT COLLATE NOCASE,
  smsformname TEXT COLLATE NOCASE,
  smsoption TEXT COLLATE NOCASE,
  smsmessagetext TEXT COLLATE NOCASE,
  smsSentOption DOUBLE,
  seriesname TEXT COLLATE NOCASE,
  smstomgt TEXT COLLATE NOCASE,
  Instantsms DOUBLE,
  SenderName TEXT COLLATE NOCASE,
  EntityId TEXT COLLATE NOCASE,
  TemplateId TEXT COLLATE NOCASE
);

CREATE TABLE mailtextsetting (
  [transaction] TEXT COLLATE NOCASE,
  mailsendoption TEXT COLLATE NOCASE,
  subject TEXT COLLATE NOCASE,
  mailtext TEXT COLLATE NOCASE,
  footer TEXT COLLATE NOCASE,
  sendfooter DOUBLE,
  attachment DOUBLE,
  active DOUBLE,
  p_type DOUBLE,
  printrecordname TEXT COLLATE NOCASE,
  InstantMail DOUBLE
);

CREATE TABLE mdi_menu (
  sale BOOLEAN DEFAULT 0,
  accountgroup BOOLEAN DEFAULT 0,
  accountmaster BOOLEAN DEFAULT 0,
  backup BOOLEAN DEFAULT 0,
  discount BOOLEAN DEFAULT 0,
  [group] BOOLEAN DEFAULT 0,
  journal BOOLEAN DEFAULT 0,
  product BOOLEAN DEFAULT 0,
  purchasechallan BOOLEAN DEFAULT 0,
  purchaseinvoice BOOLEAN DEFAULT 0,
  purchaseinvoiceentry BOOLEAN DEFAULT 0,
  purchaseorder BOOLEAN DEFAULT 0,
  purchaseremarks BOOLEAN DEFAULT 0,
  purchasescheme BOOLEAN DEFAULT 0,
  purchaseschemeentry BOOLEAN DEFAULT 0,
  ratestockquery BOOLEAN DEFAULT 0,
  repairdatabase BOOLEAN DEFAULT 0,
  restore BOOLEAN DEFAULT 0,
  rientry BOOLEAN DEFAULT 0,
  roentry BOOLEAN DEFAULT 0,
  saleinvoice BOOLEAN DEFAULT 0,
  saleinvoiceEntry BOOLEAN DEFAULT 0,
  salepacking BOOLEAN DEFAULT 0,
  salepackingentry BOOLEAN DEFAULT 0,
  salepackingtoinvoice BOOLEAN DEFAULT 0,
  salesample BOOLEAN DEFAULT 0,
  scheme BOOLEAN DEFAULT 0,
  scrolling BOOLEAN DEFAULT 0,
  settlement BOOLEAN DEFAULT 0,
  settlementcredit BOOLEAN DEFAULT 0,
  settlementcreditentry BOOLEAN DEFAULT 0,
  settlementgodownbreakageexpiry BOOLEAN DEFAULT 0,
  settlementreplacementin BOOLEAN DEFAULT 0,
  settlementreplacementout BOOLEAN DEFAULT 0,
  SettlementReturnToSupplier BOOLEAN DEFAULT 0,
  settlementstockhold BOOLEAN DEFAULT 0,
  settlementstockshortage BOOLEAN DEFAULT 0,
  settlementstocksurplus BOOLEAN DEFAULT 0,
  settlementtransferin BOOLEAN DEFAULT 0,
  settlementtransferout BOOLEAN DEFAULT 0,
  stientry BOOLEAN DEFAULT 0,
  stoentry BOOLEAN DEFAULT 0,
  Tax BOOLEAN DEFAULT 0,
  unit BOOLEAN DEFAULT 0,
  utility BOOLEAN DEFAULT 0,
  voucher BOOLEAN DEFAULT 0
);

CREATE TABLE meeting (
  Sno TEXT COLLATE NOCASE,
  Narration TEXT COLLATE NOCASE,
  Continue BOOLEAN DEFAULT 0,
  mdate DATETIME,
  Pcode TEXT COLLATE NOCASE,
  Gno DOUBLE
);

CREATE TABLE message (
  moneyremarks TEXT COLLATE NOCASE,
  voucherremarks TEXT COLLATE NOCASE,
  disremarks TEXT COLLATE NOCASE,
  creditremarks TEXT COLLATE NOCASE,
  sampleremarks TEXT COLLATE NOCASE,
  journalremarks TEXT COLLATE NOCASE,
  toutremarks TEXT COLLATE NOCASE,
  vouchermessage TEXT COLLATE NOCASE
);

CREATE TABLE mjournal (
  mno TEXT COLLATE NOCASE,
  mdate DATETIME,
  Mop TEXT COLLATE NOCASE,
  narration TEXT COLLATE NOCASE,
  mopbank TEXT COLLATE NOCASE,
  mopdate DATETIME,
  mopno TEXT COLLATE NOCASE,
  cleardate TEXT COLLATE NOCASE,
  moppay TEXT COLLATE NOCASE,
  isInterState DOUBLE,
  isAdvancePayment DOUBLE,
  Type TEXT COLLATE NOCASE,
  AdvanceAmount DOUBLE,
  ProductCode DOUBLE,
  StateOfSupply TEXT COLLATE NOCASE,
  csno DOUBLE,
  ReverseChargeBasis DOUBLE,
  AdvanceTaxAmount DOUBLE,
  AdvanceTaxOnAmount DOUBLE,
  PlaceOfSupply TEXT COLLATE NOCASE,
  ProductDescription TEXT COLLATE NOCASE,
  TaxPlanAdvance TEXT COLLATE NOCASE,
  refundref TEXT COLLATE NOCASE,
  RevTotalAmt DOUBLE,
  ReverseChargeBasisAmount DOUBLE,
  Remarks1 TEXT COLLATE NOCASE,
  Remarks10 TEXT COLLATE NOCASE,
  Remarks2 TEXT COLLATE NOCASE,
  Remarks3 TEXT COLLATE NOCASE,
  Remarks4 TEXT COLLATE NOCASE,
  Remarks5 TEXT COLLATE NOCASE,
  Remarks6 TEXT COLLATE NOCASE,
  Remarks7 TEXT COLLATE NOCASE,
  Remarks8 TEXT COLLATE NOCASE,
  Remarks9 TEXT COLLATE NOCASE,
  Revproddis DATETIME,
  Revprodtax DOUBLE,
  revroundedoff DOUBLE,
  noofitem DOUBLE,
  autoinc INTEGER PRIMARY KEY,
  seriesname TEXT COLLATE NOCASE,
  vouchertype TEXT COLLATE NOCASE
);
CREATE INDEX "mjournal_mjournal1" ON mjournal (mno);

CREATE TABLE mjournaldetail (
  mno TEXT COLLATE NOCASE,
  pcode DOUBLE,
  cramount DOUBLE,
  Acctype TEXT COLLATE NOCASE,
  dramount DOUBLE,
  mdate DATETIME,
  type TEXT COLLATE NOCASE,
  Paid DOUBLE,
  Adjustment DOUBLE,
  padjustment DOUBLE
);
CREATE INDEX "mjournaldetail_mjournaldetail1" ON mjournaldetail (mno);

CREATE TABLE mjournalrevchargedetail (
  sno TEXT COLLATE NOCASE,
  UIDNO DOUBLE,
  pno1 DOUBLE,
  CSNO DOUBLE,
  discountamount DOUBLE,
  purchaserate DOUBLE,
  quantity DOUBLE,
  UID DOUBLE,
  discountper DOUBLE,
  freequantity DOUBLE,
  gstprodcategory DOUBLE,
  invtype TEXT COLLATE NOCASE,
  mrp DOUBLE,
  onamt DOUBLE,
  taxamt DOUBLE,
  total DOUBLE,
  batchno TEXT COLLATE NOCASE,
  ProdPack TEXT COLLATE NOCASE,
  Revdate DATETIME,
  scheme TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  taxplan DOUBLE,
  ProductPos DOUBLE
);

CREATE TABLE mledger (
  Pcode DOUBLE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE mledgerdetail (
  pcode DOUBLE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE money (
  mno TEXT COLLATE NOCASE,
  csno DOUBLE,
  mdate DATETIME,
  mop TEXT COLLATE NOCASE,
  narration TEXT COLLATE NOCASE,
  noofitem DOUBLE,
  numberd DOUBLE,
  salespersonno DOUBLE,
  fromwhere DOUBLE,
  mopdate DATETIME,
  mopbank TEXT COLLATE NOCASE,
  moppay TEXT COLLATE NOCASE,
  mopno TEXT COLLATE NOCASE,
  type TEXT COLLATE NOCASE,
  vouchertype TEXT COLLATE NOCASE,
  MRecno TEXT COLLATE NOCASE,
  netrate DOUBLE,
  cleardate TEXT COLLATE NOCASE,
  isInterState DOUBLE,
  AdvanceAmount DOUBLE,
  ProductCode DOUBLE,
  Collectedby DOUBLE,
  isAdvancePayment DOUBLE,
  AdvanceTaxAmount DOUBLE,
  AdvanceTaxOnAmount DOUBLE,
  pamount DOUBLE,
  StateOfSupply TEXT COLLATE NOCASE,
  invtime DATETIME,
  PlaceOfSupply TEXT COLLATE NOCASE,
  ProductDescription TEXT COLLATE NOCASE,
  TaxPlanAdvance TEXT COLLATE NOCASE,
  asss TEXT COLLATE NOCASE,
  invno TEXT COLLATE NOCASE,
  accinfoto DOUBLE,
  autoinc INTEGER PRIMARY KEY,
  SeriesName TEXT COLLATE NOCASE,
  accinfofrom TEXT COLLATE NOCASE,
  pcode DOUBLE
);
CREATE INDEX "money_money1" ON money (mno);
CREATE INDEX "money_money2" ON money (csno);

CREATE TABLE moneydetail (
  mno TEXT COLLATE NOCASE,
  mdate DATETIME,
  acctype TEXT COLLATE NOCASE,
  pcode DOUBLE,
  dramount DOUBLE,
  cramount DOUBLE,
  paid DOUBLE,
  padjustment DOUBLE,
  groupname TEXT COLLATE NOCASE,
  mOPdate DATETIME,
  MOP TEXT COLLATE NOCASE,
  mopBank TEXT COLLATE NOCASE,
  mopno TEXT COLLATE NOCASE,
  moppay TEXT COLLATE NOCASE,
  pname TEXT COLLATE NOCASE,
  unit DOUBLE,
  mno2 TEXT COLLATE NOCASE,
  commission DOUBLE,
  flat TEXT COLLATE NOCASE,
  instrate DOUBLE,
  less DOUBLE,
  maximum DOUBLE,
  mfg TEXT COLLATE NOCASE,
  minimum DOUBLE,
  mrp DOUBLE,
  msrrate DOUBLE,
  noofcase DOUBLE,
  pack1 DOUBLE,
  pack2 DOUBLE,
  packing TEXT COLLATE NOCASE,
  pno TEXT COLLATE NOCASE,
  purchaserate DOUBLE,
  purchasetax TEXT COLLATE NOCASE,
  salerate DOUBLE,
  saletax TEXT COLLATE NOCASE,
  scheme1 TEXT COLLATE NOCASE,
  scheme2 TEXT COLLATE NOCASE,
  tintax DOUBLE,
  touttax DOUBLE,
  traderate DOUBLE
);
CREATE INDEX "moneydetail_moneydetail1" ON moneydetail (mno);

CREATE TABLE monthlymgtdetail (
  msrno DOUBLE,
  Smonth DATETIME,
  asmno DOUBLE,
  dsmno DOUBLE,
  rsmno DOUBLE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE mreceiptissue (
  Seriesname TEXT COLLATE NOCASE,
  Fromno TEXT COLLATE NOCASE,
  Tono TEXT COLLATE NOCASE,
  Issueno DOUBLE,
  Issuedate DATETIME,
  Pcode DOUBLE,
  MRCancelNo TEXT COLLATE NOCASE
);

CREATE TABLE msr (
  msrno DOUBLE,
  msrname TEXT COLLATE NOCASE,
  asmno DOUBLE,
  dateofjoin DATETIME,
  pcode DOUBLE,
  accountstatus TEXT COLLATE NOCASE,
  Msr TEXT COLLATE NOCASE
);
CREATE INDEX "msr_msr1" ON msr (msrno);

CREATE TABLE msrgift (
  msrno DOUBLE,
  giftdate DATETIME,
  Amount DOUBLE,
  giftno DOUBLE
);

CREATE TABLE msrgiftdetail (
  Giftmonth TEXT COLLATE NOCASE,
  giftno DOUBLE,
  Amount DOUBLE
);

CREATE TABLE msrtomsr (
  Remarks TEXT COLLATE NOCASE,
  Sdate DATETIME,
  FromHqrno DOUBLE,
  Frommsrno DOUBLE,
  ToHqrno DOUBLE,
  Tomsrno DOUBLE,
  CollAmt DOUBLE,
  CreditAmt DOUBLE,
  SaleAmt DOUBLE,
  SecAmt DOUBLE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE msrtomsrdetail (
  Sno TEXT COLLATE NOCASE,
  Pno1 DOUBLE,
  CreditAmt DOUBLE,
  CreditQty DOUBLE,
  Rate DOUBLE,
  SaleAmt DOUBLE,
  SaleQty DOUBLE,
  SecAmt DOUBLE,
  SecQty DOUBLE
);

CREATE TABLE nmaster (
  Fname TEXT COLLATE NOCASE,
  Ndetail TEXT COLLATE NOCASE,
  Lname TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE,
  SOPFile TEXT COLLATE NOCASE
);

CREATE TABLE nmasterlong (
  FName TEXT COLLATE NOCASE,
  LName TEXT COLLATE NOCASE,
  Ndetail TEXT COLLATE NOCASE,
  NdetailLong TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE openingbalance (
  no1 TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE,
  Paid DOUBLE,
  dramount DOUBLE,
  date DATETIME,
  cramount DOUBLE,
  pcode DOUBLE,
  lrdispatch BOOLEAN DEFAULT 0,
  consgno TEXT COLLATE NOCASE,
  couriername TEXT COLLATE NOCASE,
  consgdate DATETIME,
  salespersonno DOUBLE,
  narration TEXT COLLATE NOCASE,
  duedate DATETIME
);
CREATE INDEX "openingbalance_openingbalance1" ON openingbalance (no1);

CREATE TABLE operator (
  sno INT,
  username TEXT COLLATE NOCASE,
  Date DATETIME,
  password TEXT COLLATE NOCASE,
  [group] INT,
  ActiveLogin BOOLEAN DEFAULT 0,
  Lastmodify BOOLEAN DEFAULT 0,
  ViewRecords BOOLEAN DEFAULT 0,
  IdleOutTime DATETIME,
  ActiveFromCurDate DATETIME,
  ActiveFromInvDate DATETIME,
  LastDaysmodify BOOLEAN DEFAULT 0,
  pcode DOUBLE,
  NoOfDays DOUBLE,
  LockF5Return TEXT COLLATE NOCASE
);
CREATE INDEX "operator_sno" ON operator (sno);
CREATE INDEX "operator_username" ON operator (username);

CREATE TABLE operatorgroup (
  sno INT,
  groupname TEXT COLLATE NOCASE
);
CREATE INDEX "operatorgroup_operatorgroup1" ON operatorgroup (sno);

CREATE TABLE operatorgroupright (
  sno INT,
  formname TEXT COLLATE NOCASE,
  rights TEXT COLLATE NOCASE
);
CREATE INDEX "operatorgroupright_sno" ON operatorgroupright (sno);

CREATE TABLE operatorright (
  sno INT,
  MenuName TEXT COLLATE NOCASE,
  Rights TEXT COLLATE NOCASE,
  FormName TEXT COLLATE NOCASE
);
CREATE INDEX "operatorright_sno" ON operatorright (sno);

CREATE TABLE operatorwisecreditlimit (
  pcode DOUBLE,
  CreditLimit DOUBLE,
  OperatorNo DOUBLE
);

CREATE TABLE orderdetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE
);

CREATE TABLE ordergentemp (
  Odate DATETIME,
  Pno1 DOUBLE,
  Ordered BOOLEAN DEFAULT 0,
  Qty DOUBLE,
  Remarks TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE orderin (
  sno TEXT COLLATE NOCASE,
  date DATETIME,
  pcode DOUBLE,
  calculationon TEXT COLLATE NOCASE,
  noofitem DOUBLE,
  total DOUBLE,
  gross DOUBLE,
  narration TEXT COLLATE NOCASE,
  Validdate DATETIME,
  refno TEXT COLLATE NOCASE,
  lrdate DATETIME,
  salespersonno DOUBLE,
  footer TEXT COLLATE NOCASE,
  header TEXT COLLATE NOCASE,
  lrno TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  transport TEXT COLLATE NOCASE,
  otheradj DOUBLE,
  prodwisediscount DOUBLE,
  prodwisetax DOUBLE,
  roundedoff DOUBLE
);
CREATE INDEX "orderin_companyorder1" ON orderin (sno);

CREATE TABLE orderindetail (
  sno DOUBLE,
  pno1 DOUBLE,
  quantity DOUBLE,
  rate DOUBLE,
  amount DOUBLE,
  NetRate DOUBLE,
  NetAmount DOUBLE,
  free DOUBLE,
  ReleaseQty DOUBLE,
  batchno TEXT COLLATE NOCASE,
  taxper TEXT COLLATE NOCASE,
  discountper DOUBLE,
  actualrate DOUBLE,
  discount DOUBLE,
  mrp DOUBLE,
  Dis1Conv DOUBLE,
  Dis2Conv DOUBLE,
  Dis3Conv DOUBLE,
  Dis4Conv DOUBLE,
  discount1 DOUBLE,
  discount1Amt DOUBLE,
  discount2 DOUBLE,
  discount2Amt DOUBLE,
  discount3 DOUBLE,
  discount3Amt DOUBLE,
  discount4 DOUBLE,
  discount4Amt DOUBLE,
  FactoryNo DOUBLE,
  ProductPos DOUBLE,
  scheme TEXT COLLATE NOCASE,
  AutoInc INTEGER PRIMARY KEY,
  tax DOUBLE,
  VehicleNo DOUBLE,
  batchtoprint2 TEXT COLLATE NOCASE,
  GodownName TEXT COLLATE NOCASE,
  Packing TEXT COLLATE NOCASE
);

CREATE TABLE pack (
  invno TEXT COLLATE NOCASE,
  invdate DATETIME,
  pcode DOUBLE,
  invoicetype DOUBLE,
  convert BOOLEAN DEFAULT 0,
  gross DOUBLE,
  con_inv TEXT COLLATE NOCASE,
  convert_tout BOOLEAN DEFAULT 0,
  con_invTout TEXT COLLATE NOCASE,
  frieght DOUBLE,
  salespersonno DOUBLE,
  numberd DOUBLE,
  remarks TEXT COLLATE NOCASE,
  noitem DOUBLE,
  prodwisediscount DOUBLE,
  prodwisetax DOUBLE,
  duedate DATETIME,
  cashdiscount DOUBLE,
  Con_InvType TEXT COLLATE NOCASE,
  cashdiscountper DOUBLE,
  lrno TEXT COLLATE NOCASE,
  total DOUBLE,
  address1 TEXT COLLATE NOCASE,
  invtime DATETIME,
  transport TEXT COLLATE NOCASE,
  roundedoff DOUBLE,
  bank TEXT COLLATE NOCASE,
  Doctorno DOUBLE,
  HName TEXT COLLATE NOCASE,
  lrdate DATETIME,
  nofcases DOUBLE,
  privatemark TEXT COLLATE NOCASE,
  rdpermit TEXT COLLATE NOCASE,
  RefbyName TEXT COLLATE NOCASE,
  Ward TEXT COLLATE NOCASE,
  billingon TEXT COLLATE NOCASE,
  cnoofitem DOUBLE,
  address2 TEXT COLLATE NOCASE,
  cproddiscount DATETIME,
  DELIVERYSTATE TEXT COLLATE NOCASE,
  mastertax DOUBLE,
  challantype DOUBLE,
  camount DOUBLE,
  cashdiscounton DOUBLE,
  cgross DATETIME,
  cprodtax DOUBLE,
  masterdis TEXT COLLATE NOCASE,
  paid DOUBLE,
  STATECODE TEXT COLLATE NOCASE,
  STATECODESUPPLY TEXT COLLATE NOCASE,
  quotinvno TEXT COLLATE NOCASE,
  invtype TEXT COLLATE NOCASE,
  openloc BOOLEAN DEFAULT 0,
  ADDRESSOFDELIVERY TEXT COLLATE NOCASE,
  ADDRESSOFSUPPLY TEXT COLLATE NOCASE,
  amount DOUBLE,
  bstno TEXT COLLATE NOCASE,
  challandate DATETIME,
  challanno TEXT COLLATE NOCASE,
  dstring1 TEXT COLLATE NOCASE,
  dstring2 TEXT COLLATE NOCASE,
  GSTINTYPE DOUBLE,
  Intactcase DOUBLE,
  nonintactcase DOUBLE,
  orderdate DATETIME,
  orderno TEXT COLLATE NOCASE,
  phone1 TEXT COLLATE NOCASE,
  PLACEOFDELIVERY TEXT COLLATE NOCASE,
  PLACEOFSUPPLY TEXT COLLATE NOCASE,
  rmdate DATETIME,
  rmtime DATETIME,
  sorderby TEXT COLLATE NOCASE,
  SalesManJrlNo TEXT COLLATE NOCASE,
  SUPDELIVERYISSAME DOUBLE,
  entrytype DOUBLE,
  poldariamt DOUBLE
);
CREATE INDEX "pack_sale1" ON pack (invno);

CREATE TABLE packdetail (
  invno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  freequantity DOUBLE,
  rate DOUBLE,
  EntryType DOUBLE,
  convqty DOUBLE,
  mrp DOUBLE,
  Conv_InvType TEXT COLLATE NOCASE,
  discount DOUBLE,
  taxper TEXT COLLATE NOCASE,
  discountper DOUBLE,
  ProductPos DOUBLE,
  repqty DOUBLE,
  godownname TEXT COLLATE NOCASE,
  Conv_Inv TEXT COLLATE NOCASE,
  amount DOUBLE,
  tax DOUBLE,
  orgrate DOUBLE,
  netrate DOUBLE,
  scheme TEXT COLLATE NOCASE,
  NetAmount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  expdate DATETIME,
  PRODUCTNAME TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  excise DOUBLE,
  discount1 DOUBLE,
  discount2 DOUBLE,
  pno2 DOUBLE,
  Dis1Conv DOUBLE,
  Dis2Conv DOUBLE,
  Dis3Conv DOUBLE,
  Dis4Conv DOUBLE,
  discount1Amt DOUBLE,
  discount2Amt DOUBLE,
  discount3 DOUBLE,
  discount3Amt DOUBLE,
  discount4 DOUBLE,
  discount4Amt DOUBLE,
  RecPos DOUBLE,
  flatrate DOUBLE,
  batchtoprint2 TEXT COLLATE NOCASE,
  HSNCODE TEXT COLLATE NOCASE,
  TYPEOFHSNCODE TEXT COLLATE NOCASE,
  plantaxdis DOUBLE,
  ProdDetail TEXT COLLATE NOCASE,
  quotinvno TEXT COLLATE NOCASE,
  orderno TEXT COLLATE NOCASE,
  orderqty DOUBLE,
  discountrs DOUBLE,
  orgmrp DOUBLE,
  Con_InvType TEXT COLLATE NOCASE,
  pcount DOUBLE,
  ExpToPrint DATETIME,
  packingrate DOUBLE,
  poldari TEXT COLLATE NOCASE
);

CREATE TABLE packreturndetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  creditno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  status TEXT COLLATE NOCASE,
  Godownname TEXT COLLATE NOCASE,
  Expdate DATETIME,
  Mrp DOUBLE,
  rate1 DOUBLE,
  amount DOUBLE,
  convqty DOUBLE,
  discount DOUBLE,
  taxamount DOUBLE
);

CREATE TABLE parameter (
  barcodeactive DOUBLE,
  diststock DOUBLE,
  showcurrencybox DOUBLE,
  multidiscount BOOLEAN DEFAULT 0,
  salespersonshow DOUBLE,
  negativebilling BOOLEAN DEFAULT 0,
  productprintname BOOLEAN DEFAULT 0,
  scrollexpiry BOOLEAN DEFAULT 0,
  BillSeriesSize DOUBLE,
  godown BOOLEAN DEFAULT 0,
  invoiceformatselection BOOLEAN DEFAULT 0,
  AutoSchemeSaleFrom DOUBLE,
  hotinfo BOOLEAN DEFAULT 0,
  tdiststock DOUBLE,
  useexpdate BOOLEAN DEFAULT 0,
  nearexpirydays DOUBLE,
  RoundedValue DOUBLE,
  comboascdsc BOOLEAN DEFAULT 0,
  saleprofitcontrol DOUBLE,
  toutreportword TEXT COLLATE NOCASE,
  productorder DOUBLE,
  tinreportword TEXT COLLATE NOCASE,
  defaultprintdestination DOUBLE,
  scrolldata DOUBLE,
  prodselection DOUBLE,
  freecalculationinfraction BOOLEAN DEFAULT 0,
  usepartydetail DOUBLE,
  defaultmboxcancel BOOLEAN DEFAULT 0,
  showcurrentbal DOUBLE,
  LocalTaxName TEXT COLLATE NOCASE,
  saledefpcode DOUBLE,
  schemeautosale BOOLEAN DEFAULT 0,
  BookMultiDiscount BOOLEAN DEFAULT 0,
  Godnegative BOOLEAN DEFAULT 0,
  LockInvNo DOUBLE,
  opstockvalue DOUBLE,
  partytaxretailconv BOOLEAN DEFAULT 0,
  MrpChangeonScheme DOUBLE,
  saleautoshowqtyf2 BOOLEAN DEFAULT 0,
  clstockvalue DOUBLE,
  marginmessage TEXT COLLATE NOCASE,
  LockSaleRate DOUBLE,
  stoponrate BOOLEAN DEFAULT 0,
  decimalupto DOUBLE,
  Bookno DOUBLE,
  vvipurchasediscount BOOLEAN DEFAULT 0,
  vvischeme BOOLEAN DEFAULT 0,
  DefaultCashcredit BOOLEAN DEFAULT 0,
  DistLock DOUBLE,
  salestoponbatch BOOLEAN DEFAULT 0,
  stoponbatchtoprint BOOLEAN DEFAULT 0,
  stoponbillingon BOOLEAN DEFAULT 0,
  stoponmaster BOOLEAN DEFAULT 0,
  Stoponrsdisinsale BOOLEAN DEFAULT 0,
  vvidiffsaletopurchase BOOLEAN DEFAULT 0,
  vvipurchasenet BOOLEAN DEFAULT 0,
  vvipurchaserate BOOLEAN DEFAULT 0,
  vvisalefalsescheme BOOLEAN DEFAULT 0,
  AllowBkDateInvoice BOOLEAN DEFAULT 0,
  toutautoshowqtyf2 BOOLEAN DEFAULT 0,
  batchprintname TEXT COLLATE NOCASE,
  msgboxonschemerni BOOLEAN DEFAULT 0,
  SaleReportWord TEXT COLLATE NOCASE,
  salesextrafield BOOLEAN DEFAULT 0,
  ShowKot BOOLEAN DEFAULT 0,
  stoponcashcredit BOOLEAN DEFAULT 0,
  stoponfree BOOLEAN DEFAULT 0,
  stoponmastertax BOOLEAN DEFAULT 0,
  stoponpartyaddress BOOLEAN DEFAULT 0,
  stoponreplace BOOLEAN DEFAULT 0,
  stopontax BOOLEAN DEFAULT 0,
  vvidiffmrptosale BOOLEAN DEFAULT 0,
  vvipurchasenetdis BOOLEAN DEFAULT 0,
  PurrateStyle DOUBLE,
  Apprateshowautoonqty BOOLEAN DEFAULT 0,
  LockSaleDiscount DOUBLE,
  minimummargin DOUBLE,
  Roundedvaluepur DOUBLE,
  AdjustCheck BOOLEAN DEFAULT 0,
  AdjustLock DOUBLE,
  AppBillSlipDeleteafterconv BOOLEAN DEFAULT 0,
  Appdefbillslip BOOLEAN DEFAULT 0,
  AppShowbillslipoption BOOLEAN DEFAULT 0,
  AppShowCashDiscount BOOLEAN DEFAULT 0,
  AppShowdiscountRs BOOLEAN DEFAULT 0,
  AutoAdjustment BOOLEAN DEFAULT 0,
  AutoselectionMR BOOLEAN DEFAULT 0,
  AutoselectionVR BOOLEAN DEFAULT 0,
  Challanshowbillslipoption BOOLEAN DEFAULT 0,
  defaultcashcredittout BOOLEAN DEFAULT 0,
  masterlock BOOLEAN DEFAULT 0,
  Pageejectreport BOOLEAN DEFAULT 0,
  Partyprintname BOOLEAN DEFAULT 0,
  PAutonetcalculation BOOLEAN DEFAULT 0,
  pstoponpurchaserate BOOLEAN DEFAULT 0,
  purchasestoponrate BOOLEAN DEFAULT 0,
  Purmastcheck BOOLEAN DEFAULT 0,
  purstoponexp BOOLEAN DEFAULT 0,
  Setfocusoninvno BOOLEAN DEFAULT 0,
  showsalemargin BOOLEAN DEFAULT 0,
  showsalepurchasedetail BOOLEAN DEFAULT 0,
  showsalepurchasedis BOOLEAN DEFAULT 0,
  showsalepurchasenetdis BOOLEAN DEFAULT 0,
  StoponAppbillSlip BOOLEAN DEFAULT 0,
  stoponcompanypurchase BOOLEAN DEFAULT 0,
  stoponcompanytin BOOLEAN DEFAULT 0,
  stoponorderqty BOOLEAN DEFAULT 0,
  stoponpurchasetax BOOLEAN DEFAULT 0,
  stoponsaleaddress BOOLEAN DEFAULT 0,
  stopontransferintax BOOLEAN DEFAULT 0,
  tearoff BOOLEAN DEFAULT 0,
  TearoffReport BOOLEAN DEFAULT 0,
  threediscount BOOLEAN DEFAULT 0,
  tinpostinginaccount BOOLEAN DEFAULT 0,
  tinpostinginreport BOOLEAN DEFAULT 0,
  tinstoponexp BOOLEAN DEFAULT 0,
  touthotinfo BOOLEAN DEFAULT 0,
  toutpostinginaccount BOOLEAN DEFAULT 0,
  toutpostinginreport BOOLEAN DEFAULT 0,
  toutstoponbatch BOOLEAN DEFAULT 0,
  transferinstoponrate BOOLEAN DEFAULT 0,
  tstopnonreplace BOOLEAN DEFAULT 0,
  tstoponbatchtoprint BOOLEAN DEFAULT 0,
  tstoponcashcredit BOOLEAN DEFAULT 0,
  tstoponextrafield BOOLEAN DEFAULT 0,
  tstoponfree BOOLEAN DEFAULT 0,
  tstoponmaster BOOLEAN DEFAULT 0,
  tstoponmastertax BOOLEAN DEFAULT 0,
  tstoponrate BOOLEAN DEFAULT 0,
  tstoponremarks BOOLEAN DEFAULT 0,
  tstopontax BOOLEAN DEFAULT 0,
  tstopontinrate BOOLEAN DEFAULT 0,
  vvidiffmrptotrade BOOLEAN DEFAULT 0,
  vvidiffsalenettopurchasenet BOOLEAN DEFAULT 0,
  vvidifftradetosale BOOLEAN DEFAULT 0,
  vvimarginamount BOOLEAN DEFAULT 0,
  vvimargininper BOOLEAN DEFAULT 0,
  vvisalenet BOOLEAN DEFAULT 0,
  AppBatchChar TEXT COLLATE NOCASE,
  BatchtoPrint TEXT COLLATE NOCASE,
  ProdCasesName TEXT COLLATE NOCASE,
  ProdDpackName TEXT COLLATE NOCASE,
  ProdUnitSizeName TEXT COLLATE NOCASE,
  Purchasereportword TEXT COLLATE NOCASE,
  discountontotal BOOLEAN DEFAULT 0,
  Notearspace DOUBLE,
  outstandingage1 DOUBLE,
  outstandingage2 DOUBLE,
  outstandingage3 DOUBLE,
  poutstandingdays DOUBLE,
  PvtMarkAuto DOUBLE,
  saleshownetrate DOUBLE,
  saleshowpurchaserate DOUBLE,
  ShowRsAmtDis DOUBLE,
  ShowRsCalAmt DOUBLE,
  tearspacereport DOUBLE,
  vat DOUBLE,
  appautoconversion DOUBLE,
  Challanautoconversion DOUBLE,
  defaultprintmode DOUBLE,
  ShowProdQty DOUBLE,
  ProductSelectionGrid BOOLEAN DEFAULT 0,
  showCurrentBalance DOUBLE,
  DisplayInfoBar DOUBLE,
  nonpharma DOUBLE,
  Showtoutsalesperson DOUBLE,
  StoponPurexcise DOUBLE,
  Appbillslipmultiwindow BOOLEAN DEFAULT 0,
  customheadreport BOOLEAN DEFAULT 0,
  diststoponscheme BOOLEAN DEFAULT 0,
  Multiuser BOOLEAN DEFAULT 0,
  nonmovingproduct BOOLEAN DEFAULT 0,
  showprinteditmode BOOLEAN DEFAULT 0,
  tautonetcalculation BOOLEAN DEFAULT 0,
  UseRegFrm DOUBLE,
  centraltaxname TEXT COLLATE NOCASE,
  Discount1printname TEXT COLLATE NOCASE,
  Medicinecode TEXT COLLATE NOCASE,
  ReportFilepath TEXT COLLATE NOCASE,
  crstockvalue DOUBLE,
  discount1total DOUBLE,
  discount2total DOUBLE,
  discount3total DOUBLE,
  discount4total DOUBLE,
  discount5total DOUBLE,
  drstockvalue DOUBLE,
  reportLessDis DOUBLE,
  Impproductpath TEXT COLLATE NOCASE
);

CREATE TABLE parameter2 (
  fieldname1 TEXT COLLATE NOCASE,
  FieldValue1 DOUBLE,
  FiledValue2 TEXT COLLATE NOCASE,
  FIELDVALUE3 TEXT COLLATE NOCASE,
  FiledUsedName TEXT COLLATE NOCASE,
  fieldvalue11 DOUBLE
);

CREATE TABLE ParentDb (
  DB_Name TEXT COLLATE NOCASE
);

CREATE TABLE ParentMaster (
  sno INT,
  DbID TEXT COLLATE NOCASE
);

CREATE TABLE party (
  pcode DOUBLE,
  pname TEXT COLLATE NOCASE,
  address1 TEXT COLLATE NOCASE,
  city TEXT COLLATE NOCASE,
  accounttype DOUBLE,
  odate DATETIME,
  cdate TEXT COLLATE NOCASE,
  status TEXT COLLATE NOCASE,
  billingon TEXT COLLATE NOCASE,
  bstno TEXT COLLATE NOCASE,
  partydistrict DOUBLE,
  address2 TEXT COLLATE NOCASE,
  state TEXT COLLATE NOCASE,
  debit DOUBLE,
  credit DOUBLE,
  phone1 TEXT COLLATE NOCASE,
  STATECODE TEXT COLLATE NOCASE,
  email TEXT COLLATE NOCASE,
  dlno TEXT COLLATE NOCASE,
  pincode TEXT COLLATE NOCASE,
  cstno TEXT COLLATE NOCASE,
  contactperson TEXT COLLATE NOCASE,
  Phone2 TEXT COLLATE NOCASE,
  Phone3 TEXT COLLATE NOCASE,
  faxno TEXT COLLATE NOCASE,
  address3 TEXT COLLATE NOCASE,
  prefby TEXT COLLATE NOCASE,
  StaffPerson DOUBLE,
  autoinc INTEGER PRIMARY KEY,
  transport TEXT COLLATE NOCASE,
  cropening DOUBLE,
  dropening DOUBLE,
  bname TEXT COLLATE NOCASE,
  Supplier BOOLEAN DEFAULT 0,
  creditlimit DOUBLE,
  msrno DOUBLE,
  printname TEXT COLLATE NOCASE,
  creditdays DOUBLE,
  billwisedetail DOUBLE,
  afterbefore DOUBLE,
  less DOUBLE,
  percent DOUBLE,
  dlno2 TEXT COLLATE NOCASE,
  GSTINTYPE DOUBLE,
  fax TEXT COLLATE NOCASE,
  PLACEOFDELIVERY TEXT COLLATE NOCASE,
  pancardno TEXT COLLATE NOCASE,
  PLACEOFSUPPLY TEXT COLLATE NOCASE,
  Aadhaarno TEXT COLLATE NOCASE,
  SEZTYPE TEXT COLLATE NOCASE,
  Validupto1 TEXT COLLATE NOCASE,
  Validupto2 TEXT COLLATE NOCASE,
  billsforlock TEXT COLLATE NOCASE,
  LockingDays DOUBLE,
  monthlygross DOUBLE,
  taxsur DOUBLE,
  FoodLicenceNo TEXT COLLATE NOCASE,
  FoodLicenseExpDate DATETIME,
  prodRateYesNo DOUBLE,
  acctype TEXT COLLATE NOCASE,
  dl2valid TEXT COLLATE NOCASE,
  partytype DOUBLE,
  defaultcashcredit TEXT COLLATE NOCASE,
  fieldvalue1 DOUBLE,
  interestrate DOUBLE,
  mdate DATETIME,
  p1 TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  type TEXT COLLATE NOCASE,
  compNameYesNo TEXT COLLATE NOCASE,
  extraAdjYesNo TEXT COLLATE NOCASE,
  groupProdTaxYesNo DOUBLE,
  oprCreditLimitYesNo TEXT COLLATE NOCASE
);
CREATE INDEX "party_party1" ON party (pcode);
CREATE INDEX "party_party2" ON party (pname);
CREATE INDEX "party_party3" ON party (pname);

CREATE TABLE partycreditdetail (
  Pcode TEXT COLLATE NOCASE,
  monthlygross DOUBLE,
  Seriesno DOUBLE,
  Qty DOUBLE,
  DailyMonthlyWise DOUBLE,
  Creditlimit DOUBLE,
  Creditdays DOUBLE,
  Lockingdays DOUBLE,
  billsforlocking DOUBLE,
  stype DOUBLE
);

CREATE TABLE partydetail (
  pcode DOUBLE,
  bankadd1 TEXT COLLATE NOCASE,
  bankadd2 TEXT COLLATE NOCASE,
  bankcity TEXT COLLATE NOCASE,
  bankpincode TEXT COLLATE NOCASE,
  cadd1 TEXT COLLATE NOCASE,
  cadd2 TEXT COLLATE NOCASE,
  Commissionerate TEXT COLLATE NOCASE,
  cpincode TEXT COLLATE NOCASE,
  destination TEXT COLLATE NOCASE,
  division TEXT COLLATE NOCASE,
  ecc TEXT COLLATE NOCASE,
  partyrange TEXT COLLATE NOCASE,
  ccity TEXT COLLATE NOCASE,
  saletype TEXT COLLATE NOCASE,
  billseries TEXT COLLATE NOCASE,
  cashdiscount DOUBLE,
  dob TEXT COLLATE NOCASE,
  impdate DATETIME,
  tinno1 TEXT COLLATE NOCASE,
  p_cases TEXT COLLATE NOCASE,
  p_invno TEXT COLLATE NOCASE,
  p_mark TEXT COLLATE NOCASE
);

CREATE TABLE partydetailcompanyforprod (
  pcode DOUBLE,
  PcompanyNo TEXT COLLATE NOCASE
);

CREATE TABLE partydetailextraadj (
  pcode DOUBLE,
  Perc TEXT COLLATE NOCASE,
  Amount DOUBLE,
  Account DOUBLE
);

CREATE TABLE partydetailrate (
  pcode DOUBLE,
  product DOUBLE,
  rate DOUBLE
);

CREATE TABLE partydetailtax (
  tax DOUBLE,
  pcode DOUBLE,
  product DOUBLE,
  groupname TEXT COLLATE NOCASE
);

CREATE TABLE partyprodrate (
  disamt DOUBLE,
  disonpcs DOUBLE,
  Pcode DOUBLE,
  Rate DOUBLE,
  FromAmt DOUBLE,
  FromQty DOUBLE,
  Pno1 DOUBLE,
  ToAmt DOUBLE,
  ToQty DOUBLE
);

CREATE TABLE partyshare (
  Sno DOUBLE,
  totalper DOUBLE,
  noitem DOUBLE,
  Sdate DATETIME,
  pcode DOUBLE
);
CREATE INDEX "partyshare_partyshare1" ON partyshare (Sno);

CREATE TABLE partysharedetail (
  Sdate DATETIME,
  msrno DOUBLE,
  Sno DOUBLE,
  msrper DOUBLE,
  partycode DOUBLE
);

CREATE TABLE pcopymaster (
  pcopyno DOUBLE,
  printcopy DOUBLE
);

CREATE TABLE processing (
  processingname TEXT COLLATE NOCASE,
  dateofprocessing DATETIME,
  sno TEXT COLLATE NOCASE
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

CREATE TABLE prodcompdetail (
  pno DOUBLE,
  Compno TEXT COLLATE NOCASE,
  Expdate DATETIME,
  Invdate DATETIME,
  Pno1 DOUBLE,
  Sdate DATETIME,
  Batchno TEXT COLLATE NOCASE,
  Party TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  compname TEXT COLLATE NOCASE,
  Amt DOUBLE,
  Company DOUBLE,
  Invno TEXT COLLATE NOCASE,
  Mrp DOUBLE,
  Pack1 DOUBLE,
  Pack2 DOUBLE,
  Prate DOUBLE,
  Qty DOUBLE,
  Rack TEXT COLLATE NOCASE,
  SQty DOUBLE,
  Type TEXT COLLATE NOCASE,
  Product DOUBLE
);

CREATE TABLE prodlevel1 (
  Sname TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE prodlevel2 (
  Sname TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  LEVEL1NO DOUBLE
);

CREATE TABLE prodlevel3 (
  Sname TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  LEVEL2NO DOUBLE
);

CREATE TABLE prodlevel4 (
  Sno DOUBLE,
  Sname TEXT COLLATE NOCASE,
  LEVEL3NO DOUBLE
);

CREATE TABLE prodselection (
  ProductStr TEXT COLLATE NOCASE,
  ProdCount TEXT COLLATE NOCASE
);

CREATE TABLE prodstockopening (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  expdate DATETIME,
  quantity DOUBLE,
  quantityfree DOUBLE,
  traderate DOUBLE,
  instrate DOUBLE,
  Mrp DOUBLE,
  salerate DOUBLE,
  Purchaserate DOUBLE,
  scheme TEXT COLLATE NOCASE,
  discount DOUBLE,
  Excise DOUBLE,
  Netrate DOUBLE,
  godownname TEXT COLLATE NOCASE,
  SALETAX TEXT COLLATE NOCASE,
  ToutTax DOUBLE,
  PURCHASETAX TEXT COLLATE NOCASE,
  TinTax DOUBLE,
  batchdisplayname TEXT COLLATE NOCASE,
  bSIZE TEXT COLLATE NOCASE,
  bColor TEXT COLLATE NOCASE,
  pWeight DOUBLE,
  bLength TEXT COLLATE NOCASE,
  bDesc1 TEXT COLLATE NOCASE,
  bDesc2 TEXT COLLATE NOCASE,
  bDesc3 TEXT COLLATE NOCASE,
  bDesc4 TEXT COLLATE NOCASE,
  bDesc5 TEXT COLLATE NOCASE,
  bImage TEXT COLLATE NOCASE,
  openingdate DATETIME,
  Quantitystrip DOUBLE,
  Quantitytab DOUBLE,
  suppcode DOUBLE,
  pinvno TEXT COLLATE NOCASE,
  PRATEWEXCISE DOUBLE,
  mfgdate DATETIME,
  msrrate DOUBLE,
  oldmrp DOUBLE
);

CREATE TABLE prodsupplier (
  Pcode DOUBLE,
  Company DOUBLE,
  Pno1 DOUBLE
);

CREATE TABLE product (
  pno1 DOUBLE,
  pname TEXT COLLATE NOCASE,
  pno TEXT COLLATE NOCASE,
  pack2 DOUBLE,
  pack1 DOUBLE,
  company DOUBLE,
  groupname TEXT COLLATE NOCASE,
  Purchasetax TEXT COLLATE NOCASE,
  saletax TEXT COLLATE NOCASE,
  prodpack TEXT COLLATE NOCASE,
  unit DOUBLE,
  noofcase DOUBLE,
  mfg TEXT COLLATE NOCASE,
  gstProdCategory DOUBLE,
  Rack TEXT COLLATE NOCASE,
  mrp DOUBLE,
  salerate DOUBLE,
  ProductPrintName TEXT COLLATE NOCASE,
  producttype TEXT COLLATE NOCASE,
  purchaserate DOUBLE,
  minimum DOUBLE,
  maximum DOUBLE,
  sno TEXT COLLATE NOCASE,
  touttax DOUBLE,
  NoDiscount DOUBLE,
  instrate DOUBLE,
  traderate DOUBLE,
  weight DOUBLE,
  Getup TEXT COLLATE NOCASE,
  prdblock BOOLEAN DEFAULT 0,
  packing DOUBLE,
  ImgProductPath TEXT COLLATE NOCASE,
  saletaxRetail DOUBLE,
  dpack DOUBLE,
  Level4no DOUBLE,
  saleable BOOLEAN DEFAULT 0,
  sampletax DOUBLE,
  SALECONDITION TEXT COLLATE NOCASE,
  tintax DOUBLE,
  TOUTTAXRETAIL DOUBLE,
  mbatch TEXT COLLATE NOCASE,
  pmargin TEXT COLLATE NOCASE,
  Loose DOUBLE,
  opening BOOLEAN DEFAULT 0,
  saleableno DOUBLE,
  sampledetail BOOLEAN DEFAULT 0,
  ScheduleH DOUBLE,
  scheme1 TEXT COLLATE NOCASE,
  scheme2 TEXT COLLATE NOCASE,
  ITC DOUBLE,
  PURTAXRETAIL DOUBLE,
  status DOUBLE,
  msrrate DOUBLE,
  commission DOUBLE,
  DEEMEDEXPORT DOUBLE,
  less DOUBLE,
  edate DATETIME,
  TINTAXRETAIL DOUBLE,
  averagefromdate DATETIME,
  averagetodate DATETIME,
  maximumdatefrom DATETIME,
  maximumdateto DATETIME,
  minimumdatefrom DATETIME,
  minimumdateto DATETIME,
  showonline DOUBLE,
  msrno DOUBLE,
  STAXCHARGEWISE DOUBLE,
  STAXRETAILCHARGEWISE DOUBLE,
  Cspoint DOUBLE,
  flat TEXT COLLATE NOCASE,
  SALERATECHARGE DOUBLE,
  sampleconvfactor DOUBLE,
  Potancil TEXT COLLATE NOCASE,
  PPlan TEXT COLLATE NOCASE,
  ProductGrading TEXT COLLATE NOCASE,
  sdate DATETIME,
  SPlan TEXT COLLATE NOCASE,
  viewonly TEXT COLLATE NOCASE,
  average DOUBLE,
  discount2 DOUBLE,
  compdetail TEXT COLLATE NOCASE,
  gno DOUBLE,
  kotmaster TEXT COLLATE NOCASE,
  msrper DOUBLE,
  currentcaserate DOUBLE,
  currentcaseratePur DOUBLE,
  currentdpackrate DOUBLE,
  currentdpackratePur DOUBLE,
  currentpackrate DOUBLE,
  currentpackratePur DOUBLE,
  invdate DATETIME,
  ac_cd TEXT COLLATE NOCASE,
  pdcode TEXT COLLATE NOCASE
);
CREATE INDEX "product_product1" ON product (pno1);
CREATE INDEX "product_product3" ON product (pname);
CREATE INDEX "product_product4" ON product (pno);

CREATE TABLE productbillingon (
  pno1 DOUBLE,
  FromQty DOUBLE,
  ToQty DOUBLE,
  billingon TEXT COLLATE NOCASE
);

CREATE TABLE productdetaildescription (
  RecordType TEXT COLLATE NOCASE,
  invno TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  Description TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  ProductPos DOUBLE,
  ShortDescription TEXT COLLATE NOCASE
);

CREATE TABLE productserve (
  ITEMNO DOUBLE,
  ITEMNAME TEXT COLLATE NOCASE,
  prodpack TEXT COLLATE NOCASE,
  RATE DOUBLE,
  TAXPLAN DOUBLE,
  gstProdCategory DOUBLE
);

CREATE TABLE propertybill (
  sno DOUBLE,
  sdate DATETIME,
  blockno DOUBLE,
  invdate DATETIME,
  flatno DOUBLE,
  remarks TEXT COLLATE NOCASE
);

CREATE TABLE propertybilldetails (
  sno DOUBLE,
  PropertyNo DOUBLE,
  BillTo DOUBLE,
  BillToWhon DOUBLE,
  MobileNo TEXT COLLATE NOCASE,
  MonthDate DATETIME,
  Size DOUBLE,
  Gross DOUBLE,
  InvNo TEXT COLLATE NOCASE
);

CREATE TABLE propertybillproductdetails (
  sno DOUBLE,
  pno1 DOUBLE,
  QTYType DOUBLE,
  QTY DOUBLE,
  Rate DOUBLE,
  saletax TEXT COLLATE NOCASE
);

CREATE TABLE propertyblockmaster (
  sno TEXT COLLATE NOCASE,
  PropertyBlockName TEXT COLLATE NOCASE
);

CREATE TABLE propertyflattypemaster (
  sno TEXT COLLATE NOCASE,
  PropertyBlockName TEXT COLLATE NOCASE
);

CREATE TABLE propertymaster (
  sno TEXT COLLATE NOCASE,
  onwercode TEXT COLLATE NOCASE,
  propertyname TEXT COLLATE NOCASE,
  rentercode TEXT COLLATE NOCASE,
  BILLTO DOUBLE,
  propertysize TEXT COLLATE NOCASE,
  blockno DOUBLE,
  flattype DOUBLE
);

CREATE TABLE purchase (
  sno TEXT COLLATE NOCASE,
  invno TEXT COLLATE NOCASE,
  sdate DATETIME,
  pcode DOUBLE,
  Gross DOUBLE,
  invdate DATETIME,
  paid DOUBLE,
  remarks TEXT COLLATE NOCASE,
  invamt DOUBLE,
  total DOUBLE,
  cashdiscountamount DOUBLE,
  Frieght DOUBLE,
  Type TEXT COLLATE NOCASE,
  lrdate DATETIME,
  Roundedoff DOUBLE,
  challandate DATETIME,
  duedate DATETIME,
  orderdate DATETIME,
  proddis DATETIME,
  orderno TEXT COLLATE NOCASE,
  prodtax DOUBLE,
  noofcases DOUBLE,
  exciseamt DOUBLE,
  noitem DOUBLE,
  rdpermitno TEXT COLLATE NOCASE,
  transport TEXT COLLATE NOCASE,
  cashdiscountper DOUBLE,
  otheradj DOUBLE,
  cashdiscount DOUBLE,
  invoicetype DOUBLE,
  autoinc INTEGER PRIMARY KEY,
  challanno TEXT COLLATE NOCASE,
  lrno TEXT COLLATE NOCASE,
  cashdiscounton DOUBLE,
  ReverseChargeBasis DOUBLE,
  kotamt DOUBLE,
  TransModeNo TEXT COLLATE NOCASE,
  datafile TEXT COLLATE NOCASE,
  PPlan TEXT COLLATE NOCASE,
  bstno TEXT COLLATE NOCASE,
  camount DOUBLE,
  Intactcase DOUBLE,
  invnature TEXT COLLATE NOCASE,
  NonIntactcase DOUBLE,
  STATECODE TEXT COLLATE NOCASE,
  STATECODESUPPLY TEXT COLLATE NOCASE,
  appstyle DOUBLE,
  DefaultCompany BOOLEAN DEFAULT 0,
  message DOUBLE,
  ADDRESSOFDELIVERY TEXT COLLATE NOCASE,
  adjustment DOUBLE,
  bank TEXT COLLATE NOCASE,
  cgross DATETIME,
  cnoofitem DOUBLE,
  companyno TEXT COLLATE NOCASE,
  cproddiscount DATETIME,
  cprodtax DOUBLE,
  DELIVERYPARTYCODE TEXT COLLATE NOCASE,
  DELIVERYPARTYGSTIN TEXT COLLATE NOCASE,
  DELIVERYSTATE TEXT COLLATE NOCASE,
  dstring1 TEXT COLLATE NOCASE,
  dstring2 TEXT COLLATE NOCASE,
  invamtother DOUBLE,
  name TEXT COLLATE NOCASE,
  numberd DOUBLE,
  PartyDistanceInKM TEXT COLLATE NOCASE,
  PLACEOFSUPPLY TEXT COLLATE NOCASE,
  Pname TEXT COLLATE NOCASE,
  pp TEXT COLLATE NOCASE,
  privatemark TEXT COLLATE NOCASE,
  PurType TEXT COLLATE NOCASE,
  revcashdiscountamount DOUBLE,
  Revcashdiscounton DOUBLE,
  Revcashdiscountper DOUBLE,
  ReverseChargeBasisamount DOUBLE,
  RevExciseAmt DOUBLE,
  revfrieght DOUBLE,
  revotheradj TEXT COLLATE NOCASE,
  Revproddis DATETIME,
  Revprodtax DOUBLE,
  revroundedoff DOUBLE,
  RevTotalAmt DOUBLE,
  RmDate DATETIME,
  RmTime DATETIME,
  SOrderBy TEXT COLLATE NOCASE,
  VehicleNo DOUBLE
);
CREATE INDEX "purchase_purchase" ON purchase (invno);
CREATE INDEX "purchase_purchase1" ON purchase (sno);

CREATE TABLE purchasedetail (
  sno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  mrp DOUBLE,
  Netrate DOUBLE,
  qtyfree DOUBLE,
  qtybilled DOUBLE,
  purchaserate DOUBLE,
  taxper TEXT COLLATE NOCASE,
  discountamount DOUBLE,
  productpos DOUBLE,
  total DOUBLE,
  discountper DOUBLE,
  qtyrepl DOUBLE,
  salerate DOUBLE,
  tax DOUBLE,
  expdate DATETIME,
  scheme TEXT COLLATE NOCASE,
  actualrate DOUBLE,
  excise DOUBLE,
  GodownName TEXT COLLATE NOCASE,
  instrate DOUBLE,
  traderate DOUBLE,
  PackNo DOUBLE,
  PRateWExcise DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  ExciseCstAmt DOUBLE,
  CstSuffered TEXT COLLATE NOCASE,
  pno2 DOUBLE,
  leakage TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  quantityactual DOUBLE,
  SchDis TEXT COLLATE NOCASE,
  short TEXT COLLATE NOCASE,
  netamount DOUBLE,
  discount1 DOUBLE,
  discount2 DOUBLE,
  discount3 DOUBLE,
  discount4 DOUBLE,
  FExcise TEXT COLLATE NOCASE,
  orgmrp DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  Dis1Conv DOUBLE,
  Dis2Conv DOUBLE,
  Dis3Conv DOUBLE,
  Dis4Conv DOUBLE,
  discount1Amt DOUBLE,
  discount2Amt DOUBLE,
  discount3Amt DOUBLE,
  discount4Amt DOUBLE,
  mfgdate DATETIME,
  FalseScheme TEXT COLLATE NOCASE,
  mfgby TEXT COLLATE NOCASE,
  pcount DOUBLE,
  BatchToPrint2 TEXT COLLATE NOCASE,
  HSNCODE TEXT COLLATE NOCASE,
  kot TEXT COLLATE NOCASE,
  kotamount DOUBLE,
  kotmaster TEXT COLLATE NOCASE,
  LessPerExcise TEXT COLLATE NOCASE,
  newmrp DOUBLE,
  newsalerate DOUBLE,
  OtherCharge DOUBLE,
  ProdDetail TEXT COLLATE NOCASE,
  saleTax TEXT COLLATE NOCASE,
  toutTax DOUBLE,
  TYPEOFHSNCODE TEXT COLLATE NOCASE
);
CREATE INDEX "purchasedetail_purchasedetail1" ON purchasedetail (sno);

CREATE TABLE purchaselabourdetail (
  sno TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  qty DOUBLE,
  unloadingToPay DOUBLE,
  labourName TEXT COLLATE NOCASE,
  loadingType TEXT COLLATE NOCASE,
  prodPos DOUBLE,
  loadingdirectqty DOUBLE,
  loadingindirectqty DOUBLE,
  ratedirect DOUBLE,
  rateindirect DOUBLE,
  shortageQty DOUBLE,
  surplusQty DOUBLE,
  totalQty DOUBLE,
  unloadingRate DOUBLE,
  PCODE DOUBLE
);

CREATE TABLE purchaseplan (
  calactualpurrate DOUBLE,
  Instratetype DOUBLE,
  Instratetypecal DOUBLE,
  Saleratetype DOUBLE,
  Saleratetypecal DOUBLE,
  Traderatetype DOUBLE,
  Traderatetypecal DOUBLE,
  Instratetypeper DOUBLE,
  saleratetypeper DOUBLE,
  Traderatetypeper DOUBLE,
  disc4 DOUBLE,
  calInst DOUBLE,
  calsales DOUBLE,
  caltrade DOUBLE,
  Kot TEXT COLLATE NOCASE,
  disc3 DOUBLE,
  Mrpratetype DOUBLE,
  MrpRateTypeCal DOUBLE,
  calMrp DOUBLE,
  MrpRateTypePer DOUBLE,
  disc2 DOUBLE,
  Discplan DOUBLE,
  name TEXT COLLATE NOCASE,
  Stopondis BOOLEAN DEFAULT 0,
  Stoponexcise BOOLEAN DEFAULT 0,
  Stoponexpdate DATETIME,
  Stoponextrafields BOOLEAN DEFAULT 0,
  Stoponfalsescheme BOOLEAN DEFAULT 0,
  StoponFExcise BOOLEAN DEFAULT 0,
  StoponInstrate BOOLEAN DEFAULT 0,
  Stoponremarks BOOLEAN DEFAULT 0,
  StoponRpl BOOLEAN DEFAULT 0,
  StoponSdis BOOLEAN DEFAULT 0,
  StoponSrate BOOLEAN DEFAULT 0,
  Stopontaxplan BOOLEAN DEFAULT 0,
  Stopontrate BOOLEAN DEFAULT 0,
  disc1 DOUBLE,
  AmountPos DOUBLE,
  Batchpos DOUBLE,
  Cstsuffpos DOUBLE,
  Disper2pos DOUBLE,
  Disperpos DOUBLE,
  Excisepos DOUBLE,
  Expdatepos DOUBLE,
  Falseschemepos DOUBLE,
  Fexcisepos DOUBLE,
  Freepos DOUBLE,
  Instratepos DOUBLE,
  Kotmasterpos DOUBLE,
  kotpos DOUBLE,
  Mfgdatepos DOUBLE,
  MRPpos DOUBLE,
  Pratepos DOUBLE,
  Qtypos DOUBLE,
  Rplpos DOUBLE,
  SdisPos DOUBLE,
  SRatepos DOUBLE,
  Taxplanpos DOUBLE,
  TRatepos DOUBLE
);

CREATE TABLE purchaseplancompany (
  Pcode DOUBLE,
  Name TEXT COLLATE NOCASE,
  PlanName TEXT COLLATE NOCASE
);

CREATE TABLE purchaseplandetail (
  planname TEXT COLLATE NOCASE,
  CmpCode DOUBLE,
  GroupName TEXT COLLATE NOCASE,
  InstRateName TEXT COLLATE NOCASE,
  InstRatePer DOUBLE,
  SRateName TEXT COLLATE NOCASE,
  SRatePer DOUBLE,
  TrateName TEXT COLLATE NOCASE,
  TratePer DOUBLE,
  MrpRateName TEXT COLLATE NOCASE,
  MrpRatePer DOUBLE
);

CREATE TABLE purchasetype (
  Sno TEXT COLLATE NOCASE,
  PurchaseType TEXT COLLATE NOCASE
);

CREATE TABLE purreturndetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  creditno TEXT COLLATE NOCASE,
  STATUS TEXT COLLATE NOCASE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  Godownname TEXT COLLATE NOCASE,
  Expdate DATETIME,
  ProductPos DOUBLE,
  Mrp DOUBLE,
  rate1 DOUBLE,
  discount DOUBLE,
  pcount DOUBLE,
  discountper DOUBLE,
  taxamount DOUBLE,
  taxtype TEXT COLLATE NOCASE,
  recpos DOUBLE
);

CREATE TABLE purrevchargedetail (
  sno TEXT COLLATE NOCASE,
  invtype TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  taxplan DOUBLE,
  purchaserate DOUBLE,
  discountamount DOUBLE,
  mrp DOUBLE,
  quantity DOUBLE,
  discountper DOUBLE,
  freequantity DOUBLE,
  ProductPos DOUBLE,
  total DOUBLE,
  ProdPack TEXT COLLATE NOCASE,
  scheme TEXT COLLATE NOCASE,
  taxamt DOUBLE,
  UID DOUBLE,
  UIDNO DOUBLE
);

CREATE TABLE qcentry (
  Sno TEXT COLLATE NOCASE,
  QCType DOUBLE,
  Pcode DOUBLE,
  Sdate DATETIME
);

CREATE TABLE qcentrydetail (
  IndValue DOUBLE,
  Type TEXT COLLATE NOCASE,
  Indheading TEXT COLLATE NOCASE,
  Indno TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE qcentrygriddetail (
  IndcellValue DOUBLE,
  IndCol TEXT COLLATE NOCASE,
  Indno TEXT COLLATE NOCASE,
  Indrow TEXT COLLATE NOCASE,
  Indcolhead TEXT COLLATE NOCASE,
  Indheading TEXT COLLATE NOCASE,
  Indrowhead TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE qcmaster (
  Sno TEXT COLLATE NOCASE,
  Prefix TEXT COLLATE NOCASE,
  Startno TEXT COLLATE NOCASE,
  Reportfilename TEXT COLLATE NOCASE,
  Formname TEXT COLLATE NOCASE
);

CREATE TABLE Quotation (
  invno TEXT COLLATE NOCASE,
  pcode DOUBLE,
  invdate DATETIME,
  gross DOUBLE,
  invoicetype DOUBLE,
  convertedinvno TEXT COLLATE NOCASE,
  Orderno TEXT COLLATE NOCASE,
  convertedtype TEXT COLLATE NOCASE,
  frieght DOUBLE,
  lrdate DATETIME,
  prodwisediscount DOUBLE,
  prodwisetax DOUBLE,
  salespersonno DOUBLE,
  transport TEXT COLLATE NOCASE,
  DELIVERYSTATE TEXT COLLATE NOCASE,
  nofcases DOUBLE,
  noitem DOUBLE,
  STATECODESUPPLY TEXT COLLATE NOCASE,
  lrno TEXT COLLATE NOCASE,
  PartyJrlNo TEXT COLLATE NOCASE,
  rdpermit TEXT COLLATE NOCASE,
  cashdiscountper DOUBLE,
  remarks TEXT COLLATE NOCASE,
  bank TEXT COLLATE NOCASE,
  invtype DOUBLE,
  SUPDELIVERYISSAME DOUBLE,
  total DOUBLE,
  ADDRESSOFDELIVERY TEXT COLLATE NOCASE,
  ADDRESSOFSUPPLY TEXT COLLATE NOCASE,
  cashdiscount DOUBLE,
  challandate DATETIME,
  orderdate DATETIME,
  PLACEOFDELIVERY TEXT COLLATE NOCASE,
  PLACEOFSUPPLY TEXT COLLATE NOCASE,
  rmdate DATETIME,
  rmtime DATETIME,
  address1 TEXT COLLATE NOCASE,
  privatemark TEXT COLLATE NOCASE,
  roundedoff DOUBLE,
  duedate DATETIME,
  Intactcase DOUBLE,
  nonintactcase DOUBLE,
  SeriesName TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  dstring1 TEXT COLLATE NOCASE,
  dstring2 TEXT COLLATE NOCASE,
  otheradj DOUBLE,
  sorderby TEXT COLLATE NOCASE,
  cnoofitem DOUBLE,
  amount DOUBLE,
  billingon TEXT COLLATE NOCASE,
  cashdiscounton DOUBLE,
  challanno TEXT COLLATE NOCASE,
  INVMODE TEXT COLLATE NOCASE,
  invnature TEXT COLLATE NOCASE,
  mastertax DOUBLE,
  sPlan TEXT COLLATE NOCASE,
  camount DOUBLE,
  cgross DATETIME,
  cproddiscount DATETIME,
  cprodtax DOUBLE,
  masterdis TEXT COLLATE NOCASE,
  statecode TEXT COLLATE NOCASE,
  CSNO DOUBLE,
  GSTINTYPE DOUBLE,
  bstno TEXT COLLATE NOCASE,
  paid DOUBLE,
  remarks2 TEXT COLLATE NOCASE
);

CREATE TABLE QuotationDetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  invno TEXT COLLATE NOCASE,
  rate DOUBLE,
  freequantity DOUBLE,
  quantity DOUBLE,
  godownname TEXT COLLATE NOCASE,
  taxper TEXT COLLATE NOCASE,
  mrp DOUBLE,
  discount DOUBLE,
  discountper DOUBLE,
  ProductPos DOUBLE,
  amount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  discount1 DOUBLE,
  discount1Amt DOUBLE,
  discount2 DOUBLE,
  discount2Amt DOUBLE,
  discount3 DOUBLE,
  discount3Amt DOUBLE,
  discount4 DOUBLE,
  discount4Amt DOUBLE,
  packing TEXT COLLATE NOCASE,
  repqty DOUBLE,
  scheme TEXT COLLATE NOCASE,
  discountrs DOUBLE,
  NetAmount DOUBLE,
  NetRate DOUBLE,
  Dis1Conv DOUBLE,
  Dis2Conv DOUBLE,
  Dis3Conv DOUBLE,
  Dis4Conv DOUBLE,
  tax DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  disqty DOUBLE,
  orgrate DOUBLE,
  expdate DATETIME,
  HSNCODE TEXT COLLATE NOCASE,
  pno2 DOUBLE,
  PRODUCTNAME TEXT COLLATE NOCASE,
  packno DOUBLE,
  ReleaseQty DOUBLE,
  orgmrp DOUBLE,
  ProdDetail TEXT COLLATE NOCASE,
  ProductDetailDescription TEXT COLLATE NOCASE,
  TYPEOFHSNCODE TEXT COLLATE NOCASE,
  flatrate DOUBLE,
  plantaxdis DOUBLE,
  PackReleaseQty DOUBLE,
  cashdis DOUBLE,
  recpos DOUBLE
);

CREATE TABLE Quotreturndetail (
  status TEXT COLLATE NOCASE,
  creditno TEXT COLLATE NOCASE,
  batchno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  amount DOUBLE,
  discount DOUBLE,
  discountper DOUBLE,
  mrp DOUBLE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  rate2 DOUBLE,
  taxamount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  expdate DATETIME,
  godownname TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  rate1 DOUBLE,
  scheme TEXT COLLATE NOCASE,
  taxtype TEXT COLLATE NOCASE
);

CREATE TABLE readytodispatchdetail (
  pno TEXT COLLATE NOCASE
);

CREATE TABLE [release] (
  invno DOUBLE,
  invdate DATETIME,
  postinginaccount BOOLEAN DEFAULT 0,
  postinginreport BOOLEAN DEFAULT 0,
  calculationon TEXT COLLATE NOCASE,
  gross DOUBLE,
  noitem DOUBLE,
  remarks TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  total DOUBLE
);
CREATE INDEX "release_sale1" ON [release] (invno);

CREATE TABLE releasedetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  invno DOUBLE,
  quantity DOUBLE,
  freequantity DOUBLE,
  expdate DATETIME,
  godownname TEXT COLLATE NOCASE,
  rate DOUBLE,
  Mrp DOUBLE,
  pno2 DOUBLE,
  ProductPos DOUBLE,
  amount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE
);

CREATE TABLE replacein (
  creditno TEXT COLLATE NOCASE,
  pcode TEXT COLLATE NOCASE,
  paid DOUBLE,
  Creditdate DATETIME,
  amount DOUBLE,
  noofitem DOUBLE,
  lessdiscount DOUBLE,
  prodtax DOUBLE,
  Gross DOUBLE,
  Nofcases DOUBLE,
  Lrno TEXT COLLATE NOCASE,
  Lrdate DATETIME,
  Transport TEXT COLLATE NOCASE,
  Privatemark TEXT COLLATE NOCASE,
  INVMODE TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  calculationon TEXT COLLATE NOCASE,
  Refno TEXT COLLATE NOCASE,
  roundedoff DOUBLE,
  numberd DOUBLE,
  mrptomrp DOUBLE,
  Claimdate DATETIME,
  CompSupplierWise DOUBLE,
  Rploutno DOUBLE,
  Frieght DOUBLE,
  lessdiscounton DOUBLE,
  lessdiscountper DOUBLE,
  totaltax DOUBLE
);
CREATE INDEX "replacein_credit1" ON replacein (creditno);

CREATE TABLE replaceindetail (
  creditno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  amount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  taxamount DOUBLE,
  taxtype TEXT COLLATE NOCASE,
  godownname TEXT COLLATE NOCASE,
  Status TEXT COLLATE NOCASE,
  rate2 DOUBLE,
  rate1 DOUBLE,
  scheme TEXT COLLATE NOCASE,
  expdate DATETIME,
  batchno TEXT COLLATE NOCASE,
  discount DOUBLE,
  discountper DOUBLE,
  mrp DOUBLE,
  packing TEXT COLLATE NOCASE,
  ProdDetail TEXT COLLATE NOCASE,
  ProductPos DOUBLE,
  CompSupplierWise BOOLEAN DEFAULT 0,
  AutoInc INTEGER PRIMARY KEY,
  Netrate DOUBLE
);

CREATE TABLE replaceout (
  invno TEXT COLLATE NOCASE,
  invdate DATETIME,
  pcode DOUBLE,
  transport TEXT COLLATE NOCASE,
  gross DOUBLE,
  Lrno TEXT COLLATE NOCASE,
  Challandate DATETIME,
  Lrdate DATETIME,
  remarks TEXT COLLATE NOCASE,
  Challanno TEXT COLLATE NOCASE,
  invoicetype DOUBLE,
  nofcases DOUBLE,
  frieght DOUBLE,
  INVMODE TEXT COLLATE NOCASE,
  postinginaccount BOOLEAN DEFAULT 0,
  Rplinno DOUBLE,
  roundedoff DOUBLE,
  cashdiscount DOUBLE,
  cashdiscountper DOUBLE,
  noitem DOUBLE,
  prodwisediscount DOUBLE,
  prodwisetax DOUBLE,
  duedate DATETIME,
  orderdate DATETIME,
  paid DOUBLE,
  remarks2 TEXT COLLATE NOCASE,
  CompSupplierWise BOOLEAN DEFAULT 0,
  TotalFixQty DOUBLE,
  TotalFixRate DOUBLE,
  bank TEXT COLLATE NOCASE,
  calculationon TEXT COLLATE NOCASE,
  rdpermit TEXT COLLATE NOCASE,
  amount DOUBLE,
  Cashdiscounton DOUBLE,
  address1 TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  Creditdate DATETIME,
  orderno TEXT COLLATE NOCASE,
  total DOUBLE,
  adjustment DOUBLE,
  postinginreport BOOLEAN DEFAULT 0,
  Claimdate DATETIME,
  Pvtmark TEXT COLLATE NOCASE,
  refno TEXT COLLATE NOCASE
);
CREATE INDEX "replaceout_sale1" ON replaceout (invno);

CREATE TABLE replaceoutdetail (
  invno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  freequantity DOUBLE,
  quantity DOUBLE,
  expdate DATETIME,
  rate DOUBLE,
  godownname TEXT COLLATE NOCASE,
  mrp DOUBLE,
  discount DOUBLE,
  orgrate DOUBLE,
  taxper TEXT COLLATE NOCASE,
  discountper DOUBLE,
  ProductPos DOUBLE,
  amount DOUBLE,
  scheme TEXT COLLATE NOCASE,
  tax DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  batchtoprint TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  pno2 DOUBLE,
  FixQty DOUBLE,
  FixRate DOUBLE,
  repqty DOUBLE,
  ProdDetail TEXT COLLATE NOCASE
);
CREATE INDEX "replaceoutdetail_saledetail1" ON replaceoutdetail (invno);

CREATE TABLE report (
  reportname TEXT COLLATE NOCASE,
  DefColPos DOUBLE,
  DefColWidth TEXT COLLATE NOCASE,
  Defaultapply TEXT COLLATE NOCASE,
  xreportname TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE
);

CREATE TABLE reportf6_menu (
  Report DOUBLE
);

CREATE TABLE reportf7_menu (
  MasterCreation DOUBLE
);

CREATE TABLE reportname (
  report_name TEXT COLLATE NOCASE,
  RemarksStyle TEXT COLLATE NOCASE
);

CREATE TABLE rscollectiondetail (
  invno TEXT COLLATE NOCASE,
  Invtype TEXT COLLATE NOCASE,
  mno TEXT COLLATE NOCASE,
  CAmount DOUBLE,
  amtreceived DOUBLE,
  transdetail TEXT COLLATE NOCASE,
  amtrefund DOUBLE,
  defacc TEXT COLLATE NOCASE,
  Detail TEXT COLLATE NOCASE,
  DetailRefund TEXT COLLATE NOCASE,
  mopdate DATETIME
);

CREATE TABLE rsm (
  rsmno DOUBLE,
  rsmname TEXT COLLATE NOCASE,
  dsmno DOUBLE,
  dateofjoin DATETIME,
  pcode DOUBLE,
  accountstatus TEXT COLLATE NOCASE
);

CREATE TABLE sale (
  invno TEXT COLLATE NOCASE,
  invdate DATETIME,
  pcode DOUBLE,
  gross DOUBLE,
  roundedoff DOUBLE,
  invoicetype DOUBLE,
  paid DOUBLE,
  noitem DOUBLE,
  total DOUBLE,
  prodwisetax DOUBLE,
  invtime DATETIME,
  billingon TEXT COLLATE NOCASE,
  PHONE1 TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE,
  csno DOUBLE,
  remarks TEXT COLLATE NOCASE,
  prodwisediscount DOUBLE,
  cashdiscount DOUBLE,
  salespersonno DOUBLE,
  frieght DOUBLE,
  numberd DOUBLE,
  duedate DATETIME,
  address1 TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  transport TEXT COLLATE NOCASE,
  lrdate DATETIME,
  cashdiscountper DOUBLE,
  lrno TEXT COLLATE NOCASE,
  autoinc INTEGER PRIMARY KEY,
  cashdiscounton DOUBLE,
  nofcases DOUBLE,
  bank TEXT COLLATE NOCASE,
  challanno TEXT COLLATE NOCASE,
  Doctorno DOUBLE,
  HName TEXT COLLATE NOCASE,
  PrintCopy DOUBLE,
  refbyname TEXT COLLATE NOCASE,
  Ward TEXT COLLATE NOCASE,
  amount DOUBLE,
  challandate DATETIME,
  privatemark TEXT COLLATE NOCASE,
  bookno DOUBLE,
  invtype TEXT COLLATE NOCASE,
  lrdispatch BOOLEAN DEFAULT 0,
  rdpermit TEXT COLLATE NOCASE,
  consgno TEXT COLLATE NOCASE,
  couriername TEXT COLLATE NOCASE,
  camount DOUBLE,
  statecode TEXT COLLATE NOCASE,
  cgross DATETIME,
  consgdate DATETIME,
  cproddiscount DATETIME,
  cprodtax DOUBLE,
  IRN TEXT COLLATE NOCASE,
  Cancel TEXT COLLATE NOCASE,
  Cnoofitem DOUBLE,
  PACKNO DOUBLE,
  otheradj DOUBLE,
  Croundedoff DOUBLE,
  orderno TEXT COLLATE NOCASE,
  quotinvno TEXT COLLATE NOCASE,
  cMrpRpl DOUBLE,
  AckDt TEXT COLLATE NOCASE,
  AckNo TEXT COLLATE NOCASE,
  ADDRESSOFDELIVERY TEXT COLLATE NOCASE,
  ADDRESSOFSUPPLY TEXT COLLATE NOCASE,
  adjustment DOUBLE,
  bstno TEXT COLLATE NOCASE,
  cotheradj TEXT COLLATE NOCASE,
  DELIVERYSTATE TEXT COLLATE NOCASE,
  excisevalue DOUBLE,
  gstintype DOUBLE,
  Intactcase DOUBLE,
  invnature TEXT COLLATE NOCASE,
  masterdis TEXT COLLATE NOCASE,
  mastertax DOUBLE,
  maxinv TEXT COLLATE NOCASE,
  nonintactcase DOUBLE,
  orderdate DATETIME,
  PLACEOFDELIVERY TEXT COLLATE NOCASE,
  PLACEOFSUPPLY TEXT COLLATE NOCASE,
  quotationno TEXT COLLATE NOCASE,
  sorderby TEXT COLLATE NOCASE,
  STATECODESUPPLY TEXT COLLATE NOCASE,
  PartyDistanceInKM TEXT COLLATE NOCASE,
  qrcode TEXT COLLATE NOCASE,
  TransModeNo TEXT COLLATE NOCASE,
  type TEXT COLLATE NOCASE,
  vehicleno DOUBLE,
  mobileno TEXT COLLATE NOCASE
);
CREATE INDEX "sale_sale1" ON sale (invno);

CREATE TABLE saledetail (
  invno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  freequantity DOUBLE,
  mrp DOUBLE,
  rate DOUBLE,
  orgrate DOUBLE,
  discountper DOUBLE,
  discount DOUBLE,
  amount DOUBLE,
  tax DOUBLE,
  NetRate DOUBLE,
  NetAmount DOUBLE,
  taxper TEXT COLLATE NOCASE,
  expdate DATETIME,
  godownname TEXT COLLATE NOCASE,
  cashdis DOUBLE,
  ProductPos DOUBLE,
  recpos DOUBLE,
  repqty DOUBLE,
  discountrs DOUBLE,
  scheme TEXT COLLATE NOCASE,
  DisForNet DOUBLE,
  packno DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  discount1 DOUBLE,
  discount2 DOUBLE,
  discount3 DOUBLE,
  discount4 DOUBLE,
  pno2 DOUBLE,
  discount3Amt DOUBLE,
  discount4Amt DOUBLE,
  discount1Amt DOUBLE,
  discount2Amt DOUBLE,
  disqty DOUBLE,
  orgmrp DOUBLE,
  HSNCODE TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  PRODUCTNAME TEXT COLLATE NOCASE,
  Dis1Conv DOUBLE,
  Dis2Conv DOUBLE,
  Dis3Conv DOUBLE,
  Dis4Conv DOUBLE,
  batchtoprint2 TEXT COLLATE NOCASE,
  orderqty DOUBLE,
  TYPEOFHSNCODE TEXT COLLATE NOCASE,
  excise DOUBLE,
  flatrate DOUBLE,
  orderno TEXT COLLATE NOCASE,
  pcount DOUBLE,
  RsCalAmt DOUBLE,
  RsCalAmtDis DOUBLE,
  SalesPersonNo DOUBLE,
  lessby DOUBLE,
  DisRate DOUBLE,
  plantaxdis DOUBLE,
  ProdDetail TEXT COLLATE NOCASE,
  schemeparentprodpos DOUBLE,
  doinclusivediscount DOUBLE,
  packingrate DOUBLE,
  poldari DOUBLE,
  quotinvno TEXT COLLATE NOCASE
);
CREATE INDEX "saledetail_saledetail1" ON saledetail (invno);

CREATE TABLE saleEinvoice (
  invno TEXT COLLATE NOCASE,
  IRN TEXT COLLATE NOCASE,
  AckNo TEXT COLLATE NOCASE,
  AckDt TEXT COLLATE NOCASE,
  QrCode INT
);

CREATE TABLE saleotherinfo (
  Invno TEXT COLLATE NOCASE,
  invtype TEXT COLLATE NOCASE,
  otherinfo TEXT COLLATE NOCASE
);

CREATE TABLE saleplan (
  name TEXT COLLATE NOCASE,
  taxplan DOUBLE,
  Saleratetype DOUBLE,
  Saleratetypecal DOUBLE,
  saleratetypeper DOUBLE,
  disc1 DOUBLE,
  disc2 DOUBLE,
  disc3 DOUBLE,
  disc4 DOUBLE
);

CREATE TABLE salesreturndetail (
  creditno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  amount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  NetRate DOUBLE,
  NetAmount DOUBLE,
  taxamount DOUBLE,
  taxtype TEXT COLLATE NOCASE,
  godownname TEXT COLLATE NOCASE,
  status TEXT COLLATE NOCASE,
  rate2 DOUBLE,
  expdate DATETIME,
  rate1 DOUBLE,
  scheme TEXT COLLATE NOCASE,
  batchno TEXT COLLATE NOCASE,
  discount DOUBLE,
  discountper DOUBLE,
  mrp DOUBLE,
  salesmanno TEXT COLLATE NOCASE,
  ProductPos DOUBLE,
  pno1 DOUBLE,
  pcount DOUBLE,
  refund DOUBLE,
  recpos DOUBLE
);
CREATE INDEX "salesreturndetail_creditdetail1" ON salesreturndetail (creditno);

CREATE TABLE saletype (
  saletype TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE sample (
  invno TEXT COLLATE NOCASE,
  invdate DATETIME,
  pcode DOUBLE,
  headqtr TEXT COLLATE NOCASE,
  invoicetype DOUBLE,
  lrno TEXT COLLATE NOCASE,
  gross DOUBLE,
  postinginaccount BOOLEAN DEFAULT 0,
  address1 TEXT COLLATE NOCASE,
  address2 TEXT COLLATE NOCASE,
  bank TEXT COLLATE NOCASE,
  billingon TEXT COLLATE NOCASE,
  challandate DATETIME,
  challanno TEXT COLLATE NOCASE,
  duedate DATETIME,
  frieght DOUBLE,
  lrdate DATETIME,
  nofcases DOUBLE,
  noitem DOUBLE,
  orderdate DATETIME,
  orderno TEXT COLLATE NOCASE,
  paid DOUBLE,
  privatemark TEXT COLLATE NOCASE,
  promocycle TEXT COLLATE NOCASE,
  rdpermit TEXT COLLATE NOCASE,
  remarks TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  remarks2Memo TEXT COLLATE NOCASE,
  remarksMemo TEXT COLLATE NOCASE,
  total DOUBLE,
  transport TEXT COLLATE NOCASE,
  adjustment DOUBLE,
  cashdiscount DOUBLE,
  cashdiscountper DOUBLE,
  prodwisediscount DOUBLE,
  prodwisetax DOUBLE,
  postinginreport BOOLEAN DEFAULT 0
);
CREATE INDEX "sample_sale1" ON sample (invno);

CREATE TABLE sampledetail (
  invno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  freequantity DOUBLE,
  godownname TEXT COLLATE NOCASE,
  taxper TEXT COLLATE NOCASE,
  rate DOUBLE,
  mrp DOUBLE,
  Expdate DATETIME,
  repqty DOUBLE,
  discountper DOUBLE,
  discount DOUBLE,
  RecPos DOUBLE,
  amount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  orgrate DOUBLE,
  scheme TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  ProdDetail TEXT COLLATE NOCASE,
  tax DOUBLE,
  orgmrp DOUBLE,
  pno2 DOUBLE,
  ProductPos DOUBLE
);
CREATE INDEX "sampledetail_saledetail1" ON sampledetail (invno);

CREATE TABLE scheme (
  Scheme1 TEXT COLLATE NOCASE,
  pnoon DOUBLE,
  scheme2 TEXT COLLATE NOCASE,
  [to] DATETIME,
  pnofrom DOUBLE,
  pnofrom1 DOUBLE,
  scheme3 TEXT COLLATE NOCASE,
  Pcode DOUBLE,
  orderby DOUBLE,
  [from] DATETIME
);

CREATE TABLE sdatadetail (
  Sno TEXT COLLATE NOCASE,
  Stype TEXT COLLATE NOCASE
);

CREATE TABLE servicestatus (
  DbStatus DOUBLE
);

CREATE TABLE sezlist (
  recpos DOUBLE,
  sezname TEXT COLLATE NOCASE
);

CREATE TABLE shortage (
  invno TEXT COLLATE NOCASE,
  Invdate DATETIME,
  calculationon TEXT COLLATE NOCASE,
  gross DOUBLE,
  noitem DOUBLE,
  total DOUBLE,
  remarks TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE,
  INVMODE TEXT COLLATE NOCASE,
  postinginaccount DOUBLE,
  postinginreport DOUBLE
);
CREATE INDEX "shortage_sale1" ON shortage (invno);

CREATE TABLE shortagedetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  freequantity DOUBLE,
  quantity DOUBLE,
  invno TEXT COLLATE NOCASE,
  Godownname TEXT COLLATE NOCASE,
  Expdate DATETIME,
  Mrp DOUBLE,
  rate DOUBLE,
  amount DOUBLE,
  productPos DOUBLE,
  packing TEXT COLLATE NOCASE,
  batchtoprint TEXT COLLATE NOCASE,
  pno2 DOUBLE
);
CREATE INDEX "shortagedetail_saledetail1" ON shortagedetail (invno);

CREATE TABLE sizedata (
  rno TEXT COLLATE NOCASE,
  recordof TEXT COLLATE NOCASE,
  batchno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  Autono TEXT COLLATE NOCASE,
  RecPos DOUBLE,
  s1 TEXT COLLATE NOCASE,
  s10 TEXT COLLATE NOCASE,
  s11 TEXT COLLATE NOCASE,
  s12 TEXT COLLATE NOCASE,
  s13 TEXT COLLATE NOCASE,
  s14 TEXT COLLATE NOCASE,
  s15 TEXT COLLATE NOCASE,
  s2 TEXT COLLATE NOCASE,
  s3 TEXT COLLATE NOCASE,
  s4 TEXT COLLATE NOCASE,
  s5 TEXT COLLATE NOCASE,
  s6 TEXT COLLATE NOCASE,
  s7 TEXT COLLATE NOCASE,
  s8 TEXT COLLATE NOCASE,
  s9 TEXT COLLATE NOCASE
);

CREATE TABLE sizemaster (
  size TEXT COLLATE NOCASE
);

CREATE TABLE smsmessagetextsetting (
  type TEXT COLLATE NOCASE,
  transactions TEXT COLLATE NOCASE,
  p_type DOUBLE
);

CREATE TABLE smsshortcode (
  description TEXT COLLATE NOCASE,
  type DOUBLE,
  InvoiceType DOUBLE,
  shortcode TEXT COLLATE NOCASE
);

CREATE TABLE specialreminder (
  OperatorNo TEXT COLLATE NOCASE,
  OperatorRightView TEXT COLLATE NOCASE
);

CREATE TABLE specialreminderdetail (
  OperatorNo TEXT COLLATE NOCASE,
  RDate DATETIME,
  Sno TEXT COLLATE NOCASE,
  Address TEXT COLLATE NOCASE,
  ContactNo TEXT COLLATE NOCASE,
  Message DOUBLE,
  Name TEXT COLLATE NOCASE
);

CREATE TABLE ssaversetting (
  isActive BOOLEAN DEFAULT 0,
  StateWise BOOLEAN DEFAULT 0,
  DateWise BOOLEAN DEFAULT 0,
  ReligionWise BOOLEAN DEFAULT 0,
  FromDate DATETIME,
  ToDate DATETIME,
  isPriority BOOLEAN DEFAULT 0,
  allPriority DOUBLE,
  Religion TEXT COLLATE NOCASE,
  State TEXT COLLATE NOCASE,
  WaitTime DOUBLE
);

CREATE TABLE state (
  stateno TEXT COLLATE NOCASE,
  statename TEXT COLLATE NOCASE,
  creationdate DATETIME,
  user DOUBLE
);

CREATE TABLE stock (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  expdate DATETIME,
  quantity DOUBLE,
  traderate DOUBLE,
  instrate DOUBLE,
  mrp DOUBLE,
  salerate DOUBLE,
  purchaserate DOUBLE,
  scheme TEXT COLLATE NOCASE,
  discount DOUBLE,
  excise DOUBLE,
  netrate DOUBLE,
  entdate DATETIME,
  SALETAX TEXT COLLATE NOCASE,
  TOUTTAX DOUBLE,
  purchasetax TEXT COLLATE NOCASE,
  TinTax DOUBLE,
  batchdisplayname TEXT COLLATE NOCASE,
  bSIZE TEXT COLLATE NOCASE,
  bColor TEXT COLLATE NOCASE,
  pWeight DOUBLE,
  bLength TEXT COLLATE NOCASE,
  bDesc1 TEXT COLLATE NOCASE,
  bDesc2 TEXT COLLATE NOCASE,
  bDesc3 TEXT COLLATE NOCASE,
  bDesc4 TEXT COLLATE NOCASE,
  bDesc5 TEXT COLLATE NOCASE,
  bImage TEXT COLLATE NOCASE,
  pno2 DOUBLE,
  mfgdate DATETIME,
  ProductPos DOUBLE,
  PRateWExcise DOUBLE,
  freequantity DOUBLE,
  InvNo TEXT COLLATE NOCASE,
  msrrate DOUBLE,
  quantityfree DOUBLE,
  qtybilled DOUBLE,
  creditno TEXT COLLATE NOCASE,
  fquantity DOUBLE,
  ActualRate DOUBLE,
  Quantitystrip DOUBLE,
  Quantitytab DOUBLE,
  repqty DOUBLE,
  qtyrepl DOUBLE,
  qtyfree DOUBLE,
  sno TEXT COLLATE NOCASE,
  stkDt DATETIME,
  FalseScheme TEXT COLLATE NOCASE,
  oldmrp DOUBLE
);
CREATE INDEX "stock_stock1" ON stock (pno1, batchno);

CREATE TABLE stockgodown (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  entdate DATETIME,
  quantity DOUBLE DEFAULT 0,
  mrp DOUBLE,
  godownname TEXT COLLATE NOCASE
);

CREATE TABLE StockTransfer (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  Sdate DATETIME,
  transferno DOUBLE,
  FromGno TEXT COLLATE NOCASE,
  ToGno TEXT COLLATE NOCASE,
  SalesManJrlNo TEXT COLLATE NOCASE,
  quantity DOUBLE,
  ProductPos DOUBLE,
  Charge TEXT COLLATE NOCASE,
  DriverName TEXT COLLATE NOCASE,
  driverNo TEXT COLLATE NOCASE,
  FareChargePerQty DOUBLE,
  lbcharge TEXT COLLATE NOCASE,
  lbdrpcode TEXT COLLATE NOCASE,
  lbJrlNo TEXT COLLATE NOCASE,
  lrno TEXT COLLATE NOCASE,
  Remarks TEXT COLLATE NOCASE,
  TotalFarechargeperqtyamt DOUBLE,
  lbtamt DOUBLE
);

CREATE TABLE surplus (
  invno TEXT COLLATE NOCASE,
  invdate DATETIME,
  calculationon TEXT COLLATE NOCASE,
  noitem DOUBLE,
  gross DOUBLE,
  postinginaccount DOUBLE,
  postinginreport DOUBLE,
  remarks TEXT COLLATE NOCASE,
  INVMODE TEXT COLLATE NOCASE,
  total DOUBLE,
  remarks2 TEXT COLLATE NOCASE
);
CREATE INDEX "surplus_sale1" ON surplus (invno);

CREATE TABLE surplusdetail (
  invno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  freequantity DOUBLE,
  godownname TEXT COLLATE NOCASE,
  Expdate DATETIME,
  rate DOUBLE,
  mrp DOUBLE,
  amount DOUBLE,
  productPos DOUBLE,
  packing TEXT COLLATE NOCASE,
  batchtoprint TEXT COLLATE NOCASE,
  pno2 DOUBLE
);
CREATE INDEX "surplusdetail_saledetail1" ON surplusdetail (invno);

CREATE TABLE tallygroupaccount (
  groupaccno DOUBLE,
  TallyGroupName TEXT COLLATE NOCASE
);

CREATE TABLE target (
  targetno TEXT COLLATE NOCASE,
  msrno DOUBLE,
  targetmonth DATETIME
);

CREATE TABLE targetdetail (
  groupname TEXT COLLATE NOCASE,
  pno TEXT COLLATE NOCASE,
  amount DOUBLE,
  targetno TEXT COLLATE NOCASE
);

CREATE TABLE taxplan (
  taxname TEXT COLLATE NOCASE,
  orderby DOUBLE,
  applicablefor DOUBLE,
  percent DOUBLE,
  account DOUBLE,
  TaxOnRate TEXT COLLATE NOCASE,
  taxsur DOUBLE,
  LessPerOnAmt DOUBLE,
  CalculateOn TEXT COLLATE NOCASE,
  afterbefore DOUBLE,
  reimbursable DOUBLE,
  TaxOnFree BOOLEAN DEFAULT 0,
  taxplanaccount DOUBLE,
  printname TEXT COLLATE NOCASE,
  ExciseOnMrp DOUBLE,
  InclusiveInSaleRate BOOLEAN DEFAULT 0,
  InclusiveInMrp BOOLEAN DEFAULT 0,
  doinclusiveafterdiscount DOUBLE,
  Schemewisetaxplan DOUBLE,
  MrpExcisePer DOUBLE,
  TAXINQTY DOUBLE,
  interstatetax DOUBLE,
  invno TEXT COLLATE NOCASE,
  sno TEXT COLLATE NOCASE
);
CREATE INDEX "taxplan_taxplan1" ON taxplan (taxname);

CREATE TABLE taxplanstructure (
  StructureName TEXT COLLATE NOCASE,
  AccountNo DOUBLE,
  GSTTYPE DOUBLE
);

CREATE TABLE taxsaledetail (
  asss TEXT COLLATE NOCASE
);

CREATE TABLE [temp] (
  dstring TEXT COLLATE NOCASE,
  dstring1 TEXT COLLATE NOCASE,
  DDOUBLE DOUBLE,
  dlong DOUBLE,
  dinteger DOUBLE,
  DDOUBLE1 TEXT COLLATE NOCASE
);

CREATE TABLE temp1 (
  dstring TEXT COLLATE NOCASE,
  dstring1 TEXT COLLATE NOCASE,
  ddouble DOUBLE,
  dinteger DOUBLE,
  dinteger1 DOUBLE,
  dlong DOUBLE,
  dlong1 TEXT COLLATE NOCASE,
  dstring2 TEXT COLLATE NOCASE,
  dstring3 TEXT COLLATE NOCASE,
  dstring4 TEXT COLLATE NOCASE,
  dstring5 TEXT COLLATE NOCASE,
  dstring10 DOUBLE,
  dstring11 DOUBLE,
  dstring6 TEXT COLLATE NOCASE,
  dstring7 TEXT COLLATE NOCASE,
  dstring8 TEXT COLLATE NOCASE,
  dstring9 TEXT COLLATE NOCASE,
  dstring12 TEXT COLLATE NOCASE,
  dstring13 TEXT COLLATE NOCASE,
  pdouble10 TEXT COLLATE NOCASE,
  pdouble11 TEXT COLLATE NOCASE,
  pdouble12 TEXT COLLATE NOCASE,
  pdouble13 TEXT COLLATE NOCASE,
  pdouble14 TEXT COLLATE NOCASE,
  pdouble3 TEXT COLLATE NOCASE,
  pdouble4 TEXT COLLATE NOCASE,
  pdouble5 TEXT COLLATE NOCASE,
  pdouble6 TEXT COLLATE NOCASE,
  pdouble9 TEXT COLLATE NOCASE,
  ddouble1 TEXT COLLATE NOCASE
);

CREATE TABLE temp3 (
  InvNo TEXT COLLATE NOCASE,
  accname TEXT COLLATE NOCASE,
  acconamt DOUBLE,
  acctax DOUBLE,
  totalontaxamt DOUBLE,
  totaltaxamt DOUBLE,
  pcode DOUBLE,
  curbal TEXT COLLATE NOCASE,
  AdjBillno TEXT COLLATE NOCASE,
  AdjBillDate DATETIME,
  adjbillgross DOUBLE,
  adjamt DOUBLE,
  adjbalance DOUBLE,
  extraadjaccount TEXT COLLATE NOCASE,
  ExtraAdjOnAmount DOUBLE,
  extraadjonamountper DOUBLE,
  extraadjamount DOUBLE,
  extraadjremarks TEXT COLLATE NOCASE,
  amtinwords DOUBLE,
  double2 DOUBLE,
  double1 DOUBLE,
  double3 DOUBLE,
  string1 TEXT COLLATE NOCASE,
  string2 TEXT COLLATE NOCASE,
  double4 DOUBLE,
  rate DOUBLE,
  double5 DOUBLE,
  qty DOUBLE,
  amount DOUBLE,
  AdjBillsDate DATETIME,
  string5 TEXT COLLATE NOCASE,
  string8 TEXT COLLATE NOCASE,
  string3 TEXT COLLATE NOCASE,
  string4 TEXT COLLATE NOCASE,
  string6 TEXT COLLATE NOCASE,
  string7 TEXT COLLATE NOCASE,
  string9 TEXT COLLATE NOCASE
);

CREATE TABLE temp333 (
  dstring TEXT COLLATE NOCASE,
  ddate1 TEXT COLLATE NOCASE,
  ddate2 TEXT COLLATE NOCASE,
  mfg TEXT COLLATE NOCASE,
  NetRate DOUBLE,
  packing TEXT COLLATE NOCASE,
  dinteger DOUBLE,
  barcodepno TEXT COLLATE NOCASE,
  pno TEXT COLLATE NOCASE,
  Barcodewithbatch TEXT COLLATE NOCASE,
  Barcodewithmrp TEXT COLLATE NOCASE,
  dstring1 TEXT COLLATE NOCASE,
  batchno TEXT COLLATE NOCASE,
  ddouble DOUBLE,
  ddouble1 TEXT COLLATE NOCASE,
  instrate DOUBLE,
  PurchaseRate DOUBLE,
  TradeRate DOUBLE
);

CREATE TABLE temp4 (
  InvNo TEXT COLLATE NOCASE,
  string1 TEXT COLLATE NOCASE,
  string2 TEXT COLLATE NOCASE,
  string3 TEXT COLLATE NOCASE,
  string4 TEXT COLLATE NOCASE,
  string5 TEXT COLLATE NOCASE,
  string6 TEXT COLLATE NOCASE,
  string7 TEXT COLLATE NOCASE,
  string8 TEXT COLLATE NOCASE,
  string9 TEXT COLLATE NOCASE,
  string10 TEXT COLLATE NOCASE,
  string11 TEXT COLLATE NOCASE,
  double1 DOUBLE,
  double2 DOUBLE,
  double3 DOUBLE,
  double4 DOUBLE,
  double5 DOUBLE,
  double6 TEXT COLLATE NOCASE,
  double7 TEXT COLLATE NOCASE,
  double8 TEXT COLLATE NOCASE,
  double9 TEXT COLLATE NOCASE,
  double10 TEXT COLLATE NOCASE,
  double11 TEXT COLLATE NOCASE,
  double12 TEXT COLLATE NOCASE,
  double13 TEXT COLLATE NOCASE,
  double14 TEXT COLLATE NOCASE
);

CREATE TABLE tempinvoice (
  invno TEXT COLLATE NOCASE,
  itype TEXT COLLATE NOCASE
);

CREATE TABLE tempinvoicetout (
  itype TEXT COLLATE NOCASE,
  invno TEXT COLLATE NOCASE
);

CREATE TABLE tinreturndetail (
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  creditno TEXT COLLATE NOCASE,
  Status TEXT COLLATE NOCASE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  Godownname TEXT COLLATE NOCASE,
  Expdate DATETIME,
  ProductPos DOUBLE,
  Mrp DOUBLE,
  rate1 DOUBLE,
  discount DOUBLE,
  pcount DOUBLE,
  discountper DOUBLE,
  taxamount DOUBLE,
  taxtype TEXT COLLATE NOCASE,
  recpos DOUBLE
);

CREATE TABLE toutreturndetail (
  creditno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  quantityfree DOUBLE,
  amount DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  netrate DOUBLE,
  netamount DOUBLE,
  taxamount DOUBLE,
  taxtype TEXT COLLATE NOCASE,
  godownname TEXT COLLATE NOCASE,
  status TEXT COLLATE NOCASE,
  rate2 DOUBLE,
  expdate DATETIME,
  rate1 DOUBLE,
  scheme TEXT COLLATE NOCASE,
  batchno TEXT COLLATE NOCASE,
  discount DOUBLE,
  discountper DOUBLE,
  mrp DOUBLE,
  salesmanno TEXT COLLATE NOCASE,
  ProductPos DOUBLE,
  pno1 DOUBLE,
  pcount DOUBLE,
  refund DOUBLE,
  recpos DOUBLE
);
CREATE INDEX "toutreturndetail_creditdetail1" ON toutreturndetail (creditno);

CREATE TABLE transferin (
  sno TEXT COLLATE NOCASE,
  invno TEXT COLLATE NOCASE,
  sdate DATETIME,
  postinginaccount BOOLEAN DEFAULT 0,
  pcode DOUBLE,
  invdate DATETIME,
  Gross DOUBLE,
  paid DOUBLE,
  postinginreport BOOLEAN DEFAULT 0,
  remarks TEXT COLLATE NOCASE,
  invamt DOUBLE,
  cashdiscountamount DOUBLE,
  Type TEXT COLLATE NOCASE,
  Frieght DOUBLE,
  Roundedoff DOUBLE,
  total DOUBLE,
  duedate DATETIME,
  proddis DATETIME,
  autoinc INTEGER PRIMARY KEY,
  invoicetype DOUBLE,
  adjustment DOUBLE,
  prodtax DOUBLE,
  challandate DATETIME,
  exciseamt DOUBLE,
  kotamt DOUBLE,
  lrdate DATETIME,
  noitem DOUBLE,
  orderno TEXT COLLATE NOCASE,
  challanno TEXT COLLATE NOCASE,
  lrno TEXT COLLATE NOCASE,
  noofcases DOUBLE,
  padjustment DOUBLE,
  rdpermitno TEXT COLLATE NOCASE,
  transport TEXT COLLATE NOCASE,
  camount DOUBLE,
  cashdiscounton DOUBLE,
  cashdiscountper DOUBLE,
  message DOUBLE,
  otheradj DOUBLE,
  cashdiscount DOUBLE,
  cgross DATETIME,
  cnoofitem DOUBLE,
  cproddiscount DATETIME,
  cprodtax DOUBLE,
  invamtother DOUBLE,
  INVNATURE TEXT COLLATE NOCASE,
  orderdate DATETIME,
  PPlan TEXT COLLATE NOCASE,
  PurType TEXT COLLATE NOCASE,
  remarks2 TEXT COLLATE NOCASE
);
CREATE INDEX "transferin_purchase" ON transferin (invno);
CREATE INDEX "transferin_purchase1" ON transferin (sno);

CREATE TABLE transferindetail (
  sno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  batchno TEXT COLLATE NOCASE,
  mrp DOUBLE,
  Netrate DOUBLE,
  qtyfree DOUBLE,
  qtybilled DOUBLE,
  purchaserate DOUBLE,
  discountper DOUBLE,
  taxper TEXT COLLATE NOCASE,
  discountamount DOUBLE,
  productpos DOUBLE,
  qtyrepl DOUBLE,
  scheme TEXT COLLATE NOCASE,
  excise DOUBLE,
  total DOUBLE,
  pratewexcise DOUBLE,
  expdate DATETIME,
  godownname TEXT COLLATE NOCASE,
  tax DOUBLE,
  mfgdate DATETIME,
  salerate DOUBLE,
  instrate DOUBLE,
  traderate DOUBLE,
  AutoInc INTEGER PRIMARY KEY,
  batchtoprint TEXT COLLATE NOCASE,
  actualrate DOUBLE,
  orgmrp DOUBLE,
  ExciseCstAmt DOUBLE,
  FalseScheme TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  CstSuffered TEXT COLLATE NOCASE,
  discount1 DOUBLE,
  discount2 DOUBLE,
  discount3 DOUBLE,
  discount4 DOUBLE,
  mfgby TEXT COLLATE NOCASE,
  pno2 DOUBLE,
  schdis TEXT COLLATE NOCASE,
  BatchToPrint2 TEXT COLLATE NOCASE,
  Dis1Conv DOUBLE,
  Dis2Conv DOUBLE,
  Dis3Conv DOUBLE,
  Dis4Conv DOUBLE,
  discount1Amt DOUBLE,
  discount2Amt DOUBLE,
  discount3Amt DOUBLE,
  discount4Amt DOUBLE,
  fexcise TEXT COLLATE NOCASE,
  HSNCODE TEXT COLLATE NOCASE,
  kot TEXT COLLATE NOCASE,
  kotamount DOUBLE,
  kotmaster TEXT COLLATE NOCASE,
  leakage TEXT COLLATE NOCASE,
  LessPerExcise TEXT COLLATE NOCASE,
  netamount DOUBLE,
  newmrp DOUBLE,
  newsalerate DOUBLE,
  pcount DOUBLE,
  ProdDetail TEXT COLLATE NOCASE,
  quantityactual DOUBLE,
  saleTax TEXT COLLATE NOCASE,
  short TEXT COLLATE NOCASE,
  toutTax DOUBLE,
  TYPEOFHSNCODE TEXT COLLATE NOCASE
);
CREATE INDEX "transferindetail_purchasedetail1" ON transferindetail (sno);

CREATE TABLE transferout (
  invno TEXT COLLATE NOCASE,
  invdate DATETIME,
  gross DOUBLE,
  postinginaccount BOOLEAN DEFAULT 0,
  pcode DOUBLE,
  paid DOUBLE,
  frieght DOUBLE,
  Roundedoff DOUBLE,
  remarks TEXT COLLATE NOCASE,
  salespersonno DOUBLE,
  invoicetype DOUBLE,
  duedate DATETIME,
  postinginreport BOOLEAN DEFAULT 0,
  nofcases DOUBLE,
  lrdate DATETIME,
  transport TEXT COLLATE NOCASE,
  cashdiscount DOUBLE,
  lrno TEXT COLLATE NOCASE,
  seriesname TEXT COLLATE NOCASE,
  total DOUBLE,
  noitem DOUBLE,
  PHONE1 TEXT COLLATE NOCASE,
  prodwisetax DOUBLE,
  address1 TEXT COLLATE NOCASE,
  challandate DATETIME,
  csno DOUBLE,
  privatemark TEXT COLLATE NOCASE,
  prodwisediscount DOUBLE,
  invtime DATETIME,
  challanno TEXT COLLATE NOCASE,
  invtype DOUBLE,
  cashdiscountper DOUBLE,
  address2 TEXT COLLATE NOCASE,
  DELIVERYSTATE TEXT COLLATE NOCASE,
  bank TEXT COLLATE NOCASE,
  numberd DOUBLE,
  rdpermit TEXT COLLATE NOCASE,
  cashdiscounton DOUBLE,
  billingon TEXT COLLATE NOCASE,
  STATECODESUPPLY TEXT COLLATE NOCASE,
  lrdispatch BOOLEAN DEFAULT 0,
  SUPDELIVERYISSAME DOUBLE,
  ADDRESSOFDELIVERY TEXT COLLATE NOCASE,
  ADDRESSOFSUPPLY TEXT COLLATE NOCASE,
  consgno TEXT COLLATE NOCASE,
  couriername TEXT COLLATE NOCASE,
  orderdate DATETIME,
  PLACEOFDELIVERY TEXT COLLATE NOCASE,
  PLACEOFSUPPLY TEXT COLLATE NOCASE,
  rmtime DATETIME,
  amount DOUBLE,
  camount DOUBLE,
  excisevalue DOUBLE,
  orderno TEXT COLLATE NOCASE,
  permitNo TEXT COLLATE NOCASE,
  rmdate DATETIME,
  cgross DATETIME,
  cMrpRpl DOUBLE,
  consgdate DATETIME,
  cproddiscount DATETIME,
  csrpostinginaccount BOOLEAN DEFAULT 0,
  GSTINTYPE DOUBLE,
  Intactcase DOUBLE,
  nonintactcase DOUBLE,
  bstno TEXT COLLATE NOCASE,
  cprodtax DOUBLE,
  invnature TEXT COLLATE NOCASE,
  sorderby TEXT COLLATE NOCASE,
  statecode TEXT COLLATE NOCASE,
  cnoofitem DOUBLE,
  dstring1 TEXT COLLATE NOCASE,
  dstring2 TEXT COLLATE NOCASE,
  INVMODE TEXT COLLATE NOCASE,
  quotationno TEXT COLLATE NOCASE,
  adjustment DOUBLE,
  cotheradj TEXT COLLATE NOCASE,
  HName TEXT COLLATE NOCASE,
  Pdetail TEXT COLLATE NOCASE,
  pname TEXT COLLATE NOCASE,
  refbyname TEXT COLLATE NOCASE,
  refundamt DOUBLE,
  Ward TEXT COLLATE NOCASE,
  autoinc INTEGER PRIMARY KEY,
  masterdis TEXT COLLATE NOCASE,
  mastertax DOUBLE,
  mop TEXT COLLATE NOCASE,
  totQty DOUBLE,
  type TEXT COLLATE NOCASE
);
CREATE INDEX "transferout_sale1" ON transferout (invno);

CREATE TABLE transferoutdetail (
  invno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  quantity DOUBLE,
  freequantity DOUBLE,
  batchno TEXT COLLATE NOCASE,
  rate DOUBLE,
  repqty DOUBLE,
  mrp DOUBLE,
  taxper TEXT COLLATE NOCASE,
  discount DOUBLE,
  ProductPos DOUBLE,
  discountper DOUBLE,
  amount DOUBLE,
  godownname TEXT COLLATE NOCASE,
  discountrs DOUBLE,
  expdate DATETIME,
  netrate DOUBLE,
  packno DOUBLE,
  tax DOUBLE,
  orgrate DOUBLE,
  batchtoprint TEXT COLLATE NOCASE,
  scheme TEXT COLLATE NOCASE,
  netamount DOUBLE,
  DisForNet DOUBLE,
  pno2 DOUBLE,
  recpos DOUBLE,
  discount1 DOUBLE,
  discount2 DOUBLE,
  discount3 DOUBLE,
  discount4 DOUBLE,
  disqty DOUBLE,
  discount1Amt DOUBLE,
  discount2Amt DOUBLE,
  discount3Amt DOUBLE,
  discount4Amt DOUBLE,
  HSNCODE TEXT COLLATE NOCASE,
  packing TEXT COLLATE NOCASE,
  batchtoprint2 TEXT COLLATE NOCASE,
  Dis1Conv DOUBLE,
  Dis2Conv DOUBLE,
  Dis3Conv DOUBLE,
  Dis4Conv DOUBLE,
  PRODUCTNAME TEXT COLLATE NOCASE,
  TYPEOFHSNCODE TEXT COLLATE NOCASE,
  orgmrp DOUBLE,
  flaterate DOUBLE,
  rscalamt DOUBLE,
  rscalamtDis DOUBLE,
  salespersonno DOUBLE,
  DisRate DOUBLE,
  excise DOUBLE,
  ExpToPrint DATETIME,
  lessby DOUBLE,
  cashdis DOUBLE,
  orderno TEXT COLLATE NOCASE,
  packingrate DOUBLE,
  pcount DOUBLE,
  poldari TEXT COLLATE NOCASE,
  ProdDetail TEXT COLLATE NOCASE,
  schemeparentprodpos DOUBLE
);

CREATE TABLE transitdetail (
  pno TEXT COLLATE NOCASE
);

CREATE TABLE transportmaster (
  TransPortName TEXT COLLATE NOCASE,
  transId TEXT COLLATE NOCASE,
  TransGstin TEXT COLLATE NOCASE
);

CREATE TABLE unit (
  unitno DOUBLE,
  unitname TEXT COLLATE NOCASE,
  subhead1 TEXT COLLATE NOCASE,
  subhead2 TEXT COLLATE NOCASE,
  subhead3 TEXT COLLATE NOCASE,
  subhead4 TEXT COLLATE NOCASE,
  subhead5 TEXT COLLATE NOCASE
);
CREATE INDEX "unit_unit1" ON unit (unitno);
CREATE INDEX "unit_unit2" ON unit (unitname);

CREATE TABLE unitdetail (
  unitno DOUBLE,
  unitNameNo DOUBLE,
  FACTOR TEXT COLLATE NOCASE,
  factorValue DOUBLE,
  primaryUnit DOUBLE,
  batchFactor TEXT COLLATE NOCASE,
  packFactor TEXT COLLATE NOCASE,
  unitPos DOUBLE
);

CREATE TABLE unitname (
  sno DOUBLE,
  unitname TEXT COLLATE NOCASE
);

CREATE TABLE updaterate (
  cdate DATETIME,
  ctime TEXT COLLATE NOCASE,
  saletax TEXT COLLATE NOCASE,
  mrp DOUBLE,
  salerate DOUBLE,
  traderate DOUBLE,
  instrate DOUBLE,
  hsn TEXT COLLATE NOCASE,
  newtax TEXT COLLATE NOCASE
);

CREATE TABLE vchcrtypedetail (
  Sno TEXT COLLATE NOCASE,
  Account DOUBLE
);

CREATE TABLE vchdrtypedetail (
  Sno TEXT COLLATE NOCASE,
  Account DOUBLE
);

CREATE TABLE vchtype (
  VchName TEXT COLLATE NOCASE,
  Entype TEXT COLLATE NOCASE,
  prefix TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE,
  AskMop BOOLEAN DEFAULT 0,
  sno TEXT COLLATE NOCASE,
  startno TEXT COLLATE NOCASE,
  Shortcut TEXT COLLATE NOCASE
);

CREATE TABLE voucher (
  mno TEXT COLLATE NOCASE,
  mdate DATETIME,
  MOP TEXT COLLATE NOCASE,
  noofitem DOUBLE,
  SalesPersonNo DOUBLE,
  fromwhere DOUBLE,
  csno DOUBLE,
  narration TEXT COLLATE NOCASE,
  voucherstate DOUBLE,
  numberd DOUBLE,
  mopdate DATETIME,
  cleardate TEXT COLLATE NOCASE,
  mopno TEXT COLLATE NOCASE,
  mopbank TEXT COLLATE NOCASE,
  moppay TEXT COLLATE NOCASE,
  ReverseChargeBasis DOUBLE,
  type TEXT COLLATE NOCASE,
  ReverseChargeBasisamount DOUBLE,
  isInterState DOUBLE,
  AdvanceAmount DOUBLE,
  ProductCode DOUBLE,
  vouchertype TEXT COLLATE NOCASE,
  Proddis DATETIME,
  Revprodtax DOUBLE,
  Revproddis DATETIME,
  AdvanceTaxAmount DOUBLE,
  AdvanceTaxOnAmount DOUBLE,
  CreditInput DOUBLE,
  isAdvancePayment DOUBLE,
  RevonAmt DOUBLE,
  RevTotalAmt DOUBLE,
  Roundedoff DOUBLE,
  StateOfSupply TEXT COLLATE NOCASE,
  TotalAmt DOUBLE,
  Vamt DOUBLE,
  PlaceOfSupply TEXT COLLATE NOCASE,
  ProductDescription TEXT COLLATE NOCASE,
  revroundedoff DOUBLE,
  TaxPlanAdvance TEXT COLLATE NOCASE,
  asss TEXT COLLATE NOCASE,
  headqtradj BOOLEAN DEFAULT 0,
  PRINTCOPY DOUBLE,
  autoinc INTEGER PRIMARY KEY
);
CREATE INDEX "voucher_mjournal1" ON voucher (mno);
CREATE INDEX "voucher_voucher1" ON voucher (mno);

CREATE TABLE voucherdetail (
  mno TEXT COLLATE NOCASE,
  mdate DATETIME,
  acctype TEXT COLLATE NOCASE,
  pcode DOUBLE,
  cramount DOUBLE,
  dramount DOUBLE,
  paid DOUBLE,
  mno2 TEXT COLLATE NOCASE,
  padjustment DOUBLE
);
CREATE INDEX "voucherdetail_mjournaldetail1" ON voucherdetail (mno);
CREATE INDEX "voucherdetail_voucherdetail1" ON voucherdetail (mno);

CREATE TABLE voucherheadadj (
  mno TEXT COLLATE NOCASE,
  districtno DOUBLE,
  headper DOUBLE
);

CREATE TABLE voucherrevchargedetail (
  sno TEXT COLLATE NOCASE,
  discountamount DOUBLE,
  pno1 DOUBLE,
  total DOUBLE,
  gstProdCategory DOUBLE,
  purchaserate DOUBLE,
  quantity DOUBLE,
  UID DOUBLE,
  UIDNO DOUBLE,
  freequantity DOUBLE,
  mrp DOUBLE,
  batchno TEXT COLLATE NOCASE,
  CSNO DOUBLE,
  discountper DOUBLE,
  invtype TEXT COLLATE NOCASE,
  taxplan DOUBLE,
  onamt DOUBLE,
  Revdate DATETIME,
  taxamt DOUBLE,
  ProdPack TEXT COLLATE NOCASE,
  ProductPos DOUBLE,
  scheme TEXT COLLATE NOCASE,
  SeriesName TEXT COLLATE NOCASE
);

CREATE TABLE weborder (
  fordate DATETIME,
  pcode DOUBLE,
  sno TEXT COLLATE NOCASE
);

CREATE TABLE weeklyholiday (
  Fromdate DATETIME,
  Todate DATETIME,
  Weekday TEXT COLLATE NOCASE
);

CREATE TABLE weeklyholidaydetail (
  Type TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  Remarks TEXT COLLATE NOCASE,
  Date DATETIME
);

CREATE TABLE wholesale (
  invdate DATETIME,
  invno TEXT COLLATE NOCASE,
  gross DOUBLE,
  pcode DOUBLE,
  duedate DATETIME,
  paid DOUBLE,
  remarks TEXT COLLATE NOCASE,
  prodwisediscount DOUBLE,
  total DOUBLE,
  cashdiscount DOUBLE,
  frieght DOUBLE,
  roundedoff DOUBLE
);

CREATE TABLE wholesaledetail (
  pno1 DOUBLE,
  freequantity DOUBLE,
  repqty DOUBLE,
  amount DOUBLE,
  discount DOUBLE,
  invno TEXT COLLATE NOCASE,
  quantity DOUBLE,
  orgrate DOUBLE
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

-- Tables read by the master screens of PmsConversionNet4 and the account group heads.
-- Where the program's own SQL does not name a master's table, the table is named after the screen
-- (a guess): number (code) and name.

CREATE TABLE VehicleMaster (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);
CREATE TABLE godownstructure (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE,
  GodownNo TEXT COLLATE NOCASE
);
CREATE TABLE placemaster (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);
CREATE TABLE targetplan (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE,
  Amount DOUBLE
);
CREATE TABLE productmsrrate (
  Sno TEXT COLLATE NOCASE,
  pno1 DOUBLE,
  msrno DOUBLE,
  Rate DOUBLE
);
CREATE TABLE chequereceive (
  Sno TEXT COLLATE NOCASE,
  ChequeNo TEXT COLLATE NOCASE,
  ChequeDate DATETIME,
  BankName TEXT COLLATE NOCASE,
  Pcode DOUBLE,
  Amount DOUBLE
);
CREATE TABLE chequeissue (
  Sno TEXT COLLATE NOCASE,
  ChequeNo TEXT COLLATE NOCASE,
  ChequeDate DATETIME,
  BankName TEXT COLLATE NOCASE,
  Pcode DOUBLE,
  Amount DOUBLE
);
CREATE TABLE bankinterestrate (
  Sno TEXT COLLATE NOCASE,
  Pcode DOUBLE,
  FromDate DATETIME,
  Rate DOUBLE
);
CREATE TABLE ecommercecolour (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);
CREATE TABLE ecommerceproduct (
  Sno TEXT COLLATE NOCASE,
  prdid TEXT COLLATE NOCASE,
  Colour TEXT COLLATE NOCASE,
  Description TEXT COLLATE NOCASE
);
-- ACCOUNTGROUPHEAD / ACCOUNTGROUPHEADDETAILS are named in pmsClosingPage3.3 (tables kept through closing).
CREATE TABLE ACCOUNTGROUPHEAD (
  Sno TEXT COLLATE NOCASE,
  Sname TEXT COLLATE NOCASE
);
CREATE TABLE ACCOUNTGROUPHEADDETAILS (
  VchType TEXT COLLATE NOCASE,
  VchNo TEXT COLLATE NOCASE,
  Sno TEXT COLLATE NOCASE,
  Amount DOUBLE
);
CREATE INDEX "ACCOUNTGROUPHEADDETAILS_vch" ON ACCOUNTGROUPHEADDETAILS (VchType, VchNo);

-- The EMI of an invoice or party (columns as asMdlSMSPartyOutstanding.6 reads them)
CREATE TABLE EMI (
  EMINO DOUBLE,
  CREATEDATE DATETIME,
  INVTYPE TEXT COLLATE NOCASE,
  INVNO TEXT COLLATE NOCASE,
  PARTYNAME TEXT COLLATE NOCASE,
  MOBILENO TEXT COLLATE NOCASE,
  PCODE DOUBLE,
  EMIDUEDATEDAY DOUBLE,
  EMISTARTDATE DATETIME,
  NOIFEMI DOUBLE,
  LOANAMOUNT DOUBLE,
  PROCESSINGFEE DOUBLE,
  TOTALEMIAMOUNT DOUBLE,
  EMIAMOUNTMONTHLY DOUBLE
);


-- and read by Sk_ModPartyQCEntry.Sk_GetQCTypedetail.
CREATE TABLE QCmasterdetail (
  Sno TEXT COLLATE NOCASE,
  Type TEXT COLLATE NOCASE,
  Designtext TEXT COLLATE NOCASE,
  Viewtext TEXT COLLATE NOCASE,
  "Left" DOUBLE,
  Top DOUBLE,
  Height DOUBLE,
  Width DOUBLE,
  Tabindex DOUBLE,
  Alignment DOUBLE,
  CmbTable TEXT COLLATE NOCASE,
  CmbLinkFld TEXT COLLATE NOCASE,
  CmbViewFld TEXT COLLATE NOCASE,
  "Rows" DOUBLE,
  Cols DOUBLE,
  Fixedrows DOUBLE,
  Fixedcols DOUBLE,
  Gridno DOUBLE
);
CREATE TABLE QCMastergriddata (
  Sno TEXT COLLATE NOCASE,
  Gridno DOUBLE,
  Grow DOUBLE,
  Gcol DOUBLE,
  Gtext TEXT COLLATE NOCASE,
  Gwidth DOUBLE
);

-- Rows the program expects in a fresh company (TryCreateInitialAdministrator refuses to make the
-- first login without the admin group 1; the rest it makes itself).
INSERT INTO operatorgroup (sno, groupname) VALUES (1, 'PMS Admin');
-- The menu rights row (mdi_menu) that the main window reads on every login: every menu on, as for the first
-- administrator; the rights screens change it.
INSERT INTO mdi_menu VALUES (-1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1, -1);
-- Account groups the code reads by number (groupaccount.groupaccno = party.accounttype): 1 customers and 2 suppliers
-- (party lists), 10/13/12 and 11/15 the trading and profit & loss sides (balance sheet passes), 14 closing stock,
-- 16 CASH and 17 BANKS (the names the cash/bank master falls back to), 20 GST accounts, 30 salesmen.
-- accountbook 'B' groups carry their balances into the next year; 'P' groups close into profit & loss.
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (1, 'SUNDRY DEBTORS', 0, 'B');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (2, 'SUNDRY CREDITORS', 0, 'B');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (10, 'DIRECT EXPENSES', 0, 'P');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (11, 'INDIRECT EXPENSES', 0, 'P');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (12, 'PURCHASE ACCOUNTS', 0, 'P');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (13, 'SALES ACCOUNTS', 0, 'P');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (14, 'STOCK-IN-HAND', 0, 'B');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (15, 'INDIRECT INCOMES', 0, 'P');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (16, 'CASH', 0, 'B');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (17, 'BANKS', 0, 'B');
INSERT INTO groupaccount (groupaccno, groupname, groupunder, accountbook) VALUES (20, 'DUTIES & TAXES', 0, 'B');
INSERT INTO groupaccount (groupaccno, groupname, groupunder) VALUES (30, 'SALESMAN', 0);
-- The default accounts, party codes 1 to 10 (the start-up check wants all ten): 1 cash (receipts post to it),
-- 2 purchase and 6 debit note (type 12 balances purchase and debit notes), 3 sale and 7 credit note (type 13 balances
-- sale and credit notes), 4 closing stock, 8 round off, 9 discount, 10 freight (the ledger's ReturnRound,
-- ReturnDiscount, ReturnFreight).
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (1, 'CASH', 16, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (2, 'PURCHASE', 12, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (3, 'SALE', 13, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (4, 'STOCK', 14, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (5, 'GENERAL ACCOUNT', 11, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (6, 'DEBIT NOTE', 12, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (7, 'CREDIT NOTE', 13, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (8, 'ROUND OFF', 11, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (9, 'DISCOUNT', 11, 'Continue', 0, 0, 0, 0);
INSERT INTO party (pcode, pname, accounttype, status, debit, credit, cropening, dropening) VALUES (10, 'FREIGHT', 10, 'Continue', 0, 0, 0, 0);
