-- STAND-IN for the ERP's company database on SQL Server: the tables and columns the program and
-- the ERP stand-in read, the ERP's own functions, what T-SQL gives for free (sys.objects,
-- OBJECT_ID, ISNULL, CONVERT, DATEADD as tsql_* helpers) and the sample data. Idempotent: it
-- resets the database. The dbo functions are created by the program (Funkcja_SQL).
SET client_min_messages TO warning;
DROP SCHEMA IF EXISTS cdn, dbo, sys CASCADE;
CREATE SCHEMA cdn;
CREATE SCHEMA dbo;
CREATE SCHEMA sys;

CREATE VIEW sys.objects AS
  SELECT p.oid::bigint AS object_id, p.proname::varchar AS name
  FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace WHERE n.nspname = 'dbo';
CREATE OR REPLACE FUNCTION public.object_id(nazwa text) RETURNS bigint LANGUAGE sql STABLE AS $$
  SELECT min(p.oid)::bigint FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace
  WHERE lower(n.nspname || '.' || p.proname) = lower(replace(replace(nazwa, '[', ''), ']', '')) $$;
CREATE OR REPLACE FUNCTION public.tsql_isnull(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE OR REPLACE FUNCTION public.tsql_isnull(text, integer) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2::text)';
CREATE OR REPLACE FUNCTION public.tsql_isnull(numeric, integer) RETURNS numeric LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE OR REPLACE FUNCTION public.tsql_isnull(timestamp, timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE OR REPLACE FUNCTION public.tsql_convert_datetime(text, integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT $1::timestamp';
-- style 120: yyyy-mm-dd hh:mi:ss, cut to the given length
CREATE OR REPLACE FUNCTION public.tsql_convert_nvarchar(integer, timestamp, integer) RETURNS text LANGUAGE sql IMMUTABLE AS
  $$ SELECT left(to_char($2, 'YYYY-MM-DD HH24:MI:SS'), $1) $$;
CREATE OR REPLACE FUNCTION public.tsql_dateadd(text, integer, timestamp) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
  $$ SELECT $3 + ($2 || ' ' || $1)::interval $$;

-- the ERP's functions
CREATE FUNCTION cdn.split(lista text, separator text) RETURNS TABLE(val text) LANGUAGE sql IMMUTABLE AS
  $$ SELECT trim(x) FROM unnest(string_to_array(lista, separator)) AS x $$;
-- a date attribute holds a day count from 1800-12-28
CREATE FUNCTION cdn.atrybutdatetimevalue(dni integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS
  $$ SELECT timestamp '1800-12-28' + dni * interval '1 day' $$;

CREATE TABLE cdn.defatrybuty (dea_deaid int PRIMARY KEY, dea_kod varchar(40), dea_typ int, dea_format int);
CREATE TABLE cdn.defatrelem (dae_daeid int PRIMARY KEY, dae_deaid int, dae_wartosc varchar(100));
CREATE TABLE cdn.kontrahenci (knt_kntid int PRIMARY KEY, knt_kod varchar(50) UNIQUE, knt_nazwa1 varchar(50),
  knt_nazwa2 varchar(50) DEFAULT '', knt_nazwa3 varchar(50) DEFAULT '', knt_nipe varchar(20) DEFAULT '', knt_finalny int DEFAULT 0,
  knt_ulica varchar(40) DEFAULT '', knt_kodpocztowy varchar(10) DEFAULT '', knt_miasto varchar(40) DEFAULT '', knt_adresdodatkowe varchar(100) DEFAULT '');
CREATE TABLE cdn.tranag (trn_trnid int PRIMARY KEY, trn_typdokumentu int, trn_bufor int, trn_numerpelny varchar(30),
  trn_numerobcy varchar(30) DEFAULT '', trn_podid int, trn_podnazwa1 varchar(50), trn_datadok timestamp, trn_dataope timestamp,
  trn_magzrdid int, trn_zwroconocalailosc int DEFAULT 1);
-- tre_treidzrd: the RO line a WZ line was made from (kept by the ERP stand-in)
CREATE TABLE cdn.traelem (tre_treid int PRIMARY KEY, tre_trnid int, tre_lp int, tre_twrid int, tre_twrkod varchar(40),
  tre_twrnazwa varchar(100), tre_iloscjm numeric(15,4), tre_treidzrd int DEFAULT 0);
CREATE TABLE cdn.traselem (trs_trsid int PRIMARY KEY, trs_treid int, trs_trsiddost int, trs_ilosc numeric(15,4),
  trs_wartosc numeric(15,2) DEFAULT 0, trs_dataope timestamp, trs_magid int, trs_twrid int, trs_treidwydania int DEFAULT 0,
  trs_zwrid int, trs_rodzaj int DEFAULT 0);
CREATE TABLE cdn.traselemcechy (tsc_trsid int PRIMARY KEY,
  tsc_cecha1_deaid int, tsc_cecha1_format int, tsc_cecha1_kod varchar(40), tsc_cecha1_wartosc varchar(100),
  tsc_cecha2_deaid int, tsc_cecha2_format int, tsc_cecha2_kod varchar(40), tsc_cecha2_wartosc varchar(100),
  tsc_cecha3_deaid int, tsc_cecha3_format int, tsc_cecha3_kod varchar(40), tsc_cecha3_wartosc varchar(100),
  tsc_cecha4_deaid int, tsc_cecha4_format int, tsc_cecha4_kod varchar(40), tsc_cecha4_wartosc varchar(100),
  tsc_cecha5_deaid int, tsc_cecha5_format int, tsc_cecha5_kod varchar(40), tsc_cecha5_wartosc varchar(100),
  tsc_cecha6_deaid int, tsc_cecha6_format int, tsc_cecha6_kod varchar(40), tsc_cecha6_wartosc varchar(100),
  tsc_cecha7_deaid int, tsc_cecha7_format int, tsc_cecha7_kod varchar(40), tsc_cecha7_wartosc varchar(100),
  tsc_cecha8_deaid int, tsc_cecha8_format int, tsc_cecha8_kod varchar(40), tsc_cecha8_wartosc varchar(100),
  tsc_cecha9_deaid int, tsc_cecha9_format int, tsc_cecha9_kod varchar(40), tsc_cecha9_wartosc varchar(100),
  tsc_cecha10_deaid int, tsc_cecha10_format int, tsc_cecha10_kod varchar(40), tsc_cecha10_wartosc varchar(100));
CREATE TABLE cdn.traselemdost (tsd_tsdid int PRIMARY KEY, tsd_trsid int, tsd_treid int, tsd_ilosc numeric(15,4), tsd_iloscdostepna numeric(15,4),
  tsd_cecha1_deaid int, tsd_cecha1_format int, tsd_cecha1_wartosc varchar(100), tsd_cecha2_deaid int, tsd_cecha2_format int, tsd_cecha2_wartosc varchar(100),
  tsd_cecha3_deaid int, tsd_cecha3_format int, tsd_cecha3_wartosc varchar(100), tsd_cecha4_deaid int, tsd_cecha4_format int, tsd_cecha4_wartosc varchar(100),
  tsd_cecha5_deaid int, tsd_cecha5_format int, tsd_cecha5_wartosc varchar(100), tsd_cecha6_deaid int, tsd_cecha6_format int, tsd_cecha6_wartosc varchar(100),
  tsd_cecha7_deaid int, tsd_cecha7_format int, tsd_cecha7_wartosc varchar(100), tsd_cecha8_deaid int, tsd_cecha8_format int, tsd_cecha8_wartosc varchar(100),
  tsd_cecha9_deaid int, tsd_cecha9_format int, tsd_cecha9_wartosc varchar(100), tsd_cecha10_deaid int, tsd_cecha10_format int, tsd_cecha10_wartosc varchar(100));
CREATE TABLE cdn.twrzasoby (twz_twzid int PRIMARY KEY, twz_twrid int, twz_magid int, twz_trsiddost int, twz_ilosc numeric(15,4),
  twz_wartosc numeric(15,2), twz_data timestamp);
CREATE TABLE cdn.twratrybuty (twa_twaid int PRIMARY KEY, twa_twrid int, twa_deaid int);
CREATE TABLE cdn.twrkntatrybuty (tka_tkaid int PRIMARY KEY, tka_twaid int, tka_podmiotid int, tka_wartosctxt varchar(100));

-- 38: expiry date (format 4, a day count); 39 text, 40 dictionary, 41 number; 97: days a customer requires
INSERT INTO cdn.defatrybuty VALUES (38, 'DATA WAŻNOŚCI', 1, 4), (39, 'KOLOR', 1, 1), (40, 'ROZMIAR', 1, 3), (41, 'WAGA', 1, 2), (97, 'ILOŚĆ DNI', 2, 2);
INSERT INTO cdn.defatrelem VALUES (1, 40, 'M'), (2, 40, 'L'), (3, 40, 'S');
INSERT INTO cdn.kontrahenci (knt_kntid, knt_kod, knt_nazwa1, knt_nipe) VALUES (1, 'SKLEP_LIPA', 'Sklep Pod Lipą', '5260250274'),
  (2, 'HURT_ZORZA', 'Hurtownia Zorza', '7740001454'), (3, '!NIEOKREŚLONY!', 'Nieokreślony', ''), (4, 'MLECZARNIA', 'Mleczarnia Łąka', '1180007834');

-- a delivery (PZ, 307) of milk (1) and cheese (2); yoghurt (3) has no stock
INSERT INTO cdn.tranag VALUES (100, 307, 0, 'PZ/1/2026', 'F/77/2026', 4, 'Mleczarnia Łąka', '2026-11-02', '2026-11-02', 1, 1);
INSERT INTO cdn.traelem VALUES (1001, 100, 1, 1, 'MLEKO', 'Mleko 3,2%', 5), (1002, 100, 2, 1, 'MLEKO', 'Mleko 3,2%', 20),
  (1003, 100, 3, 1, 'MLEKO', 'Mleko 3,2%', 3), (1004, 100, 4, 2, 'SER', 'Ser żółty', 4), (1005, 100, 5, 2, 'SER', 'Ser żółty', 3),
  (1006, 100, 6, 1, 'MLEKO', 'Mleko 3,2%', 50);
INSERT INTO cdn.traselem (trs_trsid, trs_treid, trs_trsiddost, trs_ilosc, trs_wartosc, trs_dataope, trs_magid, trs_twrid) VALUES
  (501, 1001, 501, 5, 15, '2026-11-02', 1, 1), (502, 1002, 502, 20, 60, '2026-11-02', 1, 1), (503, 1003, 503, 3, 9, '2026-11-02', 1, 1),
  (504, 1004, 504, 4, 40, '2026-11-02', 1, 2), (505, 1005, 505, 3, 30, '2026-11-02', 1, 2), (506, 1006, 506, 50, 150, '2026-11-02', 2, 1);
INSERT INTO cdn.traselemcechy (tsc_trsid, tsc_cecha1_deaid, tsc_cecha1_format, tsc_cecha1_kod, tsc_cecha1_wartosc,
  tsc_cecha2_deaid, tsc_cecha2_format, tsc_cecha2_kod, tsc_cecha2_wartosc, tsc_cecha3_deaid, tsc_cecha3_format, tsc_cecha3_kod, tsc_cecha3_wartosc) VALUES
  (501, 38, 4, 'DATA WAŻNOŚCI', '82563', 39, 1, 'KOLOR', 'Biały', 40, 3, 'ROZMIAR', 'M'),
  (502, 38, 4, 'DATA WAŻNOŚCI', '82608', 39, 1, 'KOLOR', 'Biały', 40, 3, 'ROZMIAR', 'L'),
  (503, 38, 4, 'DATA WAŻNOŚCI', '82563', 39, 1, 'KOLOR', 'Kremowy', 40, 3, 'ROZMIAR', 'M'),
  (504, 38, 4, 'DATA WAŻNOŚCI', '82589', 39, 1, 'KOLOR', 'Żółty', 40, 3, 'ROZMIAR', 'S'),
  (505, 38, 4, 'DATA WAŻNOŚCI', '82658', 39, 1, 'KOLOR', 'Żółty', 40, 3, 'ROZMIAR', 'S'),
  (506, 38, 4, 'DATA WAŻNOŚCI', '82608', 39, 1, 'KOLOR', 'Biały', 40, 3, 'ROZMIAR', 'L');
INSERT INTO cdn.twrzasoby VALUES (1, 1, 1, 501, 5, 15, '2026-11-02'), (2, 1, 1, 502, 20, 60, '2026-11-02'), (3, 1, 1, 503, 3, 9, '2026-11-02'),
  (4, 2, 1, 504, 4, 40, '2026-11-02'), (5, 2, 1, 505, 3, 30, '2026-11-02'), (6, 1, 2, 506, 50, 150, '2026-11-02');

-- customer reservation orders (RO, 308): RO/1 open, RO/2 partly realized, RO/3 fully returned, RO/4 a draft
INSERT INTO cdn.tranag VALUES (10, 308, 0, 'RO/1/2026', '', 1, 'Sklep Pod Lipą', '2026-12-01', '2026-12-01', 1, 1),
  (11, 308, 0, 'RO/2/2026', '', 2, 'Hurtownia Zorza', '2026-12-02', '2026-12-02', 1, 2),
  (12, 308, 0, 'RO/3/2026', '', 1, 'Sklep Pod Lipą', '2026-12-03', '2026-12-03', 1, 3),
  (13, 308, 1, 'RO/4/2026', '', 2, 'Hurtownia Zorza', '2026-12-04', '2026-12-04', 1, 1);
INSERT INTO cdn.traelem (tre_treid, tre_trnid, tre_lp, tre_twrid, tre_twrkod, tre_twrnazwa, tre_iloscjm) VALUES
  (2001, 10, 1, 1, 'MLEKO', 'Mleko 3,2%', 10), (2002, 10, 2, 2, 'SER', 'Ser żółty', 6), (2003, 10, 3, 3, 'JOGURT', 'Jogurt naturalny', 2),
  (2004, 11, 1, 1, 'MLEKO', 'Mleko 3,2%', 12), (2005, 12, 1, 1, 'MLEKO', 'Mleko 3,2%', 1), (2006, 13, 1, 2, 'SER', 'Ser żółty', 1);
-- the open quantities of the RO lines
INSERT INTO cdn.traselem (trs_trsid, trs_treid, trs_trsiddost, trs_ilosc, trs_dataope, trs_magid, trs_twrid) VALUES
  (601, 2001, 0, 10, '2026-12-01', 1, 1), (602, 2002, 0, 6, '2026-12-01', 1, 2), (603, 2003, 0, 2, '2026-12-01', 1, 3),
  (604, 2004, 0, 4, '2026-12-02', 1, 1), (605, 2005, 0, 1, '2026-12-03', 1, 1), (606, 2006, 0, 1, '2026-12-04', 1, 2);

-- days of shelf life each customer requires (attribute 97)
INSERT INTO cdn.twratrybuty VALUES (1, 1, 97), (2, 2, 97), (3, 3, 97);
INSERT INTO cdn.twrkntatrybuty VALUES (1, 1, 1, '30'), (2, 1, 2, '45'), (3, 2, 1, '14');
