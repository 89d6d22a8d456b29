' Runs a tray window that follows call events from the AlcSpy control, looks up each caller in a
' reference database and pops up the matches. Form1_Load restores the layout from gCfg and starts
' timStatus and, outside debug mode, timConnect; timConnect calls Connect until it succeeds, and
' Connect sets AlcSpy's call filters, opens the link and opens the reference database through
' OpenRefDb. AlcSpy events may arrive off the UI thread, so SetText, AddContact and
' ShowDialogWithContact move themselves onto it with Invoke. On each NewCall the calling number is
' normalised by CompleteNumber, optionally logged to two databases, searched up to three ways, and
' the results go to the top of FindListView. timStatus shows link and database state, drops the
' link when gKey turns invalid, and forces a reconnect once Reconnect_Time, set from PBXDate, has
' passed.
#Region "Imports"
Imports System
Imports System.IO

Imports System.Data.SqlClient
Imports System.Data.Odbc

Imports AlcSpyCtl.ctlAlcSpy
Imports System.ComponentModel
#End Region

Public Class frmMain
#Region "Variable"
    ''' <summary>
    ''' Win32 SetWindowPos, used only to change the window's Z-order; the handle is passed as a
    ''' 32-bit Integer, so callers narrow the form handle with ToInt32 and CInt.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "User32" _
       (ByVal hWnd As Integer, _
       ByVal hwndInsertAfter As Integer, _
       ByVal X As Integer, _
       ByVal Y As Integer, _
       ByVal cx As Integer, _
       ByVal cy As Integer, _
       ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' The two special insert-after handles of SetWindowPos: -1 places the window above all
    ''' non-topmost windows, -2 puts it back among normal windows.
    ''' </summary>
    Private Const HWND_TOPMOST As Short = -1
    Private Const HWND_NOTOPMOST As Short = -2
    ''' <summary>
    ''' Combined as SWP_NOMOVE Or SWP_NOSIZE (value 3), these make SetWindowPos ignore the X, Y, cx
    ''' and cy arguments, which is why the callers pass zeros for them.
    ''' </summary>
    Private Const SWP_NOSIZE As Short = &H1
    Private Const SWP_NOMOVE As Short = &H2

    ''' <summary>
    ''' Created by OpenRefDb and kept for the NewCall searches; it is only read while
    ''' SearchingActive is True.
    ''' </summary>
    Private RefS As RefSearch
    ''' <summary>
    ''' True only after TMRefOpen has succeeded and until CloseRefDb runs; it gates every reference
    ''' search, keeps OpenRefDb from opening twice, and drives the "Ref.-DB" status text.
    ''' </summary>
    Private SearchingActive As Boolean
#End Region

#Region "Make Form Top/Normal"
    ''' <summary>
    ''' Removes the topmost flag without moving or resizing; any failure is logged and swallowed, so
    ''' the menu check mark can end up out of step with the real window state.
    ''' </summary>
    Private Sub MakeNormal(ByVal hwnd As Long)
        Try
            SetWindowPos(CInt(hwnd), HWND_NOTOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.MakeNormal " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Lifts the window above all non-topmost windows, keeping its position and size; called from
    ''' Form1_Load when gCfg.AllwaysOnTop is set and from the menu toggle.
    ''' </summary>
    Private Sub MakeTopMost(ByVal hwnd As Long)
        Try
            SetWindowPos(CInt(hwnd), HWND_TOPMOST, 0, 0, 0, 0, SWP_NOMOVE Or SWP_NOSIZE)
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.MakeTopMost " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Find a better position"
    'Finds the best position to place the dialog
    'solution for this problem can be optimized further
    'depending on the requirements of your application
    Private Function GetNewPosition(ByRef nLeft As Integer, ByRef nTop As Integer) As Boolean

        ' The result stays False on every early exit or exception, and nLeft and nTop are then
        ' left as the caller passed them.
        Dim bRet As Boolean

        bRet = False
        Try
            'get screen size
            Dim rect As System.Drawing.Rectangle = System.Windows.Forms.Screen.GetWorkingArea(Me)

            ' A form at least as wide as the working area has no free side to move to, so no new
            ' position is offered.
            If Me.Width >= rect.Width Then
                Return (False)
            End If

            Dim nLeftSpace, nRightSpace As Integer

            ' Space on each side is measured from the form's current edges. For example, with a
            ' working area 1920 wide and a form at Left 1200 and Width 600, nLeftSpace is 1200 and
            ' nRightSpace is 120, so the form is sent to the top-left corner.
            nLeftSpace = Me.Left
            nRightSpace = rect.Width - (Me.Left + Me.Width)

            'set the position of reminder window
            'we are calculating if there is more space on left of the dialog 
            'then we place that dialog to the top left corner. Otherwise
            'the dialog is placed on bottom right
            If nLeftSpace > nRightSpace Then
                nLeft = rect.Left
                nTop = rect.Top
            Else
                ' The bottom-right case aligns the form's right and bottom edges with the working
                ' area's, so the whole form stays on the monitor.
                nLeft = rect.Right - Me.Width
                nTop = rect.Bottom - Me.Height
            End If
            bRet = True
        Catch ex As Exception
            bRet = False
            ErrLog.ErrorAction("frmMain.GetNewPosition " & ex.ToString)
        End Try
        Return bRet
    End Function

#End Region

#Region "Calculated Opacity"
    ''' <summary>
    ''' Returns the larger of two values, with nVal1 winning a tie; the Catch can only be reached in
    ''' theory, since comparing two Integers does not throw.
    ''' </summary>
    Private Function GetHiger(ByVal nVal1 As Integer, ByVal nVal2 As Integer) As Integer
        Try
            If nVal1 >= nVal2 Then
                Return nVal1
            End If
            Return nVal2
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.GetHiger " & ex.ToString)
            Return nVal2
        End Try
    End Function
    ''' <summary>
    ''' Maps a transparency percentage in steps of ten to a form Opacity. 10, 20 and 30 all clamp to
    ''' 0.3 so the window never becomes nearly invisible, 40 to 100 map directly (70 gives 0.7), and
    ''' any other value, such as 45 or 0, falls back to 0.4.
    ''' </summary>
    Private Function GetPercet(ByVal nVal1 As Integer) As Decimal
        Try
            Select Case nVal1
                Case 10
                    Return CDec(0.3)
                Case 20
                    Return CDec(0.3)
                Case 30
                    Return CDec(0.3)
                Case 40
                    Return CDec(0.4)
                Case 50
                    Return CDec(0.5)
                Case 60
                    Return CDec(0.6)
                Case 70
                    Return CDec(0.7)
                Case 80
                    Return CDec(0.8)
                Case 90
                    Return CDec(0.9)
                Case 100
                    Return CDec(1)
                Case Else
                    Return CDec(0.4)
            End Select
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.GetPercet " & ex.ToString)
            Return CDec(0.4)
        End Try
    End Function
#End Region

