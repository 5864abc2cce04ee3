-- Schema of an AlmeLia base: an SQLite file read through the SQL Server Compact stand-in
-- (stubs/SqlServerCe). Make a new base with:  sqlite3 my.sdf < src/Schema.sql
-- Column order matters: the program inserts by position (INSERT INTO T VALUES / SELECT ...).
-- Types keep SQL Server Compact's names, which the stand-in turns into .NET types.
-- Text columns ignore case (COLLATE NOCASE), as SQL Server Compact's default collation does.
-- The triggers store bit values as 1/0 (the program also writes 'True'/'False') and
-- Customer._Date as yyyy-MM-dd (the program writes 'M/d/yyyy' and 'dd.MM.yyyy').

CREATE TABLE Art (
  ID_Art   nvarchar(100) COLLATE NOCASE NOT NULL PRIMARY KEY,
  _Tip     nvarchar(1)   COLLATE NOCASE,
  _Name    nvarchar(255) COLLATE NOCASE,
  _Unit    nvarchar(50)  COLLATE NOCASE,
  _PriceV  float,
  _Valut   nvarchar(10)  COLLATE NOCASE,
  _Price   float,
  _Ctrl    bit,
  _Round   bit,
  ID_Grp   int,
  ID_UnGrp int
);

CREATE TABLE ArtUnit (
  ID_Unit int PRIMARY KEY,
  _Tip    nvarchar(1)  COLLATE NOCASE,
  _Unit   nvarchar(50) COLLATE NOCASE
);

CREATE TABLE Company (
  ID     int PRIMARY KEY,
  _Name  nvarchar(100) COLLATE NOCASE NOT NULL,
  _Value nvarchar(500) COLLATE NOCASE
);

CREATE TABLE Customer (
  ID_Def    int,
  ID_Year   smallint,
  _Date     datetime,
  _InWork   bit,
  _Lock     bit,
  _Number   nvarchar(50)   COLLATE NOCASE,
  _Object   nvarchar(255)  COLLATE NOCASE,
  _Adres    nvarchar(255)  COLLATE NOCASE,
  _Customer nvarchar(255)  COLLATE NOCASE,
  _Telefon  nvarchar(100)  COLLATE NOCASE,
  _Email    nvarchar(100)  COLLATE NOCASE,
  _Note     nvarchar(4000) COLLATE NOCASE,
  _User     nvarchar(50)   COLLATE NOCASE,
  K_Mat     float,
  K_Work    float,
  K_Exp     float,
  _NDS      float,
  _VidItog  bit,
  Kdf_Mat   float,
  Kdf_Work  float,
  Kdf_Exp   float
);

CREATE TABLE Prod (
  ID_Def  int,
  ID_Year smallint,
  ID_Prod int,
  _Name   nvarchar(255) COLLATE NOCASE,
  K_Mat   float,
  K_Work  float,
  K_Exp   float,
  _Qnt    int,
  _ByPart bit
);

CREATE TABLE ProdPrm (
  ID_Def    int,
  ID_Year   smallint,
  ID_Prod   int,
  ID_Param  int,
  ID_PrmVal int
);

CREATE TABLE Part (
  ID_Def  int,
  ID_Year smallint,
  ID_Prod int,
  ID_Part int,
  _Name   nvarchar(255) COLLATE NOCASE,
  K_Mat   float,
  K_Work  float,
  K_Exp   float,
  _Qnt    int,
  _H      int,
  _B      int,
  _L      int
);

CREATE TABLE DefKit (
  ID_Def  int,
  ID_Year smallint,
  ID_Prod int,
  ID_Part int,
  ID_Art  nvarchar(100) COLLATE NOCASE,
  ID_Item int,
  _Tip    nvarchar(1)   COLLATE NOCASE,
  _Qnt    float
);

