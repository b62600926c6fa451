-- Sample databases for the SQLite stand-in of the Access engine (AccessSqlite.vb), built by
-- beispieldaten.sh. main is the client database (DB=), rt is hpr5db2 and rtn is hprhn. The rates
-- are invented by formula; they are no published table's values.
CREATE TABLE main.Mandant (id INTEGER PRIMARY KEY, MandantName TEXT);
INSERT INTO main.Mandant VALUES (1, 'Stadt Beispielhausen'), (2, 'Gemeinde Musterdorf'), (3, 'Zweckverband Nord');
CREATE TABLE main.Person (id INTEGER PRIMARY KEY, mid INTEGER, GebDat DATETIME, Geschlecht TEXT);
INSERT INTO main.Person (mid, GebDat, Geschlecht) VALUES
    (1, '1960-05-12', 'männlich'), (1, '1975-03-01', 'weiblich'),
    (2, '1990-07-20', 'männlich'), (2, NULL, 'weiblich'),
    (3, '1950-11-30', 'weiblich');

CREATE TEMP TABLE alter_ (x INTEGER);
WITH RECURSIVE a(x) AS (SELECT 0 UNION ALL SELECT x + 1 FROM a WHERE x < 115) INSERT INTO alter_ SELECT x FROM a;

CREATE TABLE rt.Richttafeln (Name TEXT);
INSERT INTO rt.Richttafeln VALUES ('Betriebstafel'), ('Tafel mit Leerzeichen'), ('Heubeck1998');
CREATE TABLE rt.Betriebstafel (Jahr INTEGER, qxg REAL, qyg REAL);
INSERT INTO rt.Betriebstafel SELECT x, x / 300.0, x / 400.0 FROM alter_;

CREATE TABLE rtn.DemoRichttafel (Jahr INTEGER, qxg REAL, qyg REAL);
INSERT INTO rtn.DemoRichttafel SELECT x, x / 1000.0, x / 2000.0 FROM alter_;
CREATE TABLE rtn.Heubeck1998 (Jahr INTEGER, qxg REAL, qyg REAL);
INSERT INTO rtn.Heubeck1998 SELECT x, x / 500.0, x / 900.0 FROM alter_;

-- Generation tables by birth year y: beispieldaten.sh makes M<y>/W<y> (y up to 2015) and
-- 2018M<y>/2018W<y> (y up to 2050) from these.
CREATE TEMP TABLE g2005 (y INTEGER, flds INTEGER, m REAL, w REAL);
CREATE TEMP TABLE g2018 (y INTEGER, flds INTEGER, mg REAL, mr REAL, wg REAL, wr REAL);
WITH RECURSIVE j(y) AS (SELECT 1930 UNION ALL SELECT y + 1 FROM j WHERE y < 2050)
INSERT INTO g2018 SELECT y, x, (x + (y - 1900) / 20.0) / 1000, (x + (y - 1900) / 20.0) / 500,
    (x + (y - 1900) / 20.0) / 2000, (x + (y - 1900) / 20.0) / 1000 FROM j, alter_;
INSERT INTO g2005 SELECT y, flds, (flds + (y - 1900) / 10.0) / 700, (flds + (y - 1900) / 10.0) / 1400 FROM g2018 WHERE y <= 2015;