#Region "Form load"
    ''' <summary>
    ''' Startup sequence: MainStart must succeed first, because the gCfg values read below come from
    ''' it; the form closes at once otherwise.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            If Not MainStart() Then
                MsgBox("Fehler beim Initialisieren vom Objekt.", MsgBoxStyle.Critical)
                Me.Close()
                Return
            End If

            'define reference.
            f = Me
            'set the values from our config store 
            Top = gCfg.Top
            Left = gCfg.Left
            Width = gCfg.Width
            Height = gCfg.Height

            ' The saved widths and display order are applied by column index, so FindListView must
            ' have at least five columns or the Catch below closes the form.
            Me.FindListView.Columns(0).Width = gCfg.Column0_Width
            Me.FindListView.Columns(1).Width = gCfg.Column1_Width
            Me.FindListView.Columns(2).Width = gCfg.Column2_Width
            Me.FindListView.Columns(3).Width = gCfg.Column3_Width
            Me.FindListView.Columns(4).Width = gCfg.Column4_Width

            Me.FindListView.Columns(0).DisplayIndex = gCfg.Column0_Index
            Me.FindListView.Columns(1).DisplayIndex = gCfg.Column1_Index
            Me.FindListView.Columns(2).DisplayIndex = gCfg.Column2_Index
            Me.FindListView.Columns(3).DisplayIndex = gCfg.Column3_Index
            Me.FindListView.Columns(4).DisplayIndex = gCfg.Column4_Index

            Me.AllwaysOnTopToolStripMenuItem.Checked = gCfg.AllwaysOnTop
            If gCfg.AllwaysOnTop Then
                MakeTopMost(Me.Handle.ToInt32)
            End If

            ' TransparencyPercent is converted with CInt and looked up in GetPercet; a value
            ' outside the steps of ten gives 0.4.
            Me.Opacity = Me.GetPercet(CInt(gCfg.TransparencyPercent))

            ' In normal mode the debug panel and the manual Connect and Disconnect items are
            ' hidden; the check mark mirrors the panel's collapsed state.
            Me.SplitContainer1.Panel2Collapsed = Not gDebug
            Me.DebugLogToolStripMenuItem1.Checked = Not Me.SplitContainer1.Panel2Collapsed
            Me.DebugLogToolStripMenuItem1.Visible = gDebug
            Me.ConnectToolStripMenuItem.Visible = gDebug
            Me.DisconnectToolStripMenuItem.Visible = gDebug
            Me.ClearSearchResultToolStripMenuItem.Visible = False

            Me.NotifyIcon1.Text = "SELRODEX - " & Me.StatusConnectionLabel.Text

            ' AlcSpy is created here rather than in the designer; DoLogin and DebugVer are set
            ' before any Connect call so the first connection uses them.
            Me.AlcSpy = New AlcSpyCtl.ctlAlcSpy
            If Not Me.AlcSpy Is Nothing Then
                Me.AlcSpy.DebugVer = gDebug
                Me.AlcSpy.DoLogin = True
                ' timStatus always runs. timConnect only starts outside debug mode, where the link
                ' is made automatically; in debug mode the Connect menu item does it.
                Me.timStatus.Enabled = True
                If Not gDebug Then
                    Me.timConnect.Enabled = True
                End If
            Else
                MsgBox("ctlAlcSpy kann nicht initialisiert werden.", MsgBoxStyle.Critical)
                Me.Close()
            End If

            ' The delegate is stored once so ShowDialogWithContact can re-invoke itself from
            ' another thread; calls that come before this point cannot be marshalled.
            ShowDialogWithContactDg = AddressOf Me.ShowDialogWithContact

        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.Form1_Load " & ex.ToString)
            MsgBox("frmMain kann nicht initialisiert werden.", MsgBoxStyle.Critical)
            Me.Close()
        End Try
    End Sub
#End Region

#Region "Form closing"
    ''' <summary>
    ''' Mirrors Form1_Load: geometry, column widths, column order and the topmost flag are written
    ''' back to gCfg before MainStop is called.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'save to registry the values from our dialog
            gCfg.Top = Top
            gCfg.Left = Left
            gCfg.Width = Width
            gCfg.Height = Height

            gCfg.Column0_Width = Me.FindListView.Columns(0).Width
            gCfg.Column1_Width = Me.FindListView.Columns(1).Width
            gCfg.Column2_Width = Me.FindListView.Columns(2).Width
            gCfg.Column3_Width = Me.FindListView.Columns(3).Width
            gCfg.Column4_Width = Me.FindListView.Columns(4).Width

            gCfg.Column0_Index = Me.FindListView.Columns(0).DisplayIndex
            gCfg.Column1_Index = Me.FindListView.Columns(1).DisplayIndex
            gCfg.Column2_Index = Me.FindListView.Columns(2).DisplayIndex
            gCfg.Column3_Index = Me.FindListView.Columns(3).DisplayIndex
            gCfg.Column4_Index = Me.FindListView.Columns(4).DisplayIndex

            gCfg.AllwaysOnTop = Me.AllwaysOnTopToolStripMenuItem.Checked
            ' Hiding the tray icon during shutdown stops it from staying in the notification area
            ' after the process has ended.
            Me.NotifyIcon1.Visible = False

            MainStop()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.FormClosing " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "NotifyIcon"
    ''' <summary>
    ''' Double-clicking the tray icon toggles the window; a minimized window is restored to Normal
    ''' first so Show brings it up at full size.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Try
            If Me.Visible Then
                Me.Hide()
            Else
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal
                End If
                Me.Show()
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.NotifyIcon1_MouseDoubleClick " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "NotifyContextMenuStrip"
    ''' <summary>
    ''' Only one of the Hide and Show items is offered, depending on whether the window is visible,
    ''' and the clear item appears only when the result list has rows.
    ''' </summary>
    Private Sub NotifyContextMenuStrip_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles NotifyContextMenuStrip.Opening
        Try
            Me.Activate()
            Me.HideWindowToolStripMenuItem1.Visible = Me.Visible
            Me.ShowWindowToolStripMenuItem.Visible = Not Me.Visible
            If Me.FindListView.Items.Count > 0 Then
                Me.ClearSearchResultToolStripMenuItem.Visible = True
            Else
                Me.ClearSearchResultToolStripMenuItem.Visible = False
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.NotifyContextMenuStrip_Opening " & ex.ToString)
        End Try
    End Sub
    Private Sub HideWindowToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideWindowToolStripMenuItem1.Click
        Try
            Me.Hide()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.HideWindowToolStripMenuItem1_Click " & ex.ToString)
        End Try
    End Sub
    Private Sub ShowWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowWindowToolStripMenuItem.Click
        Try
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
            Me.Show()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.ShowWindowToolStripMenuItem_Click " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' timConnect is stopped before disconnecting so a pending tick cannot reconnect during
    ''' shutdown; Close then runs frmMain_FormClosing, which saves settings.
    ''' </summary>
    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Try
            Me.timConnect.Stop()
            If Not Me.AlcSpy Is Nothing Then
                Disconnect()
            End If
            Me.Close()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.ExitToolStripMenuItem1_Click " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The check mark is flipped here by code and the window's Z-order is changed to match; the
    ''' mark is what FormClosing saves as AllwaysOnTop.
    ''' </summary>
    Private Sub AllwaysOnTopToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllwaysOnTopToolStripMenuItem.Click
        Try
            If Me.AllwaysOnTopToolStripMenuItem.Checked Then
                Me.AllwaysOnTopToolStripMenuItem.Checked = False
                MakeNormal(Me.Handle.ToInt32)
            Else
                Me.AllwaysOnTopToolStripMenuItem.Checked = True
                MakeTopMost(Me.Handle.ToInt32)
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.AllwaysOnTopToolStripMenuItem_Click " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows or hides the debug text panel; the check mark is derived from the panel so both always
    ''' agree.
    ''' </summary>
    Private Sub DebugLogToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugLogToolStripMenuItem1.Click
        Try
            Me.SplitContainer1.Panel2Collapsed = Not Me.SplitContainer1.Panel2Collapsed
            Me.DebugLogToolStripMenuItem1.Checked = Not Me.SplitContainer1.Panel2Collapsed
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.DebugLogToolStripMenuItem1_Click " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clearing Reconnect_Time cancels any scheduled daily reconnect until the next PBXDate event
    ''' sets a new one.
    ''' </summary>
    Private Sub ConnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectToolStripMenuItem.Click
        Try
            Reconnect_Time = Nothing
            Connect()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.ConnectToolStripMenuItem_Click " & ex.ToString)
        End Try
    End Sub
    Private Sub DisconnectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisconnectToolStripMenuItem.Click
        Try
            Disconnect()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.DisconnectToolStripMenuItem_Click " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The dialog reports through bFlagOK and bFlagRestart. On OK the opacity is reapplied; a
    ''' restart drops the link and, outside debug mode, lets timConnect reconnect with the new
    ''' settings; otherwise only the call filter and line filter are pushed into the running AlcSpy.
    ''' </summary>
    Private Sub ConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationToolStripMenuItem.Click

        Try
            Dim objConfig As New frmConfiguration
            objConfig.bFlagRestart = False
            objConfig.bFlagOK = False
            objConfig.ShowDialog(Me)
            If objConfig.bFlagOK Then
                Me.Opacity = Me.GetPercet(CInt(gCfg.TransparencyPercent))

                If objConfig.bFlagRestart Then
                    Me.Disconnect()

                    If Not gDebug Then
                        Me.timConnect.Enabled = True
                    End If

                Else
                    ' The same fourteen filter flags, in the same order, as in Connect, so a live
                    ' session filters just as a fresh one would.
                    Me.AlcSpy.ConfigCallFilter(gCfg.FilterOutputOnly, _
                                               gCfg.CauBusy, _
                                               gCfg.CauCircuitNotAv, _
                                               gCfg.CauMessageNotCompat, _
                                               gCfg.CauNoAnswer, _
                                               gCfg.CauNormCC, _
                                               gCfg.CauConnected,
                                               gCfg.CuaUnknown, _
                                               gCfg.CauUnalocated, _
                                               gCfg.FacilityIn, _
                                               gCfg.FacilityOut, _
                                               gCfg.Incoming, _
                                               gCfg.Outgoing, _
                                               gCfg.IncomingAlerted)

                    Me.AlcSpy.LineNumberFilter = gCfg.LineNumberFilter

                End If
            End If
            objConfig = Nothing

        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.ConfigurationToolStripMenuItem_Click " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Set Handler"
    ''' <summary>
    ''' Lets SetText call itself again through Invoke on the UI thread.
    ''' </summary>
    Private Delegate Sub DelegSetText(ByVal txt As String)
#End Region

#Region "Set text"
    ''' <summary>
    ''' Writes to the debug panel only when both gDebug and gCfg.LogToScr are set. From a worker
    ''' thread it re-enters itself through Invoke, where InvokeRequired is False, so SetTextMe
    ''' always runs on the UI thread.
    ''' </summary>
    Friend Sub SetText(ByVal sText As String)
        Try
            If Not gDebug Then Return
            If Not gCfg.LogToScr Then Return
            'Verify that access is on the same thread, or invoke the call on the proper thread
            If Me.DebugTextBox.InvokeRequired Then 'It's not the same thread
                Dim d As New DelegSetText(AddressOf SetText)
                Me.Invoke(d, New Object() {sText})
            Else
                Me.SetTextMe(sText)
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.SetText " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The text is first passed through ClearT3. Once the box holds more than 10000 characters it
    ''' is emptied before appending, so the log never grows without limit; the caret is then moved
    ''' to the end so the newest line stays in view.
    ''' </summary>
    Private Sub SetTextMe(ByVal sText As String)
        Try
            Dim sNew As String = ClearT3(sText)
            If Me.DebugTextBox.Text.Length > 10000 Then
                Me.DebugTextBox.Text = ""
            End If

            Me.DebugTextBox.Text = Me.DebugTextBox.Text & sNew

            Me.DebugTextBox.Focus()
            Me.DebugTextBox.SelectionStart = Me.DebugTextBox.TextLength
            Me.DebugTextBox.ScrollToCaret()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.SetTextMe " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the control's informational messages to the debug panel; SetText decides whether
    ''' they are shown.
    ''' </summary>
    Private Sub AlcSpy_InfoText(ByVal txt As String) Handles AlcSpy.InfoText
        Try
            'call the protocol.. we need to see what is going on
            Me.SetText(txt)
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.AlcSpy_InfoText " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Status Timer"
    ''' <summary>
    ''' Runs on every timStatus tick. An invalid gKey shows its message and date, drops the link and
    ''' skips the rest, so while the key stays invalid no reconnect is scheduled.
    ''' </summary>
    Private Sub timStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timStatus.Tick
        Try
            'check is the key Valid
            If Not gKey.Valid Then
                Me.StatusConnectionLabel.Text = gKey.Message
                Me.StatusDatabaseLabel.Text = gKey.DateInfo
                Me.Disconnect()
                Return
            End If

            Dim sTemp As String
            If Not Me.AlcSpy Is Nothing Then
                If Not Me.AlcSpy.TelCom Is Nothing Then
                    ' Maps the control's LogState to the status text; only Disconnected also
                    ' resets the icon to image 0, and a missing control or TelCom shows
                    ' "unbekannt".
                    Select Case Me.AlcSpy.TelCom.ls
                        Case AlcSpyCtl.AlcCom.LogState.Authenticated
                            sTemp = "Verbunden"
                        Case AlcSpyCtl.AlcCom.LogState.CommandLine
                            sTemp = "Command Line"
                        Case AlcSpyCtl.AlcCom.LogState.date_ans
                            sTemp = "Aswer about date"
                        Case AlcSpyCtl.AlcCom.LogState.date_ask
                            sTemp = "Ask about date"
                        Case AlcSpyCtl.AlcCom.LogState.Disconnected
                            sTemp = "Getrennt"
                            Me.StatusConnectionIcon.Image = Me.ImageList1.Images(0)
                        Case AlcSpyCtl.AlcCom.LogState.Logged
                            sTemp = "Angemeldet"
                        Case AlcSpyCtl.AlcCom.LogState.Login
                            sTemp = "Anmeldung"
                        Case AlcSpyCtl.AlcCom.LogState.Password
                            sTemp = "Kennwort"
                        Case AlcSpyCtl.AlcCom.LogState.Spy_Started
                            sTemp = "Überwachung aktiv"
                        Case AlcSpyCtl.AlcCom.LogState.Spy_Starting
                            sTemp = "Überwachung wird gestartet"
                        Case AlcSpyCtl.AlcCom.LogState.StartSession
                            sTemp = "Start Session"
                        Case Else
                            sTemp = "unbekannt"
                    End Select
                Else
                    sTemp = "unbekannt"
                End If
            Else
                sTemp = "unbekannt"
            End If

            Me.StatusConnectionLabel.Text = "TK: " & sTemp

            Me.NotifyIcon1.Text = "SELRODEX - " & sTemp

            If Me.SearchingActive Then
                Me.StatusDatabaseLabel.Text = "   Ref.-DB: Verbunden"
            Else
                Me.StatusDatabaseLabel.Text = "   Ref.-DB: Getrennt"
            End If

            ' The window title carries the configured line number filter, so several instances can
            ' be told apart.
            If Trim(gCfg.LineNumberFilter) = "" Then
                Me.Text = "SELRODEX"
            Else
                Me.Text = "SELRODEX - " & Trim(gCfg.LineNumberFilter)
            End If

            ' Reconnect_Time equals Nothing when no reconnect is scheduled. Once the time has
            ' passed the link is dropped; outside debug mode timConnect reconnects and clears the
            ' time, while in debug mode the time is cleared here so this fires only once.
            If Reconnect_Time <> Nothing Then
                If Now > Reconnect_Time Then
                    Disconnect()

                    If Not gDebug Then
                        Me.timConnect.Enabled = True
                    Else
                        Reconnect_Time = Nothing
                    End If

                End If
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.timStatus_Tick " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Connect-Disconnect"
    ''' <summary>
    ''' Returns True only after a connect has been started. Return Nothing in a Boolean function
    ''' yields False, so a missing control or TelCom also returns False and timConnect keeps
    ''' retrying.
    ''' </summary>
    Private Function Connect() As Boolean
        Try
            'check is connected 
            Connect = False
            If Me.AlcSpy Is Nothing Then Return Nothing
            If Me.AlcSpy.TelCom Is Nothing Then Return Nothing

            ' A Case does not fall through, so only Disconnected and StartSession lead to a
            ' connect; every other listed state matches an empty Case, and the function returns
            ' False.
            Select Case Me.AlcSpy.TelCom.ls
                Case AlcSpyCtl.AlcCom.LogState.Authenticated
                Case AlcSpyCtl.AlcCom.LogState.CommandLine
                Case AlcSpyCtl.AlcCom.LogState.date_ans
                Case AlcSpyCtl.AlcCom.LogState.date_ask
                Case AlcSpyCtl.AlcCom.LogState.Disconnected
                    If gKey.Valid Then
                        ' Image 2 is shown while connecting, image 1 after AlcSpy.Connect returns,
                        ' and image 0 if anything throws; filters are set before Connect so the
                        ' first events are already filtered.
                        Me.StatusConnectionIcon.Image = Me.ImageList1.Images(2)

                        Me.AlcSpy.ConfigCallFilter(gCfg.FilterOutputOnly, _
                                                   gCfg.CauBusy, _
                                                   gCfg.CauCircuitNotAv, _
                                                   gCfg.CauMessageNotCompat, _
                                                   gCfg.CauNoAnswer, _
                                                   gCfg.CauNormCC, _
                                                   gCfg.CauConnected, _
                                                   gCfg.CuaUnknown,
                                                   gCfg.CauUnalocated, _
                                                   gCfg.FacilityIn, _
                                                   gCfg.FacilityOut, _
                                                   gCfg.Incoming, _
                                                   gCfg.Outgoing, _
                                                   gCfg.IncomingAlerted)

                        Me.AlcSpy.LineNumberFilter = gCfg.LineNumberFilter

                        Me.AlcSpy.Connect(gCfg.IP, _
                                          gCfg.Port, _
                                          gCfg.Login, _
                                          gCfg.PasswdPrompt, _
                                           gCfg.Prompt, _
                                          gCfg.User, _
                                          gCfg.Passwd)

                        ' The reference database is opened together with the link so lookups work
                        ' from the first call; OpenRefDb does nothing if it is already open.
                        Me.OpenRefDb()
                        Me.StatusConnectionIcon.Image = Me.ImageList1.Images(1)
                        Return True
                    End If
                Case AlcSpyCtl.AlcCom.LogState.Logged
                Case AlcSpyCtl.AlcCom.LogState.Login
                Case AlcSpyCtl.AlcCom.LogState.Password
                Case AlcSpyCtl.AlcCom.LogState.Spy_Started
                Case AlcSpyCtl.AlcCom.LogState.Spy_Starting
                Case AlcSpyCtl.AlcCom.LogState.StartSession
                    If gKey.Valid Then
                        Me.StatusConnectionIcon.Image = Me.ImageList1.Images(2)

                        Me.AlcSpy.ConfigCallFilter(gCfg.FilterOutputOnly, _
                                                   gCfg.CauBusy, _
                                                   gCfg.CauCircuitNotAv, _
                                                   gCfg.CauMessageNotCompat, _
                                                   gCfg.CauNoAnswer, _
                                                   gCfg.CauNormCC, _
                                                   gCfg.CauConnected, _
                                                    gCfg.CuaUnknown, _
                                                   gCfg.CauUnalocated, _
                                                   gCfg.FacilityIn, _
                                                   gCfg.FacilityOut, _
                                                   gCfg.Incoming, _
                                                   gCfg.Outgoing, _
                                                   gCfg.IncomingAlerted)

                        Me.AlcSpy.LineNumberFilter = gCfg.LineNumberFilter

                        Me.AlcSpy.Connect(gCfg.IP, _
                                          gCfg.Port, _
                                          gCfg.Login, _
                                          gCfg.PasswdPrompt, _
                                          gCfg.Prompt, _
                                          gCfg.User, _
                                          gCfg.Passwd)

                        Me.OpenRefDb()
                        Me.StatusConnectionIcon.Image = Me.ImageList1.Images(1)
                        Return True
                    End If
            End Select
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.Connect " & ex.ToString)
            Me.StatusConnectionIcon.Image = Me.ImageList1.Images(0)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Drops the link, closes the reference database and shows the disconnected icon; with no
    ''' control or TelCom it does nothing.
    ''' </summary>
    Private Sub Disconnect()
        Try
            If Me.AlcSpy Is Nothing Then Return
            If Me.AlcSpy.TelCom Is Nothing Then Return
            ' A Case does not fall through to the next, so every state of a live session is in
            ' one list. Before any connect the state is StartSession, and Disconnected has no link
            ' left; neither has anything to drop.
            Select Case Me.AlcSpy.TelCom.ls
                Case AlcSpyCtl.AlcCom.LogState.Authenticated, _
                     AlcSpyCtl.AlcCom.LogState.CommandLine, _
                     AlcSpyCtl.AlcCom.LogState.date_ans, _
                     AlcSpyCtl.AlcCom.LogState.date_ask, _
                     AlcSpyCtl.AlcCom.LogState.Logged, _
                     AlcSpyCtl.AlcCom.LogState.Login, _
                     AlcSpyCtl.AlcCom.LogState.Password, _
                     AlcSpyCtl.AlcCom.LogState.Spy_Started, _
                     AlcSpyCtl.AlcCom.LogState.Spy_Starting
                    Me.AlcSpy.Disconnect()
                    Me.CloseRefDb()
                    Me.StatusConnectionIcon.Image = Me.ImageList1.Images(0)
                Case AlcSpyCtl.AlcCom.LogState.Disconnected
                Case AlcSpyCtl.AlcCom.LogState.StartSession
                Case Else
            End Select
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.Disconnect " & ex.ToString)
            Me.StatusConnectionIcon.Image = Me.ImageList1.Images(0)
        End Try
    End Sub