CREATE TABLE DefList (
  ID_Def   int,
  ID_Year  smallint,
  ID_Prod  int,
  ID_Part  int,
  ID_Kit   nvarchar(100) COLLATE NOCASE NOT NULL DEFAULT '',
  ID_Art   nvarchar(100) COLLATE NOCASE,
  ID_Item  int,
  _Tip     nvarchar(1)   COLLATE NOCASE,
  _Name    nvarchar(255) COLLATE NOCASE,
  _Unit    nvarchar(50)  COLLATE NOCASE,
  _Qnt     float,
  _Price   float,
  K_Part   float,
  K_Prod   float,
  K_Def    float,
  _QntPart int,
  _QntProd int
);

CREATE TABLE DefLim (
  ID_Def  int,
  ID_Year smallint,
  ID_Lim  int,
  _Name   nvarchar(100) COLLATE NOCASE,
  _Qnt    float,
  _Tip    nvarchar(2)   COLLATE NOCASE
);

CREATE TABLE Grp (
  ID_Grp int PRIMARY KEY,
  _Tip   nvarchar(1)   COLLATE NOCASE,
  _Grp   nvarchar(100) COLLATE NOCASE
);

CREATE TABLE UnGrp (
  ID_Grp   int,
  ID_UnGrp int,
  _UnGrp   nvarchar(100) COLLATE NOCASE
);

CREATE TABLE Kit (
  ID_Kit   nvarchar(100) COLLATE NOCASE PRIMARY KEY,
  _Name    nvarchar(255) COLLATE NOCASE,
  _CalcBy  bit,
  ID_Grp   int,
  ID_UnGrp int
);

CREATE TABLE KitList (
  ID_Kit  nvarchar(100) COLLATE NOCASE,
  ID_Art  nvarchar(100) COLLATE NOCASE,
  ID_Item int,
  _Tip    nvarchar(1)   COLLATE NOCASE,
  _Qnt    float,
  _Kf     float,
  _CalcAs nvarchar(50)  COLLATE NOCASE,
  _CalcBy nvarchar(50)  COLLATE NOCASE,
  _Step   int,
  _Cut    int,
  _Bm     int,
  _minH   int,
  _maxH   int,
  _minB   int,
  _maxB   int,
  _minL   int,
  _maxL   int,
  _Glu    smallint,
  _StepH  int,
  _StepB  int,
  _StepL  int,
  _PlusB  int,
  _LKM    smallint,
  _Curve  int,
  _P      float,
  _S      float
);

CREATE TABLE KitParam (
  ID_Kit    nvarchar(100) COLLATE NOCASE,
  ID_Art    nvarchar(100) COLLATE NOCASE,
  ID_Item   int,
  ID_Param  int,
  ID_PrmVal int
);

CREATE TABLE Lim (
  ID_Lim int PRIMARY KEY,
  _Lim   nvarchar(100) COLLATE NOCASE
);

CREATE TABLE Param (
  ID_Param int PRIMARY KEY,
  _Param   nvarchar(100) COLLATE NOCASE,
  _Visible bit
);

CREATE TABLE ParamVal (
  ID_Param int,
  ID_Val   int PRIMARY KEY,
  _Value   nvarchar(100) COLLATE NOCASE
);

CREATE TABLE Setting (
  _User nvarchar(50)  COLLATE NOCASE,
  _Name nvarchar(100) COLLATE NOCASE,
  _Val  nvarchar(255) COLLATE NOCASE
);

CREATE TABLE Tpl (
  ID_Tpl   int PRIMARY KEY,
  _Name    nvarchar(255) COLLATE NOCASE,
  K_Mat    float,
  K_Work   float,
  K_Exp    float,
  _Qnt     int,
  _ByPart  bit,
  ID_Grp   int,
  ID_UnGrp int
);

CREATE TABLE TplPart (
  ID_Tpl  int,
  ID_Part int,
  _Name   nvarchar(255) COLLATE NOCASE,
  K_Mat   float,
  K_Work  float,
  K_Exp   float,
  _Qnt    int,
  _H      int,
  _B      int,
  _L      int
);

CREATE TABLE TplKit (
  ID_Tpl  int,
  ID_Part int,
  ID_Art  nvarchar(100) COLLATE NOCASE,
  ID_Item int,
  _Tip    nvarchar(1)   COLLATE NOCASE,
  _Qnt    float
);

