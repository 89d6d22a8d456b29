Imports System.IO
Imports Xunit

''' <summary>
''' An incoming call looked up in the reference phone books through frmMain.
''' </summary>
Public Class CallerLookupTests
    Implements IDisposable

    ''' <summary>
    ''' Opened in the constructor and closed in Dispose, so each test gets its own form.
    ''' </summary>
    Private ReadOnly f As PrineVik.frmMain

    Public Sub New()
        ' With CountryCode 49 and AreaCode 030, a local 1234567 completes to "+49 301234567": the
        ' area code loses its leading 0.
        SetReg("Call Parameters", "CountryCode", "49")
        SetReg("Call Parameters", "AreaCode", "030")
        Dim dir As String = TempDir()
        Dim pbini As String = MakeDb(Path.Combine(dir, "PbIniSrv.mdb"), "PbIniSrv.sql")
        Dim book As String = MakeDb(Path.Combine(dir, "Kunden.mdb"), "RefBook.sql")
        Exec(pbini, "INSERT INTO DataBases (id, Name, Enabled, SearchIn, RefConnStr, RefTable) VALUES (1, 'Kunden', 1, 1, ?, 'RefContacts')",
             "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & book)
        ' A second, disabled entry (Enabled 0) points at the same book file.
        Exec(pbini, "INSERT INTO DataBases (id, Name, Enabled, SearchIn, RefConnStr, RefTable) VALUES (2, 'Aus', 0, 1, ?, 'RefContacts')",
             "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & book)
        ' The second value is the completed form of the first, so CompleteNumber("1234567")
        ' matches it.
        Exec(book, "INSERT INTO RefContacts VALUES ('1234567', '+49 301234567', 'Anna', 'Berg', 'Berg GmbH')")
        ' "+49 40 7654321" is not what 7654321 completes to ("+49 307654321"), so this contact is
        ' found only by its raw number.
        Exec(book, "INSERT INTO RefContacts VALUES ('7654321', '+49 40 7654321', 'Max', 'Kern', 'Kern AG')")
        Dim c = NewConfig()
        c.PbIniPath = pbini
        f = OpenMain(c)
        f.RestartRefDb()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMain(f)
    End Sub

    <Fact>
    Public Sub KnownCallerByCompleteNumberShowsContactAndPopsUpFor10Seconds()
        ' Hidden first, so f.Visible afterwards can only come from the call's popup.
        f.Hide()
        Assert.Equal(1, Replay(f, 1, IncomingBusy("1234567", "45")))
        ' Only the enabled book is searched, so the contact appears once.
        Assert.Equal({"+49 301234567|Anna|Berg|Berg GmbH|Kunden"}, Rows(f))
        Assert.True(f.Visible)
        ' Waits up to 11000 ms, just over the 10 seconds in the test name.
        Assert.True(Pump(11000, Function() Not f.Visible), "the popup hides again")
    End Sub

    <Fact>
    Public Sub CallerFoundOnlyByRawNumberThroughSearchAll()
        Replay(f, 1, IncomingBusy("7654321", "45"))
        Assert.Equal({"+49 40 7654321|Max|Kern|Kern AG|Kunden"}, Rows(f))
    End Sub

    <Fact>
    Public Sub UnknownCallerGivesNichtGefundenRowUnlessShowFoundRecordOnly()
        Replay(f, 1, IncomingBusy("999888", "45"))
        ' An unknown caller still gets a row: its completed number, empty name columns and "Nicht
        ' gefunden".
        Assert.Equal({"+49 30999888||||Nicht gefunden"}, Rows(f))
        PrineVik.gCfg.ShowFoundRecordOnly = True
        Replay(f, 1, IncomingBusy("999777", "45", 2))
        ' With ShowFoundRecordOnly, the second unknown caller adds no row, so the count stays at
        ' 1.
        Assert.Equal(1, f.FindListView.Items.Count)
    End Sub

    <Fact>
    Public Sub PhoneBookReadThatFailsReleasesTheBook()
        Dim book As String = MakeDb(Path.Combine(TempDir(), "Kunden.mdb"), "RefBook.sql")
        Exec(book, "INSERT INTO RefContacts VALUES ('1234567', '+49 301234567', 'Anna', 'Berg', 'Berg GmbH')")
        Dim db As New PrineVik.clsMdbDatabase With {.mFile = book}
        Dim fv As New PrineVik.clsMdbDatabase.rFieldValue
        fv.sFieldName = "FirstName"
        ' FirstName holds text ('Anna') but is requested as TYPE_INTEGER, so GetRecord returns
        ' Nothing. The DELETE that follows still removes 1 row, which shows the book is not held
        ' after the failure.
        fv.eFieldType = PrineVik.clsMdbDatabase.eFieldDataType.TYPE_INTEGER
        Dim fields As New Collection
        fields.Add(fv)
        Assert.Null(db.GetRecord("RefContacts", "PhoneNumber", "1234567", fields))
        Assert.Equal(1, Exec(book, "DELETE FROM RefContacts"))
    End Sub

    <Fact>
    Public Sub CompleteNumberRules()
        Assert.Equal("+49 301234567", f.CompleteNumber("0049 30 1234567"))
        Assert.Equal("+49 301234567", f.CompleteNumber("1234567"))
        Assert.Equal("+49 301234567", f.CompleteNumber("+49 (0)30 1234567"))
        ' "01033 01234567" loses 01033 and the leading 0 of what follows.
        Assert.Equal("+49 1234567", f.CompleteNumber("01033 01234567"))
        ' Short numbers such as "12-3" keep only their digits and get no codes.
        Assert.Equal("123", f.CompleteNumber("12-3"))
        SetReg("Call Parameters", "CountryCode", "420")
        ' With 420, "1001234567" keeps only "34567".
        Assert.Equal("+420 34567", f.CompleteNumber("1001234567"))
        Assert.Equal("+420 777123456", f.CompleteNumber("777123456"))
        SetReg("Call Parameters", "AreaCode", " ")
        ' An area code of " " makes CompleteNumber return its input unchanged.
        Assert.Equal("12-3 45", f.CompleteNumber("12-3 45"))
    End Sub

End Class

''' <summary>
''' Without a reference database every caller gets a "Nicht verbunden" row, and the list keeps the
''' newest 50.
''' </summary>
Public Class NoReferenceDatabaseTests

    <Fact>
    Public Sub NichtVerbundenRowsAndAtMost50()
        SetReg("Call Parameters", "CountryCode", "49")
        SetReg("Call Parameters", "AreaCode", "030")
        Dim f = OpenMain(NewConfig())
        Try
            f.RestartRefDb()
            Dim lines As New List(Of String)
            ' 51 calls from 100001 to 100051, one more than the list keeps.
            For i As Integer = 1 To 51
                lines.AddRange(IncomingBusy((100000 + i).ToString(), "45", i))
            Next
            Assert.Equal(51, Replay(f, 51, lines.ToArray()))
            Dim r = Rows(f)
            Assert.Equal(50, r.Count)
            ' Newest first: row 0 is the last call, and row 49 is the second call, so 100001 has
            ' been dropped.
            Assert.Equal("+49 30100051||||Nicht verbunden", r(0))
            Assert.Equal("+49 30100002||||Nicht verbunden", r(49))
        Finally
            CloseMain(f)
        End Try
    End Sub

End Class