#End Region

#Region "timConnect"
    ''' <summary>
    ''' The timer is stopped first so a slow Connect cannot be re-entered by the next tick; it is
    ''' enabled again only when Connect returns False, giving one retry per interval. An exception
    ''' leaves it stopped.
    ''' </summary>
    Private Sub timConnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timConnect.Tick
        Try
            Me.timConnect.Stop()
            Dim original As Cursor = Me.Cursor
            Me.Cursor = Cursors.WaitCursor
            Reconnect_Time = Nothing
            Me.timConnect.Enabled = Not Connect()
            Me.Cursor = original
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Reference Database"
    ''' <summary>
    ''' Opens only when not already active: a new RefSearch is made, GetRefDB names the database and
    ''' TMRefOpen's result becomes SearchingActive. The outcome is reported to the debug panel
    ''' either way.
    ''' </summary>
    Private Sub OpenRefDb()
        Try
            If Not SearchingActive Then
                RefS = New RefSearch()
                If Not RefS Is Nothing Then
                    Dim sRefDb As String
                    sRefDb = RefS.GetRefDB()

                    SearchingActive = RefS.TMRefOpen(sRefDb)
                End If
                If SearchingActive Then
                    SetText("Suche aktiv.")
                Else
                    SetText("Suche nicht aktiv.")
                End If
            Else
                SetText("Suche aktiv.")
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.OpenRefDb " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' SearchingActive is cleared after the Try block, so even a failing TMRefClose leaves the form
    ''' treating the database as closed and the next OpenRefDb makes a new RefSearch.
    ''' </summary>
    Private Sub CloseRefDb()
        Try
            If SearchingActive Then
                If Not RefS Is Nothing Then
                    RefS.TMRefClose()
                End If
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.CloseRefDb " & ex.ToString)
        End Try
        SearchingActive = False
    End Sub
