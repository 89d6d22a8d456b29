<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form Overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim TelCom As AlcSpyCtl.AlcCom = New AlcSpyCtl.AlcCom()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusConnectionIcon = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusConnectionLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusDatabaseLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.FindListView = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DebugTextBox = New System.Windows.Forms.TextBox()
        Me.AlcSpy = New AlcSpyCtl.ctlAlcSpy()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.NotifyContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HideWindowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransparentWindowToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllwaysOnTopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClearSearchResultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AdvancedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisconnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugLogToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.timReconnect = New System.Windows.Forms.Timer(Me.components)
        Me.timStatus = New System.Windows.Forms.Timer(Me.components)
        Me.timConnect = New System.Windows.Forms.Timer(Me.components)
        Me.timHide = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.HiddenMenuStrip = New System.Windows.Forms.MenuStrip()
        Me.DebugOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.NotifyContextMenuStrip.SuspendLayout()
        Me.HiddenMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusConnectionIcon, Me.StatusConnectionLabel, Me.StatusDatabaseLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 157)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(306, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusConnectionIcon
        '
        Me.StatusConnectionIcon.ForeColor = System.Drawing.Color.Transparent
        Me.StatusConnectionIcon.Image = CType(resources.GetObject("StatusConnectionIcon.Image"), System.Drawing.Image)
        Me.StatusConnectionIcon.Name = "StatusConnectionIcon"
        Me.StatusConnectionIcon.Size = New System.Drawing.Size(16, 17)
        '
        'StatusConnectionLabel
        '
        Me.StatusConnectionLabel.Name = "StatusConnectionLabel"
        Me.StatusConnectionLabel.Size = New System.Drawing.Size(69, 17)
        Me.StatusConnectionLabel.Text = "TK: Getrennt"
        '
        'StatusDatabaseLabel
        '
        Me.StatusDatabaseLabel.Name = "StatusDatabaseLabel"
        Me.StatusDatabaseLabel.Size = New System.Drawing.Size(104, 17)
        Me.StatusDatabaseLabel.Text = "   Ref.-DB: Getrennt"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.FindListView)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DebugTextBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.AlcSpy)
        Me.SplitContainer1.Size = New System.Drawing.Size(306, 133)
        Me.SplitContainer1.SplitterDistance = 80
        Me.SplitContainer1.TabIndex = 1
        '
        'FindListView
        '
        Me.FindListView.AllowColumnReorder = True
        Me.FindListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.FindListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FindListView.FullRowSelect = True
        Me.FindListView.GridLines = True
        Me.FindListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.FindListView.Location = New System.Drawing.Point(0, 0)
        Me.FindListView.MultiSelect = False
        Me.FindListView.Name = "FindListView"
        Me.FindListView.Size = New System.Drawing.Size(306, 80)
        Me.FindListView.TabIndex = 0
        Me.FindListView.UseCompatibleStateImageBehavior = False
        Me.FindListView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tel.-Nummer"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Vorname"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Nachname"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Firma"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Anwendung"
        '
        'DebugTextBox
        '
        Me.DebugTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DebugTextBox.Location = New System.Drawing.Point(0, 0)
        Me.DebugTextBox.Multiline = True
        Me.DebugTextBox.Name = "DebugTextBox"
        Me.DebugTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DebugTextBox.Size = New System.Drawing.Size(306, 49)
        Me.DebugTextBox.TabIndex = 40
        '
        'AlcSpy
        '
        Me.AlcSpy.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.AlcSpy.CauBusy = False
        Me.AlcSpy.CauCircuitNotAv = False
        Me.AlcSpy.CauConnected = False
        Me.AlcSpy.CauMessageNotCompat = False
        Me.AlcSpy.CauNoAnswer = False
        Me.AlcSpy.CauNormCC = False
        Me.AlcSpy.CauUnalocated = False
        Me.AlcSpy.CauUnknown = False
        Me.AlcSpy.DebugVer = False
        Me.AlcSpy.DoLogin = True
        Me.AlcSpy.IP = Nothing
        Me.AlcSpy.LineNumberFilter = "False"
        Me.AlcSpy.Location = New System.Drawing.Point(3, 89)
        Me.AlcSpy.Login = Nothing
        Me.AlcSpy.Name = "AlcSpy"
        Me.AlcSpy.Passwd = Nothing
        Me.AlcSpy.PasswdPrompt = Nothing
        Me.AlcSpy.Port = Nothing
        Me.AlcSpy.Prompt = Nothing
        Me.AlcSpy.Size = New System.Drawing.Size(25, 29)
        Me.AlcSpy.TabIndex = 39
        TelCom.CauBusy = False
        TelCom.CauCircuitNotAv = False
        TelCom.CauConnected = False
        TelCom.CauMessageNotCompat = False
        TelCom.CauNoAnswer = False
        TelCom.CauNormCC = False
        TelCom.CauUnalocated = False
        TelCom.CauUnknown = False
        TelCom.DebugVer = False
        TelCom.FacilityIn = False
        TelCom.FacilityOut = False
        TelCom.FilterOutputOnly = False
        TelCom.Incoming = False
        TelCom.IncomingAlerted = False
        TelCom.IP = Nothing
        TelCom.LineNumberFilter = "False"
        TelCom.Login = Nothing
        TelCom.Outgoing = False
        TelCom.Passwd = Nothing
        TelCom.PasswdPrompt = Nothing
        TelCom.Port = Nothing
        TelCom.Prompt = Nothing
        TelCom.User = Nothing
        Me.AlcSpy.TelCom = TelCom
        Me.AlcSpy.User = Nothing
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.NotifyContextMenuStrip
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "SELRODEX"
        Me.NotifyIcon1.Visible = True
        '
        'NotifyContextMenuStrip
        '
        Me.NotifyContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HideWindowToolStripMenuItem1, Me.ShowWindowToolStripMenuItem, Me.TransparentWindowToolStripMenuItem1, Me.AllwaysOnTopToolStripMenuItem, Me.ClearSearchResultToolStripMenuItem, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem1, Me.ToolStripMenuItem2, Me.AdvancedToolStripMenuItem})
        Me.NotifyContextMenuStrip.Name = "NotifyContextMenuStrip"
        Me.NotifyContextMenuStrip.Size = New System.Drawing.Size(192, 170)
        '
        'HideWindowToolStripMenuItem1
        '
        Me.HideWindowToolStripMenuItem1.Name = "HideWindowToolStripMenuItem1"
        Me.HideWindowToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.HideWindowToolStripMenuItem1.Text = "Fenster verstecken"
        '
        'ShowWindowToolStripMenuItem
        '
        Me.ShowWindowToolStripMenuItem.Name = "ShowWindowToolStripMenuItem"
        Me.ShowWindowToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ShowWindowToolStripMenuItem.Text = "Fenster zeigen"
        '
        'TransparentWindowToolStripMenuItem1
        '
        Me.TransparentWindowToolStripMenuItem1.Name = "TransparentWindowToolStripMenuItem1"
        Me.TransparentWindowToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.TransparentWindowToolStripMenuItem1.Text = "Fenster durchsichtig"
        Me.TransparentWindowToolStripMenuItem1.Visible = False
        '
        'AllwaysOnTopToolStripMenuItem
        '
        Me.AllwaysOnTopToolStripMenuItem.Name = "AllwaysOnTopToolStripMenuItem"
        Me.AllwaysOnTopToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AllwaysOnTopToolStripMenuItem.Text = "Immer im Vordergrung"
        '
        'ClearSearchResultToolStripMenuItem
        '
        Me.ClearSearchResultToolStripMenuItem.Name = "ClearSearchResultToolStripMenuItem"
        Me.ClearSearchResultToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.ClearSearchResultToolStripMenuItem.Text = "Liste löschen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(188, 6)
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(191, 22)
        Me.ExitToolStripMenuItem1.Text = "Beenden"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(188, 6)
        '
        'AdvancedToolStripMenuItem
        '
        Me.AdvancedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem, Me.DisconnectToolStripMenuItem, Me.ConfigurationToolStripMenuItem, Me.DebugLogToolStripMenuItem1})
        Me.AdvancedToolStripMenuItem.Name = "AdvancedToolStripMenuItem"
        Me.AdvancedToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.AdvancedToolStripMenuItem.Text = "Erweiterte"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.ConnectToolStripMenuItem.Text = "Verbinden"
        '
        'DisconnectToolStripMenuItem
        '
        Me.DisconnectToolStripMenuItem.Name = "DisconnectToolStripMenuItem"
        Me.DisconnectToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.DisconnectToolStripMenuItem.Text = "Trennen"
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        Me.ConfigurationToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.ConfigurationToolStripMenuItem.Text = "Konfiguration"
        '
        'DebugLogToolStripMenuItem1
        '
        Me.DebugLogToolStripMenuItem1.Name = "DebugLogToolStripMenuItem1"
        Me.DebugLogToolStripMenuItem1.Size = New System.Drawing.Size(149, 22)
        Me.DebugLogToolStripMenuItem1.Text = "Debugen"
        '
        'timReconnect
        '
        Me.timReconnect.Interval = 5000
        '
        'timStatus
        '
        Me.timStatus.Interval = 1000
        '
        'timConnect
        '
        Me.timConnect.Interval = 5000
        '
        'timHide
        '
        Me.timHide.Interval = 10000
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "NoConn.ico")
        Me.ImageList1.Images.SetKeyName(1, "Conn.ico")
        Me.ImageList1.Images.SetKeyName(2, "InProgress.ico")
        '
        'HiddenMenuStrip
        '
        Me.HiddenMenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.HiddenMenuStrip.Name = "HiddenMenuStrip"
        Me.HiddenMenuStrip.Size = New System.Drawing.Size(306, 24)
        Me.HiddenMenuStrip.TabIndex = 2
        Me.HiddenMenuStrip.Text = "MenuStrip1"
        Me.HiddenMenuStrip.Visible = False
        '
        'DebugOnToolStripMenuItem
        '
        Me.DebugOnToolStripMenuItem.Name = "DebugOnToolStripMenuItem"
        Me.DebugOnToolStripMenuItem.ShortcutKeys = CType((((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.DebugOnToolStripMenuItem.Size = New System.Drawing.Size(67, 20)
        Me.DebugOnToolStripMenuItem.Text = "Debug On"
        '
        'DebugOffToolStripMenuItem
        '
        Me.DebugOffToolStripMenuItem.Name = "DebugOffToolStripMenuItem"
        Me.DebugOffToolStripMenuItem.ShortcutKeys = CType((((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.Alt) _
                    Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.DebugOffToolStripMenuItem.Size = New System.Drawing.Size(69, 20)
        Me.DebugOffToolStripMenuItem.Text = "Debug Off"
        Me.HiddenMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DebugOnToolStripMenuItem, Me.DebugOffToolStripMenuItem})
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 179)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.HiddenMenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.HiddenMenuStrip
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SELRODEX"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.NotifyContextMenuStrip.ResumeLayout(False)
        Me.HiddenMenuStrip.ResumeLayout(False)
        Me.HiddenMenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusConnectionLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents FindListView As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents NotifyContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HideWindowToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransparentWindowToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlcSpy As AlcSpyCtl.ctlAlcSpy
    Friend WithEvents timReconnect As System.Windows.Forms.Timer
    Friend WithEvents AdvancedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisconnectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebugLogToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timStatus As System.Windows.Forms.Timer
    Friend WithEvents timConnect As System.Windows.Forms.Timer
    Friend WithEvents DebugTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StatusDatabaseLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusConnectionIcon As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ClearSearchResultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllwaysOnTopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timHide As System.Windows.Forms.Timer
    Friend WithEvents HiddenMenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents DebugOnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DebugOffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
