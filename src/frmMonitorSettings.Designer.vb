<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMonitorSettings
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean) 'Dispose wird standardmäßig vom Windows Form Designer hinzugefügt.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
			m_Language = Nothing
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbpRecMode = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.frameRecOtherSettings = New System.Windows.Forms.GroupBox()
        Me.lblRecKB = New System.Windows.Forms.Label()
        Me.lblRecMaxLogLength = New System.Windows.Forms.Label()
        Me.txtRecMaxLogLength = New System.Windows.Forms.TextBox()
        Me.frameRecMsgText = New System.Windows.Forms.GroupBox()
        Me.regexRecMsgText = New PWMonitor.ctrlRegExEditor()
        Me.lblRecRegExMsgText = New System.Windows.Forms.Label()
        Me.frameRecMsgClasses = New System.Windows.Forms.GroupBox()
        Me.chkRecMsgComm = New System.Windows.Forms.CheckBox()
        Me.chkRecMsgFDTCall = New System.Windows.Forms.CheckBox()
        Me.chkRecMsgError = New System.Windows.Forms.CheckBox()
        Me.chkRecMsgTrace = New System.Windows.Forms.CheckBox()
        Me.chkRecMsgDebug = New System.Windows.Forms.CheckBox()
        Me.frameRecSourceDest = New System.Windows.Forms.GroupBox()
        Me.regexRecDest = New PWMonitor.ctrlRegExEditor()
        Me.lblRecRegExDest = New System.Windows.Forms.Label()
        Me.regexRecSource = New PWMonitor.ctrlRegExEditor()
        Me.lblRecRegExSource = New System.Windows.Forms.Label()
        Me.tbpDispMode = New Crownwood.DotNetMagic.Controls.TabPage()
        Me.frameDispMsgText = New System.Windows.Forms.GroupBox()
        Me.regexDispMsgText = New PWMonitor.ctrlRegExEditor()
        Me.lblDispRegExMsgText = New System.Windows.Forms.Label()
        Me.frameDispMsgClasses = New System.Windows.Forms.GroupBox()
        Me.chkDispMsgComm = New System.Windows.Forms.CheckBox()
        Me.chkDispMsgFDTCall = New System.Windows.Forms.CheckBox()
        Me.chkDispMsgError = New System.Windows.Forms.CheckBox()
        Me.chkDispMsgTrace = New System.Windows.Forms.CheckBox()
        Me.chkDispMsgDebug = New System.Windows.Forms.CheckBox()
        Me.frameDispSourceDest = New System.Windows.Forms.GroupBox()
        Me.regexDispDest = New PWMonitor.ctrlRegExEditor()
        Me.lblDispRegExDest = New System.Windows.Forms.Label()
        Me.regexDispSource = New PWMonitor.ctrlRegExEditor()
        Me.lblDispRegExSource = New System.Windows.Forms.Label()
        Me.frameDispTimeSpan = New System.Windows.Forms.GroupBox()
        Me.lblDispEndTime = New System.Windows.Forms.Label()
        Me.lblDispEndDate = New System.Windows.Forms.Label()
        Me.btDispGotoLast = New System.Windows.Forms.Button()
        Me.dtpDispEndTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpDispEndDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDispStartTime = New System.Windows.Forms.Label()
        Me.lblDispStartDate = New System.Windows.Forms.Label()
        Me.btDispGotoFirst = New System.Windows.Forms.Button()
        Me.dtpDispStartTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpDispStartDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDispTimeSpan = New System.Windows.Forms.Label()
        Me.chkDispTimeSpan = New System.Windows.Forms.CheckBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New Crownwood.DotNetMagic.Controls.TabControl()
        Me.tbpRecMode.SuspendLayout()
        Me.frameRecOtherSettings.SuspendLayout()
        Me.frameRecMsgText.SuspendLayout()
        Me.frameRecMsgClasses.SuspendLayout()
        Me.frameRecSourceDest.SuspendLayout()
        Me.tbpDispMode.SuspendLayout()
        Me.frameDispMsgText.SuspendLayout()
        Me.frameDispMsgClasses.SuspendLayout()
        Me.frameDispSourceDest.SuspendLayout()
        Me.frameDispTimeSpan.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbpRecMode
        '
        Me.tbpRecMode.Controls.Add(Me.frameRecOtherSettings)
        Me.tbpRecMode.Controls.Add(Me.frameRecMsgText)
        Me.tbpRecMode.Controls.Add(Me.frameRecMsgClasses)
        Me.tbpRecMode.Controls.Add(Me.frameRecSourceDest)
        Me.tbpRecMode.InactiveBackColor = System.Drawing.Color.Empty
        Me.tbpRecMode.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.tbpRecMode.InactiveTextColor = System.Drawing.Color.Empty
        Me.tbpRecMode.Location = New System.Drawing.Point(1, 24)
        Me.tbpRecMode.Name = "tbpRecMode"
        Me.tbpRecMode.SelectBackColor = System.Drawing.Color.Empty
        Me.tbpRecMode.SelectTextBackColor = System.Drawing.Color.Empty
        Me.tbpRecMode.SelectTextColor = System.Drawing.Color.Empty
        Me.tbpRecMode.Size = New System.Drawing.Size(344, 461)
        Me.tbpRecMode.TabIndex = 0
        Me.tbpRecMode.Title = "Aufzeichnungsmodus"
        Me.ToolTip1.SetToolTip(Me.tbpRecMode, "Page")
        Me.tbpRecMode.ToolTip = "Page"
        '
        'frameRecOtherSettings
        '
        Me.frameRecOtherSettings.Controls.Add(Me.lblRecKB)
        Me.frameRecOtherSettings.Controls.Add(Me.lblRecMaxLogLength)
        Me.frameRecOtherSettings.Controls.Add(Me.txtRecMaxLogLength)
        Me.frameRecOtherSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameRecOtherSettings.Location = New System.Drawing.Point(8, 348)
        Me.frameRecOtherSettings.Name = "frameRecOtherSettings"
        Me.frameRecOtherSettings.Size = New System.Drawing.Size(328, 56)
        Me.frameRecOtherSettings.TabIndex = 9
        Me.frameRecOtherSettings.TabStop = False
        Me.frameRecOtherSettings.Text = "Andere Einstellungen"
        '
        'lblRecKB
        '
        Me.lblRecKB.Location = New System.Drawing.Point(288, 19)
        Me.lblRecKB.Name = "lblRecKB"
        Me.lblRecKB.Size = New System.Drawing.Size(24, 16)
        Me.lblRecKB.TabIndex = 5
        Me.lblRecKB.Text = "KB"
        Me.lblRecKB.Visible = False
        '
        'lblRecMaxLogLength
        '
        Me.lblRecMaxLogLength.Location = New System.Drawing.Point(12, 20)
        Me.lblRecMaxLogLength.Name = "lblRecMaxLogLength"
        Me.lblRecMaxLogLength.Size = New System.Drawing.Size(220, 16)
        Me.lblRecMaxLogLength.TabIndex = 4
        Me.lblRecMaxLogLength.Text = "Maximale Log-Länge"
        '
        'txtRecMaxLogLength
        '
        Me.txtRecMaxLogLength.BackColor = System.Drawing.SystemColors.Window
        Me.txtRecMaxLogLength.Location = New System.Drawing.Point(238, 17)
        Me.txtRecMaxLogLength.Name = "txtRecMaxLogLength"
        Me.txtRecMaxLogLength.Size = New System.Drawing.Size(48, 23)
        Me.txtRecMaxLogLength.TabIndex = 3
        Me.txtRecMaxLogLength.Text = "5000"
        '
        'frameRecMsgText
        '
        Me.frameRecMsgText.Controls.Add(Me.regexRecMsgText)
        Me.frameRecMsgText.Controls.Add(Me.lblRecRegExMsgText)
        Me.frameRecMsgText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameRecMsgText.Location = New System.Drawing.Point(8, 272)
        Me.frameRecMsgText.Name = "frameRecMsgText"
        Me.frameRecMsgText.Size = New System.Drawing.Size(328, 68)
        Me.frameRecMsgText.TabIndex = 8
        Me.frameRecMsgText.TabStop = False
        Me.frameRecMsgText.Text = "Meldungs-Text"
        '
        'regexRecMsgText
        '
        Me.regexRecMsgText.Location = New System.Drawing.Point(12, 40)
        Me.regexRecMsgText.Name = "regexRecMsgText"
        Me.regexRecMsgText.Size = New System.Drawing.Size(300, 21)
        Me.regexRecMsgText.TabIndex = 7
        Me.regexRecMsgText.Valid = True
        '
        'lblRecRegExMsgText
        '
        Me.lblRecRegExMsgText.Location = New System.Drawing.Point(12, 20)
        Me.lblRecRegExMsgText.Name = "lblRecRegExMsgText"
        Me.lblRecRegExMsgText.Size = New System.Drawing.Size(220, 16)
        Me.lblRecRegExMsgText.TabIndex = 6
        Me.lblRecRegExMsgText.Text = "Regulärer Filter-Ausdruck"
        '
        'frameRecMsgClasses
        '
        Me.frameRecMsgClasses.BackColor = System.Drawing.SystemColors.Control
        Me.frameRecMsgClasses.Controls.Add(Me.chkRecMsgComm)
        Me.frameRecMsgClasses.Controls.Add(Me.chkRecMsgFDTCall)
        Me.frameRecMsgClasses.Controls.Add(Me.chkRecMsgError)
        Me.frameRecMsgClasses.Controls.Add(Me.chkRecMsgTrace)
        Me.frameRecMsgClasses.Controls.Add(Me.chkRecMsgDebug)
        Me.frameRecMsgClasses.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameRecMsgClasses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameRecMsgClasses.Location = New System.Drawing.Point(8, 136)
        Me.frameRecMsgClasses.Name = "frameRecMsgClasses"
        Me.frameRecMsgClasses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRecMsgClasses.Size = New System.Drawing.Size(328, 128)
        Me.frameRecMsgClasses.TabIndex = 4
        Me.frameRecMsgClasses.TabStop = False
        Me.frameRecMsgClasses.Text = "Meldungs-Klassen"
        '
        'chkRecMsgComm
        '
        Me.chkRecMsgComm.Checked = True
        Me.chkRecMsgComm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecMsgComm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRecMsgComm.Location = New System.Drawing.Point(16, 100)
        Me.chkRecMsgComm.Name = "chkRecMsgComm"
        Me.chkRecMsgComm.Size = New System.Drawing.Size(200, 16)
        Me.chkRecMsgComm.TabIndex = 4
        Me.chkRecMsgComm.Text = "Kommunikation-Ausgaben"
        '
        'chkRecMsgFDTCall
        '
        Me.chkRecMsgFDTCall.Checked = True
        Me.chkRecMsgFDTCall.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecMsgFDTCall.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRecMsgFDTCall.Location = New System.Drawing.Point(16, 80)
        Me.chkRecMsgFDTCall.Name = "chkRecMsgFDTCall"
        Me.chkRecMsgFDTCall.Size = New System.Drawing.Size(200, 16)
        Me.chkRecMsgFDTCall.TabIndex = 3
        Me.chkRecMsgFDTCall.Text = "FDT-Aufrufe"
        '
        'chkRecMsgError
        '
        Me.chkRecMsgError.Checked = True
        Me.chkRecMsgError.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecMsgError.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRecMsgError.Location = New System.Drawing.Point(16, 60)
        Me.chkRecMsgError.Name = "chkRecMsgError"
        Me.chkRecMsgError.Size = New System.Drawing.Size(200, 16)
        Me.chkRecMsgError.TabIndex = 2
        Me.chkRecMsgError.Text = "Fehler-Ausgaben"
        '
        'chkRecMsgTrace
        '
        Me.chkRecMsgTrace.Checked = True
        Me.chkRecMsgTrace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecMsgTrace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRecMsgTrace.Location = New System.Drawing.Point(16, 40)
        Me.chkRecMsgTrace.Name = "chkRecMsgTrace"
        Me.chkRecMsgTrace.Size = New System.Drawing.Size(200, 16)
        Me.chkRecMsgTrace.TabIndex = 1
        Me.chkRecMsgTrace.Text = "Log-Ausgaben"
        '
        'chkRecMsgDebug
        '
        Me.chkRecMsgDebug.Checked = True
        Me.chkRecMsgDebug.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRecMsgDebug.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkRecMsgDebug.Location = New System.Drawing.Point(16, 20)
        Me.chkRecMsgDebug.Name = "chkRecMsgDebug"
        Me.chkRecMsgDebug.Size = New System.Drawing.Size(208, 16)
        Me.chkRecMsgDebug.TabIndex = 0
        Me.chkRecMsgDebug.Text = "Debug-Ausgaben"
        '
        'frameRecSourceDest
        '
        Me.frameRecSourceDest.BackColor = System.Drawing.SystemColors.Control
        Me.frameRecSourceDest.Controls.Add(Me.regexRecDest)
        Me.frameRecSourceDest.Controls.Add(Me.lblRecRegExDest)
        Me.frameRecSourceDest.Controls.Add(Me.regexRecSource)
        Me.frameRecSourceDest.Controls.Add(Me.lblRecRegExSource)
        Me.frameRecSourceDest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameRecSourceDest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameRecSourceDest.Location = New System.Drawing.Point(8, 8)
        Me.frameRecSourceDest.Name = "frameRecSourceDest"
        Me.frameRecSourceDest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameRecSourceDest.Size = New System.Drawing.Size(328, 120)
        Me.frameRecSourceDest.TabIndex = 1
        Me.frameRecSourceDest.TabStop = False
        Me.frameRecSourceDest.Text = "Quelle && Ziel"
        '
        'regexRecDest
        '
        Me.regexRecDest.Location = New System.Drawing.Point(12, 88)
        Me.regexRecDest.Name = "regexRecDest"
        Me.regexRecDest.Size = New System.Drawing.Size(300, 21)
        Me.regexRecDest.TabIndex = 10
        Me.regexRecDest.Valid = True
        '
        'lblRecRegExDest
        '
        Me.lblRecRegExDest.Location = New System.Drawing.Point(12, 72)
        Me.lblRecRegExDest.Name = "lblRecRegExDest"
        Me.lblRecRegExDest.Size = New System.Drawing.Size(220, 16)
        Me.lblRecRegExDest.TabIndex = 9
        Me.lblRecRegExDest.Text = "Ziel regulärer Filter-Ausdruck"
        '
        'regexRecSource
        '
        Me.regexRecSource.Location = New System.Drawing.Point(12, 40)
        Me.regexRecSource.Name = "regexRecSource"
        Me.regexRecSource.Size = New System.Drawing.Size(300, 21)
        Me.regexRecSource.TabIndex = 8
        Me.regexRecSource.Valid = True
        '
        'lblRecRegExSource
        '
        Me.lblRecRegExSource.Location = New System.Drawing.Point(12, 20)
        Me.lblRecRegExSource.Name = "lblRecRegExSource"
        Me.lblRecRegExSource.Size = New System.Drawing.Size(220, 16)
        Me.lblRecRegExSource.TabIndex = 7
        Me.lblRecRegExSource.Text = "Quelle regulärer Filter-Ausdruck"
        '
        'tbpDispMode
        '
        Me.tbpDispMode.Controls.Add(Me.frameDispMsgText)
        Me.tbpDispMode.Controls.Add(Me.frameDispMsgClasses)
        Me.tbpDispMode.Controls.Add(Me.frameDispSourceDest)
        Me.tbpDispMode.Controls.Add(Me.frameDispTimeSpan)
        Me.tbpDispMode.InactiveBackColor = System.Drawing.Color.Empty
        Me.tbpDispMode.InactiveTextBackColor = System.Drawing.Color.Empty
        Me.tbpDispMode.InactiveTextColor = System.Drawing.Color.Empty
        Me.tbpDispMode.Location = New System.Drawing.Point(1, 24)
        Me.tbpDispMode.Name = "tbpDispMode"
        Me.tbpDispMode.SelectBackColor = System.Drawing.Color.Empty
        Me.tbpDispMode.Selected = False
        Me.tbpDispMode.SelectTextBackColor = System.Drawing.Color.Empty
        Me.tbpDispMode.SelectTextColor = System.Drawing.Color.Empty
        Me.tbpDispMode.Size = New System.Drawing.Size(344, 461)
        Me.tbpDispMode.TabIndex = 1
        Me.tbpDispMode.Title = "Anzeigemodus"
        Me.ToolTip1.SetToolTip(Me.tbpDispMode, "Page")
        Me.tbpDispMode.ToolTip = "Page"
        '
        'frameDispMsgText
        '
        Me.frameDispMsgText.Controls.Add(Me.regexDispMsgText)
        Me.frameDispMsgText.Controls.Add(Me.lblDispRegExMsgText)
        Me.frameDispMsgText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameDispMsgText.Location = New System.Drawing.Point(8, 272)
        Me.frameDispMsgText.Name = "frameDispMsgText"
        Me.frameDispMsgText.Size = New System.Drawing.Size(328, 68)
        Me.frameDispMsgText.TabIndex = 11
        Me.frameDispMsgText.TabStop = False
        Me.frameDispMsgText.Text = "Message Text"
        '
        'regexDispMsgText
        '
        Me.regexDispMsgText.Location = New System.Drawing.Point(12, 40)
        Me.regexDispMsgText.Name = "regexDispMsgText"
        Me.regexDispMsgText.Size = New System.Drawing.Size(300, 21)
        Me.regexDispMsgText.TabIndex = 7
        Me.regexDispMsgText.Valid = True
        '
        'lblDispRegExMsgText
        '
        Me.lblDispRegExMsgText.Location = New System.Drawing.Point(12, 20)
        Me.lblDispRegExMsgText.Name = "lblDispRegExMsgText"
        Me.lblDispRegExMsgText.Size = New System.Drawing.Size(220, 16)
        Me.lblDispRegExMsgText.TabIndex = 6
        Me.lblDispRegExMsgText.Text = "Regulärer Filter-Ausdruck"
        '
        'frameDispMsgClasses
        '
        Me.frameDispMsgClasses.BackColor = System.Drawing.SystemColors.Control
        Me.frameDispMsgClasses.Controls.Add(Me.chkDispMsgComm)
        Me.frameDispMsgClasses.Controls.Add(Me.chkDispMsgFDTCall)
        Me.frameDispMsgClasses.Controls.Add(Me.chkDispMsgError)
        Me.frameDispMsgClasses.Controls.Add(Me.chkDispMsgTrace)
        Me.frameDispMsgClasses.Controls.Add(Me.chkDispMsgDebug)
        Me.frameDispMsgClasses.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameDispMsgClasses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDispMsgClasses.Location = New System.Drawing.Point(8, 136)
        Me.frameDispMsgClasses.Name = "frameDispMsgClasses"
        Me.frameDispMsgClasses.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDispMsgClasses.Size = New System.Drawing.Size(328, 128)
        Me.frameDispMsgClasses.TabIndex = 10
        Me.frameDispMsgClasses.TabStop = False
        Me.frameDispMsgClasses.Text = "Meldungs-Klassen"
        '
        'chkDispMsgComm
        '
        Me.chkDispMsgComm.Checked = True
        Me.chkDispMsgComm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDispMsgComm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDispMsgComm.Location = New System.Drawing.Point(16, 100)
        Me.chkDispMsgComm.Name = "chkDispMsgComm"
        Me.chkDispMsgComm.Size = New System.Drawing.Size(200, 16)
        Me.chkDispMsgComm.TabIndex = 4
        Me.chkDispMsgComm.Text = "Kommunikation-Ausgaben"
        '
        'chkDispMsgFDTCall
        '
        Me.chkDispMsgFDTCall.Checked = True
        Me.chkDispMsgFDTCall.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDispMsgFDTCall.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDispMsgFDTCall.Location = New System.Drawing.Point(16, 80)
        Me.chkDispMsgFDTCall.Name = "chkDispMsgFDTCall"
        Me.chkDispMsgFDTCall.Size = New System.Drawing.Size(200, 16)
        Me.chkDispMsgFDTCall.TabIndex = 3
        Me.chkDispMsgFDTCall.Text = "FDT-Aufrufe"
        '
        'chkDispMsgError
        '
        Me.chkDispMsgError.Checked = True
        Me.chkDispMsgError.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDispMsgError.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDispMsgError.Location = New System.Drawing.Point(16, 60)
        Me.chkDispMsgError.Name = "chkDispMsgError"
        Me.chkDispMsgError.Size = New System.Drawing.Size(200, 16)
        Me.chkDispMsgError.TabIndex = 2
        Me.chkDispMsgError.Text = "Fehler-Ausgaben"
        '
        'chkDispMsgTrace
        '
        Me.chkDispMsgTrace.Checked = True
        Me.chkDispMsgTrace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDispMsgTrace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDispMsgTrace.Location = New System.Drawing.Point(16, 40)
        Me.chkDispMsgTrace.Name = "chkDispMsgTrace"
        Me.chkDispMsgTrace.Size = New System.Drawing.Size(200, 16)
        Me.chkDispMsgTrace.TabIndex = 1
        Me.chkDispMsgTrace.Text = "Log-Ausgaben"
        '
        'chkDispMsgDebug
        '
        Me.chkDispMsgDebug.Checked = True
        Me.chkDispMsgDebug.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDispMsgDebug.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDispMsgDebug.Location = New System.Drawing.Point(16, 20)
        Me.chkDispMsgDebug.Name = "chkDispMsgDebug"
        Me.chkDispMsgDebug.Size = New System.Drawing.Size(208, 16)
        Me.chkDispMsgDebug.TabIndex = 0
        Me.chkDispMsgDebug.Text = "Debug-Ausgaben"
        '
        'frameDispSourceDest
        '
        Me.frameDispSourceDest.BackColor = System.Drawing.SystemColors.Control
        Me.frameDispSourceDest.Controls.Add(Me.regexDispDest)
        Me.frameDispSourceDest.Controls.Add(Me.lblDispRegExDest)
        Me.frameDispSourceDest.Controls.Add(Me.regexDispSource)
        Me.frameDispSourceDest.Controls.Add(Me.lblDispRegExSource)
        Me.frameDispSourceDest.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameDispSourceDest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDispSourceDest.Location = New System.Drawing.Point(8, 8)
        Me.frameDispSourceDest.Name = "frameDispSourceDest"
        Me.frameDispSourceDest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDispSourceDest.Size = New System.Drawing.Size(328, 120)
        Me.frameDispSourceDest.TabIndex = 9
        Me.frameDispSourceDest.TabStop = False
        Me.frameDispSourceDest.Text = "Quelle && Ziel"
        '
        'regexDispDest
        '
        Me.regexDispDest.Location = New System.Drawing.Point(12, 88)
        Me.regexDispDest.Name = "regexDispDest"
        Me.regexDispDest.Size = New System.Drawing.Size(300, 21)
        Me.regexDispDest.TabIndex = 10
        Me.regexDispDest.Valid = True
        '
        'lblDispRegExDest
        '
        Me.lblDispRegExDest.Location = New System.Drawing.Point(12, 72)
        Me.lblDispRegExDest.Name = "lblDispRegExDest"
        Me.lblDispRegExDest.Size = New System.Drawing.Size(220, 16)
        Me.lblDispRegExDest.TabIndex = 9
        Me.lblDispRegExDest.Text = "Ziel regulärer Filter-Ausdruck"
        '
        'regexDispSource
        '
        Me.regexDispSource.Location = New System.Drawing.Point(12, 40)
        Me.regexDispSource.Name = "regexDispSource"
        Me.regexDispSource.Size = New System.Drawing.Size(300, 21)
        Me.regexDispSource.TabIndex = 8
        Me.regexDispSource.Valid = True
        '
        'lblDispRegExSource
        '
        Me.lblDispRegExSource.Location = New System.Drawing.Point(12, 20)
        Me.lblDispRegExSource.Name = "lblDispRegExSource"
        Me.lblDispRegExSource.Size = New System.Drawing.Size(220, 16)
        Me.lblDispRegExSource.TabIndex = 7
        Me.lblDispRegExSource.Text = "Quelle regulärer Filter-Ausdruck"
        '
        'frameDispTimeSpan
        '
        Me.frameDispTimeSpan.Controls.Add(Me.lblDispEndTime)
        Me.frameDispTimeSpan.Controls.Add(Me.lblDispEndDate)
        Me.frameDispTimeSpan.Controls.Add(Me.btDispGotoLast)
        Me.frameDispTimeSpan.Controls.Add(Me.dtpDispEndTime)
        Me.frameDispTimeSpan.Controls.Add(Me.dtpDispEndDate)
        Me.frameDispTimeSpan.Controls.Add(Me.lblDispStartTime)
        Me.frameDispTimeSpan.Controls.Add(Me.lblDispStartDate)
        Me.frameDispTimeSpan.Controls.Add(Me.btDispGotoFirst)
        Me.frameDispTimeSpan.Controls.Add(Me.dtpDispStartTime)
        Me.frameDispTimeSpan.Controls.Add(Me.dtpDispStartDate)
        Me.frameDispTimeSpan.Controls.Add(Me.lblDispTimeSpan)
        Me.frameDispTimeSpan.Controls.Add(Me.chkDispTimeSpan)
        Me.frameDispTimeSpan.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.frameDispTimeSpan.Location = New System.Drawing.Point(8, 348)
        Me.frameDispTimeSpan.Name = "frameDispTimeSpan"
        Me.frameDispTimeSpan.Size = New System.Drawing.Size(328, 112)
        Me.frameDispTimeSpan.TabIndex = 6
        Me.frameDispTimeSpan.TabStop = False
        '
        'lblDispEndTime
        '
        Me.lblDispEndTime.Location = New System.Drawing.Point(108, 64)
        Me.lblDispEndTime.Name = "lblDispEndTime"
        Me.lblDispEndTime.Size = New System.Drawing.Size(80, 16)
        Me.lblDispEndTime.TabIndex = 24
        Me.lblDispEndTime.Text = "Ende-Zeit"
        '
        'lblDispEndDate
        '
        Me.lblDispEndDate.Location = New System.Drawing.Point(12, 64)
        Me.lblDispEndDate.Name = "lblDispEndDate"
        Me.lblDispEndDate.Size = New System.Drawing.Size(88, 16)
        Me.lblDispEndDate.TabIndex = 23
        Me.lblDispEndDate.Text = "Ende-Datum"
        '
        'btDispGotoLast
        '
        Me.btDispGotoLast.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btDispGotoLast.Location = New System.Drawing.Point(196, 80)
        Me.btDispGotoLast.Name = "btDispGotoLast"
        Me.btDispGotoLast.Size = New System.Drawing.Size(80, 22)
        Me.btDispGotoLast.TabIndex = 22
        Me.btDispGotoLast.Text = "Ende"
        '
        'dtpDispEndTime
        '
        Me.dtpDispEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDispEndTime.Location = New System.Drawing.Point(108, 80)
        Me.dtpDispEndTime.Name = "dtpDispEndTime"
        Me.dtpDispEndTime.ShowUpDown = True
        Me.dtpDispEndTime.Size = New System.Drawing.Size(80, 23)
        Me.dtpDispEndTime.TabIndex = 21
        '
        'dtpDispEndDate
        '
        Me.dtpDispEndDate.Checked = False
        Me.dtpDispEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDispEndDate.Location = New System.Drawing.Point(12, 80)
        Me.dtpDispEndDate.Name = "dtpDispEndDate"
        Me.dtpDispEndDate.Size = New System.Drawing.Size(88, 23)
        Me.dtpDispEndDate.TabIndex = 20
        '
        'lblDispStartTime
        '
        Me.lblDispStartTime.Location = New System.Drawing.Point(108, 20)
        Me.lblDispStartTime.Name = "lblDispStartTime"
        Me.lblDispStartTime.Size = New System.Drawing.Size(108, 16)
        Me.lblDispStartTime.TabIndex = 19
        Me.lblDispStartTime.Text = "Anfangs-Zeit"
        '
        'lblDispStartDate
        '
        Me.lblDispStartDate.Location = New System.Drawing.Point(12, 20)
        Me.lblDispStartDate.Name = "lblDispStartDate"
        Me.lblDispStartDate.Size = New System.Drawing.Size(99, 16)
        Me.lblDispStartDate.TabIndex = 18
        Me.lblDispStartDate.Text = "Anfangs-Datum"
        '
        'btDispGotoFirst
        '
        Me.btDispGotoFirst.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btDispGotoFirst.Location = New System.Drawing.Point(196, 36)
        Me.btDispGotoFirst.Name = "btDispGotoFirst"
        Me.btDispGotoFirst.Size = New System.Drawing.Size(80, 22)
        Me.btDispGotoFirst.TabIndex = 16
        Me.btDispGotoFirst.Text = "Anfang"
        '
        'dtpDispStartTime
        '
        Me.dtpDispStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpDispStartTime.Location = New System.Drawing.Point(108, 36)
        Me.dtpDispStartTime.Name = "dtpDispStartTime"
        Me.dtpDispStartTime.ShowUpDown = True
        Me.dtpDispStartTime.Size = New System.Drawing.Size(80, 23)
        Me.dtpDispStartTime.TabIndex = 2
        '
        'dtpDispStartDate
        '
        Me.dtpDispStartDate.Checked = False
        Me.dtpDispStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDispStartDate.Location = New System.Drawing.Point(12, 36)
        Me.dtpDispStartDate.Name = "dtpDispStartDate"
        Me.dtpDispStartDate.Size = New System.Drawing.Size(88, 23)
        Me.dtpDispStartDate.TabIndex = 0
        '
        'lblDispTimeSpan
        '
        Me.lblDispTimeSpan.AutoSize = True
        Me.lblDispTimeSpan.Location = New System.Drawing.Point(24, 0)
        Me.lblDispTimeSpan.Name = "lblDispTimeSpan"
        Me.lblDispTimeSpan.Size = New System.Drawing.Size(65, 15)
        Me.lblDispTimeSpan.TabIndex = 7
        Me.lblDispTimeSpan.Text = "Zeitspanne"
        '
        'chkDispTimeSpan
        '
        Me.chkDispTimeSpan.Checked = True
        Me.chkDispTimeSpan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDispTimeSpan.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkDispTimeSpan.Location = New System.Drawing.Point(8, 0)
        Me.chkDispTimeSpan.Name = "chkDispTimeSpan"
        Me.chkDispTimeSpan.Size = New System.Drawing.Size(20, 16)
        Me.chkDispTimeSpan.TabIndex = 8
        '
        'btCancel
        '
        Me.btCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btCancel.Location = New System.Drawing.Point(256, 8)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btCancel.Size = New System.Drawing.Size(80, 22)
        Me.btCancel.TabIndex = 1
        Me.btCancel.Text = "Abbruch"
        Me.btCancel.UseVisualStyleBackColor = False
        '
        'btOK
        '
        Me.btOK.BackColor = System.Drawing.SystemColors.Control
        Me.btOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btOK.Location = New System.Drawing.Point(168, 8)
        Me.btOK.Name = "btOK"
        Me.btOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btOK.Size = New System.Drawing.Size(80, 22)
        Me.btOK.TabIndex = 2
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btCancel)
        Me.Panel2.Controls.Add(Me.btOK)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 486)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(346, 38)
        Me.Panel2.TabIndex = 11
        '
        'TabControl1
        '
        Me.TabControl1.AllowDragReorder = False
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.MediaPlayerDockSides = False
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.OfficeDockSides = False
        Me.TabControl1.OfficeStyle = CType(5, Crownwood.DotNetMagic.Controls.OfficeStyle)
        Me.TabControl1.PositionTop = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowDropSelect = False
        Me.TabControl1.Size = New System.Drawing.Size(346, 486)
        Me.TabControl1.Style = CType(1, Crownwood.DotNetMagic.Common.VisualStyle)
        Me.TabControl1.TabIndex = 12
        Me.TabControl1.TabPages.AddRange(New Crownwood.DotNetMagic.Controls.TabPage() {Me.tbpRecMode, Me.tbpDispMode})
        Me.TabControl1.TextTips = True
        '
        'frmMonitorSettings
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(346, 524)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMonitorSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Monitor Einstellungen"
        Me.tbpRecMode.ResumeLayout(False)
        Me.frameRecOtherSettings.ResumeLayout(False)
        Me.frameRecOtherSettings.PerformLayout()
        Me.frameRecMsgText.ResumeLayout(False)
        Me.frameRecMsgClasses.ResumeLayout(False)
        Me.frameRecSourceDest.ResumeLayout(False)
        Me.tbpDispMode.ResumeLayout(False)
        Me.frameDispMsgText.ResumeLayout(False)
        Me.frameDispMsgClasses.ResumeLayout(False)
        Me.frameDispSourceDest.ResumeLayout(False)
        Me.frameDispTimeSpan.ResumeLayout(False)
        Me.frameDispTimeSpan.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As Crownwood.DotNetMagic.Controls.TabControl
	Friend WithEvents tbpRecMode As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents frameRecOtherSettings As System.Windows.Forms.GroupBox
	Friend WithEvents lblRecKB As System.Windows.Forms.Label
	Friend WithEvents lblRecMaxLogLength As System.Windows.Forms.Label
	Friend WithEvents txtRecMaxLogLength As System.Windows.Forms.TextBox
    Friend WithEvents frameRecMsgText As System.Windows.Forms.GroupBox
	Friend WithEvents regexRecMsgText As PWMonitor.ctrlRegExEditor
	Friend WithEvents lblRecRegExMsgText As System.Windows.Forms.Label
	Public WithEvents frameRecMsgClasses As System.Windows.Forms.GroupBox
	Friend WithEvents chkRecMsgComm As System.Windows.Forms.CheckBox
	Friend WithEvents chkRecMsgFDTCall As System.Windows.Forms.CheckBox
	Friend WithEvents chkRecMsgError As System.Windows.Forms.CheckBox
	Friend WithEvents chkRecMsgTrace As System.Windows.Forms.CheckBox
	Friend WithEvents chkRecMsgDebug As System.Windows.Forms.CheckBox
	Public WithEvents frameRecSourceDest As System.Windows.Forms.GroupBox
	Friend WithEvents regexRecDest As PWMonitor.ctrlRegExEditor
	Friend WithEvents lblRecRegExDest As System.Windows.Forms.Label
	Friend WithEvents regexRecSource As PWMonitor.ctrlRegExEditor
	Friend WithEvents lblRecRegExSource As System.Windows.Forms.Label
	Friend WithEvents tbpDispMode As Crownwood.DotNetMagic.Controls.TabPage
    Friend WithEvents frameDispMsgText As System.Windows.Forms.GroupBox
	Friend WithEvents regexDispMsgText As PWMonitor.ctrlRegExEditor
	Friend WithEvents lblDispRegExMsgText As System.Windows.Forms.Label
	Public WithEvents frameDispMsgClasses As System.Windows.Forms.GroupBox
	Friend WithEvents chkDispMsgComm As System.Windows.Forms.CheckBox
	Friend WithEvents chkDispMsgFDTCall As System.Windows.Forms.CheckBox
	Friend WithEvents chkDispMsgError As System.Windows.Forms.CheckBox
	Friend WithEvents chkDispMsgTrace As System.Windows.Forms.CheckBox
	Friend WithEvents chkDispMsgDebug As System.Windows.Forms.CheckBox
	Public WithEvents frameDispSourceDest As System.Windows.Forms.GroupBox
	Friend WithEvents regexDispDest As PWMonitor.ctrlRegExEditor
	Friend WithEvents lblDispRegExDest As System.Windows.Forms.Label
	Friend WithEvents regexDispSource As PWMonitor.ctrlRegExEditor
	Friend WithEvents lblDispRegExSource As System.Windows.Forms.Label
	Friend WithEvents frameDispTimeSpan As System.Windows.Forms.GroupBox
	Friend WithEvents lblDispEndTime As System.Windows.Forms.Label
	Friend WithEvents lblDispEndDate As System.Windows.Forms.Label
	Friend WithEvents btDispGotoLast As System.Windows.Forms.Button
	Friend WithEvents dtpDispEndTime As System.Windows.Forms.DateTimePicker
	Friend WithEvents dtpDispEndDate As System.Windows.Forms.DateTimePicker
	Friend WithEvents lblDispStartTime As System.Windows.Forms.Label
	Friend WithEvents lblDispStartDate As System.Windows.Forms.Label
	Friend WithEvents btDispGotoFirst As System.Windows.Forms.Button
	Friend WithEvents dtpDispStartTime As System.Windows.Forms.DateTimePicker
	Friend WithEvents dtpDispStartDate As System.Windows.Forms.DateTimePicker
	Friend WithEvents lblDispTimeSpan As System.Windows.Forms.Label
	Friend WithEvents chkDispTimeSpan As System.Windows.Forms.CheckBox
	Public WithEvents btCancel As System.Windows.Forms.Button
	Public WithEvents btOK As System.Windows.Forms.Button
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
#End Region 
End Class
