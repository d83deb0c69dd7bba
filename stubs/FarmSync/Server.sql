-- Stands in for the synchronisation server's database (Settings.Server, "FarmSync.Example"), which
-- cannot be had. The ADODB replacement opens $FARMSYNC_DATA/<server>.mdb when a connection names the
-- server. That database is BrisaLin/Database/Schema.sql + Queries.sql + StaticData.sql (the
-- same tables, saved queries and static data the program's own database holds: the server keeps
-- the farmers/clients, farms, groups and years in the same tables) + this file, built by
-- make-server.sh.
--
-- As the licence and billing stand-in it sells nothing: every purchase request is recorded and
-- refused, and no licence or expiry date is granted.

CREATE TABLE LicensePurchase (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    Licences INTEGER,
    Status TEXT COLLATE NOCASE NOT NULL,
    Requested DATETIME
);

-- (number of licences) -> records the request; the answer is read back from the newest row.
INSERT INTO SavedQueries (Name, SqlText) VALUES
('PurchaseLicences',
'INSERT INTO LicensePurchase (Licences, Status, Requested) VALUES (?, ''Refused'', datetime(''now'', ''localtime''))');