#End Region

#Region "Complete Number"
    ''' <summary>
    ''' Normalises a phone number to an international form for lookups. It returns Number unchanged
    ''' when the registry lacks CountryCode or AreaCode, or when anything throws.
    ''' </summary>
    Public Function CompleteNumber(ByRef Number As String) As String
        Try
            Dim sDigit As String
            Dim nDigit As Short
            Dim bLocal As Boolean
            Dim sCountryCode As String
            Dim sAreaCode As String
            Dim nPrefixIfMore As Integer

            sCountryCode = Reg.GetKeyStringHKLM(Reg.RegPathDefault & "Call Parameters", "CountryCode", "")
            sAreaCode = Reg.GetKeyStringHKLM(Reg.RegPathDefault & "Call Parameters", "AreaCode", "")
            ' PrefixIfMore defaults to 3; digit strings no longer than it are returned only
            ' stripped of other characters, so short internal extensions are not given a prefix.
            nPrefixIfMore = CInt(Reg.GetKeyStringHKLM(Reg.RegPathDefault & "PABX", "PrefixIfMore", "3"))

            If Trim(sCountryCode) = "" Or Trim(sAreaCode) = "" Then
                CompleteNumber = Number
                Return Number
            End If

            ' Only "+" and digits are kept, so "0049 (30) 123-45" becomes "004930 12345" without
            ' the space, "0049301234 5" likewise collapses, and letters vanish.
            Dim sNew As String = ""
            'remove characters to check.
            For nDigit = 1 To CShort(Len(Number))
                sDigit = Mid(Number, CInt(nDigit), 1)
                If InStr(1, "+0123456789", sDigit, CompareMethod.Text) > 0 Then
                    sNew &= sDigit
                End If
            Next nDigit

            If Len(sNew) <= nPrefixIfMore Then
                CompleteNumber = sNew
                Return CompleteNumber
            End If

            'is variable
            If Microsoft.VisualBasic.Left(sNew, 4) = "+490" Then
                sNew = "+49" & Mid(sNew, 5)
            End If
            'is variable
            If Microsoft.VisualBasic.Left(sNew, 2) = "00" Then
                sNew = "+" & Mid(sNew, 3)
            End If
            'fix comming number if comming from same country code
            If Microsoft.VisualBasic.Left(sNew, 3) = "+49" Then
                sNew = "0" & Mid(sNew, 4)
            End If
            ' When the configured CountryCode is "420", a leading "100" removes the first five
            ' characters and a leading "10" the first four; for other country codes, "0100"
            ' removes six characters and "010" removes five.
            If sCountryCode = "420" Then
                If Microsoft.VisualBasic.Left(sNew, 3) = "100" Then
                    sNew = Mid(sNew, 6)
                ElseIf Microsoft.VisualBasic.Left(sNew, 2) = "10" Then
                    sNew = Mid(sNew, 5)
                End If
            Else
                'fix comming number if comming from same area code
                If Microsoft.VisualBasic.Left(sNew, 4) = "0100" Then
                    sNew = Mid(sNew, 7)
                ElseIf Microsoft.VisualBasic.Left(sNew, 3) = "010" Then
                    sNew = Mid(sNew, 6)
                End If
            End If

            ' A number still without "+" is made international. One starting with "0" is handled
            ' as German; one without "0" gets CountryCode plus AreaCode without its first
            ' character, so "1234567" with country "49" and area "030" becomes "+49 301234567".
            If Microsoft.VisualBasic.Left(sNew, 1) <> "+" Then
                '*** Not Local or enternal.. Local 
                If Microsoft.VisualBasic.Left(sNew, 1) = "0" Then
                    '*** In Germany!!!!
                    bLocal = True
                    ' bLocal is set True just above, so the first branch applies and "0301234567"
                    ' becomes "+49 301234567".
                    Dim sTest As String
                    sTest = Microsoft.VisualBasic.Left(sNew, 4)
                    If bLocal = True Or _
                        sTest = "0160" Or _
                        sTest = "0161" Or _
                        sTest = "0162" Or _
                        sTest = "0163" Or _
                        Microsoft.VisualBasic.Left(sNew, 3) = "017" Or _
                        Microsoft.VisualBasic.Left(sNew, 3) = "015" Then

                        If bLocal = True Then
                            sNew = "+49 " & Mid(sNew, 2)
                        Else
                            sNew = "+49 " & Mid(sNew, 2, 3) & " " & Microsoft.VisualBasic.Right(sNew, Len(sNew) - 4)
                        End If
                    Else
                        sNew = "+49  " & sNew
                    End If
                ElseIf sCountryCode = "420" Then
                    sNew = "+" & sCountryCode & " " & sNew
                Else
                    'is variable
                    sNew = "+" & sCountryCode & " " & Mid(sAreaCode, 2) & sNew
                End If
            Else
                ' A number that still starts with "+" is only reformatted when it begins with
                ' "+49"; every other international number is returned as it stands.
                If Microsoft.VisualBasic.Left(sNew, 3) = "+49" Then
                    If Mid(sNew, 4, 1) = "0" Then
                        sNew = Mid(sNew, 4)
                    Else
                        sNew = "0" & Mid(sNew, 4)
                    End If
                    sNew = "+" & sCountryCode & " " & sNew
                End If
            End If
            CompleteNumber = sNew
            Return CompleteNumber
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.CompleteNumber " & ex.ToString)
            CompleteNumber = Number
            Return Number
        End Try
    End Function
