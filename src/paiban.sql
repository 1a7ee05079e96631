-- Schema of paiban.mdb (a SQLite file): every table the program reads or writes, with the columns
-- the code uses, spelled as the code spells them. The build runs `sqlite3 paiban.mdb < paiban.sql`
-- when there is no database beside the exe.
--
-- Types: DATETIME columns hold dates, BIT columns are yes/no (never NULL, default 0 = False).
-- Numeric columns default to 0 as Access number fields do. Text columns that the code reads
-- through typed rows get a default too; where every Add button writes the same starting value
-- ("没有限定", "@所有日期@") that value is the default. paibanDataSet.vb gives its columns the
-- same defaults, because the adapters insert every column and a database default alone would
-- never be used.
--
-- report6, report7, lxb and caogao are created by the program itself (Module1.table_rebulid).

-- Shifts. Fill order (idid) is the display order: the up/down buttons swap row contents.
CREATE TABLE banci (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    name TEXT COLLATE NOCASE DEFAULT '',
    ciri BIT NOT NULL DEFAULT 0,
    beizhu TEXT COLLATE NOCASE,
    lianxucishu INTEGER DEFAULT 0,
    zuixiaolianxutianshu INTEGER DEFAULT 0,
    bancijibie INTEGER DEFAULT 100,
    fenbu TEXT COLLATE NOCASE DEFAULT '@所有日期@',
    suoshuzuID INTEGER DEFAULT 0,
    kaishimiaoxu INTEGER DEFAULT 0,
    jieshumiaoxu INTEGER DEFAULT 0,
    renshu INTEGER DEFAULT 0,
    qishishijian TEXT COLLATE NOCASE DEFAULT '',
    zhongzhishijian TEXT COLLATE NOCASE DEFAULT '',
    biaoti TEXT COLLATE NOCASE DEFAULT '@所有日期@',
    bancimapid INTEGER DEFAULT 0,
    bancimapname TEXT COLLATE NOCASE,
    qianju REAL DEFAULT 0,
    houju REAL DEFAULT 0,
    jizhong TEXT COLLATE NOCASE,
    lxzbmin TEXT COLLATE NOCASE DEFAULT '没有限定',
    lxzb TEXT COLLATE NOCASE DEFAULT '没有限定',
    lxxx TEXT COLLATE NOCASE DEFAULT '没有限定',
    xinshui REAL DEFAULT 0,
    abmin TEXT COLLATE NOCASE DEFAULT '没有限定',
    abmax TEXT COLLATE NOCASE DEFAULT '没有限定',
    jiange BIT NOT NULL DEFAULT 0
);

-- Report columns that shifts are mapped to (banci.bancimapid / bancimapname).
CREATE TABLE bancimap (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    name TEXT COLLATE NOCASE DEFAULT '',
    yiju2 BIT NOT NULL DEFAULT 0,
    zdyb TEXT COLLATE NOCASE,
    lxxx TEXT COLLATE NOCASE,
    tbzx TEXT COLLATE NOCASE DEFAULT '没有限定',
    tbzd TEXT COLLATE NOCASE DEFAULT '没有限定'
);

-- Shift groups; baohanbanci lists member banci.idid as "@@3@@7@@".
CREATE TABLE bancizu (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    bancizumingcheng TEXT COLLATE NOCASE DEFAULT '',
    bancizuID INTEGER DEFAULT 0,
    baohanbanci TEXT COLLATE NOCASE DEFAULT ''
);

-- People. Most number columns are counters that a roster run resets and adds to.
CREATE TABLE jibenxinxi (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    ID INTEGER DEFAULT 0,
    name TEXT COLLATE NOCASE DEFAULT '',
    age INTEGER DEFAULT 0,
    sex INTEGER DEFAULT 0,
    jiguan TEXT COLLATE NOCASE,
    zhengzhi TEXT COLLATE NOCASE,
    zhicheng TEXT COLLATE NOCASE,
    banshukongjian INTEGER DEFAULT 0,
    qianyibanxuhao INTEGER DEFAULT 0,
    jiatingzhuzhi REAL DEFAULT 0,
    suoshuzuID INTEGER DEFAULT 0,
    zuijinzhibanshijian DATETIME,
    zuijinbanciID INTEGER DEFAULT 0,
    lianxutianshu INTEGER DEFAULT 0,
    julixiangliang REAL DEFAULT 0,
    zhibancishu INTEGER DEFAULT 0,
    suoshutaizhan TEXT COLLATE NOCASE,
    worktime REAL DEFAULT 0,
    lxzb1 INTEGER DEFAULT 0,
    lxxx1 INTEGER DEFAULT 0,
    zbcs INTEGER DEFAULT 0,
    zbid TEXT COLLATE NOCASE,
    zbmin INTEGER DEFAULT 0
);

