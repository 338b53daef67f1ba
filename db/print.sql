-- Print database (CON_PRINT) as SQLite, read through stubs/OleDb.vb.
CREATE TABLE print (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  作者 text COLLATE NOCASE,
  下载地址 text COLLATE NOCASE,
  标题 text COLLATE NOCASE,
  时间 date DEFAULT (datetime('now','localtime'))
);
