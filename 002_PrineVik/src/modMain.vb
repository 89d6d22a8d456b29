Option Strict Off
Option Explicit On


Module modMain

    Public f As frmMain
    Public ErrLog As LogModule

    ''' <summary>
    ''' Holds the raw command line, read once in MainStart.
    ''' </summary>
    Private cl As String
    Public gCfg As GlobalConfig

    Public Reg As RegClass
    Public gDebug As Boolean

    Public gKey As LicenseKey

    ''' <summary>
    ''' Sets up the error log, registry access, licence key and settings, in this order, so that
    ''' the first-run configuration dialog opened by gCfg.Initialize can set gKey.Key and read Reg.
    ''' </summary>
    Public Function MainStart() As Boolean
        Try
            cl = Command()
            ' Debug mode is on when "debug" appears anywhere in the command line, ignoring case,
            ' so "/Debug=1" also enables it.
            gDebug = InStr(1, cl, "debug", CompareMethod.Text) > 0

            ErrLog = New LogModule
            ErrLog.ActiveErrorLevel = LogModule.erClass.erAll
            ErrLog.LogOutputDevice = LogModule.ldLogOutputDevice.ldFile
            ErrLog.DebugLog("SELRODEX Start", LogModule.ldLogOutputDevice.ldFile)

            Reg = New RegClass

            gKey = New LicenseKey
            ' The delegate is bound before Key is assigned, so errors raised while parsing the key
            ' already reach the file log.
            gKey.m_WriteToLog = AddressOf ErrLog.ErrorAction

            gCfg = New GlobalConfig
            gCfg.Initialize()
            ' gCfg is evaluated again here and may now be the object that Initialize loaded, so
            ' the registry path is applied to the settings actually in use.
            gCfg.CheckPbiSrvPath()

            ' The key is parsed only after loading, so the stored value or one entered in the
            ' configuration dialog is used.
            gKey.Key = gCfg.sLicenceKey
            Return True
        Catch ex As Exception
            MsgBox("modMain.MainStart " & ex.ToString, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Logging and saving sit in separate Try blocks, so a failure while logging does not skip
    ''' saving the settings.
    ''' </summary>
    Public Sub MainStop()
        Try
            ErrLog.DebugLog("SELRODEX End", LogModule.ldLogOutputDevice.ldFile)
        Catch ex As Exception
            ErrLog.ErrorAction("modMain.MainStop " & ex.ToString)
        End Try

        Try
            gCfg.Save()
            gCfg = Nothing
            Reg = Nothing

            ErrLog = Nothing
        Catch ex As Exception
            MsgBox("ErrorLog-Objekt und Config-Object können nicht geschlossen werden" & ex.ToString, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' Replace is case-sensitive and matches inside other text too. "T 3 ok" becomes "SELRODEX ok",
    ''' and "At3x" becomes "ASELRODEXx".
    ''' </summary>
    Public Function ClearT3(ByVal sToClear As String) As String
        Dim s As String

        Try
            s = sToClear
            s = s.Replace("t3", "SELRODEX")
            s = s.Replace("T3", "SELRODEX")
            s = s.Replace("t 3", "SELRODEX")
            s = s.Replace("T 3", "SELRODEX")
        Catch ex As Exception
            ErrLog.ErrorAction("modMain.ClearT3 " & ex.ToString)
            s = sToClear
        End Try

        Return s
    End Function

End Module
