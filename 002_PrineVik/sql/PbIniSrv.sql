-- The DataBases table of the phone-book server's PbIniSrv.mdb, as PbIniSrvDataSet defines it.
-- Each row that is Enabled and SearchIn names a reference phone book: RefConnStr is its
-- connection string and RefTable its table (see RefBook.sql).
CREATE TABLE IF NOT EXISTS DataBases (
    id INTEGER NOT NULL PRIMARY KEY,
    Name NVARCHAR(255),
    Enabled BIT,
    ReadOnly SMALLINT,
    SearchIn BIT,
    Type NVARCHAR(255),
    CnnString NVARCHAR(255),
    FieldsFieldName NVARCHAR(255),
    Param NVARCHAR(255),
    SearchOpen BIT,
    SearchOpenDial BIT,
    OmitBrackets BIT,
    RefConnStr NVARCHAR(255),
    RefTable NVARCHAR(255),
    ActionType NVARCHAR(255),
    EnableForClient BIT
);