-- Rules. The *idid columns hold "@<id>@" or "@所有…@"; riqi is display text, not a date.
CREATE TABLE paichutiaojian (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    renyuan TEXT COLLATE NOCASE DEFAULT '',
    paizai TEXT COLLATE NOCASE DEFAULT '',
    riqi TEXT COLLATE NOCASE DEFAULT '',
    banci TEXT COLLATE NOCASE DEFAULT '',
    renyuanidid TEXT COLLATE NOCASE DEFAULT '',
    riqiidid TEXT COLLATE NOCASE DEFAULT '',
    banciidid TEXT COLLATE NOCASE DEFAULT '',
    xuandingrenyuanzu BIT NOT NULL DEFAULT 0,
    xuandingriqizu BIT NOT NULL DEFAULT 0,
    xuandingbancizu BIT NOT NULL DEFAULT 0,
    suoshutaizhan TEXT COLLATE NOCASE
);

-- People groups; baohanrenyuan lists member jibenxinxi.idid as "@@3@@7@@".
CREATE TABLE renyuanzu (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    name TEXT COLLATE NOCASE DEFAULT '',
    baohanrenyuan TEXT COLLATE NOCASE DEFAULT '',
    suoshutaizhan TEXT COLLATE NOCASE
);

-- Filled by Formrenyuanzu and bound, but no column is ever read.
CREATE TABLE renyuanzulinshi (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    name TEXT COLLATE NOCASE
);

-- Only bound (no adapter call reads it).
CREATE TABLE taizhan (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    name TEXT COLLATE NOCASE
);

-- The dates to roster.
CREATE TABLE riqileixing (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    riqi DATETIME
);

-- Date groups; baohanriqi lists dates as "@@2009-09-08@@2009-09-09@@".
CREATE TABLE riqizu (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    riqizumingcheng TEXT COLLATE NOCASE DEFAULT '',
    baohanriqi TEXT COLLATE NOCASE DEFAULT ''
);

-- Formbanci reads the first row and writes the last; it must have one.
CREATE TABLE setting1 (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    yingshe TEXT COLLATE NOCASE DEFAULT '否'
);
INSERT INTO setting1 (yingshe) VALUES ('否');

-- One row per date x shift x person; emptied (delete1) before every roster run.
CREATE TABLE zhibandibiao (
    idid INTEGER PRIMARY KEY AUTOINCREMENT,
    riqi DATETIME,
    banciIDID INTEGER DEFAULT 0,
    xingmingIDID INTEGER DEFAULT 0,
    shifouzhiban TEXT COLLATE NOCASE,
    zhibanshijian TEXT COLLATE NOCASE
);

-- Tables that a roster run rebuilds: it keeps the first two columns, drops the rest and adds
-- its own (coltemp<id>, 休息, col<id>, colmap<id>, qbid). They start with those two columns.
CREATE TABLE report (idid INTEGER PRIMARY KEY AUTOINCREMENT, riqi TEXT COLLATE NOCASE);
CREATE TABLE report2 (idid INTEGER PRIMARY KEY AUTOINCREMENT, riqi TEXT COLLATE NOCASE);
CREATE TABLE report4 (idid INTEGER PRIMARY KEY AUTOINCREMENT, riqi TEXT COLLATE NOCASE);
CREATE TABLE report5 (idid INTEGER PRIMARY KEY AUTOINCREMENT, riqi TEXT COLLATE NOCASE);
CREATE TABLE lxbs (idid INTEGER PRIMARY KEY AUTOINCREMENT, renmingidid INTEGER DEFAULT 0);
CREATE TABLE lxts (idid INTEGER PRIMARY KEY AUTOINCREMENT, renmingidid INTEGER DEFAULT 0);
CREATE TABLE lxbsmap (idid INTEGER PRIMARY KEY AUTOINCREMENT, renmingidid INTEGER DEFAULT 0);

-- Bound on Formpaiban with an adapter that is never called; shaped like report.
CREATE TABLE report3 (idid INTEGER PRIMARY KEY AUTOINCREMENT, riqi TEXT COLLATE NOCASE);