#End Region

#Region "Add contact"
    ''' <summary>
    ''' Lets AddContact re-invoke itself on the UI thread.
    ''' </summary>
    Private Delegate Sub AddContactDg(ByVal refc As RefContact)
    ''' <summary>
    ''' Shows one contact as the newest row. An empty CompletePhoneNumber is filled from PhoneNumber
    ''' before display, and the row's columns come from splitting RefContact.ToString on tab
    ''' characters.
    ''' </summary>
    Public Sub AddContact(ByVal refc As RefContact)
        Try
            'get information
            If Me.FindListView.InvokeRequired Then
                Dim d As New AddContactDg(AddressOf AddContact)
                Me.Invoke(d, New Object() {refc})
            Else
                If refc.CompletePhoneNumber = "" Then
                    refc.CompletePhoneNumber = refc.PhoneNumber
                End If

                Me.FindListView.Items.Insert(0, New ListViewItem(Split(refc.ToString, vbTab)))

                ' The list is capped at 50 rows by removing the oldest entries from the bottom
                ' after each insert at the top.
                While Me.FindListView.Items.Count > 50
                    Me.FindListView.Items.RemoveAt(Me.FindListView.Items.Count - 1)
                End While
            End If

        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.AddContact " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Show Popup"
    Private Delegate Sub dlgShowDialogWithContact()
    Private ShowDialogWithContactDg As dlgShowDialogWithContact

    Public Sub ShowDialogWithContact()
        Try
            ' NewCall arrives on the telnet or replay thread; the window and timHide belong to the
            ' UI thread.
            If Me.InvokeRequired Then
                Me.Invoke(ShowDialogWithContactDg)
                Return
            End If
            ' A hidden window is shown and timHide is started so it hides itself again later; a
            ' window that is already visible is only activated and timHide is not restarted.
            If Not Me.Visible Then
                If Me.WindowState = FormWindowState.Minimized Then
                    Me.WindowState = FormWindowState.Normal
                End If
                Me.Show()
                Me.Activate()
                Me.timHide.Start()
            Else
                Me.Activate()
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.ShowDialogWithContact " & ex.ToString)
        End Try
    End Sub


