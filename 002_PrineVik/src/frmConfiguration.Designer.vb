<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguration
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cbFullTelnetEcho = New System.Windows.Forms.CheckBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.tbLogFilterFile = New System.Windows.Forms.TextBox
        Me.tbLogFile = New System.Windows.Forms.TextBox
        Me.cbFilterOutputOnly = New System.Windows.Forms.CheckBox
        Me.cbLogToFile = New System.Windows.Forms.CheckBox
        Me.cbLogToScr = New System.Windows.Forms.CheckBox
        Me.cbLogToFilterFile = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cbIncomingAlerted = New System.Windows.Forms.CheckBox
        Me.cbFacilityOut = New System.Windows.Forms.CheckBox
        Me.cbFacilityIn = New System.Windows.Forms.CheckBox
        Me.cbOutgoing = New System.Windows.Forms.CheckBox
        Me.cbIncoming = New System.Windows.Forms.CheckBox
        Me.cbCuaUnknown = New System.Windows.Forms.CheckBox
        Me.cbCauConnected = New System.Windows.Forms.CheckBox
        Me.cbCauMessageNotCompat = New System.Windows.Forms.CheckBox
        Me.cbCauCircuitNotAv = New System.Windows.Forms.CheckBox
        Me.cbCauUnalocated = New System.Windows.Forms.CheckBox
        Me.cbCauNoAnswer = New System.Windows.Forms.CheckBox
        Me.cbCauNormCC = New System.Windows.Forms.CheckBox
        Me.cbCauBusy = New System.Windows.Forms.CheckBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Label8 = New System.Windows.Forms.Label
        Me.tbLineNumberFilter = New System.Windows.Forms.TextBox
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.tbUser = New System.Windows.Forms.TextBox
        Me.tbPrompt = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbPasswdPrompt = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tbLogin = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbPort = New System.Windows.Forms.TextBox
        Me.tbIP = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbPasswd = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.cbAutoMoveWindow = New System.Windows.Forms.CheckBox
        Me.cbShowFoundRecordOnly = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbTransparencyPercent = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.tbPbIniPath = New System.Windows.Forms.TextBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.cbLogToProtocol = New System.Windows.Forms.CheckBox
        Me.tbSpyPrefix = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbSpyPassword = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.tbSpyUser = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.tbSpyDatabase = New System.Windows.Forms.TextBox
        Me.tbSpyServer = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.cbLogToSQL = New System.Windows.Forms.CheckBox
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.tbLicence = New System.Windows.Forms.TextBox
        Me.lbLicence = New System.Windows.Forms.Label
        Me.tbProtocolPrefix = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(150, 281)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "OK"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(254, 281)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Abbrechen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cbFullTelnetEcho)
        Me.TabPage2.Controls.Add(Me.Button4)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Controls.Add(Me.tbLogFilterFile)
        Me.TabPage2.Controls.Add(Me.tbLogFile)
        Me.TabPage2.Controls.Add(Me.cbFilterOutputOnly)
        Me.TabPage2.Controls.Add(Me.cbLogToFile)
        Me.TabPage2.Controls.Add(Me.cbLogToScr)
        Me.TabPage2.Controls.Add(Me.cbLogToFilterFile)
        Me.TabPage2.Location = New System.Drawing.Point(4, 40)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(329, 231)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Log-Dateien"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'cbFullTelnetEcho
        '
        Me.cbFullTelnetEcho.Location = New System.Drawing.Point(30, 96)
        Me.cbFullTelnetEcho.Name = "cbFullTelnetEcho"
        Me.cbFullTelnetEcho.Size = New System.Drawing.Size(55, 24)
        Me.cbFullTelnetEcho.TabIndex = 60
        Me.cbFullTelnetEcho.Text = "Echo"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(294, 36)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(26, 26)
        Me.Button4.TabIndex = 59
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(294, 4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(26, 26)
        Me.Button3.TabIndex = 58
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'tbLogFilterFile
        '
        Me.tbLogFilterFile.Location = New System.Drawing.Point(121, 38)
        Me.tbLogFilterFile.Name = "tbLogFilterFile"
        Me.tbLogFilterFile.Size = New System.Drawing.Size(167, 20)
        Me.tbLogFilterFile.TabIndex = 57
        '
        'tbLogFile
        '
        Me.tbLogFile.Location = New System.Drawing.Point(121, 8)
        Me.tbLogFile.Name = "tbLogFile"
        Me.tbLogFile.Size = New System.Drawing.Size(167, 20)
        Me.tbLogFile.TabIndex = 56
        '
        'cbFilterOutputOnly
        '
        Me.cbFilterOutputOnly.Location = New System.Drawing.Point(30, 126)
        Me.cbFilterOutputOnly.Name = "cbFilterOutputOnly"
        Me.cbFilterOutputOnly.Size = New System.Drawing.Size(144, 24)
        Me.cbFilterOutputOnly.TabIndex = 47
        Me.cbFilterOutputOnly.Text = "Show only filtered output"
        '
        'cbLogToFile
        '
        Me.cbLogToFile.Location = New System.Drawing.Point(11, 6)
        Me.cbLogToFile.Name = "cbLogToFile"
        Me.cbLogToFile.Size = New System.Drawing.Size(104, 24)
        Me.cbLogToFile.TabIndex = 49
        Me.cbLogToFile.Text = "Datei"
        '
        'cbLogToScr
        '
        Me.cbLogToScr.Location = New System.Drawing.Point(11, 66)
        Me.cbLogToScr.Name = "cbLogToScr"
        Me.cbLogToScr.Size = New System.Drawing.Size(104, 24)
        Me.cbLogToScr.TabIndex = 45
        Me.cbLogToScr.Text = "Liste"
        '
        'cbLogToFilterFile
        '
        Me.cbLogToFilterFile.Location = New System.Drawing.Point(11, 36)
        Me.cbLogToFilterFile.Name = "cbLogToFilterFile"
        Me.cbLogToFilterFile.Size = New System.Drawing.Size(112, 24)
        Me.cbLogToFilterFile.TabIndex = 46
        Me.cbLogToFilterFile.Text = "Gefilterte Anrufe"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cbIncomingAlerted)
        Me.TabPage3.Controls.Add(Me.cbFacilityOut)
        Me.TabPage3.Controls.Add(Me.cbFacilityIn)
        Me.TabPage3.Controls.Add(Me.cbOutgoing)
        Me.TabPage3.Controls.Add(Me.cbIncoming)
        Me.TabPage3.Controls.Add(Me.cbCuaUnknown)
        Me.TabPage3.Controls.Add(Me.cbCauConnected)
        Me.TabPage3.Controls.Add(Me.cbCauMessageNotCompat)
        Me.TabPage3.Controls.Add(Me.cbCauCircuitNotAv)
        Me.TabPage3.Controls.Add(Me.cbCauUnalocated)
        Me.TabPage3.Controls.Add(Me.cbCauNoAnswer)
        Me.TabPage3.Controls.Add(Me.cbCauNormCC)
        Me.TabPage3.Controls.Add(Me.cbCauBusy)
        Me.TabPage3.Location = New System.Drawing.Point(4, 40)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(329, 231)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Ereignisse"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'cbIncomingAlerted
        '
        Me.cbIncomingAlerted.AutoSize = True
        Me.cbIncomingAlerted.Location = New System.Drawing.Point(154, 34)
        Me.cbIncomingAlerted.Name = "cbIncomingAlerted"
        Me.cbIncomingAlerted.Size = New System.Drawing.Size(104, 17)
        Me.cbIncomingAlerted.TabIndex = 33
        Me.cbIncomingAlerted.Text = "Incoming alerted"
        Me.cbIncomingAlerted.UseVisualStyleBackColor = True
        '
        'cbFacilityOut
        '
        Me.cbFacilityOut.Location = New System.Drawing.Point(154, 110)
        Me.cbFacilityOut.Name = "cbFacilityOut"
        Me.cbFacilityOut.Size = New System.Drawing.Size(152, 35)
        Me.cbFacilityOut.TabIndex = 36
        Me.cbFacilityOut.Text = "Kein erweterter Log für Ausgehend"
        '
        'cbFacilityIn
        '
        Me.cbFacilityIn.Location = New System.Drawing.Point(154, 78)
        Me.cbFacilityIn.Name = "cbFacilityIn"
        Me.cbFacilityIn.Size = New System.Drawing.Size(144, 35)
        Me.cbFacilityIn.TabIndex = 35
        Me.cbFacilityIn.Text = "Kein erweterter Log für Eingehend"
        '
        'cbOutgoing
        '
        Me.cbOutgoing.Location = New System.Drawing.Point(154, 54)
        Me.cbOutgoing.Name = "cbOutgoing"
        Me.cbOutgoing.Size = New System.Drawing.Size(104, 24)
        Me.cbOutgoing.TabIndex = 34
        Me.cbOutgoing.Text = "Outgoing"
        '
        'cbIncoming
        '
        Me.cbIncoming.Checked = True
        Me.cbIncoming.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbIncoming.Location = New System.Drawing.Point(154, 9)
        Me.cbIncoming.Name = "cbIncoming"
        Me.cbIncoming.Size = New System.Drawing.Size(104, 24)
        Me.cbIncoming.TabIndex = 32
        Me.cbIncoming.Text = "Incoming"
        '
        'cbCuaUnknown
        '
        Me.cbCuaUnknown.Location = New System.Drawing.Point(8, 190)
        Me.cbCuaUnknown.Name = "cbCuaUnknown"
        Me.cbCuaUnknown.Size = New System.Drawing.Size(104, 24)
        Me.cbCuaUnknown.TabIndex = 45
        Me.cbCuaUnknown.Text = "Unknown"
        '
        'cbCauConnected
        '
        Me.cbCauConnected.Location = New System.Drawing.Point(8, 166)
        Me.cbCauConnected.Name = "cbCauConnected"
        Me.cbCauConnected.Size = New System.Drawing.Size(104, 24)
        Me.cbCauConnected.TabIndex = 44
        Me.cbCauConnected.Text = "Connected"
        '
        'cbCauMessageNotCompat
        '
        Me.cbCauMessageNotCompat.Location = New System.Drawing.Point(8, 134)
        Me.cbCauMessageNotCompat.Name = "cbCauMessageNotCompat"
        Me.cbCauMessageNotCompat.Size = New System.Drawing.Size(152, 32)
        Me.cbCauMessageNotCompat.TabIndex = 43
        Me.cbCauMessageNotCompat.Text = "Message not compatible with call state"
        '
        'cbCauCircuitNotAv
        '
        Me.cbCauCircuitNotAv.Location = New System.Drawing.Point(8, 102)
        Me.cbCauCircuitNotAv.Name = "cbCauCircuitNotAv"
        Me.cbCauCircuitNotAv.Size = New System.Drawing.Size(152, 32)
        Me.cbCauCircuitNotAv.TabIndex = 42
        Me.cbCauCircuitNotAv.Text = "Reqeusted circuit not available"
        '
        'cbCauUnalocated
        '
        Me.cbCauUnalocated.Location = New System.Drawing.Point(8, 78)
        Me.cbCauUnalocated.Name = "cbCauUnalocated"
        Me.cbCauUnalocated.Size = New System.Drawing.Size(152, 24)
        Me.cbCauUnalocated.TabIndex = 41
        Me.cbCauUnalocated.Text = "Unallocated number"
        '
        'cbCauNoAnswer
        '
        Me.cbCauNoAnswer.Location = New System.Drawing.Point(8, 54)
        Me.cbCauNoAnswer.Name = "cbCauNoAnswer"
        Me.cbCauNoAnswer.Size = New System.Drawing.Size(152, 24)
        Me.cbCauNoAnswer.TabIndex = 40
        Me.cbCauNoAnswer.Text = "No answer from user"
        '
        'cbCauNormCC
        '
        Me.cbCauNormCC.Location = New System.Drawing.Point(8, 30)
        Me.cbCauNormCC.Name = "cbCauNormCC"
        Me.cbCauNormCC.Size = New System.Drawing.Size(152, 24)
        Me.cbCauNormCC.TabIndex = 39
        Me.cbCauNormCC.Text = "Normal call clearing"
        '
        'cbCauBusy
        '
        Me.cbCauBusy.Checked = True
        Me.cbCauBusy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCauBusy.Location = New System.Drawing.Point(8, 6)
        Me.cbCauBusy.Name = "cbCauBusy"
        Me.cbCauBusy.Size = New System.Drawing.Size(152, 24)
        Me.cbCauBusy.TabIndex = 38
        Me.cbCauBusy.Text = "Busy"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label8)
        Me.TabPage4.Controls.Add(Me.tbLineNumberFilter)
        Me.TabPage4.Location = New System.Drawing.Point(4, 40)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(329, 231)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Filter"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(106, 13)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Externe Tel.-Nummer"
        '
        'tbLineNumberFilter
        '
        Me.tbLineNumberFilter.Location = New System.Drawing.Point(124, 15)
        Me.tbLineNumberFilter.Name = "tbLineNumberFilter"
        Me.tbLineNumberFilter.Size = New System.Drawing.Size(197, 20)
        Me.tbLineNumberFilter.TabIndex = 56
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.tbUser)
        Me.TabPage1.Controls.Add(Me.tbPrompt)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.tbPasswdPrompt)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.tbLogin)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.tbPort)
        Me.TabPage1.Controls.Add(Me.tbIP)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.tbPasswd)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Location = New System.Drawing.Point(4, 40)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(329, 231)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Verbindung"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'tbUser
        '
        Me.tbUser.Location = New System.Drawing.Point(157, 141)
        Me.tbUser.Name = "tbUser"
        Me.tbUser.Size = New System.Drawing.Size(100, 20)
        Me.tbUser.TabIndex = 23
        Me.tbUser.Text = "mtcl"
        '
        'tbPrompt
        '
        Me.tbPrompt.Location = New System.Drawing.Point(157, 115)
        Me.tbPrompt.Name = "tbPrompt"
        Me.tbPrompt.Size = New System.Drawing.Size(100, 20)
        Me.tbPrompt.TabIndex = 22
        Me.tbPrompt.Text = "Romprise>"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 118)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 23)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Command line prompt"
        '
        'tbPasswdPrompt
        '
        Me.tbPasswdPrompt.Location = New System.Drawing.Point(157, 89)
        Me.tbPasswdPrompt.Name = "tbPasswdPrompt"
        Me.tbPasswdPrompt.Size = New System.Drawing.Size(100, 20)
        Me.tbPasswdPrompt.TabIndex = 21
        Me.tbPasswdPrompt.Text = "Password"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Password prompt"
        '
        'tbLogin
        '
        Me.tbLogin.Location = New System.Drawing.Point(157, 60)
        Me.tbLogin.Name = "tbLogin"
        Me.tbLogin.Size = New System.Drawing.Size(100, 20)
        Me.tbLogin.TabIndex = 19
        Me.tbLogin.Text = "login"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 23)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Login prompt"
        '
        'tbPort
        '
        Me.tbPort.Location = New System.Drawing.Point(157, 37)
        Me.tbPort.Name = "tbPort"
        Me.tbPort.Size = New System.Drawing.Size(100, 20)
        Me.tbPort.TabIndex = 18
        Me.tbPort.Text = "23"
        '
        'tbIP
        '
        Me.tbIP.Location = New System.Drawing.Point(157, 11)
        Me.tbIP.Name = "tbIP"
        Me.tbIP.Size = New System.Drawing.Size(100, 20)
        Me.tbIP.TabIndex = 16
        Me.tbIP.Text = "192.168.0.92"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 23)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Port"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 23)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "IP"
        '
        'tbPasswd
        '
        Me.tbPasswd.Location = New System.Drawing.Point(157, 167)
        Me.tbPasswd.Name = "tbPasswd"
        Me.tbPasswd.Size = New System.Drawing.Size(100, 20)
        Me.tbPasswd.TabIndex = 24
        Me.tbPasswd.Text = "mtcl"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 170)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 23)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "Kennwort"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 23)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Benutzername"
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.cbAutoMoveWindow)
        Me.TabPage5.Controls.Add(Me.cbShowFoundRecordOnly)
        Me.TabPage5.Controls.Add(Me.Label10)
        Me.TabPage5.Controls.Add(Me.cbTransparencyPercent)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Location = New System.Drawing.Point(4, 40)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(329, 231)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Aussehen"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'cbAutoMoveWindow
        '
        Me.cbAutoMoveWindow.AutoSize = True
        Me.cbAutoMoveWindow.Location = New System.Drawing.Point(38, 61)
        Me.cbAutoMoveWindow.Name = "cbAutoMoveWindow"
        Me.cbAutoMoveWindow.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cbAutoMoveWindow.Size = New System.Drawing.Size(145, 17)
        Me.cbAutoMoveWindow.TabIndex = 4
        Me.cbAutoMoveWindow.Text = "Automatisch verschieben"
        Me.cbAutoMoveWindow.UseVisualStyleBackColor = True
        '
        'cbShowFoundRecordOnly
        '
        Me.cbShowFoundRecordOnly.AutoSize = True
        Me.cbShowFoundRecordOnly.Location = New System.Drawing.Point(6, 38)
        Me.cbShowFoundRecordOnly.Name = "cbShowFoundRecordOnly"
        Me.cbShowFoundRecordOnly.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.cbShowFoundRecordOnly.Size = New System.Drawing.Size(177, 17)
        Me.cbShowFoundRecordOnly.TabIndex = 3
        Me.cbShowFoundRecordOnly.Text = "Nur identifizierte Einträge zeigen"
        Me.cbShowFoundRecordOnly.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(141, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 13)
        Me.Label10.TabIndex = 2
        '
        'cbTransparencyPercent
        '
        Me.cbTransparencyPercent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTransparencyPercent.FormattingEnabled = True
        Me.cbTransparencyPercent.Items.AddRange(New Object() {"10", "20", "30", "40", "50", "60", "70", "80", "90", "100"})
        Me.cbTransparencyPercent.Location = New System.Drawing.Point(136, 7)
        Me.cbTransparencyPercent.Name = "cbTransparencyPercent"
        Me.cbTransparencyPercent.Size = New System.Drawing.Size(47, 21)
        Me.cbTransparencyPercent.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Fensterintesivität [%]"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(337, 275)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Label16)
        Me.TabPage7.Controls.Add(Me.Button5)
        Me.TabPage7.Controls.Add(Me.tbPbIniPath)
        Me.TabPage7.Location = New System.Drawing.Point(4, 40)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(329, 231)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Datenpfade"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(7, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 65
        Me.Label16.Text = "PbIniSrv.mdb"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(293, 13)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(26, 26)
        Me.Button5.TabIndex = 61
        Me.Button5.Text = "..."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'tbPbIniPath
        '
        Me.tbPbIniPath.Location = New System.Drawing.Point(120, 17)
        Me.tbPbIniPath.Name = "tbPbIniPath"
        Me.tbPbIniPath.Size = New System.Drawing.Size(167, 20)
        Me.tbPbIniPath.TabIndex = 60
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.tbProtocolPrefix)
        Me.TabPage6.Controls.Add(Me.Label17)
        Me.TabPage6.Controls.Add(Me.cbLogToProtocol)
        Me.TabPage6.Controls.Add(Me.tbSpyPrefix)
        Me.TabPage6.Controls.Add(Me.Label11)
        Me.TabPage6.Controls.Add(Me.tbSpyPassword)
        Me.TabPage6.Controls.Add(Me.Label12)
        Me.TabPage6.Controls.Add(Me.tbSpyUser)
        Me.TabPage6.Controls.Add(Me.Label13)
        Me.TabPage6.Controls.Add(Me.tbSpyDatabase)
        Me.TabPage6.Controls.Add(Me.tbSpyServer)
        Me.TabPage6.Controls.Add(Me.Label14)
        Me.TabPage6.Controls.Add(Me.Label15)
        Me.TabPage6.Controls.Add(Me.cbLogToSQL)
        Me.TabPage6.Location = New System.Drawing.Point(4, 40)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(329, 231)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Datenbankprotokoll"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'cbLogToProtocol
        '
        Me.cbLogToProtocol.AutoSize = True
        Me.cbLogToProtocol.Location = New System.Drawing.Point(8, 150)
        Me.cbLogToProtocol.Name = "cbLogToProtocol"
        Me.cbLogToProtocol.Size = New System.Drawing.Size(176, 17)
        Me.cbLogToProtocol.TabIndex = 82
        Me.cbLogToProtocol.Text = "Protokollieren in TeliMan Server"
        Me.cbLogToProtocol.UseVisualStyleBackColor = True
        '
        'tbSpyPrefix
        '
        Me.tbSpyPrefix.Location = New System.Drawing.Point(185, 118)
        Me.tbSpyPrefix.Name = "tbSpyPrefix"
        Me.tbSpyPrefix.Size = New System.Drawing.Size(132, 20)
        Me.tbSpyPrefix.TabIndex = 78
        Me.tbSpyPrefix.Text = "0"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(51, 121)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 23)
        Me.Label11.TabIndex = 81
        Me.Label11.Text = "Prefix"
        '
        'tbSpyPassword
        '
        Me.tbSpyPassword.Location = New System.Drawing.Point(185, 95)
        Me.tbSpyPassword.Name = "tbSpyPassword"
        Me.tbSpyPassword.Size = New System.Drawing.Size(132, 20)
        Me.tbSpyPassword.TabIndex = 77
        Me.tbSpyPassword.Text = "<password>"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(51, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 23)
        Me.Label12.TabIndex = 80
        Me.Label12.Text = "Kennwort"
        '
        'tbSpyUser
        '
        Me.tbSpyUser.Location = New System.Drawing.Point(185, 72)
        Me.tbSpyUser.Name = "tbSpyUser"
        Me.tbSpyUser.Size = New System.Drawing.Size(132, 20)
        Me.tbSpyUser.TabIndex = 75
        Me.tbSpyUser.Text = "TeliMan"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(51, 75)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 23)
        Me.Label13.TabIndex = 79
        Me.Label13.Text = "Benutzername"
        '
        'tbSpyDatabase
        '
        Me.tbSpyDatabase.Location = New System.Drawing.Point(185, 49)
        Me.tbSpyDatabase.Name = "tbSpyDatabase"
        Me.tbSpyDatabase.Size = New System.Drawing.Size(132, 20)
        Me.tbSpyDatabase.TabIndex = 74
        Me.tbSpyDatabase.Text = "TeliMan"
        '
        'tbSpyServer
        '
        Me.tbSpyServer.Location = New System.Drawing.Point(185, 26)
        Me.tbSpyServer.Name = "tbSpyServer"
        Me.tbSpyServer.Size = New System.Drawing.Size(132, 20)
        Me.tbSpyServer.TabIndex = 72
        Me.tbSpyServer.Text = "LOCALHOST\SQLEXPRESS"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(51, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(126, 23)
        Me.Label14.TabIndex = 73
        Me.Label14.Text = "Datenbankname"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(51, 29)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 23)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "Server"
        '
        'cbLogToSQL
        '
        Me.cbLogToSQL.AutoSize = True
        Me.cbLogToSQL.Location = New System.Drawing.Point(8, 9)
        Me.cbLogToSQL.Name = "cbLogToSQL"
        Me.cbLogToSQL.Size = New System.Drawing.Size(181, 17)
        Me.cbLogToSQL.TabIndex = 71
        Me.cbLogToSQL.Text = "Protokollieren in SQL-Datenbank"
        Me.cbLogToSQL.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.tbLicence)
        Me.TabPage8.Controls.Add(Me.lbLicence)
        Me.TabPage8.Location = New System.Drawing.Point(4, 40)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(329, 231)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Lizenz"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'tbLicence
        '
        Me.tbLicence.Location = New System.Drawing.Point(11, 44)
        Me.tbLicence.Name = "tbLicence"
        Me.tbLicence.Size = New System.Drawing.Size(310, 20)
        Me.tbLicence.TabIndex = 1
        '
        'lbLicence
        '
        Me.lbLicence.AutoSize = True
        Me.lbLicence.Location = New System.Drawing.Point(8, 19)
        Me.lbLicence.Name = "lbLicence"
        Me.lbLicence.Size = New System.Drawing.Size(85, 13)
        Me.lbLicence.TabIndex = 0
        Me.lbLicence.Text = "Lizenz-Schlüssel"
        '
        'tbProtocolPrefix
        '
        Me.tbProtocolPrefix.Location = New System.Drawing.Point(185, 177)
        Me.tbProtocolPrefix.Name = "tbProtocolPrefix"
        Me.tbProtocolPrefix.Size = New System.Drawing.Size(132, 20)
        Me.tbProtocolPrefix.TabIndex = 83
        Me.tbProtocolPrefix.Text = "0"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(51, 180)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 23)
        Me.Label17.TabIndex = 84
        Me.Label17.Text = "Prefix"
        '
        'frmConfiguration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(337, 316)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmConfiguration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Konfiguration"
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cbFullTelnetEcho As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents tbLogFilterFile As System.Windows.Forms.TextBox
    Friend WithEvents tbLogFile As System.Windows.Forms.TextBox
    Friend WithEvents cbFilterOutputOnly As System.Windows.Forms.CheckBox
    Friend WithEvents cbLogToFile As System.Windows.Forms.CheckBox
    Friend WithEvents cbLogToScr As System.Windows.Forms.CheckBox
    Friend WithEvents cbLogToFilterFile As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents cbIncomingAlerted As System.Windows.Forms.CheckBox
    Friend WithEvents cbFacilityOut As System.Windows.Forms.CheckBox
    Friend WithEvents cbFacilityIn As System.Windows.Forms.CheckBox
    Friend WithEvents cbOutgoing As System.Windows.Forms.CheckBox
    Friend WithEvents cbIncoming As System.Windows.Forms.CheckBox
    Friend WithEvents cbCuaUnknown As System.Windows.Forms.CheckBox
    Friend WithEvents cbCauConnected As System.Windows.Forms.CheckBox
    Friend WithEvents cbCauMessageNotCompat As System.Windows.Forms.CheckBox
    Friend WithEvents cbCauCircuitNotAv As System.Windows.Forms.CheckBox
    Friend WithEvents cbCauUnalocated As System.Windows.Forms.CheckBox
    Friend WithEvents cbCauNoAnswer As System.Windows.Forms.CheckBox
    Friend WithEvents cbCauNormCC As System.Windows.Forms.CheckBox
    Friend WithEvents cbCauBusy As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbLineNumberFilter As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tbUser As System.Windows.Forms.TextBox
    Friend WithEvents tbPrompt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbPasswdPrompt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbPort As System.Windows.Forms.TextBox
    Friend WithEvents tbIP As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbPasswd As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbTransparencyPercent As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents cbShowFoundRecordOnly As System.Windows.Forms.CheckBox
    Friend WithEvents cbAutoMoveWindow As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents tbPbIniPath As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents tbSpyPrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbSpyPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbSpyUser As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbSpyDatabase As System.Windows.Forms.TextBox
    Friend WithEvents tbSpyServer As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cbLogToSQL As System.Windows.Forms.CheckBox
    Friend WithEvents cbLogToProtocol As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents lbLicence As System.Windows.Forms.Label
    Friend WithEvents tbLicence As System.Windows.Forms.TextBox
    Friend WithEvents tbProtocolPrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
