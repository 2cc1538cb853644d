-- STAND-IN: the tables of a Table Editor catalog that the programs read and write, for the SQLite
-- file that stands for the .mdb (see OleDb.vb). Make an empty catalog with:
--   sqlite3 catalog.mdb < stubs/OleDb/catalog.sql
-- Yes/No columns hold -1 (yes) or 0 (no), as in Access.
CREATE TABLE MAS_SYSTEM (
  システム名 TEXT PRIMARY KEY,
  出力しない INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE MAS_TABLEINFO (
  ID INTEGER PRIMARY KEY AUTOINCREMENT,
  システム名 TEXT, 画面名等 TEXT, テーブル名 TEXT, 日本語名 TEXT, 分類 TEXT, 概要 TEXT, 格納先 TEXT,
  ファイル種別 TEXT, 作成年月日 TEXT, 更新年月日 TEXT, 作成者 TEXT, 修正許可 INTEGER, 削除フラグ INTEGER,
  REVERSE_DB INTEGER, 略名 TEXT, 作成間隔 TEXT, 現在数 REAL, 現在保持 INTEGER
);
CREATE TABLE MAS_TABLEDETAILES (
  ID INTEGER, ROWNO INTEGER, 表示順 INTEGER, 日本語名 TEXT, 項目名 TEXT, [KEY] INTEGER, [INDEX] INTEGER,
  型 TEXT, 整数桁数 INTEGER, 少数桁数 INTEGER, 長さ INTEGER, 備考 TEXT, [Null値] TEXT, DomainID INTEGER,
  REVERSE_DB INTEGER, 初期値 TEXT, 項目分類 TEXT
);
CREATE TABLE MAS_INDEX (
  INDEX_NAME TEXT, ID INTEGER, ROWNO INTEGER, 備考 TEXT, 順序 INTEGER, 作成年月日 TEXT, 更新年月日 TEXT,
  作成者 TEXT, 更新者 TEXT, make_server INTEGER, COMPNAME TEXT, bolUNIQUE INTEGER, brinindex INTEGER
);
