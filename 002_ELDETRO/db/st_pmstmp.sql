-- Temporary side file pmstmpN.accdb template (st_pmstmp.accdb, PmsConTmp). Every table here is linked into the company file (JK_CreateLinkTableForTmp) except ParentNode.
-- SQLite schema of the Access template st_pmstmp.accdb. Built from the table and column names the
-- program's own SQL, DAO recordsets and Seek indexes use (not from the original template,
-- which is not in the repository). The file keeps its .accdb name but holds SQLite:
--   sqlite3 "$BIN/st_pmstmp.accdb" < 002_ELDETRO/db/st_pmstmp.sql
-- Conventions: text columns TEXT COLLATE NOCASE; numbers DOUBLE (INT where the code's own DDL
-- says integer); dates DATETIME, stored as 'yyyy-MM-dd HH:mm:ss'; Yes/No BOOLEAN (-1/0, as Jet stores them);
-- AutoNumber INTEGER PRIMARY KEY. A DAO index named N on table T is the
-- SQLite index "T_N" (Access index names are per table, SQLite's per file).

CREATE TABLE ParentNode (
  sno INT,
  DbID TEXT COLLATE NOCASE
);

