-- Stand-in for the Comarch ERP Optima databases on Microsoft SQL Server, which cannot be had:
-- PostgreSQL with the CDN tables and columns that src/ queries, text compared without regard to
-- case (citext), what T-SQL has and PostgreSQL lacks, the three dbo functions that Funkcje_SQL
-- creates, and sample data. Loaded by stubs/baza.sh into CDN_KNF_Konfiguracja (\connect below)
-- and CDN_Firma; dates are a day before the load.
\set ON_ERROR_STOP on
\connect CDN_KNF_Konfiguracja
CREATE EXTENSION citext;
CREATE SCHEMA cdn;
CREATE TABLE cdn.Bazy (Baz_BazID int PRIMARY KEY, Baz_Nazwa citext, Baz_Dostep citext, Baz_Nieaktywna int DEFAULT 0);
INSERT INTO cdn.Bazy VALUES (1, 'Firma', 'CDN_Firma', 0), (2, 'Archiwum', 'CDN_Archiwum', 1);
-- The sign-in service's plain stand-in: operators, and their values of the program's parameters.
CREATE TABLE JK_Operatorzy (Ope_Kod citext PRIMARY KEY, Ope_Haslo text);
CREATE TABLE JK_Operatorzy_Parametry (Ope_Kod citext, Par_Nazwa text, Par_Wartosc text);
INSERT INTO JK_Operatorzy VALUES ('ADMIN', 'admin1'), ('KASJER', 'kasjer1'), ('GOSC', 'gosc1');
INSERT INTO JK_Operatorzy_Parametry VALUES
 ('ADMIN', 'Czy operator jest administratorem <Tak / Nie>', 'Tak'),
 ('ADMIN', 'Czy operator widzi ceny <Tak/Nie>', 'Tak'),
 ('KASJER', 'Czy operator jest administratorem <Tak / Nie>', 'Nie'),
 ('KASJER', 'Czy operator widzi ceny <Tak/Nie>', 'Nie'),
 ('KASJER', 'Lista dostępnych typów dokumentów (puste - wszystkie dostępne)<PW;PZ;Cennik;WZ>', 'PZ;WZ'),
 ('GOSC', 'Lista dostępnych typów dokumentów (puste - wszystkie dostępne)<PW;PZ;Cennik;WZ>', 'ZD');

\connect CDN_Firma
CREATE EXTENSION citext;
CREATE SCHEMA cdn;
CREATE SCHEMA dbo;
CREATE SCHEMA sys;

-- What T-SQL has and PostgreSQL lacks.
CREATE FUNCTION getdate() RETURNS timestamp LANGUAGE sql STABLE AS 'SELECT localtimestamp::timestamp';
CREATE FUNCTION jk_minus_dni(timestamp, integer) RETURNS timestamp LANGUAGE sql IMMUTABLE AS 'SELECT $1 - make_interval(days => $2)';
CREATE OPERATOR - (LEFTARG = timestamp, RIGHTARG = integer, FUNCTION = jk_minus_dni);
CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = textcat);
CREATE FUNCTION isnull(anycompatible, anycompatible) RETURNS anycompatible LANGUAGE sql IMMUTABLE AS 'SELECT coalesce($1, $2)';
CREATE FUNCTION dateadd(text, integer, date) RETURNS date LANGUAGE sql IMMUTABLE AS 'SELECT $3 + $2';
CREATE VIEW sys.objects AS SELECT p.oid::int AS object_id, p.proname::text AS name FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace WHERE n.nspname = 'dbo';
CREATE FUNCTION object_id(text) RETURNS int LANGUAGE sql STABLE AS
 $$SELECT p.oid::int FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace WHERE n.nspname || '.' || p.proname = lower(translate($1, '[]', '')) LIMIT 1$$;

