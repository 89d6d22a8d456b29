Option Strict Off
Option Explicit On


Module modMain

    Public f As frmMain
    Public ErrLog As LogModule

    Private cl As String
    Public gCfg As GlobalConfig

    Public Reg As RegClass
    Public gDebug As Boolean

    Public gKey As LicenseKey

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