#End Region

#Region "On NewCall"
    ''' <summary>
    ''' Handles one call event. It writes the call to the debug panel, skips calls without a calling
    ''' number, logs the call where configured, then searches the reference database and shows any
    ''' matches.
    ''' </summary>
    Private Sub AlcSpy_NewCall(ByVal t3c As AlcSpyCtl.t3Call) Handles AlcSpy.NewCall
        Dim suItem As RefContact
        Dim suItems As New Collection
        Dim sCall As String
        Dim refc As RefContact
        Try
            sCall = " **** "
            If t3c.CallT = AlcSpyCtl.t3Event_Segment.CallType.ctOutgoing Then '<-- Outgoing
                sCall = " -->> "
            End If
            If t3c.CallT = AlcSpyCtl.t3Event_Segment.CallType.ctIncomming Then '<-- Incoming
                sCall = " <<-- "
            End If
            SetText(sCall & t3c.ToString & vbNewLine)
            SetText(sCall & t3c.CalledID & " : " & Me.CompleteNumber(t3c.CalledID) & " : " & t3c.CallingID & " : " & Me.CompleteNumber(t3c.CallingID) & " : " & vbNewLine)

            ' Without a calling number there is nothing to look up, so neither the logs nor the
            ' search run.
            If Len(Trim(t3c.CallingID)) = 0 Then Return

            ' Each log write has its own Try, so a failing SQL Server or protocol database does
            ' not stop the contact lookup below; the configured prefixes are prepended to the
            ' calling number only in the logs.
            If PrineVik.gCfg.LogToSQL Then
                Try
                    Log2DB(Trim(t3c.CalledID), Trim(PrineVik.gCfg.sSpyPrefix & t3c.CallingID), Trim(t3c.Cpl), Trim(t3c.Cryst), CStr(Now), t3c.Cause.ToString, "")
                Catch ex As Exception
                    ErrLog.ErrorAction("frmMain.AlcSpy_NewCall line Log2DB" & ex.ToString)
                End Try
            End If

            If PrineVik.gCfg.LogToProtocol Then
                Try
                    Log2Protocol(Trim(t3c.CalledID), Trim(PrineVik.gCfg.sProtocolPrefix & t3c.CallingID), Now)
                Catch ex As Exception
                    ErrLog.ErrorAction("frmMain.AlcSpy_NewCall line Log2Protocol" & ex.ToString)
                End Try
            End If

            refc = New RefContact
            refc.NumToFind = Me.CompleteNumber(t3c.CallingID)

            ' Lookup order: the completed number with SearchComplete, then the number completed
            ' after a leading "0" is added, then the raw number with SearchAll. The first success
            ' adds every result and shows the window.
            If SearchingActive Then
                If RefS.SearchComplete(refc, suItems) Then
                    For Each suItem In suItems
                        SetText(suItem.FirstName & suItem.LastName & suItem.Company & vbNewLine)
                        Me.AddContact(suItem)
                    Next
                    Me.ShowDialogWithContact()
                Else
                    'Try to find corect number
                    refc.NumToFind = Me.CompleteNumber("0" & t3c.CallingID)
                    If RefS.SearchComplete(refc, suItems) Then
                        For Each suItem In suItems
                            SetText(suItem.FirstName & suItem.LastName & suItem.Company & vbNewLine)
                            Me.AddContact(suItem)
                        Next
                        Me.ShowDialogWithContact()
                    Else
                        'The next thing to see is to find a contact normal number.
                        refc.NumToFind = t3c.CallingID
                        If RefS.SearchAll(refc, suItems) Then
                            For Each suItem In suItems
                                SetText(suItem.FirstName & suItem.LastName & suItem.Company & vbNewLine)
                                Me.AddContact(suItem)
                            Next
                            Me.ShowDialogWithContact()
                        Else
                            ' When nothing matches, a placeholder row carrying the completed
                            ' number and "Nicht gefunden" is shown unless ShowFoundRecordOnly is
                            ' set.
                            refc.CompletePhoneNumber = Me.CompleteNumber(t3c.CallingID)
                            refc.Database = "Nicht gefunden"
                            'Try to find the number
                            If Not gCfg.ShowFoundRecordOnly Then
                                Me.AddContact(refc)
                                Me.ShowDialogWithContact()
                            End If
                        End If
                    End If
                End If
            Else
                ' Without an open reference database the same placeholder is shown with "Nicht
                ' verbunden", again unless ShowFoundRecordOnly is set.
                refc.CompletePhoneNumber = Me.CompleteNumber(t3c.CallingID)
                refc.Database = "Nicht verbunden"
                'Try to find the number
                If Not gCfg.ShowFoundRecordOnly Then
                    Me.AddContact(refc)
                    Me.ShowDialogWithContact()
                End If
            End If
            refc = Nothing
            suItem = Nothing
            suItems = Nothing

        Catch ex As Exception
            refc = Nothing
            suItem = Nothing
            suItems = Nothing
            ErrLog.ErrorAction("frmMain.AlcSpy_NewCall " & ex.ToString)
        End Try
    End Sub
#End Region

#Region "Log Unfiltered text"
    ''' <summary>
    ''' Appends one event to the unfiltered log file when LogToFile is set. The file is opened in
    ''' append mode and closed for every event, so nothing stays locked between calls.
    ''' </summary>
    Private Sub LogUnfilteredText(ByVal txt As String)
        Try
            Dim d As Date
            Dim s As String
            Dim sW As StreamWriter

            If gCfg.LogToFile Then
                'Logs unfiltered  Telephon events 
                sW = New StreamWriter(gCfg.LogFileName, True)
                d = Now
                s = ClearT3(txt)
                ' Each entry starts with the short date and short time in the current culture,
                ' then seconds and milliseconds; 14:05 with 7 s and 42 ms gives "14:05:07.042:".
                ' No line break is added, so the text has to carry its own.
                sW.Write(d.ToShortDateString & " " & (d.ToShortTimeString & ":" & d.Second.ToString("00") & "." & d.Millisecond.ToString("000") & ":") & s)
                sW.Close()
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.LogUnfilteredText " & ex.ToString)
        End Try
    End Sub
    Private Sub AlcSpy_LogUnfilteredText(ByVal txt As String) Handles AlcSpy.LogUnfilteredText
        Me.LogUnfilteredText(txt)
    End Sub
#End Region

#Region "Log Filtered text"
    ''' <summary>
    ''' Same format as LogUnfilteredText, written to LogFilterFileName when LogToFilterFile is set,
    ''' for events that passed the call filter.
    ''' </summary>
    Private Sub LogFilteredText(ByVal txt As String)
        Try
            Dim d As Date
            Dim s As String
            Dim sW As StreamWriter

            If gCfg.LogToFilterFile Then
                'Logs filtered  Telephon events
                sW = New StreamWriter(gCfg.LogFilterFileName, True)
                d = Now
                s = ClearT3(txt)
                sW.Write(d.ToShortDateString & " " & (d.ToShortTimeString & ":" & d.Second.ToString("00") & "." & d.Millisecond.ToString("000") & ":") & s)
                sW.Close()
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.LogFilteredText " & ex.ToString)
        End Try
    End Sub
    Private Sub AlcSpy_LogFilteredText(ByVal txt As String) Handles AlcSpy.LogFilteredText
        Try
            Me.LogFilteredText(txt)
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.AlcSpy_LogFilteredText " & ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Full telnet echo goes to the debug panel only in debug mode with FullTelnetEcho set.
    ''' </summary>
    Private Sub AlcSpy_InfoEcho(ByVal txt As String) Handles AlcSpy.InfoEcho
        Try
            If Not gDebug Then Return

            If gCfg.FullTelnetEcho Then
                SetText(txt)
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.AlcSpy_InfoEcho " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' One-shot: the timer stops itself, so the window is hidden once per ShowDialogWithContact
    ''' that started it.
    ''' </summary>
    Private Sub timHide_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timHide.Tick
        Try
            Me.timHide.Stop()
            If Me.Visible Then
                Me.Hide()
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.timHide_Tick " & ex.ToString)
        End Try
    End Sub
    Private Sub NotifyIcon1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles NotifyIcon1.MouseDown
        Try
            Me.Activate()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.NotifyIcon1_MouseDown " & ex.ToString)
        End Try
    End Sub
    Private Sub ClearSearchResultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearSearchResultToolStripMenuItem.Click
        Try
            If Me.FindListView.Items.Count > 0 Then
                Me.FindListView.Items.Clear()
            End If
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.ClearSearchResultToolStripMenuItem_Click " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Moves the window away from the pointer when AutoMoveWindow is set; holding Ctrl or a
    ''' maximized window prevents this. The old position is saved first so the Catch can put the
    ''' window back.
    ''' </summary>
    Private Sub FindListView_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FindListView.MouseMove
        Dim nW As Integer
        Dim nH As Integer
        Dim nT As Integer
        Dim nL As Integer
        Dim nLeft As Integer
        Dim nTop As Integer
        Dim nX As Integer
        Dim nY As Integer
        Try
            If Not gCfg.AutoMoveWindow Then Return
            If Me.WindowState = FormWindowState.Maximized Then Return

            nLeft = Me.Left
            nTop = Me.Top

            If Not My.Computer.Keyboard.CtrlKeyDown Then
                ' A point built from the mouse event and the form's Top and Left is tested against
                ' the target rectangle from GetNewPosition; only when it lies outside does the
                ' window jump. It is hidden during the move to avoid drawing at the old place.
                If GetNewPosition(nL, nT) Then
                    nW = nL + Me.Width
                    nH = nT + Me.Height
                    nX = e.Y + Me.Top
                    nY = e.X + Me.Left
                    If nX < nT Or nX > nH Or nY < nL Or nY > nW Then
                        Me.Visible = False
                        Me.Left = nL
                        Me.Top = nT
                        Me.Visible = True
                    End If
                End If
            End If
        Catch ex As Exception
            Me.Visible = False
            Me.Left = nLeft
            Me.Top = nTop
            Me.Visible = True
            ErrLog.ErrorAction("frmMain.FindListView_MouseMove " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Closes and reopens the reference database; since CloseRefDb clears SearchingActive,
    ''' OpenRefDb makes a new RefSearch and reads GetRefDB again.
    ''' </summary>
    Friend Sub RestartRefDb()
        Try
            Me.CloseRefDb()
            Me.OpenRefDb()
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.RestartRefDb " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Switches debug mode on at run time with the same visibility rules as Form1_Load; timConnect
    ''' is not touched, so an automatic retry already running continues.
    ''' </summary>
    Private Sub DebugOnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugOnToolStripMenuItem.Click
        gDebug = True
        Me.SplitContainer1.Panel2Collapsed = Not gDebug
        Me.DebugLogToolStripMenuItem1.Checked = Not Me.SplitContainer1.Panel2Collapsed
        Me.DebugLogToolStripMenuItem1.Visible = gDebug
        Me.ConnectToolStripMenuItem.Visible = gDebug
        Me.DisconnectToolStripMenuItem.Visible = gDebug
    End Sub

    Private Sub DebugOffToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugOffToolStripMenuItem.Click
        gDebug = False
        Me.SplitContainer1.Panel2Collapsed = Not gDebug
        Me.DebugLogToolStripMenuItem1.Checked = Not Me.SplitContainer1.Panel2Collapsed
        Me.DebugLogToolStripMenuItem1.Visible = gDebug
        Me.ConnectToolStripMenuItem.Visible = gDebug
        Me.DisconnectToolStripMenuItem.Visible = gDebug
    End Sub
    ''' <summary>
    ''' Time of the next forced reconnect, checked by timStatus_Tick; the default Date (Nothing)
    ''' means none is scheduled.
    ''' </summary>
    Private Reconnect_Time As Date
    ''' <summary>
    ''' Schedules the next reconnect for 03:00 on the day after the later of the reported date and
    ''' Now. A reported 22:15 earlier than now gives 03:00 tomorrow; a reported date in the future
    ''' is also passed to gKey.ExternalDate.
    ''' </summary>
    Private Sub AlcSpy_PBXDate(ByVal d As Date) Handles AlcSpy.PBXDate
        Try
            Dim DateTemp As Date
            If d > Now Then
                DateTemp = d
                gKey.ExternalDate = d
            Else
                DateTemp = Now
            End If
            DateTemp = New Date(DateTemp.Year, DateTemp.Month, DateTemp.Day, 3, 0, 0)

            DateTemp = DateTemp.AddDays(1)
            Reconnect_Time = DateTemp
        Catch ex As Exception
            ErrLog.ErrorAction("frmMain.AlcSpy_PBXDate " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Takes no action; call rows are written from AlcSpy_NewCall through Log2DB.
    ''' </summary>
    Private Sub AlcSpy_Log2DB(ByVal t3c As AlcSpyCtl.t3Call, ByVal d As Date) Handles AlcSpy.Log2DB
    End Sub

#Region "Call log"
    ''' <summary>
    ''' Writes one call into the Robot table of the SQL Server database set in gCfg. An empty
    ''' Email is left out, and id is the table's own.
    ''' </summary>
    Private Sub Log2DB(ByVal sCalledId As String, ByVal sCallingId As String, ByVal sCpl As String, ByVal sCryst As String, ByVal sDatum As String, ByVal sStatus As String, ByVal sEmail As String)
        ' There is no Try here, so a connection or insert failure, or a date that CDate cannot
        ' parse, reaches the guarded call in AlcSpy_NewCall and is logged there.
        Dim db As New clsSQLDatabase
        Dim oFields As New Collection
        db.mServer = gCfg.sSpyServer
        db.mDatabase = gCfg.sSpyDatabase
        db.mUser = gCfg.sSpyUser
        db.mPassword = gCfg.sSpyPassword
        db.m_WriteToLog = AddressOf ErrLog.ErrorAction

        AddSqlField(oFields, "Calledid", sCalledId)
        AddSqlField(oFields, "Callingid", sCallingId)
        AddSqlField(oFields, "cpl", sCpl)
        AddSqlField(oFields, "cryst", sCryst)
        AddSqlField(oFields, "Status", sStatus)
        Dim fv As New clsSQLDatabase.rFieldValue
        fv.sFieldName = "Datum"
        fv.eFieldType = clsSQLDatabase.eFieldDataType.TYPE_DATETIME
        ' sDatum comes from CStr(Now) and is parsed back with CDate under the same culture, so the
        ' round trip keeps the value to the second.
        fv.dtValue = CDate(sDatum)
        oFields.Add(fv)
        If Trim(sEmail) <> "" Then
            fv.sFieldName = "Email"
            fv.eFieldType = clsSQLDatabase.eFieldDataType.TYPE_INTEGER
            fv.iValue = CInt(sEmail)
            oFields.Add(fv)
        End If

        db.InsertRecord("Robot", oFields)
    End Sub
    ''' <summary>
    ''' Appends one string-typed field of the given name and value to the field list that
    ''' InsertRecord writes.
    ''' </summary>
    Private Sub AddSqlField(ByVal oFields As Collection, ByVal sName As String, ByVal sValue As String)
        Dim fv As New clsSQLDatabase.rFieldValue
        fv.sFieldName = sName
        fv.eFieldType = clsSQLDatabase.eFieldDataType.TYPE_STRING
        fv.sValue = sValue
        oFields.Add(fv)
    End Sub

    ''' <summary>
    ''' Writes one call into the TeliMan protocol database, TriusPath\TMServer\Protocol.mdb.
    ''' Without TriusPath nothing is written.
    ''' </summary>
    Private Sub Log2Protocol(ByVal sCalledId As String, ByVal sCallingId As String, ByVal dDatum As Date)
        ' Like Log2DB, this has no Try, so a missing file or failed insert is caught and logged by
        ' the caller in AlcSpy_NewCall.
        Dim sTriusPath As String = Reg.GetKeyStringHKLM(Reg.RegPathDefault, "TriusPath", "")
        If Len(sTriusPath) = 0 Then Return

        Dim db As New clsMdbDatabase
        Dim oFields As New Collection
        db.mFile = sTriusPath & "\TMServer\Protocol.mdb"
        db.m_WriteToLog = AddressOf ErrLog.ErrorAction

        Dim fv As New clsMdbDatabase.rFieldValue
        fv.eFieldType = clsMdbDatabase.eFieldDataType.TYPE_STRING
        fv.sFieldName = "Calledid"
        fv.sValue = sCalledId
        oFields.Add(fv)
        fv.sFieldName = "Callingid"
        fv.sValue = sCallingId
        oFields.Add(fv)
        fv.sFieldName = "Datum"
        fv.eFieldType = clsMdbDatabase.eFieldDataType.TYPE_DATETIME
        fv.dtValue = dDatum
        oFields.Add(fv)

        db.InsertRecord("Protocol", oFields)
    End Sub
#End Region
End Class