CREATE TABLE cdn.Kontrahenci (Knt_KntId int PRIMARY KEY, Knt_Kod citext, Knt_Nip citext, Knt_Nazwa1 citext);
CREATE TABLE cdn.TraNag (TrN_TrNID int PRIMARY KEY, TrN_TypDokumentu int, TrN_NumerPelny citext, TrN_DataDok timestamp, TrN_Bufor int DEFAULT 0, TrN_OdbID int, TrN_Opis citext);
CREATE TABLE cdn.TwrGrupy (TwG_GIDTyp int, TwG_GrOTyp int, TwG_GIDNumer int, TwG_Kod citext);
CREATE TABLE cdn.KodyJPKV7 (KV7_KV7ID int PRIMARY KEY, KV7_Kod citext, KV7_Rodzaj int);
CREATE TABLE cdn.Towary (Twr_TwrId int PRIMARY KEY, Twr_Kod citext, Twr_Nazwa citext, Twr_Opis citext, Twr_EAN citext, Twr_NumerKat citext, Twr_Stawka numeric(5,2),
 Twr_TwGGIDNumer int, Twr_SystemKaucyjnyRodzaj int, Twr_SystemKaucyjnyKwota numeric(18,4), Twr_SWW citext, Twr_JM citext, Twr_KV7ID int);
CREATE TABLE cdn.TraElem (TrE_TrEID int PRIMARY KEY, TrE_TrNId int, TrE_Lp int, TrE_TwrId int, TrE_TwrKod citext, TrE_TwrNazwa citext, TrE_TwrOpis citext, TrE_TwrEAN citext,
 TrE_TwrNumerKat citext, TrE_IloscJM numeric(18,4), TrE_Stawka numeric(5,2), TrE_Jm citext);
CREATE TABLE cdn.DefCeny (DfC_DfCId int PRIMARY KEY, DfC_Lp int, DfC_Nazwa citext);
CREATE TABLE cdn.TwrCeny (TwC_TwCID serial PRIMARY KEY, TwC_TwrID int, TwC_TwCNumer int, TwC_Wartosc numeric(15,2), TwC_Typ int);
CREATE TABLE cdn.DefAtrybuty (DeA_DeAId int PRIMARY KEY, DeA_Kod citext, DeA_Typ int, DeA_Format int);
CREATE TABLE cdn.TwrAtrybuty (TwA_TwAId serial PRIMARY KEY, TwA_TwrId int, TwA_DeAId int, TwA_WartoscTxt citext);
CREATE TABLE cdn.TraElemAtr (TrA_TrAId serial PRIMARY KEY, TrA_TrEId int, TrA_DeAId int, TrA_Wartosc citext);
CREATE TABLE cdn.TwrJMZ (TwJZ_TwJZId int PRIMARY KEY, TwJZ_TwrID int, TwJZ_JM citext, TwJZ_JMPrzelicznikM numeric, TwJZ_JMPrzelicznikL numeric);
CREATE TABLE cdn.Magazyny (Mag_MagId int PRIMARY KEY, Mag_Symbol citext, Mag_NieAktywny int DEFAULT 0);
CREATE TABLE cdn.TwrIlosci (TwI_TwIId serial PRIMARY KEY, TwI_TwrId int, TwI_MagId int, TwI_Data timestamp, TwI_Ilosc numeric(18,4), TwI_Rezerwacje numeric(18,4) DEFAULT 0,
 TwI_Braki numeric(18,4) DEFAULT 0, TwI_Zamowienia numeric(18,4) DEFAULT 0);

-- The three functions that Funkcje_SQL creates on SQL Server: the latest stock
-- row of the item in the warehouse up to the date; the scalar ones give NULL for zero.
CREATE FUNCTION dbo.JK_Dostepne_MAG_TWR(_Data varchar, _MAG_ID int, _Twr_ID int)
 RETURNS TABLE (TwrId int, MagId int, Kod citext, Dostepne numeric, Ilosc numeric, Braki numeric, Rezerwacje numeric, Zamowienia numeric, MagSymbol citext) LANGUAGE sql STABLE AS
 $$SELECT t.Twr_TwrId, m.Mag_MagId, t.Twr_Kod, i.TwI_Ilosc - i.TwI_Rezerwacje, i.TwI_Ilosc, i.TwI_Braki, i.TwI_Rezerwacje, i.TwI_Zamowienia, m.Mag_Symbol
   FROM cdn.TwrIlosci i JOIN cdn.Magazyny m ON m.Mag_MagId = i.TwI_MagId JOIN cdn.Towary t ON t.Twr_TwrId = i.TwI_TwrId
   WHERE i.TwI_TwrId = _Twr_ID AND i.TwI_MagId = _MAG_ID
     AND i.TwI_Data = (SELECT max(TwI_Data) FROM cdn.TwrIlosci WHERE TwI_TwrId = _Twr_ID AND TwI_MagId = _MAG_ID AND TwI_Data <= _Data::timestamp)$$;
