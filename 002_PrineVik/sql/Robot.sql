-- The call log table Robot of the TeliMan database, as dsRobot defines it (SQLite dialect:
-- the SQL Server stand-in runs this file at start when it is given as its 5th argument).
-- id is the table's own: a GUID (dsRobot: System.Guid, unique, not null) made when a row is added.
CREATE TABLE IF NOT EXISTS Robot (
    id UNIQUEIDENTIFIER NOT NULL PRIMARY KEY DEFAULT (lower(
        hex(randomblob(4)) || '-' || hex(randomblob(2)) || '-4' || substr(hex(randomblob(2)), 2) || '-' ||
        substr('89ab', 1 + (abs(random()) % 4), 1) || substr(hex(randomblob(2)), 2) || '-' || hex(randomblob(6)))),
    Calledid NVARCHAR,
    Callingid NVARCHAR,
    cpl NVARCHAR,
    cryst NVARCHAR,
    Datum DATETIME,
    Status NVARCHAR,
    Email INT
);