CREATE TABLE TplPrm (
  ID_Tpl    int,
  ID_Param  int,
  ID_PrmVal int
);

-- bit: text 'True'/'False' (any case, spaces allowed) becomes 1/0; numbers stay as they are.
CREATE TRIGGER Art_bit_i AFTER INSERT ON Art
WHEN typeof(NEW._Ctrl)='text' OR typeof(NEW._Round)='text' BEGIN
  UPDATE Art SET
    _Ctrl  = CASE WHEN typeof(_Ctrl)='text'  THEN lower(trim(_Ctrl))  IN ('true','1') ELSE _Ctrl END,
    _Round = CASE WHEN typeof(_Round)='text' THEN lower(trim(_Round)) IN ('true','1') ELSE _Round END
  WHERE rowid=NEW.rowid;
END;
CREATE TRIGGER Art_bit_u AFTER UPDATE OF _Ctrl, _Round ON Art
WHEN typeof(NEW._Ctrl)='text' OR typeof(NEW._Round)='text' BEGIN
  UPDATE Art SET
    _Ctrl  = CASE WHEN typeof(_Ctrl)='text'  THEN lower(trim(_Ctrl))  IN ('true','1') ELSE _Ctrl END,
    _Round = CASE WHEN typeof(_Round)='text' THEN lower(trim(_Round)) IN ('true','1') ELSE _Round END
  WHERE rowid=NEW.rowid;
END;

-- Customer: the three bits, and _Date from 'M/d/yyyy' or 'dd.MM.yyyy' to 'yyyy-MM-dd'.
CREATE TRIGGER Customer_fix_i AFTER INSERT ON Customer
WHEN typeof(NEW._InWork)='text' OR typeof(NEW._Lock)='text' OR typeof(NEW._VidItog)='text'
  OR NEW._Date LIKE '%/%/%' OR NEW._Date LIKE '%.%.%' BEGIN
  UPDATE Customer SET
    _InWork  = CASE WHEN typeof(_InWork)='text'  THEN lower(trim(_InWork))  IN ('true','1') ELSE _InWork END,
    _Lock    = CASE WHEN typeof(_Lock)='text'    THEN lower(trim(_Lock))    IN ('true','1') ELSE _Lock END,
    _VidItog = CASE WHEN typeof(_VidItog)='text' THEN lower(trim(_VidItog)) IN ('true','1') ELSE _VidItog END,
    _Date = CASE
      WHEN _Date LIKE '%/%/%' THEN printf('%04d-%02d-%02d', CAST(substr(trim(_Date), -4) AS int),
        CAST(trim(_Date) AS int), CAST(substr(_Date, instr(_Date, '/') + 1) AS int))
      WHEN _Date LIKE '%.%.%' THEN printf('%04d-%02d-%02d', CAST(substr(trim(_Date), -4) AS int),
        CAST(substr(_Date, instr(_Date, '.') + 1) AS int), CAST(trim(_Date) AS int))
      ELSE _Date END
  WHERE rowid=NEW.rowid;
END;
CREATE TRIGGER Customer_fix_u AFTER UPDATE OF _InWork, _Lock, _VidItog, _Date ON Customer
WHEN typeof(NEW._InWork)='text' OR typeof(NEW._Lock)='text' OR typeof(NEW._VidItog)='text'
  OR NEW._Date LIKE '%/%/%' OR NEW._Date LIKE '%.%.%' BEGIN
  UPDATE Customer SET
    _InWork  = CASE WHEN typeof(_InWork)='text'  THEN lower(trim(_InWork))  IN ('true','1') ELSE _InWork END,
    _Lock    = CASE WHEN typeof(_Lock)='text'    THEN lower(trim(_Lock))    IN ('true','1') ELSE _Lock END,
    _VidItog = CASE WHEN typeof(_VidItog)='text' THEN lower(trim(_VidItog)) IN ('true','1') ELSE _VidItog END,
    _Date = CASE
      WHEN _Date LIKE '%/%/%' THEN printf('%04d-%02d-%02d', CAST(substr(trim(_Date), -4) AS int),
        CAST(trim(_Date) AS int), CAST(substr(_Date, instr(_Date, '/') + 1) AS int))
      WHEN _Date LIKE '%.%.%' THEN printf('%04d-%02d-%02d', CAST(substr(trim(_Date), -4) AS int),
        CAST(substr(_Date, instr(_Date, '.') + 1) AS int), CAST(trim(_Date) AS int))
      ELSE _Date END
  WHERE rowid=NEW.rowid;