CREATE FUNCTION dbo.JK_Dostepne_MAG_TWR_Scalar(_Data varchar, _MAG_ID int, _Twr_ID int) RETURNS numeric(18,4) LANGUAGE sql STABLE AS
 $$SELECT nullif((SELECT TwI_Ilosc - TwI_Rezerwacje FROM cdn.TwrIlosci WHERE TwI_TwrId = _Twr_ID AND TwI_MagId = _MAG_ID AND TwI_Data <= _Data::timestamp ORDER BY TwI_Data DESC LIMIT 1), 0)$$;
CREATE FUNCTION dbo.JK_FizycznaIlosc_MAG_TWR_Scalar(_Data varchar, _MAG_ID int, _Twr_ID int) RETURNS numeric(18,4) LANGUAGE sql STABLE AS
 $$SELECT nullif((SELECT TwI_Ilosc FROM cdn.TwrIlosci WHERE TwI_TwrId = _Twr_ID AND TwI_MagId = _MAG_ID AND TwI_Data <= _Data::timestamp ORDER BY TwI_Data DESC LIMIT 1), 0)$$;

-- Sample data of the company Firma.
INSERT INTO cdn.Kontrahenci VALUES (1, 'HURTOWNIA', '5250000000', 'Hurtownia Spożywcza Sp. z o.o.'), (2, 'KOWALSKI', '7770000000', 'Jan Kowalski');
INSERT INTO cdn.TwrGrupy VALUES (-16, -16, 10, 'NABIAŁ'), (-16, -16, 11, 'NAPOJE');
INSERT INTO cdn.KodyJPKV7 VALUES (1, 'GTU_01', 1), (2, 'SW', 2);
INSERT INTO cdn.Towary VALUES
 (1, 'MLEKO1', 'Mleko łaciate UHT 2% karton', 'Mleko pasteryzowane, po otwarciu przechowywać w lodówce', '5900000000011', 'KAT-001', 5, 10, 0, 0, '10.51', 'szt', 1),
 (2, 'WODA05', 'Woda mineralna 0,5l', 'Niegazowana', '5900000000028', 'KAT-002', 23, 11, 1, 0.5, '11.07', 'szt', 2),
 (3, 'PIWO', 'Piwo jasne pełne', 'Butelka zwrotna', '5900000000035', 'KAT-003', 23, 11, 3, 0.5, '11.05', 'but', NULL);
INSERT INTO cdn.DefCeny VALUES (1, 1, 'Detaliczna'), (2, 2, 'Hurtowa');
INSERT INTO cdn.TwrCeny (TwC_TwrID, TwC_TwCNumer, TwC_Wartosc, TwC_Typ) VALUES (1, 1, 4.99, 2), (1, 2, 3.90, 1), (2, 1, 1.63, 1), (2, 2, 1.20, 1), (3, 1, 6.49, 2);
INSERT INTO cdn.DefAtrybuty VALUES (1, 'ATR_EAN', 1, 1), (2, 'KOLOR', 1, 1), (3, 'DATA_WAZN', 1, 4);
INSERT INTO cdn.TwrAtrybuty (TwA_TwrId, TwA_DeAId, TwA_WartoscTxt) VALUES (1, 1, '2000000000015'), (1, 2, 'biały'), (1, 3, '82277'), (2, 1, '2000000000022'), (3, 1, '2000000000039');
INSERT INTO cdn.TwrJMZ VALUES (1, 1, 'opak', 1, 12), (2, 2, 'zgrzewka', 1, 6);
INSERT INTO cdn.Magazyny VALUES (1, 'MAGAZYN', 0), (2, 'SKLEP', 0), (3, 'STARY', 1);
INSERT INTO cdn.TwrIlosci (TwI_TwrId, TwI_MagId, TwI_Data, TwI_Ilosc, TwI_Rezerwacje) VALUES
 (1, 1, localtimestamp - interval '10 days', 5, 0), (1, 1, localtimestamp - interval '1 day', 10, 2), (1, 1, localtimestamp + interval '2 days', 99, 0),
 (1, 2, localtimestamp - interval '1 day', 3, 0), (2, 1, localtimestamp - interval '1 day', 4, 4), (3, 2, localtimestamp - interval '1 day', 6, 1);
