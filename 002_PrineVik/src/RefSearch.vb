''' <summary>
''' Looks callers up in the reference phone books that the DataBases table of PbIniSrv.mdb lists.
''' </summary>
Public Class RefSearch

    ''' <summary>
    ''' Set by TMRefOpen and cleared by TMRefClose or by a failed open. Books reads it, so a search
    ''' before a successful open finds no books and returns False.
    ''' </summary>
    Private ds As PbIniSrvDataSet

    Public Function GetRefDB() As String
        Return gCfg.GetPbIniConnectionStr()
    End Function

    ''' <summary>
    ''' Loads the DataBases table. True when a book is Enabled and SearchIn.
    ''' </summary>
    Public Function TMRefOpen(ByVal sConnection As String) As Boolean
        Try
            ds = New PbIniSrvDataSet
            Dim da As New OleDb.OleDbDataAdapter("SELECT * FROM DataBases", sConnection)
            da.Fill(ds.DataBases)
            ' Success needs at least one row with both Enabled and SearchIn set and not null. A
            ' table that loads but lists no such book still gives False, and ds stays loaded.
            Return Books().Count > 0
        Catch ex As Exception
            ErrLog.ErrorAction("RefSearch.TMRefOpen " & ex.ToString)
            ds = Nothing
            Return False
        End Try
    End Function

    Public Sub TMRefClose()
        ds = Nothing
    End Sub

    ''' <summary>
    ''' SearchComplete matches on the CompletePhoneNumber column and SearchAll on PhoneNumber; both
    ''' run the same per-book Search.
    ''' </summary>
    Public Function SearchComplete(ByVal refc As RefContact, ByVal suItems As Collection) As Boolean
        Return Search(refc, suItems, "CompletePhoneNumber")
    End Function

    Public Function SearchAll(ByVal refc As RefContact, ByVal suItems As Collection) As Boolean
        Return Search(refc, suItems, "PhoneNumber")
    End Function

    Private Function Books() As List(Of PbIniSrvDataSet.DataBasesRow)
        Dim l As New List(Of PbIniSrvDataSet.DataBasesRow)
        If ds Is Nothing Then Return l
        For Each r As PbIniSrvDataSet.DataBasesRow In ds.DataBases
            If Not r.IsEnabledNull AndAlso Not r.IsSearchInNull AndAlso r.Enabled AndAlso r.SearchIn Then l.Add(r)
        Next
        Return l
    End Function

    ''' <summary>
    ''' Adds a RefContact for the first row of each book whose sColumn is refc.NumToFind.
    ''' </summary>
    Private Function Search(ByVal refc As RefContact, ByVal suItems As Collection, ByVal sColumn As String) As Boolean
        Dim bFound As Boolean = False
        Dim fields As New Collection
        ' The values are read back by position below (0 PhoneNumber through 4 Company), so this
        ' order and those indexes must change together.
        For Each sName As String In {"PhoneNumber", "CompletePhoneNumber", "FirstName", "LastName", "Company"}
            Dim fv As New clsMdbDatabase.rFieldValue
            fv.sFieldName = sName
            fv.eFieldType = clsMdbDatabase.eFieldDataType.TYPE_STRING
            fields.Add(fv)
        Next
        For Each r As PbIniSrvDataSet.DataBasesRow In Books()
            Try
                Dim db As New clsMdbDatabase
                db.m_WriteToLog = AddressOf ErrLog.ErrorAction
                ' Only the Data Source part of the book's RefConnStr is handed on; its other
                ' connection-string parts are not used here.
                db.mFile = New OleDb.OleDbConnectionStringBuilder(r.RefConnStr).DataSource
                ' Nothing back means this book has no matching row, so it adds no contact.
                Dim res As Collection = db.GetRecord(r.RefTable, sColumn, refc.NumToFind, fields)
                If res IsNot Nothing Then
                    Dim v As New List(Of String)
                    For Each fv As clsMdbDatabase.rFieldValue In res
                        v.Add(fv.sValue)
                    Next
                    Dim c As New RefContact
                    c.NumToFind = refc.NumToFind
                    c.PhoneNumber = v(0)
                    c.CompletePhoneNumber = v(1)
                    c.FirstName = v(2)
                    c.LastName = v(3)
                    c.Company = v(4)
                    c.Database = r.Name
                    ' suItems is appended to, never cleared, so entries from earlier searches
                    ' stay.
                    suItems.Add(c)
                    bFound = True
                End If
            Catch ex As Exception
                ' A failing book is logged and skipped, and the remaining books are still
                ' searched. For example, three enabled books, one failing and one matching, add
                ' one contact and return True.
                ErrLog.ErrorAction("RefSearch.Search " & ex.ToString)
            End Try
        Next
        Return bFound
    End Function

End Class
