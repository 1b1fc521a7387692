-- STAND-IN for the ERP's configuration database on SQL Server: the list of companies (CDN.Bazy),
-- two active and one inactive. Idempotent: it resets the database.
SET client_min_messages TO warning;
DROP SCHEMA IF EXISTS cdn CASCADE;
CREATE SCHEMA cdn;
CREATE TABLE cdn.bazy (baz_bazid int PRIMARY KEY, baz_nazwa varchar(40), baz_nazwabazy varchar(128), baz_nieaktywna int);
INSERT INTO cdn.bazy VALUES (1, 'Firma_Demo', 'CDN_Firma_Demo', 0), (2, 'Firma_Druga', 'CDN_Firma_Druga', 0),
  (3, 'Firma_Archiwum', 'CDN_Firma_Archiwum', 1);
