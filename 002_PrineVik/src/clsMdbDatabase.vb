''' <summary>
''' Reads and inserts single rows in the database file whose path is held in mFile, through OLE DB.
''' Callers describe fields as a Collection of rFieldValue records, each with a name, a type tag and
''' a value slot per type. InsertRecord builds an INSERT statement via GetInserSqlString, which
''' formats each value with GetValueAsSqlString, and then runs it with DoSQLCommandNoQuery.
''' GetRecord fills the same kind of records from the first row that matches a filter. Each call
''' opens and closes its own connection, so mFile must be set first, and errors become False,
''' Nothing or "EMPTY" instead of being thrown.
''' </summary>
Public Class clsMdbDatabase

    Public Delegate Sub dWriteToLog(ByVal sText As String)

    ''' <summary>
    ''' Optional log sink. When it is Nothing, errors stay silent unless bShowErrMsg is True.
    ''' </summary>
    Public m_WriteToLog As dWriteToLog = Nothing
    ''' <summary>
    ''' Passed to every WriteErrLog call. It stays False in this class, so no message box appears.
    ''' </summary>
    Dim bShowErrMsg As Boolean = False

    Public mFile As String

    Public Enum eFieldDataType
        TYPE_STRING
        TYPE_INTEGER
        TYPE_DOUBLE
        TYPE_BOOL
        TYPE_DATETIME
    End Enum

    ''' <summary>
    ''' Only the value member that matches eFieldType is read or written. The other members keep
    ''' their defaults.
    ''' </summary>
    Friend Structure rFieldValue
        Friend sFieldName As String
        Friend eFieldType As eFieldDataType
        Friend sValue As String
        Friend iValue As Integer
        Friend dValue As Double
        Friend bValue As Boolean
        Friend dtValue As Date
    End Structure


    ''' <summary>
    ''' Returns True only when at least one field produced a value and the statement ran without an
    ''' exception. An all-"EMPTY" collection returns False without touching the database.
    ''' </summary>
    Public Function InsertRecord(ByVal sTableName As String, _
                                 ByVal oCollection As Collection) As Boolean
        Dim sInsertString As String
        InsertRecord = False

        Try
            sInsertString = GetInserSqlString(sTableName, oCollection)
            ' "EMPTY" is the marker GetInserSqlString returns when no field could be formatted or
            ' building failed.
            If sInsertString <> "EMPTY" Then
                InsertRecord = DoSQLCommandNoQuery(sInsertString)
            End If
        Catch ex As Exception
            WriteErrLog("InsertRecord: " & Err.Description, bShowErrMsg)
            InsertRecord = False
        End Try
    End Function

    ''' <summary>
    ''' Returns a new Collection of copies of the caller's records, each filled from the first
    ''' matching row. For Each unboxes each structure, so the items in oCollection are not modified.
    ''' Returns Nothing when no row matches or any step fails.
    ''' </summary>
    Friend Function GetRecord(ByVal sTableName As String, _
                         ByVal sFilterColumn As String, _
                         ByVal sFilterValue As String, _
                         ByVal oCollection As Collection) As Collection
        Dim oResult As Collection
        oResult = Nothing

        Dim oCmd As OleDb.OleDbCommand
        Dim oReader As OleDb.OleDbDataReader
        Dim oConnection As OleDb.OleDbConnection
        Dim oConnStrBuilder As OleDb.OleDbConnectionStringBuilder

        Dim sSqlString As String = ""

        Dim recFieldValue As rFieldValue

        Dim sConnString As String

        Try
            oConnStrBuilder = New OleDb.OleDbConnectionStringBuilder()
            With oConnStrBuilder
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .DataSource = mFile
            End With
            sConnString = oConnStrBuilder.ConnectionString

            oConnection = New OleDb.OleDbConnection(sConnString)
            oCmd = New OleDb.OleDbCommand
            oCmd.Connection = oConnection

            oConnection.Open()


            With oCmd
                ' The table and column names go into the text as given, while the filter value is
                ' bound to the positional ? placeholder. OLE DB binds by order, not by the
                ' parameter name.
                .CommandText = "Select * from " & _
                                sTableName & _
                                " where " & _
                                sFilterColumn & _
                                " = ?"
                ' Trim drops leading and trailing spaces, so " 42 " is compared as "42".
                .Parameters.AddWithValue("@FilterValue", Trim(sFilterValue))
            End With

            oReader = oCmd.ExecuteReader

            If oReader.HasRows Then

                ' Only the first matching row is read; any further matches are ignored.
                oReader.Read()

                oResult = New Collection

                For Each recFieldValue In oCollection

                    Select Case recFieldValue.eFieldType

                        Case eFieldDataType.TYPE_STRING
                            ' A NULL column gives DBNull, whose ToString is empty, so NULL text
                            ' comes back as "".
                            recFieldValue.sValue = oReader.GetValue(oReader.GetOrdinal(recFieldValue.sFieldName)).ToString()
                            recFieldValue.sValue = Trim("" & recFieldValue.sValue)

                        Case eFieldDataType.TYPE_INTEGER
                            ' The typed getters throw on NULL or on a column of a different type.
                            ' That lands in Catch and makes the whole call return Nothing.
                            recFieldValue.iValue = oReader.GetInt32(oReader.GetOrdinal(recFieldValue.sFieldName))

                        Case eFieldDataType.TYPE_DOUBLE
                            recFieldValue.dValue = oReader.GetDouble(oReader.GetOrdinal(recFieldValue.sFieldName))

                        Case eFieldDataType.TYPE_BOOL
                            recFieldValue.bValue = oReader.GetBoolean(oReader.GetOrdinal(recFieldValue.sFieldName))

                        Case eFieldDataType.TYPE_DATETIME
                            recFieldValue.dtValue = oReader.GetDateTime(oReader.GetOrdinal(recFieldValue.sFieldName))

                    End Select

                    oResult.Add(recFieldValue)
                Next
            End If

            'If you don't close a reader, you won't be able to execute any other commands on the same connection.
            oReader.Close()
            'Close connection
            oCmd.Connection.Close()

        Catch ex As Exception
            ' Resources opened before the failure are closed here.
            WriteErrLog("GetRecord: " & Err.Description, bShowErrMsg)
            oResult = Nothing
            If Not oReader Is Nothing Then oReader.Close()
            If Not oConnection Is Nothing Then oConnection.Close()
        End Try

        oReader = Nothing
        oCmd = Nothing
        oConnection = Nothing
        oConnStrBuilder = Nothing

        GetRecord = oResult

    End Function

    ''' <summary>
    ''' Prefixes the class name for the log. The empty Catch keeps a failing delegate or message box
    ''' from raising inside callers' own Catch blocks.
    ''' </summary>
    Private Overloads Sub WriteErrLog(ByVal sMessage As String, Optional ByVal bMsgBox As Boolean = False)
        Try
            If m_WriteToLog IsNot Nothing Then
                Call m_WriteToLog("clsMdbDatabase " & sMessage)
            End If
            If bMsgBox Then MsgBox(sMessage, vbOKOnly, "clsMdbDatabase")
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Example: Name as a string "O'Neil" and Age as an integer 30 for table People give INSERT
    ''' INTO People (Name,Age) VALUES ('O''Neil',30). Fields whose value formats to "EMPTY" are left
    ''' out of both lists.
    ''' </summary>
    Private Function GetInserSqlString(ByVal sTableName As String, _
                                            ByVal oCollection As Collection) As String
        Dim sRowValue As String
        Dim sColumn As String
        Dim sValue As String
        Dim bValuePresent As Boolean
        Dim recFieldValue As rFieldValue

        GetInserSqlString = "EMPTY"

        bValuePresent = False

        Try

            sColumn = "INSERT INTO " & sTableName & " ("
            sRowValue = " VALUES ("

            For Each recFieldValue In oCollection

                sValue = GetValueAsSqlString(recFieldValue)

                If sValue <> "EMPTY" Then
                    sColumn = sColumn & recFieldValue.sFieldName & ","
                    sRowValue = sRowValue & sValue & ","
                    bValuePresent = True
                End If

            Next

            If bValuePresent Then

                ' Removes the trailing comma left by the loop before closing each list.
                sColumn = Mid(sColumn, 1, Len(sColumn) - 1)
                sColumn = sColumn & ")"
                sRowValue = Mid(sRowValue, 1, Len(sRowValue) - 1)
                sRowValue = sRowValue & ")"

                GetInserSqlString = sColumn & sRowValue

            End If
        Catch ex As System.Exception
            WriteErrLog("GetInserSqlString: " & Err.Description, bShowErrMsg)
            GetInserSqlString = "EMPTY"
        End Try

    End Function

    ''' <summary>
    ''' Returns the value as SQL literal text, or "EMPTY" for an unknown type tag or an error.
    ''' </summary>
    Private Function GetValueAsSqlString(ByVal recFieldValue As rFieldValue) As String

        Dim ocultureinfo As System.Globalization.CultureInfo
        GetValueAsSqlString = "EMPTY"

        Try
            Select Case recFieldValue.eFieldType
                Case eFieldDataType.TYPE_STRING
                    ' Doubles each single quote so the text stays inside one quoted literal.
                    GetValueAsSqlString = "'" & Replace(recFieldValue.sValue, "'", "''") & "'"

                Case eFieldDataType.TYPE_INTEGER
                    GetValueAsSqlString = recFieldValue.iValue.ToString

                Case eFieldDataType.TYPE_DOUBLE
                    ocultureinfo = New System.Globalization.CultureInfo("en-us")
                    ' With the en-US culture, "F" gives two decimals with a period, whatever the
                    ' machine culture is, so 3.14159 becomes "3.14".
                    GetValueAsSqlString = recFieldValue.dValue.ToString("F", ocultureinfo)
                    ocultureinfo = Nothing

                Case eFieldDataType.TYPE_BOOL
                    ' CByte(True) is 255 in Visual Basic, so True is written as 255 and False as
                    ' 0.
                    GetValueAsSqlString = CByte(recFieldValue.bValue).ToString

                Case eFieldDataType.TYPE_DATETIME
                    ocultureinfo = New System.Globalization.CultureInfo("de-de")
                    ' The de-DE general format writes day.month.year with a 24-hour time, wrapped
                    ' in quotes.
                    GetValueAsSqlString = "'" & recFieldValue.dtValue.ToString(ocultureinfo) & "'"
                    ocultureinfo = Nothing

            End Select
        Catch ex As System.Exception
            WriteErrLog("GetValueAsSqlString: " & Err.Description, bShowErrMsg)
            GetValueAsSqlString = "EMPTY"
        End Try

    End Function

    ''' <summary>
    ''' Starts as True, and only an exception turns it False. A statement that affects no rows still
    ''' counts as success.
    ''' </summary>
    Private Function DoSQLCommandNoQuery(ByVal sSQLCommandNoQuery As String) As Boolean
        Dim CommandToExecute As OleDb.OleDbCommand
        Dim conn As OleDb.OleDbConnection
        Dim oConnStrBuilder As OleDb.OleDbConnectionStringBuilder
        DoSQLCommandNoQuery = True

        Try
            oConnStrBuilder = New OleDb.OleDbConnectionStringBuilder()
            With oConnStrBuilder
                .Provider = "Microsoft.Jet.OLEDB.4.0"
                .DataSource = mFile
            End With
            Dim sConnString As String = oConnStrBuilder.ConnectionString

            conn = New OleDb.OleDbConnection(sConnString)
            CommandToExecute = New OleDb.OleDbCommand
            CommandToExecute.Connection = conn
            CommandToExecute.CommandText = sSQLCommandNoQuery

            ' The connection is opened just for this statement. On an exception, Close in the
            ' Catch block releases it.
            CommandToExecute.Connection.Open()
            CommandToExecute.ExecuteNonQuery()
            CommandToExecute.Connection.Close()

        Catch ex As Exception
            WriteErrLog("DoSQLCommandNoQuery: " & Err.Description, bShowErrMsg)
            DoSQLCommandNoQuery = False
            If Not conn Is Nothing Then conn.Close()
        End Try

        CommandToExecute = Nothing
        oConnStrBuilder = Nothing
        conn = Nothing

    End Function

End Class
