-- The Protocol table of the TeliMan protocol database, TriusPath\TMServer\Protocol.mdb, that
-- frmMain.Log2Protocol writes each call to.
CREATE TABLE IF NOT EXISTS Protocol (
    id INTEGER PRIMARY KEY AUTOINCREMENT,
    Calledid NVARCHAR(50),
    Callingid NVARCHAR(50),
    Datum DATETIME
);
