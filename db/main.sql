-- Main database (CON_MAIN, e.g. ~/app_data/main.mdb) as SQLite, read through stubs/OleDb.vb.
-- Declared types map back to Jet's: integer -> Int32, date -> DateTime, bit -> Boolean,
-- text -> String (COLLATE NOCASE: Jet compares text without case).
CREATE TABLE t_docu (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  编号 integer,
  姓名 text COLLATE NOCASE,
  密码 text COLLATE NOCASE,
  学科 text COLLATE NOCASE,
  班级 text COLLATE NOCASE,
  年级 integer,
  级别 integer
);
CREATE TABLE xueqi (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  学期 integer,
  说明 text COLLATE NOCASE,
  周数 integer,
  其他 text COLLATE NOCASE
);
CREATE TABLE t_grade (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  编号 integer,
  名称 text COLLATE NOCASE,
  其他 text COLLATE NOCASE
);
CREATE TABLE subject (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  顺序 integer,
  名称 text COLLATE NOCASE,
  其他 text COLLATE NOCASE
);
CREATE TABLE lanmu (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  顺序 integer,
  名称 text COLLATE NOCASE,
  章节 bit DEFAULT 0
);
CREATE TABLE muban (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  颜色 text COLLATE NOCASE,
  编号 integer,
  名称 text COLLATE NOCASE,
  主题 text COLLATE NOCASE
);
CREATE TABLE muban_zidingyi (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  类别 text COLLATE NOCASE,
  名称 text COLLATE NOCASE,
  主题 text COLLATE NOCASE
);
CREATE TABLE temp_tongzhi (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  标题 text COLLATE NOCASE,
  内容 text COLLATE NOCASE,
  发布人 text COLLATE NOCASE,
  年级 integer,
  文件地址 text COLLATE NOCASE,
  紧急 integer,
  其他 text COLLATE NOCASE,
  时间 date DEFAULT (datetime('now','localtime'))
);
CREATE TABLE temp_jihua (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  标题 text COLLATE NOCASE,
  内容 text COLLATE NOCASE,
  发布人 text COLLATE NOCASE,
  年级 integer,
  学期 integer,
  周次 integer,
  文件地址 text COLLATE NOCASE,
  级别 integer,
  类别 integer,
  其他 text COLLATE NOCASE,
  时间 date DEFAULT (datetime('now','localtime'))
);
CREATE TABLE link_zong (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  标题 text COLLATE NOCASE,
  地址 text COLLATE NOCASE,
  学科 text COLLATE NOCASE,
  推荐人 text COLLATE NOCASE,
  其他 text COLLATE NOCASE
);
-- Template of temp_top_<term>: copied by "select * into", then 时间 gets "default now()".
CREATE TABLE temp_top (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  号码 text COLLATE NOCASE,
  标题 text COLLATE NOCASE,
  姓名 text COLLATE NOCASE,
  学科 text COLLATE NOCASE,
  类别 text COLLATE NOCASE,
  版本 text COLLATE NOCASE,
  册号 text COLLATE NOCASE,
  章节 text COLLATE NOCASE,
  推荐 integer,
  时间 date
);
