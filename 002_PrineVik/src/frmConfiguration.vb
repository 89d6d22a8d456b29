' Lets the user view and edit the global settings object gCfg: Load copies every setting into the
' controls, and the OK handler validates, writes the values back and calls gCfg.Save. Validation
' runs before any value is written, so choosing to fix a tab leaves gCfg untouched. The public
' flags tell the caller how the dialog ended and whether a restart is needed. The CheckedChanged
' handlers keep each group's inputs enabled only while its checkbox is ticked. Load also sets the
' same enabled states directly. The browse buttons share one OpenFileDialog and reset it after
' each use.
Option Explicit On 

Public Class frmConfiguration

    ''' <summary>
    ''' Set True by the OK handler when any Telnet field, the data path or the licence key differs
    ''' from its stored value. The form never sets it back to False, so the caller can read it after
    ''' Close.
    ''' </summary>
    Public bFlagRestart As Boolean
    ''' <summary>
    ''' Set True once the OK handler has passed its checks or the user declined to fix them, just
    ''' before values are written. Cancel and "go fix this tab" leave it False.
    ''' </summary>
    Public bFlagOK As Boolean

    ''' <summary>
    ''' Fills every control from gCfg. CheckedChanged fires only when a value actually changes, so
    ''' loading an unchecked box into an already unchecked control fires nothing. That is why the
    ''' enabled states are set directly further down.
    ''' </summary>
    Private Sub frmConfiguration_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try
            '' General
            cbTransparencyPercent.Text = gCfg.TransparencyPercent
            cbShowFoundRecordOnly.Checked = gCfg.ShowFoundRecordOnly
            cbAutoMoveWindow.Checked = gCfg.AutoMoveWindow
            '' Telnet connection
            tbIP.Text = gCfg.IP
            tbPort.Text = gCfg.Port
            tbPasswdPrompt.Text = gCfg.PasswdPrompt
            tbPasswd.Text = gCfg.Passwd
            tbLogin.Text = gCfg.Login
            tbUser.Text = gCfg.User
            tbPrompt.Text = gCfg.Prompt
            '' Filter
            tbLineNumberFilter.Text = Trim(gCfg.LineNumberFilter)
            '' Event log
            cbCauBusy.Checked = gCfg.CauBusy
            cbCauNormCC.Checked = gCfg.CauNormCC
            cbCauNoAnswer.Checked = gCfg.CauNoAnswer
            cbCauUnalocated.Checked = gCfg.CauUnalocated
            cbCauCircuitNotAv.Checked = gCfg.CauCircuitNotAv
            cbCauMessageNotCompat.Checked = gCfg.CauMessageNotCompat
            cbCauConnected.Checked = gCfg.CauConnected
            cbCuaUnknown.Checked = gCfg.CuaUnknown
            cbIncoming.Checked = gCfg.Incoming
            cbIncomingAlerted.Checked = gCfg.IncomingAlerted
            cbOutgoing.Checked = gCfg.Outgoing
            cbFacilityIn.Checked = gCfg.FacilityIn
            cbFacilityOut.Checked = gCfg.FacilityOut
            '' Log file settings
            cbLogToFile.Checked = gCfg.LogToFile
            tbLogFile.Text = gCfg.LogFileName
            cbLogToFilterFile.Checked = gCfg.LogToFilterFile
            tbLogFilterFile.Text = gCfg.LogFilterFileName
            cbLogToScr.Checked = gCfg.LogToScr
            cbFullTelnetEcho.Checked = gCfg.FullTelnetEcho
            cbFilterOutputOnly.Checked = gCfg.FilterOutputOnly
            '' Enable controls
            tbLogFile.Enabled = cbLogToFile.Checked
            Button3.Enabled = cbLogToFile.Checked
            tbLogFilterFile.Enabled = cbLogToFilterFile.Checked
            Button4.Enabled = cbLogToFilterFile.Checked
            cbFullTelnetEcho.Enabled = cbLogToScr.Checked
            cbFilterOutputOnly.Enabled = cbLogToScr.Checked
            '' SQL database logging
            cbLogToSQL.Checked = gCfg.LogToSQL
            tbSpyServer.Text = gCfg.sSpyServer
            tbSpyDatabase.Text = gCfg.sSpyDatabase
            tbSpyUser.Text = gCfg.sSpyUser
            tbSpyPassword.Text = gCfg.sSpyPassword
            tbSpyPrefix.Text = gCfg.sSpyPrefix
            '' Protocol prefix
            tbProtocolPrefix.Text = gCfg.sProtocolPrefix
            '' Enable controls
            tbSpyServer.Enabled = cbLogToSQL.Checked
            tbSpyDatabase.Enabled = cbLogToSQL.Checked
            tbSpyUser.Enabled = cbLogToSQL.Checked
            tbSpyPassword.Enabled = cbLogToSQL.Checked
            tbSpyPrefix.Enabled = cbLogToSQL.Checked
            '' Log to Protocol
            cbLogToProtocol.Checked = gCfg.LogToProtocol
            '' Enable controls
            tbProtocolPrefix.Enabled = cbLogToProtocol.Checked
            '' Licence key
            tbLicence.Text = gCfg.sLicenceKey
            '' PbIni Path
            tbPbIniPath.Text = gCfg.PbIniPath

            ' Outside debug mode these options are only hidden. They keep their loaded values, and
            ' the OK handler writes them back unchanged.
            If gDebug = False Then
                cbLogToScr.Visible = False
                cbFullTelnetEcho.Visible = False
                cbFilterOutputOnly.Visible = False
            End If

        Catch ex As Exception
            ' On any load failure the error is logged and the form closes, leaving bFlagOK False
            ' and gCfg unchanged.
            ErrLog.ErrorAction("Configuration - Load form " & ex.ToString)
            MsgBox("Problem to load configuration data!")
            Close()
        End Try

    End Sub

    ''' <summary>
    ''' OK handler. Each check that fails asks the user. Yes selects the tab by index (1, 4, 5, 6),
    ''' which must match the TabControl1 page order, and leaves without saving. No carries on, so
    ''' incomplete settings can still be saved.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click

        Try
            '' Check for all mandatory parameters
            '' Telnet connection
            If CheckTelnet() = False Then
                If MsgBox("Die ""Verbindung""-Einstellungen wurden noch nicht konfiguriert. Möchten Sie es jetzt tun?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TabControl1.SelectedIndex = 1
                    Exit Sub
                End If
            End If

            '' Pbini
            If CheckPbIni() = False Then
                If MsgBox("Die ""Datenpfade""-Einstellungen wurden noch nicht konfiguriert. Möchten Sie es jetzt tun?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TabControl1.SelectedIndex = 4
                    Exit Sub
                End If
            End If

            '' Log files
            If CheckLogToFile() = False Then
                If MsgBox("Die ""Log-Dateien""-Einstellungen wurden noch nicht konfiguriert. Möchten Sie es jetzt tun?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TabControl1.SelectedIndex = 5
                    Exit Sub
                End If
            End If

            '' SQL Server settings
            If CheckSqlServer() = False Then
                If MsgBox("Die ""Protokollieren in SQL-Datenbank""-Einstellungen wurden noch nicht konfiguriert. Möchten Sie es jetzt tun?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    TabControl1.SelectedIndex = 6
                    Exit Sub
                End If
            End If

            ' Missing protocol databases only produce a warning. The setting is saved anyway.
            If cbLogToProtocol.Checked = True Then
                If CheckProtocolMdb() = False Then
                    MsgBox("Dateien ""TMS_Config.mdb"" und ""Protocol.mdb"" wurden nicht gefunden. Protokollieren in TeliMan-Server ist nicht möglich.")
                End If
            End If

            ' Set before the values are copied, so it reads True even if a later step throws.
            bFlagOK = True

            '' General
            gCfg.TransparencyPercent = cbTransparencyPercent.Text
            gCfg.ShowFoundRecordOnly = cbShowFoundRecordOnly.Checked
            gCfg.AutoMoveWindow = cbAutoMoveWindow.Checked
            '' Telnet connection
            tbIP.Text = Trim(tbIP.Text)
            If gCfg.IP <> tbIP.Text Then bFlagRestart = True
            gCfg.IP = tbIP.Text

            tbPort.Text = Trim(tbPort.Text)
            If gCfg.Port <> tbPort.Text Then bFlagRestart = True
            gCfg.Port = tbPort.Text

            tbPasswdPrompt.Text = Trim(tbPasswdPrompt.Text)
            If gCfg.PasswdPrompt <> tbPasswdPrompt.Text Then bFlagRestart = True
            gCfg.PasswdPrompt = tbPasswdPrompt.Text

            ' The password is trimmed like the other fields, so leading or trailing spaces in it
            ' are not kept.
            tbPasswd.Text = Trim(tbPasswd.Text)
            If gCfg.Passwd <> tbPasswd.Text Then bFlagRestart = True
            gCfg.Passwd = tbPasswd.Text

            tbLogin.Text = Trim(tbLogin.Text)
            If gCfg.Login <> tbLogin.Text Then bFlagRestart = True
            gCfg.Login = tbLogin.Text

            tbUser.Text = Trim(tbUser.Text)
            If gCfg.User <> tbUser.Text Then bFlagRestart = True
            gCfg.User = tbUser.Text

            tbPrompt.Text = Trim(tbPrompt.Text)
            If gCfg.Prompt <> tbPrompt.Text Then bFlagRestart = True
            gCfg.Prompt = tbPrompt.Text

            '' Filter
            gCfg.LineNumberFilter = Trim(tbLineNumberFilter.Text)

            '' Event log
            gCfg.CauBusy = cbCauBusy.Checked
            gCfg.CauNormCC = cbCauNormCC.Checked
            gCfg.CauNoAnswer = cbCauNoAnswer.Checked
            gCfg.CauUnalocated = cbCauUnalocated.Checked
            gCfg.CauCircuitNotAv = cbCauCircuitNotAv.Checked
            gCfg.CauConnected = cbCauConnected.Checked
            gCfg.CauMessageNotCompat = cbCauMessageNotCompat.Checked
            gCfg.CuaUnknown = cbCuaUnknown.Checked
            gCfg.Incoming = cbIncoming.Checked
            gCfg.IncomingAlerted = cbIncomingAlerted.Checked
            gCfg.Outgoing = cbOutgoing.Checked
            gCfg.FacilityIn = cbFacilityIn.Checked
            gCfg.FacilityOut = cbFacilityOut.Checked

            '' Log file settings
            gCfg.LogToFile = cbLogToFile.Checked
            gCfg.LogFileName = Trim(tbLogFile.Text)
            gCfg.LogToFilterFile = cbLogToFilterFile.Checked
            gCfg.LogFilterFileName = Trim(tbLogFilterFile.Text)
            gCfg.LogToScr = cbLogToScr.Checked
            gCfg.FullTelnetEcho = cbFullTelnetEcho.Checked
            gCfg.FilterOutputOnly = cbFilterOutputOnly.Checked
            '' SQL database logging
            gCfg.LogToSQL = cbLogToSQL.Checked
            gCfg.sSpyServer = Trim(tbSpyServer.Text)
            gCfg.sSpyDatabase = Trim(tbSpyDatabase.Text)
            gCfg.sSpyUser = Trim(tbSpyUser.Text)
            gCfg.sSpyPassword = Trim(tbSpyPassword.Text)
            gCfg.sSpyPrefix = Trim(tbSpyPrefix.Text)

            '' LogToProtocol
            gCfg.LogToProtocol = cbLogToProtocol.Checked
            gCfg.sProtocolPrefix = Trim(tbProtocolPrefix.Text)

            '' PbIni path
            tbPbIniPath.Text = Trim(tbPbIniPath.Text)
            If tbPbIniPath.Text <> gCfg.PbIniPath Then bFlagRestart = True
            gCfg.PbIniPath = tbPbIniPath.Text

            '' Licence key
            If gCfg.sLicenceKey <> tbLicence.Text Then
                gCfg.sLicenceKey = tbLicence.Text
                gKey.Key = tbLicence.Text
                bFlagRestart = True
            End If

            '' Save
            gCfg.Save()

            Close()

        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - OK button " & ex.ToString)
            MsgBox("Problem to save configuration data!")
        End Try

    End Sub

    ''' <summary>
    ''' Cancel closes without writing anything to gCfg.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click

        Close()

    End Sub

    ''' <summary>
    ''' The dialog starts from the stored log file name, not the text currently in the box.
    ''' CheckFileExists is False, so a file that does not exist yet can be chosen.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click

        Try
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.FileName = gCfg.LogFileName
            OpenFileDialog1.Multiselect = False
            OpenFileDialog1.CheckFileExists = False
            ' After Cancel the box keeps what was typed.
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                tbLogFile.Text = OpenFileDialog1.FileName
            End If
            ' OpenFileDialog1 is shared by all three browse buttons, so its file name is cleared
            ' to keep it out of the next dialog.
            OpenFileDialog1.FileName = ""
        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - Open log file dialog " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the log file browse button, but seeded from and writing to the filter file
    ''' setting.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click

        Try
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.FileName = gCfg.LogFilterFileName
            OpenFileDialog1.Multiselect = False
            OpenFileDialog1.CheckFileExists = False
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                tbLogFilterFile.Text = OpenFileDialog1.FileName
            End If
            OpenFileDialog1.FileName = ""
        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - Open filter file dialog " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Only this browse button sets a filter and a start directory, showing mdb files first and
    ''' starting at c:\.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click

        Try
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.FileName = gCfg.PbIniPath
            OpenFileDialog1.Filter = "mdb files (*.mdb)|*.mdb|All files (*.*)|*.*"
            OpenFileDialog1.InitialDirectory = "c:\"
            OpenFileDialog1.Multiselect = False
            OpenFileDialog1.CheckFileExists = False
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                tbPbIniPath.Text = OpenFileDialog1.FileName
            End If
            ' Filter and InitialDirectory are cleared along with the file name, so the log file
            ' buttons open the shared dialog without the mdb filter.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = ""
            OpenFileDialog1.InitialDirectory = ""
        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - Open pbini file dialog " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the log file box and its browse button usable only while file logging is ticked.
    ''' </summary>
    Private Sub cbLogToFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLogToFile.CheckedChanged

        Try
            tbLogFile.Enabled = cbLogToFile.Checked
            Button3.Enabled = cbLogToFile.Checked
        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - cbLogToFile_CheckedChanged " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the filter file box and its browse button usable only while filter file logging is
    ''' ticked.
    ''' </summary>
    Private Sub cbLogToFilterFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLogToFilterFile.CheckedChanged

        Try
            tbLogFilterFile.Enabled = cbLogToFilterFile.Checked
            Button4.Enabled = cbLogToFilterFile.Checked
        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - cbLogToFilterFile_CheckedChanged " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The two screen echo options depend on screen logging. In non-debug mode all three are hidden
    ''' anyway.
    ''' </summary>
    Private Sub cbLogToScr_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLogToScr.CheckedChanged

        Try
            cbFullTelnetEcho.Enabled = cbLogToScr.Checked
            cbFilterOutputOnly.Enabled = cbLogToScr.Checked
        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - cbLogToScr_CheckedChanged " & ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Password and prefix are disabled with the rest, but CheckSqlServer does not require them.
    ''' </summary>
    Private Sub cbLogToSQL_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLogToSQL.CheckedChanged

        Try
            tbSpyServer.Enabled = cbLogToSQL.Checked
            tbSpyDatabase.Enabled = cbLogToSQL.Checked
            tbSpyUser.Enabled = cbLogToSQL.Checked
            tbSpyPassword.Enabled = cbLogToSQL.Checked
            tbSpyPrefix.Enabled = cbLogToSQL.Checked
        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - cbLogToSQL_CheckedChanged " & ex.ToString)
        End Try

    End Sub

    '' Check for Telnet parameters. Return false if Telnet not configured
    Private Function CheckTelnet() As Boolean

        ' Starts True and every field is examined, so any single blank or whitespace-only field
        ' gives False. The password is not required. An exception counts as not configured.
        CheckTelnet = True

        Try
            If Len(Trim(tbIP.Text)) = 0 Then
                CheckTelnet = False
            End If

            If Len(Trim(tbPort.Text)) = 0 Then
                CheckTelnet = False
            End If

            If Len(Trim(tbPasswdPrompt.Text)) = 0 Then
                CheckTelnet = False
            End If

            If Len(Trim(tbLogin.Text)) = 0 Then
                CheckTelnet = False
            End If

            If Len(Trim(tbUser.Text)) = 0 Then
                CheckTelnet = False
            End If

            If Len(Trim(tbPrompt.Text)) = 0 Then
                CheckTelnet = False
            End If

        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - CheckTelnet " & ex.ToString)
            CheckTelnet = False
        End Try

    End Function

    '' Check for LogToFile parameters. Return false if not configured
    Private Function CheckLogToFile() As Boolean

        CheckLogToFile = True

        Try
            ' A file name is required only when its checkbox is ticked. And evaluates both sides,
            ' which is harmless here because Len of a text box value cannot fail.
            If cbLogToFile.Checked And Len(Trim(tbLogFile.Text)) = 0 Then
                CheckLogToFile = False
            End If
            If cbLogToFilterFile.Checked And Len(Trim(tbLogFilterFile.Text)) = 0 Then
                CheckLogToFile = False
            End If

        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - CheckLogToFile " & ex.ToString)
            CheckLogToFile = False
        End Try

    End Function

    '' Check for PbIni parameters. Return false if not configured
    Private Function CheckPbIni() As Boolean

        ' Only checks that some non-blank text is present. The path's existence is not tested.
        CheckPbIni = True

        Try
            If Len(Trim(tbPbIniPath.Text)) = 0 Then
                CheckPbIni = False
            End If

        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - CheckPbIni " & ex.ToString)
            CheckPbIni = False
        End Try

    End Function

    '' Check for SQL Server parameters. Return false if not configured
    Private Function CheckSqlServer() As Boolean

        CheckSqlServer = True

        Try

            ' With SQL logging off the function returns True whatever the boxes hold. When it is
            ' on, server, database and user must be non-blank, and password and prefix may be
            ' empty.
            If cbLogToSQL.Checked Then
                If Len(Trim(tbSpyServer.Text)) = 0 Then
                    CheckSqlServer = False
                End If
                If Len(Trim(tbSpyDatabase.Text)) = 0 Then
                    CheckSqlServer = False
                End If
                If Len(Trim(tbSpyUser.Text)) = 0 Then
                    CheckSqlServer = False
                End If
            End If

        Catch ex As Exception
            ErrLog.ErrorAction("Configuration - CheckSqlServer " & ex.ToString)
            CheckSqlServer = False
        End Try

    End Function

    '' Check for protocol databases. Return true if exists, false othervise
    Private Function CheckProtocolMdb() As Boolean

        ' Starts False, so an empty or missing registry value leads straight to "not found".
        CheckProtocolMdb = False

        Dim tmpTriusPath As String = ""
        Dim tmpTmsConfig As String = ""
        Dim Protocolmdb As String = ""

        Try
            ' The base folder comes from a string value in HKLM under Reg.RegPathDefault, with an
            ' empty default.
            tmpTriusPath = Reg.GetKeyStringHKLM(Reg.RegPathDefault, "TriusPath", "")
            If Len(tmpTriusPath) > 0 Then
                ' For example, a registry value of "D:\X" leads to checking
                ' "D:\X\TMConfig\TMS_Config.mdb" and "D:\X\TMServer\Protocol.mdb". Both files must
                ' exist for True.
                tmpTmsConfig = tmpTriusPath & "\TMConfig\TMS_Config.mdb"
                Protocolmdb = tmpTriusPath & "\TMServer\Protocol.mdb"
                If System.IO.File.Exists(tmpTmsConfig) And System.IO.File.Exists(Protocolmdb) Then
                    CheckProtocolMdb = True
                End If
            End If

        Catch ex As Exception
            ' A failure reading the registry or the file system is logged and reported as "not
            ' found".
            ErrLog.ErrorAction("Configuration - CheckProtocolMdb " & ex.ToString)
            CheckProtocolMdb = False
        End Try

    End Function

    ''' <summary>
    ''' Unlike the other checkbox handlers, this one has no Try block. It only enables the prefix
    ''' box while protocol logging is ticked.
    ''' </summary>
    Private Sub cbLogToProtocol_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbLogToProtocol.CheckedChanged
        tbProtocolPrefix.Enabled = cbLogToProtocol.Checked
    End Sub

End Class
