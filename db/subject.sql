-- Subject database (CON_SUBJECT) as SQLite, read through stubs/OleDb.vb.
-- subject is the template of the per-subject tables ("select * into [名] from subject", then
-- 时间 gets "default now()").
CREATE TABLE subject (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  号码 text COLLATE NOCASE,
  学期 integer,
  年级 integer,
  类别 text COLLATE NOCASE,
  学科 text COLLATE NOCASE,
  标题 text COLLATE NOCASE,
  内容 text COLLATE NOCASE,
  版本 text COLLATE NOCASE,
  册号 text COLLATE NOCASE,
  章节 text COLLATE NOCASE,
  周次 integer,
  作者 text COLLATE NOCASE,
  下载地址 text COLLATE NOCASE,
  其他 text COLLATE NOCASE,
  集体 bit DEFAULT 0,
  时间 date
);