END;

CREATE TRIGGER Prod_bit_i AFTER INSERT ON Prod WHEN typeof(NEW._ByPart)='text' BEGIN
  UPDATE Prod SET _ByPart = lower(trim(_ByPart)) IN ('true','1') WHERE rowid=NEW.rowid;
END;
CREATE TRIGGER Prod_bit_u AFTER UPDATE OF _ByPart ON Prod WHEN typeof(NEW._ByPart)='text' BEGIN
  UPDATE Prod SET _ByPart = lower(trim(_ByPart)) IN ('true','1') WHERE rowid=NEW.rowid;
END;

CREATE TRIGGER Tpl_bit_i AFTER INSERT ON Tpl WHEN typeof(NEW._ByPart)='text' BEGIN
  UPDATE Tpl SET _ByPart = lower(trim(_ByPart)) IN ('true','1') WHERE rowid=NEW.rowid;
END;
CREATE TRIGGER Tpl_bit_u AFTER UPDATE OF _ByPart ON Tpl WHEN typeof(NEW._ByPart)='text' BEGIN
  UPDATE Tpl SET _ByPart = lower(trim(_ByPart)) IN ('true','1') WHERE rowid=NEW.rowid;
END;

CREATE TRIGGER Kit_bit_i AFTER INSERT ON Kit WHEN typeof(NEW._CalcBy)='text' BEGIN
  UPDATE Kit SET _CalcBy = lower(trim(_CalcBy)) IN ('true','1') WHERE rowid=NEW.rowid;
END;
CREATE TRIGGER Kit_bit_u AFTER UPDATE OF _CalcBy ON Kit WHEN typeof(NEW._CalcBy)='text' BEGIN
  UPDATE Kit SET _CalcBy = lower(trim(_CalcBy)) IN ('true','1') WHERE rowid=NEW.rowid;
END;

CREATE TRIGGER Param_bit_i AFTER INSERT ON Param WHEN typeof(NEW._Visible)='text' BEGIN
  UPDATE Param SET _Visible = lower(trim(_Visible)) IN ('true','1') WHERE rowid=NEW.rowid;
END;
CREATE TRIGGER Param_bit_u AFTER UPDATE OF _Visible ON Param WHEN typeof(NEW._Visible)='text' BEGIN
  UPDATE Param SET _Visible = lower(trim(_Visible)) IN ('true','1') WHERE rowid=NEW.rowid;
END;

-- Rows the program needs to start (SCHEMA-NOTES §2). Company is read by row position:
-- 1 manager ("Исполнитель"), 2 address, 3 phone, 4 site, 12 logo picture path.
INSERT INTO Company VALUES (1, 'Исполнитель', NULL);
INSERT INTO Company VALUES (2, 'Адрес', NULL);
INSERT INTO Company VALUES (3, 'Телефон', NULL);
INSERT INTO Company VALUES (4, 'Сайт', NULL);
INSERT INTO Company VALUES (5, 'Поле 5', NULL);
INSERT INTO Company VALUES (6, 'Поле 6', NULL);
INSERT INTO Company VALUES (7, 'Поле 7', NULL);
INSERT INTO Company VALUES (8, 'Поле 8', NULL);
INSERT INTO Company VALUES (9, 'Поле 9', NULL);
INSERT INTO Company VALUES (10, 'Поле 10', NULL);
INSERT INTO Company VALUES (11, 'Поле 11', NULL);
INSERT INTO Company VALUES (12, 'Логотип', NULL);
INSERT INTO Grp VALUES (0, '', '-');
INSERT INTO UnGrp VALUES (0, 0, '-');
