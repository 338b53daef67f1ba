-- Teacher template tea.mdb (copied to <CON_TEA><姓名>.mdb) as SQLite, read through stubs/OleDb.vb.
CREATE TABLE res (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  号码 text COLLATE NOCASE,
  学期 integer,
  年级 integer,
  周次 integer,
  类别 text COLLATE NOCASE,
  学科 text COLLATE NOCASE,
  标题 text COLLATE NOCASE,
  内容 text COLLATE NOCASE,
  版本 text COLLATE NOCASE,
  册号 text COLLATE NOCASE,
  章节 text COLLATE NOCASE,
  作者 text COLLATE NOCASE,
  下载地址 text COLLATE NOCASE,
  其他 text COLLATE NOCASE,
  集体 bit DEFAULT 0,
  时间 date DEFAULT (datetime('now','localtime')),
  评论次数 integer DEFAULT 0,
  修改次数 integer DEFAULT 0,
  阅读次数 integer DEFAULT 0,
  推荐 integer DEFAULT 0,
  反思次数 integer DEFAULT 0
);
CREATE TABLE pinglun (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  resid text COLLATE NOCASE,
  内容 text COLLATE NOCASE,
  留言人 text COLLATE NOCASE,
  时间 date DEFAULT (datetime('now','localtime'))
);
CREATE TABLE liuyan (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  内容 text COLLATE NOCASE,
  留言人 text COLLATE NOCASE,
  时间 date DEFAULT (datetime('now','localtime'))
);
CREATE TABLE gonggao (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  内容 text COLLATE NOCASE,
  时间 date DEFAULT (datetime('now','localtime'))
);
CREATE TABLE link (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  标题 text COLLATE NOCASE,
  地址 text COLLATE NOCASE,
  学科 text COLLATE NOCASE,
  推荐人 text COLLATE NOCASE,
  其他 text COLLATE NOCASE
);
-- Exactly one row: the updates of mystyle have no WHERE.
CREATE TABLE mystyle (
  id INTEGER PRIMARY KEY AUTOINCREMENT,
  模板 text COLLATE NOCASE,
  座右铭 text COLLATE NOCASE DEFAULT '',
  计数器 integer DEFAULT 0
);
INSERT INTO mystyle (模板, 座右铭, 计数器) VALUES ('start,1024_768,0', '', 0);