INSERT INTO cdn.TraNag (TrN_TrNID, TrN_TypDokumentu, TrN_NumerPelny, TrN_DataDok, TrN_Bufor, TrN_OdbID, TrN_Opis)
SELECT id, typ, nr, date_trunc('day', localtimestamp) - make_interval(days => dni), bufor, 1 + id % 2, opis FROM (VALUES
 (1, 307, 'PZ/1/2026', 1, 0, 'Dostawa towaru do sklepu przy ulicy Długiej, zamówienie telefoniczne z poniedziałku'),
 (2, 307, 'PZ/2/2026', 10, 0, 'Stara dostawa'), (3, 307, 'PZ/3/2026', 1, 1, 'W buforze'),
 (4, 306, 'WZ/1/2026', 2, 0, 'Wydanie'), (5, 302, 'FS/1/2026', 1, 0, 'Faktura'), (6, 303, 'PW/1/2026', 1, 0, ''),
 (7, 304, 'RW/1/2026', 1, 0, ''), (8, 301, 'FZ/1/2026', 1, 0, ''), (9, 305, 'PA/1/2026', 1, 0, ''),
 (10, 308, 'RO/1/2026', 1, 0, 'Zamówienie'), (11, 310, 'BO/1/2026', 2, 0, 'Bilans otwarcia'), (12, 312, 'MM/1/2026', 1, 0, 'Przesunięcie'),
 (13, 317, 'PWP/1/2026', 1, 0, ''), (14, 318, 'RWS/1/2026', 1, 0, ''), (15, 309, 'ZD/1/2026', 1, 0, '')) AS d (id, typ, nr, dni, bufor, opis);
INSERT INTO cdn.TraElem SELECT n.TrN_TrNID * 10 + e.lp, n.TrN_TrNID, e.lp, t.Twr_TwrId, t.Twr_Kod, t.Twr_Nazwa || e.dopisek, t.Twr_Opis, t.Twr_EAN, t.Twr_NumerKat, e.ilosc, t.Twr_Stawka, t.Twr_JM
 FROM cdn.TraNag n CROSS JOIN (VALUES (1, 1, 3, ' (z dok.)'), (2, 2, 2, ''), (3, 3, 0, '')) AS e (lp, twr, ilosc, dopisek) JOIN cdn.Towary t ON t.Twr_TwrId = e.twr
 WHERE n.TrN_TrNID = 1 OR e.lp < 3;
UPDATE cdn.TraElem SET (TrE_TwrId, TrE_TwrKod, TrE_TwrNazwa, TrE_TwrOpis, TrE_TwrEAN, TrE_TwrNumerKat, TrE_Stawka, TrE_IloscJM) =
 (SELECT Twr_TwrId, Twr_Kod, Twr_Nazwa, Twr_Opis, Twr_EAN, Twr_NumerKat, Twr_Stawka, 4 FROM cdn.Towary WHERE Twr_TwrId = 2) WHERE TrE_TrEID = 41;
INSERT INTO cdn.TraElemAtr (TrA_TrEId, TrA_DeAId, TrA_Wartosc) VALUES (11, 2, 'czerwony'), (11, 3, '0');
