' Sends log and error text either to an appended text file or to a modal message box, as chosen by
' a device value. DebugLog and ErrorAction compare that value for an exact match and prefix file
' entries with "LOG : " or "ERR : ". The one-argument ErrorAction uses the device stored in
' LogOutputDevice. Both output routines pass the text through modMain.ClearT3 first.
Imports System.IO
Public Class LogModule
    Public Enum erClass
        erDisabled = 0
        erCritical = 1
        erInfo = 2
        erAll = 65535
    End Enum
    Public Enum ldLogOutputDevice
        ldMsgBox = 1
        ldFile = 2
        ldWindow = 4
        ldAskWin = 8

    End Enum

    Public ActiveErrorLevel As erClass
    Dim mLogOutputDevice As Integer
    Dim mLogFile As StreamWriter
    ''' <summary>
    ''' The default path is the startup folder plus the product name plus "LogFile.txt".
    ''' </summary>
    Dim mLogFileName As String = System.Windows.Forms.Application.StartupPath + "\" + System.Windows.Forms.Application.ProductName + "LogFile.txt"
    Public Property LogFileName() As String
        Get
            LogFileName = mLogFileName
        End Get
        Set(ByVal Value As String)
            ' Value is taken as a name inside the startup folder, so the getter returns the full
            ' joined path rather than the value that was set.
            mLogFileName = System.Windows.Forms.Application.StartupPath + "\" + Value
        End Set
    End Property

    Public Property LogOutputDevice() As ldLogOutputDevice
        Get
            LogOutputDevice = mLogOutputDevice
        End Get
        Set(ByVal Value As ldLogOutputDevice)
            mLogOutputDevice = Value
        End Set
    End Property

    Public Sub DebugLog(ByVal strLog As String, Optional ByVal LogDevice As LogModule.ldLogOutputDevice = LogModule.ldLogOutputDevice.ldFile)
        ' Each branch tests equality, so a combined value such as 3 (ldMsgBox plus ldFile) matches
        ' no branch and writes nothing.
        If LogDevice = LogModule.ldLogOutputDevice.ldAskWin Then
        End If
        If LogDevice = LogModule.ldLogOutputDevice.ldFile Then
            Log2File("LOG : " & strLog)
        End If
        If LogDevice = LogModule.ldLogOutputDevice.ldMsgBox Then
            Log2MsgBox(strLog)
        End If
        If LogDevice = LogModule.ldLogOutputDevice.ldWindow Then
        End If
    End Sub

    Public Sub ErrorAction(ByVal strError As String, ByVal LogDevice As LogModule.ldLogOutputDevice)
        If LogDevice = LogModule.ldLogOutputDevice.ldAskWin Then
        End If
        If LogDevice = LogModule.ldLogOutputDevice.ldFile Then
            Log2File("ERR : " & strError)
        End If
        If LogDevice = LogModule.ldLogOutputDevice.ldMsgBox Then
            Log2MsgBox(strError)
        End If
        If LogDevice = LogModule.ldLogOutputDevice.ldWindow Then
        End If
    End Sub

    Public Sub ErrorAction(ByVal strError As String)
        ' If LogOutputDevice was never set, it stays 0 and no branch matches.
        ErrorAction(strError, LogOutputDevice)
    End Sub

    Public Sub Log2File(ByVal str As String)
        ' The file is reopened in append mode on every call and closed after the write, so no
        ' handle stays open between calls.
        mLogFile = New StreamWriter(mLogFileName, True)
        Dim dtLogTime As DateTime
        dtLogTime = Now
        Dim strTemp As String = modMain.ClearT3(str)
        ' The prefix is the short date, then the short time, then ":" with two-digit seconds, "."
        ' and three-digit milliseconds.
        mLogFile.Write(dtLogTime.ToShortDateString & " " & dtLogTime.ToShortTimeString & ":" & dtLogTime.Second.ToString("00") & "." & dtLogTime.Millisecond.ToString("000") & ": ")
        mLogFile.WriteLine(strTemp)
        mLogFile.Close()
    End Sub

    Public Sub Log2MsgBox(ByVal str As String)
        Dim strTemp As String = modMain.ClearT3(str)
        ' Cancel ends the whole application, while Retry simply returns.
        If MsgBox(strTemp, MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, "Error") = MsgBoxResult.Cancel Then
            End
        End If
    End Sub
End Class
