Imports System.IO
Imports Xunit

''' <summary>
''' Each call logged to SQL Server (table Robot) and to the TeliMan protocol
''' database, through frmMain's call handling.
''' </summary>
Public Class CallLogTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own directory, SQLite
    ''' files and server process, and starts from empty tables.
    ''' </summary>
    Private ReadOnly dir As String = TempDir()
    Private ReadOnly robotDb As String = Path.Combine(dir, "TeliMan.sqlite")
    Private ReadOnly protocolDb As String
    Private ReadOnly server As Process
    Private ReadOnly c As PrineVik.GlobalConfig = NewConfig()

    Public Sub New()
        ' Dispose kills server, so this call has to leave the field set as well as return the
        ' server address.
        c.sSpyServer = StartSqlServer(robotDb, server)
        c.sSpyDatabase = "TeliMan"
        c.sSpyUser = "TeliMan"
        c.sSpyPassword = "geheim"
        ' The prefixes show up in the stored calling number: 301234567 is written to Robot as
        ' 0301234567 (sSpyPrefix) and to Protocol as 9301234567 (sProtocolPrefix).
        c.sSpyPrefix = "0"
        c.sProtocolPrefix = "9"
        ' The TriusPath root gets a TMConfig folder holding an empty TMS_Config.mdb and a TMServer
        ' folder holding Protocol.mdb.
        Directory.CreateDirectory(Path.Combine(dir, "TMConfig"))
        File.WriteAllText(Path.Combine(dir, "TMConfig", "TMS_Config.mdb"), "")
        Directory.CreateDirectory(Path.Combine(dir, "TMServer"))
        protocolDb = MakeDb(Path.Combine(dir, "TMServer", "Protocol.mdb"), "Protocol.sql")
        ' Set last, once the folders under dir exist; Dispose sets it to Nothing so a later test
        ' does not find this directory.
        SetReg("", "TriusPath", dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SetReg("", "TriusPath", Nothing)
        server.Kill()
    End Sub

    Private Sub RunCall()
        Dim f = OpenMain(c)
        Try
            ' Replay is asked for one call and returns how many were handled, so 1 here means the
            ' busy call from 301234567 to 45 went through frmMain's call handling.
            Assert.Equal(1, Replay(f, 1, IncomingBusy("301234567", "45")))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub CallIsLoggedToRobotAndProtocol()
        c.LogToSQL = True
        c.LogToProtocol = True
        RunCall()
        Dim today As Date = Date.Today
        Dim robot = Query(robotDb, "SELECT Calledid, Callingid, cpl, cryst, Status, Email, CAST(Datum AS TEXT), length(id) FROM Robot")
        Assert.Equal(1, robot.Count)
        ' Columns come back joined by '|'. Only the date part of Datum is compared, because the
        ' time of day changes from run to run.
        Assert.StartsWith("45|0301234567|2|1|ecBusy||" & today.ToString("yyyy-MM-dd") & " ", robot(0))
        ' The id is checked only by its length, 36.
        Assert.EndsWith("|36", robot(0))
        Dim protocol = Query(protocolDb, "SELECT Calledid, Callingid, CAST(Datum AS TEXT) FROM Protocol")
        Assert.Equal(1, protocol.Count)
        ' Protocol keeps the date as dd.MM.yyyy, while Robot gives it back as yyyy-MM-dd.
        Assert.StartsWith("45|9301234567|" & today.ToString("dd.MM.yyyy") & " ", protocol(0))
    End Sub

    <Fact>
    Public Sub NothingIsWrittenWithLoggingOff()
        ' Neither LogToSQL nor LogToProtocol is set, so this test runs with the values NewConfig
        ' gives.
        RunCall()
        Assert.Empty(Query(robotDb, "SELECT * FROM Robot"))
        Assert.Empty(Query(protocolDb, "SELECT * FROM Protocol"))
    End Sub

    <Fact>
    Public Sub WrongSqlPasswordWritesNothingAndLogsTheError()
        c.LogToSQL = True
        c.sSpyPassword = "falsch"
        Dim errFile As String = Nothing
        Dim f = OpenMain(c)
        Try
            errFile = PrineVik.ErrLog.LogFileName
            ' The log's current length is recorded so that only text written during this call is
            ' searched. It is 0 if the file does not exist yet.
            Dim before As Long = If(File.Exists(errFile), New FileInfo(errFile).Length, 0)
            Replay(f, 1, IncomingBusy("301234567", "45"))
            Assert.Empty(Query(robotDb, "SELECT * FROM Robot"))
            Using fs As New FileStream(errFile, FileMode.Open, FileAccess.Read)
                fs.Seek(before, SeekOrigin.Begin)
                Assert.Contains("ERR : clsSQLDatabase DoSQLCommandNoQuery: Login failed for user 'TeliMan'", New StreamReader(fs).ReadToEnd())
            End Using
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub SqlInsertSendsEachFieldType()
        Exec(robotDb, "CREATE TABLE T (s NVARCHAR, i INT, d FLOAT, b BIT, dt DATETIME)")
        PrineVik.ErrLog = New PrineVik.LogModule
        Dim db As New PrineVik.clsSQLDatabase
        db.mServer = c.sSpyServer
        db.mDatabase = "TeliMan"
        db.mUser = "TeliMan"
        db.mPassword = "geheim"
        Dim fields As New Collection
        For Each t In {PrineVik.clsSQLDatabase.eFieldDataType.TYPE_STRING, PrineVik.clsSQLDatabase.eFieldDataType.TYPE_INTEGER,
                       PrineVik.clsSQLDatabase.eFieldDataType.TYPE_DOUBLE, PrineVik.clsSQLDatabase.eFieldDataType.TYPE_BOOL,
                       PrineVik.clsSQLDatabase.eFieldDataType.TYPE_DATETIME}
            Dim fv As New PrineVik.clsSQLDatabase.rFieldValue
            fv.eFieldType = t
            ' The column name is picked by CInt(t), so the enum values must be 0 to 4 in the
            ' listed order. For example, TYPE_DOUBLE is 2, which gives "d".
            fv.sFieldName = {"s", "i", "d", "b", "dt"}(CInt(t))
            ' Every field carries all five values; the stored row shows that only the one matching
            ' eFieldType is sent. The apostrophe in "it's" comes back unchanged.
            fv.sValue = "it's"
            fv.iValue = 42
            fv.dValue = -1.125
            fv.bValue = True
            fv.dtValue = New Date(2024, 5, 17, 12, 0, 0, 750)
            fields.Add(fv)
        Next
        Assert.True(db.InsertRecord("T", fields))
        ' -1.125 comes back as -1.13, and the 750 ms are not in the text form of dt.
        Assert.Equal({"it's|42|-1.13|True|2024-05-17 12:00:00"}, Query(robotDb, "SELECT s, i, d, b, CAST(dt AS TEXT) FROM T"))
    End Sub

End Class
