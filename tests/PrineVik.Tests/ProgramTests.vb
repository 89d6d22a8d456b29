Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' The program's own settings, licence gate, state, logs, debug pane,
''' tray menu and layout, run through frmMain as the program starts it.
''' </summary>
Public Class ProgramTests
    Implements IDisposable

    Private ReadOnly c As PrineVik.GlobalConfig = NewConfig()
    Private f As PrineVik.frmMain

    ''' <summary>
    ''' xUnit disposes each test's instance after the test. Only a form that is still open is
    ''' closed, so a test that already exited frmMain through its menu is not closed a second time.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If f IsNot Nothing AndAlso Not f.IsDisposed Then CloseMain(f)
    End Sub

    ''' <summary>
    ''' Shows frmConfiguration modelessly and pumps 50 ms so its load code has run before the test
    ''' edits controls. Clicks on Button1 or Button2 then return at once instead of waiting in a
    ''' modal loop.
    ''' </summary>
    Private Function Dialog() As PrineVik.frmConfiguration
        Dim d As New PrineVik.frmConfiguration
        d.Show()
        Pump(50)
        Return d
    End Function

    <Fact>
    Public Sub ConfigurationOkWithoutRestartPushesFiltersToTheSession()
        f = OpenMain(c)
        ' WhenModal is armed before the menu click because that click opens frmConfiguration
        ' modally and blocks. The timer tick fills the fields and presses Button2, and that ends
        ' the dialog.
        WhenModal(Sub(d)
                      Dim cfg = CType(d, PrineVik.frmConfiguration)
                      ' The padded " 45 " checks trimming: both AlcSpy and the saved XML must hold
                      ' plain "45".
                      cfg.tbLineNumberFilter.Text = " 45 "
                      cfg.cbCauNoAnswer.Checked = True
                      cfg.Button2.PerformClick()
                  End Sub)
        f.ConfigurationToolStripMenuItem.PerformClick()
        ' These assertions hold right after the click, with no connection made, so a save that
        ' needs no restart pushes the filters straight into AlcSpy.
        Assert.Equal("45", f.AlcSpy.LineNumberFilter)
        Assert.True(f.AlcSpy.CauNoAnswer)
        Assert.Contains("<LineNumberFilter>45</LineNumberFilter>", File.ReadAllText(Path.Combine(ExeDir, "SELRODEX_Config.xml")))
    End Sub

    <Fact>
    Public Sub ConfigurationRestartFlagAndCancel()
        f = OpenMain(c)
        Dim d = Dialog()
        d.cbShowFoundRecordOnly.Checked = True
        ' Changing ShowFoundRecordOnly alone sets bFlagOK but not bFlagRestart, and gCfg takes the
        ' new value at once.
        d.Button2.PerformClick()
        Assert.True(d.bFlagOK)
        Assert.False(d.bFlagRestart)
        Assert.True(PrineVik.gCfg.ShowFoundRecordOnly)

        ' Port, phone book path and licence key are each changed alone in a fresh dialog, and each
        ' must set bFlagRestart. Afterwards gCfg.Port and gKey.Key hold the saved values.
        For Each change As Action(Of PrineVik.frmConfiguration) In {
                Sub(x As PrineVik.frmConfiguration) x.tbPort.Text = "2323",
                Sub(x As PrineVik.frmConfiguration) x.tbPbIniPath.Text = "/tmp/other.mdb",
                Sub(x As PrineVik.frmConfiguration) x.tbLicence.Text = "1111-2222"}
            d = Dialog()
            change(d)
            d.Button2.PerformClick()
            Assert.True(d.bFlagRestart)
        Next
        Assert.Equal("2323", PrineVik.gCfg.Port)
        Assert.Equal("1111-2222", PrineVik.gKey.Key)

        d = Dialog()
        d.tbIP.Text = "127.0.0.2"
        d.Button1.PerformClick()
        Assert.False(d.bFlagOK)
        Assert.Equal("127.0.0.1", PrineVik.gCfg.IP)
    End Sub

    <Fact>
    Public Sub ConfigurationChecksStopTheSaveOnlyOnYes()
        f = OpenMain(c)
        Dim d = Dialog()
        ' A blank user name raises a question. Answering Yes stops the save and selects tab 1.
        d.tbUser.Text = " "
        WhenModal(Answer(DialogResult.Yes))
        d.Button2.PerformClick()
        Assert.False(d.bFlagOK)
        Assert.Equal(1, d.TabControl1.SelectedIndex)

        d.cbLogToSQL.Checked = True
        d.tbSpyServer.Text = ""
        ' The blank user name still asks first. No lets the save go on, then Yes to the missing
        ' spy server stops it on tab 6.
        WhenModal(Answer(DialogResult.No), Answer(DialogResult.Yes))
        d.Button2.PerformClick()
        Assert.False(d.bFlagOK)
        Assert.Equal(6, d.TabControl1.SelectedIndex)

        ' Answered No, each check lets the save go on; the missing protocol database only warns.
        d.cbLogToProtocol.Checked = True
        ' Answers are used in the order the windows appear. WhenModal stops its timer after the
        ' third answer, so any further window would stay open and block the click.
        WhenModal(Answer(DialogResult.No), Answer(DialogResult.No), Answer(DialogResult.OK))
        d.Button2.PerformClick()
        Assert.True(d.bFlagOK)
        Assert.True(PrineVik.gCfg.LogToProtocol)
    End Sub

    <Fact>
    Public Sub WrongKeyKeepsKeyMessageAndNeverConnects()
        ' The listening port is read back from pbx.Port after Start and placed in the config
        ' before OpenMain saves it.
        Using pbx As New PbxStandIn.PbxServer(0, "mtcl", "geheim", "Romprise>", "sample.trace")
            pbx.Start()
            c.Port = pbx.Port.ToString()
            c.User = "mtcl"
            c.Passwd = "geheim"
            c.sLicenceKey = "ABCD-1234-EFGH"
            f = OpenMain(c)
            ' The licence-key message must appear within 3 s. The further 6 s wait checks that it
            ' stays and that TelCom never leaves StartSession, meaning no login was tried.
            Assert.True(Pump(3000, Function() f.StatusConnectionLabel.Text = "Ungültiger Lizenzschlüssel!"))
            Pump(6000)
            Assert.Equal(AlcSpyCtl.AlcCom.LogState.StartSession, f.AlcSpy.TelCom.ls)
            Assert.Equal("Ungültiger Lizenzschlüssel!", f.StatusConnectionLabel.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BehindTheGateASessionReachesSpyThenTheGateDropsItAndPbxDateSchedulesReconnect()
        Using pbx As New PbxStandIn.PbxServer(0, "mtcl", "geheim", "Romprise>", "sample.trace")
            pbx.Start()
            ' The test calls AlcSpy.Connect itself, not frmMain.Connect, so the login runs without
            ' passing the gate. The Ready handler records that it reached Spy.
            f = OpenMain(c)
            Dim ready As Boolean = False
            AddHandler f.AlcSpy.Ready, Sub() ready = True
            f.AlcSpy.Connect("127.0.0.1", pbx.Port.ToString(), c.Login, c.PasswdPrompt, "Romprise", "mtcl", "geheim")
            Assert.True(Pump(15000, Function() ready), "login reaches Spy_Started")
            ' Reconnect_Time is private and read by reflection. It must be 03:00 of the next day:
            ' today at 00:00, plus one day, plus three hours.
            Dim reconnect = GetType(PrineVik.frmMain).GetField("Reconnect_Time", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.Equal(Date.Today.AddDays(1).AddHours(3), CDate(reconnect.GetValue(f)))
            ' The gate then drops the session, so TelCom must reach Disconnected within 3 s
            ' although the login itself succeeded.
            Assert.True(Pump(3000, Function() f.AlcSpy.TelCom.ls = AlcSpyCtl.AlcCom.LogState.Disconnected))

            ' A login that stops short of Spy, here on a wrong password, is dropped too.
            f.AlcSpy.Connect("127.0.0.1", pbx.Port.ToString(), c.Login, c.PasswdPrompt, "Romprise", "mtcl", "falsch")
            Assert.True(Pump(5000, Function() f.AlcSpy.TelCom.ls = AlcSpyCtl.AlcCom.LogState.Disconnected))
        End Using
    End Sub

    <Fact>
    Public Sub MalformedConfigIsWrittenAnewAtStart()
        ' This truncated XML cannot be deserialised. The modal window start-up opens is answered
        ' with Cancel, and the file must be written anew with the default Port 23.
        File.WriteAllText(Path.Combine(ExeDir, "SELRODEX_Config.xml"), "<GlobalConfig><Port>")
        WhenModal(Answer(DialogResult.Cancel))
        ' OpenMain is not used here because it would first write a valid config over the broken
        ' one.
        f = New PrineVik.frmMain
        f.Show()
        Pump(100)
        Assert.Contains("<Port>23</Port>", File.ReadAllText(Path.Combine(ExeDir, "SELRODEX_Config.xml")))
    End Sub

    <Fact>
    Public Sub TraceTextIsLoggedToBothFilesWithTimePrefixAndT3Replaced()
        Dim dir As String = TempDir()
        c.LogToFile = True
        c.LogFileName = Path.Combine(dir, "all.txt")
        c.LogToFilterFile = True
        c.LogFilterFileName = Path.Combine(dir, "filter.txt")
        f = OpenMain(c)
        ' Index 4 is IncomingBusy's CHANNEL_ID line. A "t3" is inserted there so the test can
        ' check that both log files replace it.
        Dim lines = IncomingBusy("301234567", "45")
        lines(4) = "   CHANNEL_ID  -> t3 B1 exclusive"
        Replay(f, 1, lines)
        ' A date, then a time with seconds and three-digit milliseconds, then the channel text
        ' with SELRODEX in place of the t3.
        Dim stamp As New Regex("^\S+ \S+:\d\d\.\d{3}: -->> Call Channel:  SELRODEX B1 ")
        For Each file In {c.LogFileName, c.LogFilterFileName}
            Dim text As String = IO.File.ReadAllText(file)
            Assert.Matches(stamp, text)
            Assert.DoesNotContain("t3", text)
        Next
    End Sub

    <Fact>
    Public Sub DebugOnAndOffSwitchThePaneWhichShowsInfoTextWithLogToScr()
        c.LogToScr = True
        f = OpenMain(c)
        ' The pane starts collapsed even with LogToScr on. Ctrl+Shift+Alt+D opens it and makes
        ' Connect and Disconnect available, and Ctrl+Shift+Alt+N hides all three again.
        Assert.True(f.SplitContainer1.Panel2Collapsed)
        PressKeys(f, Keys.D)
        Assert.False(f.SplitContainer1.Panel2Collapsed)
        Assert.True(f.ConnectToolStripMenuItem.Available And f.DisconnectToolStripMenuItem.Available)
        Replay(f, 1, IncomingBusy("301234567", "45"))
        Assert.Contains("Event Num: 0", f.DebugTextBox.Text)
        Assert.Contains(" <<-- Call Channel:", f.DebugTextBox.Text)
        PressKeys(f, Keys.N)
        Assert.True(f.SplitContainer1.Panel2Collapsed)
        Assert.False(f.ConnectToolStripMenuItem.Available Or f.DisconnectToolStripMenuItem.Available)
    End Sub

    ''' <summary>Ctrl+Shift+Alt and the key, as the focused window receives them.</summary>
    Private Sub PressKeys(ByVal form As Form, ByVal key As Keys)
        ' ProcessCmdKey is protected, so it is invoked by reflection. It receives a WM_KEYDOWN
        ' (&H100) message for the form's handle plus key data with all three modifiers set.
        Dim process = GetType(Form).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim keyDown As Message = Message.Create(form.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        ' True means the form took the combination as a command key, so a failure shows here and
        ' not at a later pane check.
        Assert.True(CBool(process.Invoke(form, New Object() {keyDown, key Or Keys.Control Or Keys.Shift Or Keys.Alt})))
    End Sub

    <Fact>
    Public Sub TrayMenuAndLayoutKeptAcrossRuns()
        f = OpenMain(c)
        Replay(f, 1, IncomingBusy("301234567", "45"))
        f.ClearSearchResultToolStripMenuItem.PerformClick()
        Assert.Empty(f.FindListView.Items)
        f.HideWindowToolStripMenuItem1.PerformClick()
        Assert.False(f.Visible)
        f.ShowWindowToolStripMenuItem.PerformClick()
        Assert.True(f.Visible)
        f.AllwaysOnTopToolStripMenuItem.PerformClick()
        Assert.True(f.AllwaysOnTopToolStripMenuItem.Checked)

        ' Bounds, a column width and a column order are changed before Exit. The new frmMain must
        ' restore each of them, and the always-on-top check too.
        f.SetBounds(40, 50, 420, 310)
        f.FindListView.Columns(2).Width = 123
        f.FindListView.Columns(0).DisplayIndex = 4
        f.ExitToolStripMenuItem1.PerformClick()
        Pump(100)
        Assert.True(f.IsDisposed)
        Assert.False(f.NotifyIcon1.Visible, "the tray icon goes while Windows Forms still runs, not in a finalizer")

        ' Built directly rather than with OpenMain, so the config saved on exit is not
        ' overwritten.
        f = New PrineVik.frmMain
        f.Show()
        Pump(100)
        Assert.Equal(New Drawing.Point(40, 50), f.Location)
        Assert.Equal(New Drawing.Size(420, 310), f.Size)
        Assert.Equal(123, f.FindListView.Columns(2).Width)
        Assert.Equal(4, f.FindListView.Columns(0).DisplayIndex)
        Assert.True(f.AllwaysOnTopToolStripMenuItem.Checked)

        ' AutoMoveWindow leaves the window in place while the mouse is inside the corner it would
        ' move to: here x 10 and y 2 over the list, above the window's top-left corner's target.
        PrineVik.gCfg.AutoMoveWindow = True
        Dim area As Drawing.Rectangle = Screen.GetWorkingArea(f)
        ' With a working area 1000 wide starting at 0, the window spans x 300 to 900, starts 215
        ' below the top and is 220 high.
        f.SetBounds(area.Left + area.Width * 3 \ 10, area.Top + 215, area.Width * 6 \ 10, 220)
        Dim at As Drawing.Point = f.Location
        ' OnMouseMove is protected, so the move at list point (10, 2) is raised on FindListView by
        ' reflection.
        Dim mouseMove = GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        mouseMove.Invoke(f.FindListView, New Object() {New MouseEventArgs(MouseButtons.None, 0, 10, 2, 0)})
        Assert.Equal(at, f.Location)
    End Sub

End Class
