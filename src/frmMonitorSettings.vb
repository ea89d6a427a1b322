' Shows a modal dialog that edits monitor filter settings for two modes, record and display, and
' stores them in the registry. ShowDialog sets up the language helper and picks the starting tab,
' then the base dialog opens and OnLoad fills the controls through GetMonitorSettings. OK runs
' SetMonitorSettings, which checks every field before writing anything and closes the dialog only
' when all fields pass. The caller learns whether anything was saved from the Boolean that
' ShowDialog returns, which is driven by m_Cancel.
Imports PWUtil5

Friend Class frmMonitorSettings
	Inherits PWUtil5.frmBaseForm

    ''' <summary>
    ''' Starts as True on each ShowDialog call and is cleared only by a successful OK. Cancel, the
    ''' close box or any other close leaves it True, so ShowDialog returns False.
    ''' </summary>
    Dim m_Cancel As Boolean

    ''' <summary>
    ''' Time range passed in by the caller; used only by the goto buttons to fill the display filter
    ''' pickers.
    ''' </summary>
    Dim m_FirstTimeStamp As Date
    Dim m_LastTimeStamp As Date
    ''' <summary>
    ''' Created in ShowDialog. It must exist before SetLanguage or btOK_Click run, because both call
    ''' it.
    ''' </summary>
    Dim m_Language As clsControlLanguageHelper

    ''' <summary>
    ''' Constructor - Initializes sub controls
    ''' </summary>
	Public Sub New()
		
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Takes the system menu font's family and size, in regular style, for the whole form.
        Me.Font = New System.Drawing.Font(System.Windows.Forms.SystemInformation.MenuFont, System.Drawing.FontStyle.Regular)

	End Sub

    ''' <summary>
    ''' Displays modal dialog window for options
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal mlanguage As clsLanguage, ByVal bDisplayMode As Boolean, ByVal FirstTimeStamp As Date, ByVal LastTimeStamp As Date) As Boolean
        m_Cancel = True
        m_FirstTimeStamp = FirstTimeStamp
        m_LastTimeStamp = LastTimeStamp

        ' Must come before SetLanguage, which calls m_Language.Update and GetString.
        m_Language = New clsControlLanguageHelper(mlanguage, Me, Nothing)

        SetLanguage(mlanguage)
        ' Chosen before the base dialog opens, so the form shows with this tab already selected.
        TabControl1.SelectedTab = If(bDisplayMode, tbpDispMode, tbpRecMode)
        ' Blocks until the form closes; OnLoad, and so GetMonitorSettings, runs inside this call.
        ' The base DialogResult is ignored; only m_Cancel decides the return value.
        MyBase.ShowDialog()
        ShowDialog = Not m_Cancel
    End Function
    ''' <summary>
    ''' Das ist die Übersetzfunktion.
    ''' </summary>
    Private Overloads Sub SetLanguage(ByVal mlanguage As clsLanguage)
        '### ÜBERSETZUNGSROUTINE ###BEGIN###
        'Dieser Programmteil wird durch "GenLang" automatisch erzeugt. 070508
        'Alle folgenden Zeilen bis Z###...# nicht editieren.
        Dim Objekt As String
        Objekt = TypeName(Me)
        m_Language.Update()

        ' Each GetString call takes a lookup key and a German text as its second argument.
        Me.tbpRecMode.Title = m_Language.GetString("RecordMode", "Aufzeichnungsmodus")
        Me.tbpDispMode.Title = m_Language.GetString("DisplayMode", "Anzeigemodus")

        'Z###...###END###

        'Selbstdefinierte Übersetzungen
        regexRecDest.SetLanguage(mlanguage)
        ' The six regex controls translate themselves from the same clsLanguage object.
        regexRecSource.SetLanguage(mlanguage)
        regexRecMsgText.SetLanguage(mlanguage)

        regexDispDest.SetLanguage(mlanguage)
        regexDispSource.SetLanguage(mlanguage)
        regexDispMsgText.SetLanguage(mlanguage)

    End Sub


    Private Sub GetMonitorSettings()

        ' Each name here must match its SaveSettingExt call, or the value falls back to its
        ' default.
        regexRecSource.Text = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECREGEXSOURCE, "")
        regexRecDest.Text = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECREGEXDEST, "")
        regexDispSource.Text = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPREGEXSOURCE, "")
        regexDispDest.Text = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPREGEXDEST, "")
        ' Flags are stored as the text "0" or "1". Val turns "1" into 1, and multiplying by -1
        ' gives -1, which is the numeric value of True in VB, while "0" stays 0. Debug, FDTCall
        ' and Comm default to off and Trace and Error default to on, in both modes.
        clsCheckbox.SetCheckbox(chkRecMsgDebug, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGDEBUG, "0")) * -1)
        clsCheckbox.SetCheckbox(chkRecMsgTrace, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGTRACE, "1")) * -1)
        clsCheckbox.SetCheckbox(chkRecMsgError, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGERROR, "1")) * -1)
        clsCheckbox.SetCheckbox(chkRecMsgFDTCall, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGFDTCALL, "0")) * -1)
        clsCheckbox.SetCheckbox(chkRecMsgComm, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGCOMM, "0")) * -1)
        clsCheckbox.SetCheckbox(chkDispMsgDebug, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGDEBUG, "0")) * -1)
        clsCheckbox.SetCheckbox(chkDispMsgTrace, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGTRACE, "1")) * -1)
        clsCheckbox.SetCheckbox(chkDispMsgError, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGERROR, "1")) * -1)
        clsCheckbox.SetCheckbox(chkDispMsgFDTCall, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGFDTCALL, "0")) * -1)
        clsCheckbox.SetCheckbox(chkDispMsgComm, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGCOMM, "0")) * -1)
        regexRecMsgText.Text = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECREGEXMSGTEXT, "")
        regexDispMsgText.Text = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPREGEXMSGTEXT, "")
        clsCheckbox.SetCheckbox(chkDispTimeSpan, Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPTIMESTAMP, "0")) * -1)
        Dim StoredDate As Date
        Dim StoredTime As Date

        ' Date and time are stored under separate names. When a value is missing, the current date
        ' or time, formatted the same way, is parsed back in its place. A stored string that
        ' DateValue or TimeValue cannot parse throws, and OnLoad catches it.
        StoredDate = DateValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPSTARTDATE, FormatDateTime(Now, DateFormat.ShortDate)))
        StoredTime = TimeValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPSTARTTIME, FormatDateTime(Now, DateFormat.LongTime)))

        ' Joins the day from one value with the hour, minute and second from the other, so
        ' milliseconds are always zero. Both pickers get the same combined value.
        Dim DispStartDate As New Date(StoredDate.Year, StoredDate.Month, StoredDate.Day, StoredTime.Hour, StoredTime.Minute, StoredTime.Second)

        dtpDispStartDate.Value = DispStartDate
        dtpDispStartTime.Value = DispStartDate


        StoredDate = DateValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPENDDATE, FormatDateTime(Now, DateFormat.ShortDate)))
        StoredTime = TimeValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPENDTIME, FormatDateTime(Now, DateFormat.LongTime)))

        Dim DispEndDate As New Date(StoredDate.Year, StoredDate.Month, StoredDate.Day, StoredTime.Hour, StoredTime.Minute, StoredTime.Second)

        dtpDispEndDate.Value = DispEndDate
        dtpDispEndTime.Value = DispEndDate

        ' Loaded as raw text. It is checked as an integer only when saving, and its default is
        ' 10000.
        txtRecMaxLogLength.Text = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMAXLOGLEN, "10000")


    End Sub

    ''' <summary>
    ''' Returns False and writes nothing if any field is invalid. Only when every check passes are
    ''' all values written, so a failed save never leaves part of the set updated.
    ''' </summary>
    Private Function SetMonitorSettings() As Boolean
        Dim bValidData As Boolean

        bValidData = True

        ' Every check runs so all bad fields get marked, but only the first failure picks the tab
        ' shown. The order is record source, record destination, record text, display source,
        ' display destination, display text, then max log length.
        If Not IsValidRegExPattern(regexRecSource.Text) Then
            regexRecSource.Valid = False
            If bValidData Then TabControl1.SelectedTab = tbpRecMode
            bValidData = False
        End If

        If Not IsValidRegExPattern(regexRecDest.Text) Then
            regexRecDest.Valid = False
            If bValidData Then TabControl1.SelectedTab = tbpRecMode
            bValidData = False
        End If

        If Not IsValidRegExPattern(regexRecMsgText.Text) Then
            regexRecMsgText.Valid = False
            If bValidData Then TabControl1.SelectedTab = tbpRecMode
            bValidData = False
        End If

        If Not IsValidRegExPattern(regexDispSource.Text) Then
            regexDispSource.Valid = False
            If bValidData Then TabControl1.SelectedTab = tbpDispMode
            bValidData = False
        End If

        If Not IsValidRegExPattern(regexDispDest.Text) Then
            regexDispDest.Valid = False
            If bValidData Then TabControl1.SelectedTab = tbpDispMode
            bValidData = False
        End If

        If Not IsValidRegExPattern(regexDispMsgText.Text) Then
            regexDispMsgText.Valid = False
            If bValidData Then TabControl1.SelectedTab = tbpDispMode
            bValidData = False
        End If

        Try
            ' Only the exception matters here; the parsed number is thrown away. Empty text,
            ' non-digits or a value outside the Int32 range, such as "3000000000", all throw and
            ' lead to the red marking.
            Convert.ToInt32(txtRecMaxLogLength.Text)
        Catch ex As Exception
            ' The red color stays until the user edits the box, when
            ' txtRecMaxLogLength_TextChanged restores the window color.
            txtRecMaxLogLength.BackColor = System.Drawing.Color.Red
            If bValidData Then TabControl1.SelectedTab = tbpRecMode
            bValidData = False
        End Try

        If Not bValidData Then
            SetMonitorSettings = False
            Exit Function
        End If
        'set regex filter expressions
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECREGEXSOURCE, regexRecSource.Text)
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECREGEXDEST, regexRecDest.Text)
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPREGEXSOURCE, regexDispSource.Text)
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPREGEXDEST, regexDispDest.Text)
        ' Str puts a leading space before positive numbers, so a checked box is stored as " 1" and
        ' an unchecked one as " 0". Val skips the space when reading, so " 1" loads back as 1.
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECMSGDEBUG, Str(clsCheckbox.GetCheckbox(chkRecMsgDebug, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECMSGTRACE, Str(clsCheckbox.GetCheckbox(chkRecMsgTrace, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECMSGERROR, Str(clsCheckbox.GetCheckbox(chkRecMsgError, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECMSGFDTCALL, Str(clsCheckbox.GetCheckbox(chkRecMsgFDTCall, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECMSGCOMM, Str(clsCheckbox.GetCheckbox(chkRecMsgComm, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPMSGDEBUG, Str(clsCheckbox.GetCheckbox(chkDispMsgDebug, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPMSGTRACE, Str(clsCheckbox.GetCheckbox(chkDispMsgTrace, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPMSGERROR, Str(clsCheckbox.GetCheckbox(chkDispMsgError, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPMSGFDTCALL, Str(clsCheckbox.GetCheckbox(chkDispMsgFDTCall, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPMSGCOMM, Str(clsCheckbox.GetCheckbox(chkDispMsgComm, 1, 0)))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECREGEXMSGTEXT, regexRecMsgText.Text)
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPREGEXMSGTEXT, regexDispMsgText.Text)
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPTIMESTAMP, Str(clsCheckbox.GetCheckbox(chkDispTimeSpan, 1, 0)))

        ' Each picker is saved in its own half: the date from the date picker and the time from
        ' the time picker. GetMonitorSettings joins them again on load.
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPSTARTDATE, FormatDateTime(dtpDispStartDate.Value, DateFormat.ShortDate))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPSTARTTIME, FormatDateTime(dtpDispStartTime.Value, DateFormat.LongTime))

        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPENDDATE, FormatDateTime(dtpDispEndDate.Value, DateFormat.ShortDate))
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CDISPENDTIME, FormatDateTime(dtpDispEndTime.Value, DateFormat.LongTime))

        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CRECMAXLOGLEN, txtRecMaxLogLength.Text)

        SetMonitorSettings = True

    End Function

    ''' <summary>
    ''' Shared by both goto buttons, which the sender tells apart. First fills only the start
    ''' pickers and Last fills only the end pickers, so the other end of the range is left
    ''' unchanged.
    ''' </summary>
    Private Sub btGoto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDispGotoLast.Click, btDispGotoFirst.Click
        Dim FilterDate As New Date
        If sender Is btDispGotoFirst Then
            ' Rebuilt to whole seconds to match what the pickers save and load. For example,
            ' 12:30:45.678 becomes 12:30:45.000.
            FilterDate = New Date(m_FirstTimeStamp.Year, m_FirstTimeStamp.Month, m_FirstTimeStamp.Day, m_FirstTimeStamp.Hour, m_FirstTimeStamp.Minute, m_FirstTimeStamp.Second)
            dtpDispStartDate.Value = FilterDate
            dtpDispStartTime.Value = FilterDate

        ElseIf sender Is btDispGotoLast Then
            FilterDate = New Date(m_LastTimeStamp.Year, m_LastTimeStamp.Month, m_LastTimeStamp.Day, m_LastTimeStamp.Hour, m_LastTimeStamp.Minute, m_LastTimeStamp.Second)
            dtpDispEndDate.Value = FilterDate
            dtpDispEndTime.Value = FilterDate
        End If
    End Sub

    Private Sub btCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btCancel.Click
        ' m_Cancel is still True here, so ShowDialog returns False.
        Me.Close()
    End Sub

    Private Sub btOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btOK.Click
        ' On failure the dialog stays open. SetMonitorSettings has already switched to the tab of
        ' the first bad field, and this message asks the user to fix the fields marked in red.
        If SetMonitorSettings() Then
            m_Cancel = False
            Me.Close()
        Else
            MsgBox(m_Language.GetString("msgInvalidSettings", "Einige Einstellungen sind ungültig. Bitte korrigieren Sie rot gekennzeichnete Felder."), MsgBoxStyle.Information, m_Language.GetString("frmMonitorSettings", "Monitor Einstellungen"))
        End If
    End Sub

	''' <summary>
	''' Turns the start and end pickers and both goto buttons on or off together to follow the time
	''' span checkbox.
	''' </summary>
	Private Sub chkDispTimeSpan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDispTimeSpan.CheckedChanged
		Dim Enabled As Boolean

        Enabled = chkDispTimeSpan.Checked

        dtpDispStartDate.Enabled = Enabled
        dtpDispStartTime.Enabled = Enabled
        dtpDispEndDate.Enabled = Enabled
        dtpDispEndTime.Enabled = Enabled
        btDispGotoFirst.Enabled = Enabled
        btDispGotoLast.Enabled = Enabled

	End Sub

    ''' <summary>
    ''' Loads the settings before calling the base OnLoad. If loading throws, controls filled before
    ''' the failure keep their new values, the rest keep their designer values, and the form still
    ''' opens.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try
            PWDebug.TraceIn()

            GetMonitorSettings()

            PWDebug.TraceOut(Nothing)

        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try

        MyBase.OnLoad(e)

    End Sub
    ''' <summary>
    ''' Clears the red marking set by SetMonitorSettings as soon as the text changes. The check
    ''' itself runs again only on the next OK.
    ''' </summary>
    Private Sub txtRecMaxLogLength_TextChanged(sender As Object, e As EventArgs) Handles txtRecMaxLogLength.TextChanged
        txtRecMaxLogLength.BackColor = SystemColors.Window
    End Sub
End Class
