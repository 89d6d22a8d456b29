Option Strict Off
Option Explicit On

Imports PrineVik.modTmsTools

Friend Class LicenseKey

    ''' <summary>
    ''' Lets the owner route messages into its own log. MainStart binds this to ErrLog.ErrorAction.
    ''' While it is Nothing, messages go nowhere.
    ''' </summary>
    Friend Delegate Sub dWriteToLog(ByVal sText As String)
    Friend m_WriteToLog As dWriteToLog = Nothing

    Private bShowErrMsg As Boolean

    ''' <summary>
    ''' Prefixes "LicenseKey " to the logged text. Exceptions from the logger or the message box are
    ''' swallowed, so a failing log cannot interrupt key checking.
    ''' </summary>
    Private Sub WriteErrLog(ByVal sMessage As String, Optional ByVal bMsgBox As Boolean = False)

        Try
            If Not ((m_WriteToLog Is Nothing)) Then
                m_WriteToLog("LicenseKey " & sMessage)
            End If

            If bMsgBox Then
                MsgBox(sMessage, MsgBoxStyle.OkOnly, "LicenseKey")
            End If
        Catch e As Exception
        End Try

    End Sub

    ''' <summary>
    ''' CheckVersion marks the key invalid whenever the parsed type field differs from this value.
    ''' </summary>
    Friend Enum enKeyType
        enKeyPrineVik = 53
    End Enum

    ''' <summary>
    ''' Raw key text as last assigned through Key. The fields below hold the values ReadKey decoded
    ''' from it.
    ''' </summary>
    Private mKey As String
    Private mSeriennr As Integer
    Private mKeyType As enKeyType
    Private mVonHauptVer As Short
    Private mVonNebenVer As Short
    Private mBisHauptVer As Short
    Private mBisNebenVer As Short
    Private mAblaufbeschraenkt As Boolean
    Private mAblaufdatum As Date
    Private mAnzahlBenutzer As Integer
    Private mChecksum As Integer

    ''' <summary>
    ''' Only ReadKey sets this to True. CheckVersion and CheckDate can only clear it, so once a
    ''' check fails the key stays invalid until Key is assigned again.
    ''' </summary>
    Private mValid As Boolean = False
    Private mExpired As Boolean = False
    ''' <summary>
    ''' Nothing here is Date.MinValue. CheckDate treats that value as "use the current time".
    ''' </summary>
    Private mExternalDate As Date = Nothing

    Friend Property Key() As String
        Get
            Key = mKey
        End Get
        Set(ByVal Value As String)
            mKey = Value
            ' Assigning a key re-parses it at once. The version and date checks run later,
            ' whenever Valid, Message, DateInfo or ExternalDate is used.
            ReadKey()
        End Set
    End Property

    Friend ReadOnly Property Seriennr() As Integer
        Get
            Seriennr = mSeriennr
        End Get
    End Property

    Friend ReadOnly Property KeyType() As enKeyType
        Get
            KeyType = mKeyType
        End Get
    End Property

    Friend ReadOnly Property VonHauptVer() As Short
        Get
            VonHauptVer = mVonHauptVer
        End Get
    End Property

    Friend ReadOnly Property VonNebenVer() As Short
        Get
            VonNebenVer = mVonNebenVer
        End Get
    End Property

    Friend ReadOnly Property BisHauptVer() As Short
        Get
            BisHauptVer = mBisHauptVer
        End Get
    End Property

    Friend ReadOnly Property BisNebenVer() As Short
        Get
            BisNebenVer = mBisNebenVer
        End Get
    End Property

    Friend ReadOnly Property Ablaufbeschraenkt() As Boolean
        Get
            Ablaufbeschraenkt = mAblaufbeschraenkt
        End Get
    End Property

    Friend ReadOnly Property Ablaufdatum() As Date
        Get
            Ablaufdatum = mAblaufdatum
        End Get
    End Property

    Friend ReadOnly Property AnzahlBenutzer() As Integer
        Get
            AnzahlBenutzer = mAnzahlBenutzer
        End Get
    End Property

    Friend ReadOnly Property Checksum() As Integer
        Get
            Checksum = mChecksum
        End Get
    End Property

    Friend ReadOnly Property Valid() As Boolean
        Get
            ' Every read repeats both checks, so a time-limited key can turn invalid while the
            ' program keeps running.
            CheckVersion()
            CheckDate()
            Valid = mValid
        End Get
    End Property

    Friend ReadOnly Property Message() As String
        Get
            CheckVersion()
            CheckDate()
            If mValid Then
                Message = ""
            Else
                Message = "Ungültiger Lizenzschlüssel!"
            End If
        End Get
    End Property

    Friend Property ExternalDate() As Date
        Get
            ExternalDate = mExternalDate
        End Get
        Set(ByVal Value As Date)
            ' The key is checked against the given date. If it is valid for that date, the date is
            ' cleared so later checks use Now again; if it is not, the date is kept and every
            ' later check uses it.
            mExternalDate = Value

            CheckVersion()
            CheckDate()
            If mValid Then
                mExternalDate = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text is returned only for the expired case. A key rejected for its version, type or format
    ''' gives an empty string here, and Message reports it instead.
    ''' </summary>
    Friend ReadOnly Property DateInfo() As String
        Get
            CheckVersion()
            CheckDate()
            If mValid Then
                DateInfo = ""
            ElseIf mExpired Then
                DateInfo = "Die zeitbeschränkte Lizenz ist abgelaufen."
            Else
                DateInfo = ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Removes dashes and requires exactly 24 letters. It reverses the substitution with
    ''' Entwurschtel, then requires the last 4 letters to equal CalcChecksum of the first 20. The
    ''' fields are base-26 letter numbers (A=0): 1-5 serial, 6-7 type, 8-10 user count, 11-12 day,
    ''' 13 month, 14-16 year, 17-20 from-major, from-minor, to-major, to-minor.
    ''' </summary>
    Private Sub ReadKey()
        Dim iYear As Short
        Dim iMonth As Short
        Dim iDay As Short
        Dim sString As String
        Dim iLen As Short

        Dim sTempKey As String
        Dim iTempLen As Short
        Dim sEntwurschtelt As String

        Try
            ' Concatenating with "" turns a Nothing key into an empty string before the length
            ' test.
            sTempKey = "" & mKey
            'Leerzeichen aus Product Key entfernen (& Prüfung auf Umverpackung)
            If Len(sTempKey) < 1 Then
                NoValidKey()
                Exit Sub
            End If

            Do
                ' Each pass removes the first remaining dash until InStr returns 0, so "ABCD-EFGH"
                ' becomes "ABCDEFGH". Only dashes are removed.
                iTempLen = InStr(1, sTempKey, "-", CompareMethod.Text)
                If iTempLen Then
                    sTempKey = Left(sTempKey, iTempLen - 1) & Right(sTempKey, Len(sTempKey) - iTempLen)
                End If
            Loop Until iTempLen = 0
            If Len(sTempKey) <> 24 Then
                NoValidKey()
                Exit Sub
            End If

            'Verschlüsselung des Keys rückgängig machen
            sEntwurschtelt = Entwurschtel(sTempKey)

            'Key-Check
            If CalcChecksum(Left(sEntwurschtelt, 20), 4) <> Right(sEntwurschtelt, 4) Then
                NoValidKey()
                Exit Sub
            End If

            'Key parsen
            mSeriennr = String2Number(Left(sEntwurschtelt, 5))
            mKeyType = CType(String2Number(Mid(sEntwurschtelt, 6, 2)), enKeyType)
            mVonHauptVer = CShort(String2Number(Mid(sEntwurschtelt, 17, 1)))
            mVonNebenVer = CShort(String2Number(Mid(sEntwurschtelt, 18, 1)))
            mBisHauptVer = CShort(String2Number(Mid(sEntwurschtelt, 19, 1)))
            mBisNebenVer = CShort(String2Number(Mid(sEntwurschtelt, 20, 1)))
            ' Three letters allow user counts from 0 to 17575.
            mAnzahlBenutzer = String2Number(Mid(sEntwurschtelt, 8, 3))

            sString = Mid(sEntwurschtelt, 11, 2)
            iDay = CShort(String2Number(sString))

            sString = Mid(sEntwurschtelt, 13, 1)
            iMonth = CShort(String2Number(sString))

            sString = Mid(sEntwurschtelt, 14, 3)
            iYear = CShort(String2Number(sString))

            ' All-zero date fields mean the key never expires. A year of 2000 or later becomes an
            ' expiry date through DateSerial, which rolls an out-of-range day or month forward, so
            ' day 31 of month 2 lands in March.
            If iDay = 0 And iMonth = 0 And iYear = 0 Then
                mAblaufbeschraenkt = False
            ElseIf iYear >= 2000 Then
                mAblaufbeschraenkt = True
                mAblaufdatum = DateSerial(iYear, iMonth, iDay)
            Else
                'started corrupted software by lic downgrade (serial lost)
                mAblaufbeschraenkt = True
                ' A non-zero date with a year below 2000 sets the expiry ten years before today,
                ' so CheckDate treats the key as expired when measured against the current time.
                mAblaufdatum = DateSerial(Now.AddYears(-10).Year, Now.Month, Now.Day)
            End If

            ValidKey()

        Catch ex As Exception
            WriteErrLog("ReadKey: " & Err.Description, bShowErrMsg)
            NoValidKey()
        End Try
    End Sub

    Private Sub NoValidKey()
        mValid = False
    End Sub

    Private Sub ValidKey()
        mValid = True
    End Sub

    Private Sub CheckVersion()
        Dim iFileVersion As Long
        Dim iVonVersion As Long
        Dim iBisVersion As Long
        Dim sFileVersion As String
        Dim sVonVersion As String
        Dim sBisVersion As String

        Try
            ' Versions become numbers by joining the major and minor digits. Version 2.3 gives 23,
            ' and a key range from 1.0 to 2.9 gives 10 to 29, so 23 passes.
            sFileVersion = My.Application.Info.Version.Major.ToString & My.Application.Info.Version.Minor.ToString
            iFileVersion = CLng(sFileVersion)

            sVonVersion = mVonHauptVer.ToString & mVonNebenVer.ToString
            iVonVersion = CLng(sVonVersion)

            sBisVersion = mBisHauptVer.ToString & mBisNebenVer.ToString
            iBisVersion = CLng(sBisVersion)

            If iFileVersion < iVonVersion Or iBisVersion < iFileVersion Then
                NoValidKey()
            End If

            ' The type test runs even when the version range passed, so both conditions must hold.
            If mKeyType <> enKeyType.enKeyPrineVik Then NoValidKey()

        Catch ex As Exception
            WriteErrLog("CheckVersion: " & Err.Description, bShowErrMsg)
            NoValidKey()
        End Try
    End Sub

    Private Sub CheckDate()
        Dim dtCheck As Date
        Try
            ' The comparison with Nothing is a comparison with Date.MinValue, meaning no external
            ' date has been set.
            If mExternalDate <> Nothing Then
                dtCheck = mExternalDate
            Else
                dtCheck = Now
            End If

            ' Reset on every call, so DateInfo reflects only the latest check.
            mExpired = False

            ' Comparing OLE Automation dates includes the time of day. An expiry date from
            ' DateSerial is at midnight, so the key counts as expired as soon as its expiry day
            ' begins.
            If mAblaufbeschraenkt Then If mAblaufdatum.ToOADate < dtCheck.ToOADate Then mExpired = True : NoValidKey()

        Catch ex As Exception
            WriteErrLog("CheckDate: " & Err.Description, bShowErrMsg)
            NoValidKey()
        End Try
    End Sub

End Class
