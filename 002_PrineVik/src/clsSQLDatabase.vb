''' <summary>
''' Reads and inserts single table rows in SQL Server, describing each column as an rFieldValue
''' record that carries a field name, a type tag and one value slot per supported type. InsertRecord
''' builds parameterized INSERT text from a Collection of such records and passes it, with matching
''' parameters, to DoSQLCommandNoQuery. GetRecord reads the first matching row and returns a new
''' Collection of the same records with the typed slot filled. Both paths build a fresh connection
''' from the server and login fields on every call. Failures are reported through WriteErrLog and
''' turned into False or Nothing rather than thrown.
''' </summary>
Class clsSQLDatabase
    ''' <summary>
    ''' The tag chooses which slot of rFieldValue is read or written. A value outside 0–4 matches no
    ''' Case, so such a record is skipped on insert and copied back unchanged by GetRecord.
    ''' </summary>
    Friend Enum eFieldDataType
        TYPE_STRING = 0
        TYPE_INTEGER = 1
        TYPE_DOUBLE = 2
        TYPE_BOOL = 3
        TYPE_DATETIME = 4
    End Enum

    ''' <summary>
    ''' Only the slot named by eFieldType is used; the other slots keep whatever they held. Because
    ''' this is a Structure, the For Each loops work on unboxed copies, so GetRecord never changes
    ''' the items in the caller's collection.
    ''' </summary>
    Friend Structure rFieldValue
        Friend sFieldName As String
        Friend eFieldType As eFieldDataType
        Friend sValue As String
        Friend iValue As Int32
        Friend dValue As Double
        Friend bValue As Boolean
        Friend dtValue As DateTime
    End Structure


    ''' <summary>
    ''' These are read each time a connection string is built, so changing them affects the next
    ''' call, not an open connection.
    ''' </summary>
    Friend mServer As String = "LOCALHOST\SQLEXPRESS"
    Friend mDatabase As String = "Test"
    Friend mUser As String = "test"
    Friend mPassword As String = "test"

    Friend Delegate Sub dWriteToLog(ByVal sText As String)
    ''' <summary>
    ''' When Nothing, errors are only visible if bShowErrMsg is True.
    ''' </summary>
    Friend m_WriteToLog As dWriteToLog = Nothing

    ''' <summary>
    ''' Passed to every WriteErrLog call. While False, no message box is shown.
    ''' </summary>
    Dim bShowErrMsg As Boolean = False

    ''' <summary>
    ''' Returns True only if the INSERT ran without an exception. It returns False without
    ''' contacting the server when no record produced a parameter.
    ''' </summary>
    Friend Function InsertRecord(ByVal sTableName As String, ByVal oCollection As Collection) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim sSql As String = GetInserSqlString(sTableName, oCollection)
            ' "EMPTY" is the sentinel GetInserSqlString returns when there are no usable fields or
            ' building the text failed.
            If (sSql <> "EMPTY") Then
                bReturn = DoSQLCommandNoQuery(sSql, GetInsertParameters(oCollection))
            End If
        Catch ex As Exception
            WriteErrLog("InsertRecord: " & Err.Description, bShowErrMsg)
            bReturn = False
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' Table and column names are joined into the SQL text, so they must be valid identifiers; only
    ''' the filter value is sent as a parameter. Returns Nothing when no row matches or when any
    ''' read fails.
    ''' </summary>
    Friend Function GetRecord(ByVal sTableName As String, ByVal sFilterColumn As String, ByVal sFilterValue As String, ByVal oCollection As Collection) As Collection
        Dim oReturnCollection As Collection = Nothing
        Dim connection As System.Data.SqlClient.SqlConnection
        Dim command As System.Data.SqlClient.SqlCommand
        Dim reader As System.Data.SqlClient.SqlDataReader
        Dim recFieldValue As rFieldValue
        Dim oSqlConnectionStringBuilder As System.Data.SqlClient.SqlConnectionStringBuilder
        Dim sConnection As String
        Try
            oSqlConnectionStringBuilder = New System.Data.SqlClient.SqlConnectionStringBuilder()
            oSqlConnectionStringBuilder.DataSource = mServer
            oSqlConnectionStringBuilder.InitialCatalog = mDatabase
            oSqlConnectionStringBuilder.UserID = mUser
            oSqlConnectionStringBuilder.Password = mPassword
            sConnection = oSqlConnectionStringBuilder.ConnectionString
            ' Open the connection to SQL-Server and get a Data-Reader.
            connection = New System.Data.SqlClient.SqlConnection(sConnection)
            command = New System.Data.SqlClient.SqlCommand()
            command.Connection = connection
            connection.Open()
            command.CommandText = "Select * from " & sTableName & " where " & sFilterColumn & " = @FilterValue"
            ' The value is trimmed and typed by AddWithValue as a string, so the comparison
            ' follows SQL Server's conversion of the column.
            command.Parameters.AddWithValue("@FilterValue", Trim(sFilterValue))
            reader = command.ExecuteReader()
            If (reader.HasRows) Then
                ' Only the first row is used; any further matching rows are ignored.
                reader.Read()
                oReturnCollection = New Collection
                For Each recFieldValue In oCollection
                    Select Case recFieldValue.eFieldType
                        Case eFieldDataType.TYPE_STRING
                            ' DBNull.ToString gives an empty string, so NULL text columns become
                            ' "" rather than failing.
                            recFieldValue.sValue = reader.GetValue(reader.GetOrdinal(recFieldValue.sFieldName)).ToString
                            ' Trim removes padding, e.g. a char(6) value "ab    " becomes "ab".
                            recFieldValue.sValue = Trim("" & recFieldValue.sValue)
                        Case eFieldDataType.TYPE_INTEGER
                            ' Typed getters throw on NULL or on a column of another type. That
                            ' sends the whole call to Catch, so one bad field returns Nothing for
                            ' the record.
                            recFieldValue.iValue = reader.GetInt32(reader.GetOrdinal(recFieldValue.sFieldName))
                        Case eFieldDataType.TYPE_DOUBLE
                            recFieldValue.dValue = reader.GetDouble(reader.GetOrdinal(recFieldValue.sFieldName))
                        Case eFieldDataType.TYPE_BOOL
                            recFieldValue.bValue = reader.GetBoolean(reader.GetOrdinal(recFieldValue.sFieldName))
                        Case eFieldDataType.TYPE_DATETIME
                            recFieldValue.dtValue = reader.GetDateTime(reader.GetOrdinal(recFieldValue.sFieldName))
                    End Select
                    ' Items are added in input order, so callers can match results by position as
                    ' well as by name.
                    oReturnCollection.Add(recFieldValue)
                Next recFieldValue
            End If
            ' Closing here covers only the success path; the Catch branch closes the connection
            ' itself.
            reader.Close()
            command.Connection.Close()
        Catch ex As Exception
            WriteErrLog("GetRecord: " & Err.Description, bShowErrMsg)
            oReturnCollection = Nothing
            ' The connection is still Nothing if the failure happened before it was created.
            If connection IsNot Nothing Then connection.Close()
        End Try
        reader = Nothing
        command = Nothing
        connection = Nothing
        oSqlConnectionStringBuilder = Nothing
        Return oReturnCollection
    End Function
    ''' <summary>
    ''' Swallows any exception from the callback or the message box, so reporting an error can never
    ''' raise a new one.
    ''' </summary>
    Private Sub WriteErrLog(ByVal sMessage As String, Optional ByVal bMsgBox As Boolean = False)
        Try
            If (m_WriteToLog IsNot Nothing) Then
                m_WriteToLog.Invoke("clsSQLDatabase " & sMessage)
            End If
            If (bMsgBox) Then
                MsgBox(sMessage, MsgBoxStyle.OkOnly, "clsSQLDatabase")
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Function GetInserSqlString(ByVal sTableName As String, ByVal oCollection As Collection) As String
        Dim sReturn As String = "EMPTY"
        Dim bOK As Boolean = False
        Dim recFieldValue As rFieldValue
        Try
            Dim sInsert As String = "INSERT INTO " & sTableName & " ("
            Dim sValues As String = " VALUES ("
            Dim iIndex As Integer = 0
            For Each recFieldValue In oCollection
                If GetValueAsSqlParameter(recFieldValue, "@P" & iIndex.ToString) IsNot Nothing Then
                    sInsert = sInsert & recFieldValue.sFieldName & ","
                    sValues = sValues & "@P" & iIndex.ToString & ","
                    iIndex = iIndex + 1
                    bOK = True
                End If
            Next recFieldValue
            If bOK Then
                ' Drops the trailing comma left by the loop before closing the parenthesis.
                sInsert = Mid(sInsert, 1, Len(sInsert) - 1)
                sInsert = sInsert & ")"
                sValues = Mid(sValues, 1, Len(sValues) - 1)
                sValues = sValues & ")"
                sReturn = sInsert & sValues
            End If
        Catch ex As Exception
            WriteErrLog("GetInserSqlString: " & Err.Description, bShowErrMsg)
            sReturn = "EMPTY"
        End Try
        Return sReturn
    End Function
    Private Function GetInsertParameters(ByVal oCollection As Collection) As List(Of System.Data.SqlClient.SqlParameter)
        Dim oReturn As New List(Of System.Data.SqlClient.SqlParameter)
        Dim oParameter As System.Data.SqlClient.SqlParameter
        For Each recFieldValue As rFieldValue In oCollection
            oParameter = GetValueAsSqlParameter(recFieldValue, "@P" & oReturn.Count.ToString)
            If oParameter IsNot Nothing Then
                oReturn.Add(oParameter)
            End If
        Next recFieldValue
        Return oReturn
    End Function
    Private Function GetValueAsSqlParameter(ByVal recFieldValue As rFieldValue, ByVal sName As String) As System.Data.SqlClient.SqlParameter
        Dim oReturn As System.Data.SqlClient.SqlParameter = Nothing
        Select Case recFieldValue.eFieldType
            Case eFieldDataType.TYPE_STRING
                oReturn = New System.Data.SqlClient.SqlParameter(sName, System.Data.SqlDbType.NVarChar)
                ' A Nothing string is stored as an empty string, not NULL.
                oReturn.Value = If(recFieldValue.sValue, "")
            Case eFieldDataType.TYPE_INTEGER
                oReturn = New System.Data.SqlClient.SqlParameter(sName, System.Data.SqlDbType.Int)
                oReturn.Value = recFieldValue.iValue
            Case eFieldDataType.TYPE_DOUBLE
                oReturn = New System.Data.SqlClient.SqlParameter(sName, System.Data.SqlDbType.Float)
                ' Rounds to two decimals with halves moving away from zero: 1.125 becomes 1.13 and
                ' -1.125 becomes -1.13.
                oReturn.Value = Math.Round(recFieldValue.dValue, 2, MidpointRounding.AwayFromZero)
            Case eFieldDataType.TYPE_BOOL
                oReturn = New System.Data.SqlClient.SqlParameter(sName, System.Data.SqlDbType.Bit)
                oReturn.Value = recFieldValue.bValue
            Case eFieldDataType.TYPE_DATETIME
                oReturn = New System.Data.SqlClient.SqlParameter(sName, System.Data.SqlDbType.DateTime)
                ' Subtracts the sub-second ticks: 12:00:05.678 becomes 12:00:05.000, so the stored
                ' value is whole seconds.
                oReturn.Value = recFieldValue.dtValue.AddTicks(-(recFieldValue.dtValue.Ticks Mod TimeSpan.TicksPerSecond))
        End Select
        Return oReturn
    End Function
    ''' <summary>
    ''' Builds SQL literal text instead of a parameter. Strings get embedded single quotes doubled,
    ''' and "EMPTY" is returned on an unknown type or an error.
    ''' </summary>
    Private Function GetValueAsSqlString(ByVal recFieldValue As rFieldValue) As String
        Dim sReturn As String = "EMPTY"
        Try
            Select Case recFieldValue.eFieldType
                Case eFieldDataType.TYPE_STRING
                    sReturn = "'" & Replace(recFieldValue.sValue, "'", "''") & "'"
                Case eFieldDataType.TYPE_INTEGER
                    sReturn = recFieldValue.iValue.ToString
                Case eFieldDataType.TYPE_DOUBLE
                    Dim oCultureInfo As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-us")
                    ' Using the en-US culture ensures a period as decimal separator; "F" gives two
                    ' decimals, e.g. 3.14159 becomes "3.14".
                    sReturn = recFieldValue.dValue.ToString("F", oCultureInfo)
                    oCultureInfo = Nothing
                Case eFieldDataType.TYPE_BOOL
                    sReturn = CByte(recFieldValue.bValue).ToString
                Case eFieldDataType.TYPE_DATETIME
                    sReturn = "CONVERT(DATETIME,'"
                    ' Produces ISO 8601 text with milliseconds fixed at 000, which CONVERT style
                    ' 126 parses.
                    sReturn = sReturn & Format(recFieldValue.dtValue, "yyyy-MM-dd" & "T" & "HH:mm:ss.000")
                    sReturn = sReturn & "'" & ",126)"
            End Select
        Catch ex As Exception
            WriteErrLog("GetValueAsSqlString: " & Err.Description, bShowErrMsg)
            sReturn = "EMPTY"
        End Try
        Return sReturn
    End Function
    Private Function DoSQLCommandNoQuery(ByVal sSQLCommandNoQuery As String) As Boolean
        ' Passing Nothing means no parameters are attached to the command.
        Return DoSQLCommandNoQuery(sSQLCommandNoQuery, Nothing)
    End Function
    ''' <summary>
    ''' Returns True unless building the connection, opening it or executing the command throws.
    ''' </summary>
    Private Function DoSQLCommandNoQuery(ByVal sSQLCommandNoQuery As String, ByVal oParameters As List(Of System.Data.SqlClient.SqlParameter)) As Boolean

        Dim bOK As Boolean = True
        Dim connection As System.Data.SqlClient.SqlConnection
        Dim command As System.Data.SqlClient.SqlCommand
        Dim oSqlConnectionStringBuilder As System.Data.SqlClient.SqlConnectionStringBuilder
        Dim sConnection As String
        Try
            oSqlConnectionStringBuilder = New System.Data.SqlClient.SqlConnectionStringBuilder()
            oSqlConnectionStringBuilder.DataSource = mServer
            oSqlConnectionStringBuilder.InitialCatalog = mDatabase
            oSqlConnectionStringBuilder.UserID = mUser
            oSqlConnectionStringBuilder.Password = mPassword
            sConnection = oSqlConnectionStringBuilder.ConnectionString
            ' Open the connection to SQL-Server and execute the command.
            connection = New System.Data.SqlClient.SqlConnection(sConnection)
            command = New System.Data.SqlClient.SqlCommand()
            command.Connection = connection
            command.CommandText = sSQLCommandNoQuery
            If oParameters IsNot Nothing Then
                ' An SqlParameter can belong to only one command's collection, so the list must
                ' not be reused for another command.
                command.Parameters.AddRange(oParameters.ToArray())
            End If
            command.Connection.Open()
            command.ExecuteNonQuery()
            command.Connection.Close()
        Catch ex As Exception
            WriteErrLog("DoSQLCommandNoQuery: " & Err.Description, bShowErrMsg)
            bOK = False
            ' The connection may still be Nothing if the failure came before it was created.
            If connection IsNot Nothing Then connection.Close()
        End Try
        command = Nothing
        oSqlConnectionStringBuilder = Nothing
        connection = Nothing
        Return bOK
    End Function

End Class
