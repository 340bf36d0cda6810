-- Stand-in for Optima's company database (MS SQL Server, which can't run here): PostgreSQL with the
-- CDN tables that JK_Zmien_RO reads, sample data, and the T-SQL forms that its queries use (see README).
CREATE OR REPLACE FUNCTION getdate() RETURNS timestamp LANGUAGE sql AS 'SELECT localtimestamp';
CREATE OR REPLACE FUNCTION format(numeric, text) RETURNS text LANGUAGE sql AS $$ SELECT trim(to_char($1, translate($2, '#', '9'))) $$;
DROP OPERATOR IF EXISTS + (text, text);
CREATE OPERATOR + (leftarg = text, rightarg = text, function = textcat);

DROP SCHEMA IF EXISTS cdn CASCADE;
CREATE SCHEMA cdn;

CREATE TABLE cdn.TraNag (
  TrN_TrNID int PRIMARY KEY, TrN_NumerPelny varchar(30) NOT NULL DEFAULT '', TrN_NumerObcy varchar(30) NOT NULL DEFAULT '',
  TrN_PodID int NOT NULL DEFAULT 0, TrN_PodmiotTyp int NOT NULL DEFAULT 1, TrN_PodNazwa1 varchar(50) NOT NULL DEFAULT '',
  TrN_PodNazwa2 varchar(50) NOT NULL DEFAULT '', TrN_PodNazwa3 varchar(50) NOT NULL DEFAULT '',
  TrN_Export int NOT NULL DEFAULT 0, TrN_Bufor int NOT NULL DEFAULT 0);

CREATE TABLE cdn.TraElem (
  TrE_TrEID int PRIMARY KEY, TrE_TrNId int NOT NULL REFERENCES cdn.TraNag, TrE_Lp int NOT NULL DEFAULT 0,
  TrE_TwrId int NOT NULL, TrE_TwrTyp int NOT NULL DEFAULT 1, TrE_TwrKod varchar(40) NOT NULL DEFAULT '',
  TrE_TwrNazwa varchar(255) NOT NULL DEFAULT '', TrE_TwrOpis varchar(1024) NOT NULL DEFAULT '',
  TrE_TwrEAN varchar(40) NOT NULL DEFAULT '', TrE_TwrNumerKat varchar(40) NOT NULL DEFAULT '',
  TrE_IloscJM numeric(15,4) NOT NULL DEFAULT 0, TrE_Jm varchar(20) NOT NULL DEFAULT 'szt',
  TrE_JMPrzelicznikL numeric(15,4) NOT NULL DEFAULT 1, TrE_CenaT numeric(15,4) NOT NULL DEFAULT 0,
  TrE_CenaWWD numeric(15,4) NOT NULL DEFAULT 0, TrE_Rabat numeric(5,2) NOT NULL DEFAULT 0,
  TrE_Stawka numeric(5,2) NOT NULL DEFAULT 23, TrE_Flaga int NOT NULL DEFAULT 2,
  TrE_KatID int, TrE_Kategoria varchar(50) NOT NULL DEFAULT '');

CREATE TABLE cdn.Magazyny (Mag_MagId int PRIMARY KEY, Mag_Nazwa varchar(50) NOT NULL DEFAULT '');

-- Stock of an item in a warehouse, as at a date.
CREATE TABLE cdn.TwrIlosci (TwI_TwrId int NOT NULL, TwI_MagId int NOT NULL REFERENCES cdn.Magazyny,
  TwI_Data date NOT NULL, TwI_Ilosc numeric(15,4) NOT NULL DEFAULT 0);

CREATE TABLE cdn.DefAtrybuty (DeA_DeAId int PRIMARY KEY, DeA_Kod varchar(40) NOT NULL DEFAULT '');

CREATE TABLE cdn.KntAtrybuty (KnA_DeAId int NOT NULL REFERENCES cdn.DefAtrybuty, KnA_PodmiotId int NOT NULL,
  KnA_PodmiotTyp int NOT NULL DEFAULT 1, KnA_WartoscTxt varchar(255) NOT NULL DEFAULT '');

-- Document 1: an EU customer (TrN_Export 1), confirmed. Document 2: a non-EU customer with a
-- default-warehouse attribute, still in the buffer.
INSERT INTO cdn.TraNag VALUES
  (1, 'FS/1/2026', 'ZAM/77/2026', 10, 1, 'Nordhandel', 'GmbH', 'Berlin', 1, 0),
  (2, 'FS/2/2026', 'PO-4411', 20, 1, 'Atlantic Trade', 'Ltd', 'London', 0, 1);

INSERT INTO cdn.TraElem (TrE_TrEID, TrE_TrNId, TrE_Lp, TrE_TwrId, TrE_TwrKod, TrE_TwrNazwa, TrE_TwrEAN, TrE_IloscJM, TrE_CenaT, TrE_CenaWWD, TrE_KatID, TrE_Kategoria) VALUES
  (11, 1, 1, 101, 'SRUBA-M8', 'Śruba M8', '5901234123457', 1200.5, 0.35, 0.35, NULL, ''),
  (12, 1, 2, 102, 'NAKRETKA-M8', 'Nakrętka M8', '5901234123464', 800, 0.12, 0.12, 3, 'Złączne'),
  (13, 1, 3, 103, 'PODKLADKA-8', 'Podkładka 8', '', 50, 0.05, 0.05, NULL, ''),
  (21, 2, 1, 101, 'SRUBA-M8', 'Śruba M8', '5901234123457', 300, 0.40, 0.40, NULL, ''),
  (22, 2, 2, 102, 'NAKRETKA-M8', 'Nakrętka M8', '5901234123464', 100, 0.15, 0.15, 3, 'Złączne');

INSERT INTO cdn.Magazyny VALUES (1, 'Magazyn główny'), (2, 'Magazyn główny a'), (3, 'Magazyn Plac'), (4, 'Magazyn Zewnętrzny');

INSERT INTO cdn.TwrIlosci VALUES
  (101, 1, '2026-01-01', 900), (101, 1, '2026-02-01', 1500.25), (101, 2, '2026-02-01', 40), (101, 3, '2026-02-01', 7.5),
  (101, 4, '2026-02-01', 3), (102, 1, '2026-02-01', 0), (102, 2, '2026-02-01', 12.5), (102, 3, '2026-02-01', 1234.5678),
  (103, 4, '2026-02-01', 4), (103, 1, '2099-01-01', 10);

INSERT INTO cdn.DefAtrybuty VALUES (1, 'MAGAZYN DOMYSLNY'), (2, 'OPIEKUN');
INSERT INTO cdn.KntAtrybuty VALUES (1, 20, 1, 'Magazyn Zewnętrzny'), (2, 10, 1, 'Jan Kowalski');
