' Shows a live trace of log messages in a grid and can also load, filter, search and save those
' messages as CSV. Messages come from PWBOLog events: Log_Log filters each one with IsFilteredLog
' and hands it to AddLog, calling it directly on the UI thread or through BeginInvoke from other
' threads. AddLog numbers the entry and AddGridEntry writes the row. m_DisplayMode switches
' between two sets of rules. In recording mode (False), live messages are filtered before they are
' added, and the row count is capped. In display mode (True), live messages are ignored, existing
' rows are hidden or shown by ApplyFilter, and files can be opened. Filter settings come from the
' registry through GetMonitorSettings, and column layout is restored in OnInitialized and saved in
' OnUnload.
Imports C1.Win.C1FlexGrid
Imports PWUtil5
Imports PWID
Imports PWID.Classes
Imports PWID.Enumerations
Imports PWID.Interfaces
Imports PWUtil5.ButtonLibrary
Imports System.Globalization

Partial Public Class ctrlMonitor
    Implements System.Collections.IComparer

#Region "Events"

    ''' <summary>
    ''' Raised after the grid selection changes. newRowIndex is the grid row index when exactly one
    ''' row is selected and -1 otherwise. manyRowsSelected is True only when more than one row is
    ''' selected.
    ''' </summary>
    Public Event SelectionChanged(ByVal newRowIndex As Integer, ByVal manyRowsSelected As Boolean)

#End Region

#Region "Delegates"

    ''' <summary>
    ''' Same parameter list as AddLog, so that BeginInvoke can pass a log message received on a
    ''' foreign thread to AddLog on the UI thread.
    ''' </summary>
    Private Delegate Sub AddLogDelegate(ByVal desc As PACTwareLogDescriptor, ByVal Source As String, ByVal SourceType As PACTwareEnumObjectTyp, ByVal Destination As String, ByVal DestinationType As PACTwareEnumObjectTyp, ByVal MsgClass As MESSAGE_CLASS, ByVal TimeStamp As Date)
    Private Delegate Sub ClearLogsDelegate()

#End Region

#Region "Constants"

    Const CROWSYNTAXLEN As Integer = 6
    Const CCSVDELIMITER As String = ","
    Const CDELIMREPLACER As String = "."
    ''' <summary>
    ''' Used both to write time stamps in btSave_Click and to parse them back with ParseExact in
    ''' btOpen_Click, so changing it makes files written with the old format unreadable.
    ''' </summary>
    Const CCSVTIMESTAMPFORMAT As String = "dd-MM-yyyy HH:mm:ss.fff"
    ''' <summary>
    ''' These column names are grid column keys and also the CSV header texts. btOpen_Click finds
    ''' columns by matching these exact strings in the first line of a file.
    ''' </summary>
    Const CCOLENTRYNUMBER As String = "EntryNr"
    Const CCOLSOURCE As String = "Source"
    Const CCOLDESTINATION As String = "Destination"
    Const CCOLTIMESTAMP As String = "TimeStamp"
    Const CCOLMSGCLASS As String = "MsgClass"
    Const CCOLMSGTEXT As String = "MsgText"
    ''' <summary>
    ''' Lower bound in pixels that flxComm_AfterResizeColumn enforces after the user resizes a
    ''' column.
    ''' </summary>
    Const COL_MINWIDTH As Integer = 50

#End Region

#Region "Global variables"

    ''' <summary>
    ''' The owning add-in, taken from Me.Source in OnInitialized. It supplies MainLanguage and is
    ''' told the monitor window id.
    ''' </summary>
    Dim m_Source As clsAddin
    Dim m_MsgUnknown As String
    Dim m_MsgDebug As String
    Dim m_MsgTrace As String
    Dim m_MsgError As String
    Dim m_MsgFDTCall As String
    Dim m_MsgCom As String
    ''' <summary>
    ''' Recording-mode regular expressions, applied to live messages before they are added. An empty
    ''' string disables that check.
    ''' </summary>
    Dim m_RecFilterRegExSource As String
    Dim m_RecFilterRegExDest As String
    ''' <summary>
    ''' Display-mode regular expressions, applied by ApplyFilter to rows already in the grid. An
    ''' empty string disables that check.
    ''' </summary>
    Dim m_DispFilterRegExSource As String
    Dim m_DispFilterRegExDest As String
    ''' <summary>
    ''' Recording-mode switches per message class. A False value drops live messages of that class.
    ''' </summary>
    Dim m_RecMsgDebug As Boolean
    Dim m_RecMsgTrace As Boolean
    Dim m_RecMsgError As Boolean
    Dim m_RecMsgFDTCall As Boolean
    Dim m_RecMsgCom As Boolean
    ''' <summary>
    ''' Display-mode switches per message class. A False value hides existing rows of that class.
    ''' </summary>
    Dim m_DispMsgDebug As Boolean
    Dim m_DispMsgTrace As Boolean
    Dim m_DispMsgError As Boolean
    Dim m_DispMsgFDTCall As Boolean
    Dim m_DispMsgCom As Boolean
    Dim m_RecFilterRegExMsgText As String
    Dim m_DispFilterRegExMsgText As String
    ''' <summary>
    ''' When True, display mode also hides rows whose time stamp lies outside
    ''' m_DispFilterStartDateTime..m_DispFilterEndDateTime, with both ends inclusive.
    ''' </summary>
    Dim m_DispFilterTimeStamp As Boolean
    Dim m_DispFilterStartDateTime As Date
    Dim m_DispFilterEndDateTime As Date
    ''' <summary>
    ''' Maximum number of rows kept in recording mode. LimitLogLen removes the oldest entries above
    ''' this count.
    ''' </summary>
    Dim m_RecMaxLogLen As Long
    ''' <summary>
    ''' False means recording mode and True means display mode. Nearly every filter and list
    ''' operation branches on it.
    ''' </summary>
    Dim m_DisplayMode As Boolean = False
    ''' <summary>
    ''' Current indentation level for message texts. Texts starting with "+" raise it and texts
    ''' starting with "-" lower it.
    ''' </summary>
    Dim m_StackDepth As Integer
    ''' <summary>
    ''' Number of log rows in the grid, kept apart from Rows.Count so that LimitLogLen can compare
    ''' it with m_RecMaxLogLen. It is never allowed to go negative.
    ''' </summary>
    Dim m_LogLen As Long
    ''' <summary>
    ''' Count of messages dropped by recording filters or rows hidden by display filters. It is
    ''' reset by ClearLogs, ApplyFilter, ClearFilteredLogs and ResetFilter.
    ''' </summary>
    Dim m_nFiltered As Long
    ''' <summary>
    ''' Count of rows removed by LimitLogLen because the maximum length was exceeded.
    ''' </summary>
    Dim m_nDeleted As Long
    ''' <summary>
    ''' Created in New and used by Log_Log and Log_Clear to marshal calls onto the UI thread.
    ''' </summary>
    Dim m_AddLogDelegate As AddLogDelegate
    Dim m_ClearLogsDelegate As ClearLogsDelegate
    Dim m_Language As clsControlLanguageHelper

#End Region

#Region "Logging"

    ''' <summary>
    ''' Reloads all translated texts: the message class names, the grid header captions, the
    ''' matching column menu items and the window caption. The second argument of each GetString
    ''' call is the lookup key and the third is the text used when no translation is found.
    ''' </summary>
    Private Sub SetLanguage()
        Dim sWindow As String = TypeName(Me)
        Dim CaptionString As String

        m_Language.Update()

        m_MsgUnknown = m_Source.MainLanguage.GetString(sWindow, "MsgUnknown", "Unbekannt")
        m_MsgDebug = m_Source.MainLanguage.GetString(sWindow, "MsgDebug", "Debug")
        m_MsgTrace = m_Source.MainLanguage.GetString(sWindow, "MsgTrace", "Trace")
        m_MsgError = m_Source.MainLanguage.GetString(sWindow, "MsgError", "Fehler")
        m_MsgFDTCall = m_Source.MainLanguage.GetString(sWindow, "MsgFDTCall", "FDT-Aufruf")
        m_MsgCom = m_Source.MainLanguage.GetString(sWindow, "MsgCom", "Komm-Ausgabe")

        ' Row 0 is the header row. Each caption is also given to the menu item that toggles that
        ' column, so the header and the menu always show the same text.
        flxComm.SetData(0, CCOLENTRYNUMBER, m_Source.MainLanguage.GetString(sWindow, "flxCommEntryNr", "Eintrag-Nr."))
        CaptionString = m_Source.MainLanguage.GetString(sWindow, "flxCommSource", "Quelle")
        flxComm.SetData(0, CCOLSOURCE, CaptionString)
        mnColumnSource.Text = CaptionString
        CaptionString = m_Source.MainLanguage.GetString(sWindow, "flxCommDestination", "Ziel")
        flxComm.SetData(0, CCOLDESTINATION, CaptionString)
        mnColumnDestination.Text = CaptionString
        CaptionString = m_Source.MainLanguage.GetString(sWindow, "flxCommTimeStamp", "Zeitstempel")
        flxComm.SetData(0, CCOLTIMESTAMP, CaptionString)
        mnColumnTimeStamp.Text = CaptionString
        CaptionString = m_Source.MainLanguage.GetString(sWindow, "flxCommMsgClass", "Klasse")
        flxComm.SetData(0, CCOLMSGCLASS, CaptionString)
        mnColumnMsgClass.Text = CaptionString
        CaptionString = m_Source.MainLanguage.GetString(sWindow, "flxCommMsgText", "Meldungs-Text")
        flxComm.SetData(0, CCOLMSGTEXT, CaptionString)
        mnColumnMsgText.Text = CaptionString

        'ggf. Inhalte auch übersetzen
        For row As Integer = 2 To flxComm.Rows.Count
            ' The displayed class text of existing rows is rebuilt from the MESSAGE_CLASS kept in
            ' user data, so a language switch also translates rows already in the grid. Rows
            ' 1..Count-1 are visited, skipping the header row.
            Select Case CInt(flxComm.GetUserData(row - 1, CCOLMSGCLASS))
                Case MESSAGE_CLASS.MSG_DEBUG
                    CaptionString = m_MsgDebug
                Case MESSAGE_CLASS.MSG_TRACE
                    CaptionString = m_MsgTrace
                Case MESSAGE_CLASS.MSG_ERROR
                    CaptionString = m_MsgError
                Case MESSAGE_CLASS.MSG_FDTCALL
                    CaptionString = m_MsgFDTCall
                Case MESSAGE_CLASS.MSG_COM
                    CaptionString = m_MsgCom
                Case Else
                    CaptionString = m_MsgUnknown
            End Select
            flxComm.SetData(row - 1, CCOLMSGCLASS, CaptionString)
        Next row

        'set caption
        Me.Wnd.BeginSetCaption(clsGuid.GetGuid(False), m_Source.MainLanguage.GetString(sWindow, sWindow, "Trace-Monitor"), Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Reads every filter and limit from the registry. Values that are not stored yet get defaults:
    ''' only trace and error messages are recorded and displayed, time filtering is off, and the
    ''' maximum is 10000 rows. Flags are stored as numbers, and any value other than 0 counts as
    ''' True.
    ''' </summary>
    Private Sub GetMonitorSettings()
        'read filter from registry 
        m_RecFilterRegExSource = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECREGEXSOURCE, "")
        m_RecFilterRegExDest = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECREGEXDEST, "")
        m_DispFilterRegExSource = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPREGEXSOURCE, "")
        m_DispFilterRegExDest = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPREGEXDEST, "")

        ' Val returns 0 for text that is not numeric, so a damaged flag value reads as False.
        m_RecMsgDebug = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGDEBUG, "0")) <> 0
        m_RecMsgTrace = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGTRACE, "1")) <> 0
        m_RecMsgError = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGERROR, "1")) <> 0
        m_RecMsgFDTCall = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGFDTCALL, "0")) <> 0
        m_RecMsgCom = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMSGCOMM, "0")) <> 0

        m_DispMsgDebug = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGDEBUG, "0")) <> 0
        m_DispMsgTrace = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGTRACE, "1")) <> 0
        m_DispMsgError = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGERROR, "1")) <> 0
        m_DispMsgFDTCall = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGFDTCALL, "0")) <> 0
        m_DispMsgCom = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPMSGCOMM, "0")) <> 0

        m_RecFilterRegExMsgText = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECREGEXMSGTEXT, "")
        m_DispFilterRegExMsgText = clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPREGEXMSGTEXT, "")

        m_DispFilterTimeStamp = Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPTIMESTAMP, "0")) <> 0
        ' The start and end of the time filter are each stored as a separate date string and time
        ' string. They are combined here to second precision, so milliseconds are always 0. A
        ' missing value defaults to the current date or time.
        Dim StoredDate As Date = DateValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPSTARTDATE, FormatDateTime(Now, DateFormat.ShortDate)))
        Dim StoredTime As Date = TimeValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPSTARTTIME, FormatDateTime(Now, DateFormat.LongTime)))
        m_DispFilterStartDateTime = New Date(StoredDate.Year, StoredDate.Month, StoredDate.Day, StoredTime.Hour, StoredTime.Minute, StoredTime.Second)
        StoredDate = DateValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPENDDATE, FormatDateTime(Now, DateFormat.ShortDate)))
        StoredTime = TimeValue(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CDISPENDTIME, FormatDateTime(Now, DateFormat.LongTime)))
        m_DispFilterEndDateTime = New Date(StoredDate.Year, StoredDate.Month, StoredDate.Day, StoredTime.Hour, StoredTime.Minute, StoredTime.Second)

        ' Val of text that is not numeric gives 0. A limit of 0 makes LimitLogLen empty the grid
        ' in recording mode.
        m_RecMaxLogLen = CLng(Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CRECMAXLOGLEN, "10000")))
    End Sub

    ''' <summary>
    ''' Empties the grid except for the header row and resets the indentation level and all
    ''' counters. It is called directly or through m_ClearLogsDelegate when the log is cleared, and
    ''' before a file is loaded.
    ''' </summary>
    Private Sub ClearLogs()
        flxComm.SuspendLayout()
        ' Setting the count to 1 keeps only row 0, which holds the column captions set by
        ' SetLanguage.
        flxComm.Rows.Count = 1
        flxComm.ResumeLayout(False)
        m_StackDepth = 0
        m_LogLen = 0
        m_nFiltered = 0
        m_nDeleted = 0
    End Sub

    ''' <summary>
    ''' Gives a new message the next entry number and appends it. The number is one more than the
    ''' highest entry number in the grid, or 1 when the grid is empty. For example, rows numbered 5,
    ''' 6 and 7 give 8. After ClearLogs, numbering restarts at 1.
    ''' </summary>
    Private Sub AddLog(ByVal desc As PACTwareLogDescriptor, ByVal Source As String, ByVal SourceType As PACTwareEnumObjectTyp, ByVal Destination As String, ByVal DestinationType As PACTwareEnumObjectTyp, ByVal MsgClass As MESSAGE_CLASS, ByVal TimeStamp As Date)
        Dim EntryNr As Integer

        If GetEntryNr(False, EntryNr) Then
            EntryNr = EntryNr + 1
        Else
            EntryNr = 1
        End If
        AddGridEntry(EntryNr, Source, SourceType, Destination, DestinationType, TimeStamp, MsgClass, desc.Description)
    End Sub

    ''' <summary>
    ''' Appends one row, used for live messages and for lines read from a file. SetData holds what
    ''' is displayed, and SetUserData keeps the raw number or enum. Re-translation, CSV export,
    ''' filtering and entry-number searches all read that raw value. The row is trimmed to the
    ''' maximum length afterwards only in recording mode.
    ''' </summary>
    Private Sub AddGridEntry(ByVal EntryNr As Integer, ByVal Source As String, ByVal SourceType As PACTwareEnumObjectTyp, ByVal Destination As String, ByVal DestinationType As PACTwareEnumObjectTyp, ByVal TimeStamp As Date, ByVal MsgClass As MESSAGE_CLASS, ByVal MsgText As String)
        Dim sText As String
        Dim Row As Row

        Try
            ' Messages can arrive through BeginInvoke after the control has been disposed. Such
            ' calls are dropped here.
            If flxComm.IsDisposed Then
                Exit Sub
            End If

            'add row with log information
            flxComm.SuspendLayout()
            ' Every new row counts toward m_LogLen, which LimitLogLen compares with the maximum.
            Row = flxComm.Rows.Add()
            m_LogLen += 1
            ' A new row is appended at the end, so any time-stamp sort order shown by the header
            ' glyph no longer holds. The glyph is therefore removed.
            ResetSortState()

            ' The entry number is stored twice. GetGridEntry and AddLog read the user-data copy,
            ' while GetSelectedGridEntry and Compare read the displayed copy.
            flxComm.SetData(Row.SafeIndex, CCOLENTRYNUMBER, EntryNr)
            flxComm.SetUserData(Row.SafeIndex, CCOLENTRYNUMBER, EntryNr)
            flxComm.SetData(Row.SafeIndex, CCOLSOURCE, Source)
            flxComm.SetUserData(Row.SafeIndex, CCOLSOURCE, SourceType)
            flxComm.SetData(Row.SafeIndex, CCOLDESTINATION, Destination)
            flxComm.SetUserData(Row.SafeIndex, CCOLDESTINATION, DestinationType)
            flxComm.SetData(Row.SafeIndex, CCOLTIMESTAMP, TimeStamp)
            Select Case MsgClass
                Case MESSAGE_CLASS.MSG_DEBUG
                    sText = m_MsgDebug
                    ' Debug, error and FDT-call rows get their own named grid styles. Trace,
                    ' communication and unknown rows keep the default row style.
                    Row.Style = flxComm.Styles("MsgDebug")
                Case MESSAGE_CLASS.MSG_TRACE
                    sText = m_MsgTrace
                Case MESSAGE_CLASS.MSG_ERROR
                    sText = m_MsgError
                    Row.Style = flxComm.Styles("MsgError")
                Case MESSAGE_CLASS.MSG_FDTCALL
                    sText = m_MsgFDTCall
                    Row.Style = flxComm.Styles("MsgFDTCall")
                Case MESSAGE_CLASS.MSG_COM
                    sText = m_MsgCom
                Case Else
                    sText = m_MsgUnknown
            End Select
            flxComm.SetData(Row.SafeIndex, CCOLMSGCLASS, sText)
            flxComm.SetUserData(Row.SafeIndex, CCOLMSGCLASS, MsgClass)
            ' Message text is cut to 10000 characters.
            If MsgText.Length > 10000 Then
                sText = MsgText.Substring(0, 10000)
            Else
                sText = MsgText
            End If
            'count indention
            If Mid(sText, 1, 1) = "-" Then
                ' A text starting with "-" closes a level, so it is shown one level further out
                ' than the lines before it. The depth is clamped at 0 so that unbalanced "-" lines
                ' cannot produce a negative indent.
                m_StackDepth -= 1
                If m_StackDepth < 0 Then
                    m_StackDepth = 0
                End If
            End If
            ' The indent is one space per level. For example, at depth 2 the text "x" is stored as
            ' "  x", and the spaces are part of the saved and searched text.
            If m_StackDepth > 0 Then
                sText = Space(m_StackDepth) & sText
            End If
            flxComm.SetData(Row.SafeIndex, CCOLMSGTEXT, sText)
            ' A "+" line is itself printed at the old depth. Only the lines after it are indented
            ' one more. For example, "+A", then "B", then "-A" show as "+A", " B", "-A".
            If Mid(MsgText, 1, 1) = "+" Then
                m_StackDepth += 1
            End If
            flxComm.AutoSizeRow(Row.SafeIndex)

            ' In display mode rows are never removed for length, so a loaded file is always shown
            ' completely.
            If Not m_DisplayMode Then
                LimitLogLen()
            End If
            flxComm.ResumeLayout(False)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Converts a log descriptor into the fields of a grid row and returns True when the recording
    ''' filters reject it. The output values are set even when the result is True. TimeStamp is the
    ''' time of this call, not a time taken from the descriptor.
    ''' </summary>
    Private Function IsFilteredLog(ByVal desc As PACTwareLogDescriptor, ByRef Source As String, ByRef SourceType As PACTwareEnumObjectTyp, ByRef Destination As String, ByRef DestinationType As PACTwareEnumObjectTyp, ByRef MsgClass As MESSAGE_CLASS, ByRef TimeStamp As Date) As Boolean
        MsgClass = MESSAGE_CLASS.MSG_UNKNOWN

        'get source information
        SourceType = Nothing
        Source = ""
        ' When the source object does not expose a name through the info interface, the cast
        ' throws, and its type name is shown instead.
        If (desc.Source IsNot Nothing) Then
            SourceType = desc.Source.ObjectTyp
            Try
                Source = CType(desc.Source, IPACTwareInfomation).Name
            Catch ex As Exception
                Source = TypeName(desc.Source)
            End Try
        End If
        'get Destination information
        DestinationType = Nothing
        Destination = ""
        If (desc.Destination IsNot Nothing) Then
            ' Any message with a destination is classed as an FDT call, whatever its log type. Its
            ' log type is then ignored by the Select below.
            MsgClass = MESSAGE_CLASS.MSG_FDTCALL
            DestinationType = desc.Destination.ObjectTyp
            Try
                Destination = CType(desc.Destination, IPACTwareInfomation).Name
            Catch ex As Exception
                Destination = TypeName(desc.Destination)
            End Try
        End If
        'convert message class
        If (MsgClass <> MESSAGE_CLASS.MSG_FDTCALL) Then
            ' Log types not listed here leave the class at MSG_UNKNOWN. IsFilteredGridEntry has no
            ' class check for MSG_UNKNOWN, so such messages pass the class filter.
            Select Case desc.Typ
                Case PACTwareEnumLogTyp.Debug
                    MsgClass = MESSAGE_CLASS.MSG_DEBUG
                Case PACTwareEnumLogTyp.Info
                    MsgClass = MESSAGE_CLASS.MSG_TRACE
                Case PACTwareEnumLogTyp.Warning, PACTwareEnumLogTyp.Critical
                    MsgClass = MESSAGE_CLASS.MSG_ERROR
                Case PACTwareEnumLogTyp.Com
                    MsgClass = MESSAGE_CLASS.MSG_COM
            End Select
        End If
        'time stamp
        TimeStamp = Now
        'set result
        IsFilteredLog = IsFilteredGridEntry(Source, Destination, TimeStamp, MsgClass, desc.Description)
    End Function

    ''' <summary>
    ''' Returns True when an entry must be dropped or hidden. It uses the recording settings when
    ''' m_DisplayMode is False and the display settings when it is True. The checks run in order:
    ''' source, destination, class, message text and then time range, and the first failure returns
    ''' True. The time range applies only in display mode with m_DispFilterTimeStamp set. For
    ''' example, a trace row at 10:00:05 with a range of 10:00:00..10:00:04 is hidden.
    ''' </summary>
    Private Function IsFilteredGridEntry(ByVal Source As String, ByVal Destination As String, ByVal TimeStamp As Date, ByVal MsgClass As MESSAGE_CLASS, ByVal MsgText As String) As Boolean
        '
        'source and destination
        If Not m_DisplayMode Then
            ' An empty pattern means no restriction. A non-empty pattern must match according to
            ' IsRegExMatch, so an empty Source fails any non-empty source pattern that does not
            ' match empty text.
            If Len(m_RecFilterRegExSource) > 0 Then
                If Not IsRegExMatch(m_RecFilterRegExSource, Source) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            End If
            If Len(m_RecFilterRegExDest) > 0 Then
                If Not IsRegExMatch(m_RecFilterRegExDest, Destination) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            End If
        Else
            ' The display-mode branch has the same structure and uses the Disp* patterns.
            If Len(m_DispFilterRegExSource) > 0 Then
                If Not IsRegExMatch(m_DispFilterRegExSource, Source) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            End If
            If Len(m_DispFilterRegExDest) > 0 Then
                If Not IsRegExMatch(m_DispFilterRegExDest, Destination) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            End If
        End If
        '
        'msg class
        Select Case MsgClass
            ' Each class is checked against the flag of the current mode. The If operator picks
            ' the display flag when m_DisplayMode is True and the recording flag otherwise.
            Case MESSAGE_CLASS.MSG_FDTCALL
                If If(m_DisplayMode, Not m_DispMsgFDTCall, Not m_RecMsgFDTCall) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            Case MESSAGE_CLASS.MSG_DEBUG
                If If(m_DisplayMode, Not m_DispMsgDebug, Not m_RecMsgDebug) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            Case MESSAGE_CLASS.MSG_TRACE
                If If(m_DisplayMode, Not m_DispMsgTrace, Not m_RecMsgTrace) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            Case MESSAGE_CLASS.MSG_ERROR
                If If(m_DisplayMode, Not m_DispMsgError, Not m_RecMsgError) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            Case MESSAGE_CLASS.MSG_COM
                If If(m_DisplayMode, Not m_DispMsgCom, Not m_RecMsgCom) Then
                    'check failed, entry is not displayed
                    Return True
                End If
        End Select
        '
        'message text
        If Not m_DisplayMode Then
            If Len(m_RecFilterRegExMsgText) > 0 Then
                If Not IsRegExMatch(m_RecFilterRegExMsgText, MsgText) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            End If
        Else
            If Len(m_DispFilterRegExMsgText) > 0 Then
                If Not IsRegExMatch(m_DispFilterRegExMsgText, MsgText) Then
                    'check failed, entry is not displayed
                    Return True
                End If
            End If
        End If
        '
        'time stamp
        If (m_DispFilterTimeStamp And m_DisplayMode) Then
            'check earliest time
            If (TimeStamp < m_DispFilterStartDateTime) Then
                'check failed, entry is not displayed
                Return True
            End If
            'check last time
            If (TimeStamp > m_DispFilterEndDateTime) Then
                'check failed, entry is not displayed
                Return True
            End If
        End If
        'all checks passed, this entry will be displayed
        Return False
    End Function

    ''' <summary>
    ''' In recording mode, removes the rows with the lowest entry numbers until m_LogLen is no
    ''' longer above m_RecMaxLogLen. For example, with a maximum of 10000, adding row 10001 removes
    ''' the single oldest entry, and m_nDeleted rises by 1.
    ''' </summary>
    Private Sub LimitLogLen()
        Dim Index As Integer

        'loesche Logs, wenn maximale Anzahl überschritten wird
        If Not m_DisplayMode Then
            ' The Rows.Count test stops the loop once only the header is left. Each pass searches
            ' the whole grid for the lowest entry number, so removal follows entry order, not the
            ' row order on screen.
            While m_LogLen > m_RecMaxLogLen And flxComm.Rows.Count > 1
                Index = GetGridEntry(True)
                If Index > 0 Then
                    ClearGridEntry(Index)
                    m_nDeleted += 1
                End If
            End While
        End If
    End Sub

    ''' <summary>
    ''' Only in display mode, re-evaluates every data row against the display filters. Failing rows
    ''' are hidden and passing rows are shown again. m_nFiltered becomes the number of hidden rows.
    ''' </summary>
    Private Sub ApplyFilter()
        If m_DisplayMode Then
            m_nFiltered = 0
            ' The loop variable runs from 2 to Count and the row used is nLog - 1, so rows
            ' 1..Count-1 are visited and the header row 0 is skipped.
            For nLog As Integer = 2 To flxComm.Rows.Count
                If IsFilteredGridEntry(flxComm.GetData(nLog - 1, CCOLSOURCE), flxComm.GetData(nLog - 1, CCOLDESTINATION), flxComm.GetData(nLog - 1, CCOLTIMESTAMP), flxComm.GetUserData(nLog - 1, CCOLMSGCLASS), flxComm.GetData(nLog - 1, CCOLMSGTEXT)) Then
                    flxComm.Rows(nLog - 1).Visible = False
                    m_nFiltered += 1
                Else
                    flxComm.Rows(nLog - 1).Visible = True
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' In recording mode, removes every hidden row from the grid for good, and resets the
    ''' indentation level and filter count.
    ''' </summary>
    Private Sub ClearFilteredLogs()
        If Not m_DisplayMode Then
            flxComm.SuspendLayout()
            ' Removal runs from the bottom up, so deleting a row never shifts the index of a row
            ' still to be checked.
            For i As Integer = flxComm.Rows.Count To 2 Step -1
                If Not flxComm.Rows(i - 1).Visible Then
                    ClearGridEntry(i - 1)
                End If
            Next i
            flxComm.ResumeLayout(False)
            m_StackDepth = 0
            m_nFiltered = 0
        End If
    End Sub

    ''' <summary>
    ''' In recording mode, shows every row again and resets the indentation level and filtered
    ''' count. It is called when switching from display mode back to recording mode.
    ''' </summary>
    Private Sub ResetFilter()
        If Not m_DisplayMode Then
            flxComm.SuspendLayout()
            For i As Integer = 2 To flxComm.Rows.Count
                flxComm.Rows(i - 1).Visible = True
            Next i
            flxComm.ResumeLayout(False)
            m_StackDepth = 0
            m_nFiltered = 0
        End If
    End Sub

    ''' <summary>
    ''' Removes one grid row by index and keeps m_LogLen in step with it. The counter is clamped at
    ''' 0.
    ''' </summary>
    Private Sub ClearGridEntry(ByVal index As Integer)
        m_LogLen -= 1
        If m_LogLen < 0 Then
            m_LogLen = 0
        End If
        flxComm.Rows.Remove(index)
    End Sub

    ''' <summary>
    ''' Returns False when the grid has no data rows. Otherwise it returns the time stamp of the
    ''' entry with the lowest entry number (first = True) or the highest. Grid position does not
    ''' matter, so the result is the same after sorting.
    ''' </summary>
    Private Function GetTimeStamp(ByVal first As Boolean, ByRef TimeStamp As Date) As Boolean
        Dim index As Integer

        index = GetGridEntry(first)
        If (index > 0) Then
            TimeStamp = flxComm.GetData(index, CCOLTIMESTAMP)
        End If
        'set result
        GetTimeStamp = (index > 0)
    End Function

    ''' <summary>
    ''' Same search as GetTimeStamp, but it returns the raw entry number from user data. AddLog uses
    ''' it to number new messages.
    ''' </summary>
    Private Function GetEntryNr(ByVal first As Boolean, ByRef EntryNr As Integer) As Boolean
        Dim index As Integer

        index = GetGridEntry(first)
        If (index > 0) Then
            EntryNr = flxComm.GetUserData(index, CCOLENTRYNUMBER)
        End If
        'set result
        GetEntryNr = (index > 0)
    End Function

    ''' <summary>
    ''' Scans every data row and returns the grid index of the row with the lowest entry number
    ''' (first = True) or the highest. It returns 0 when only the header row exists, and callers
    ''' treat 0 as "not found".
    ''' </summary>
    Private Function GetGridEntry(ByVal first As Boolean) As Integer
        Dim result As Integer = 0
        Dim entrynr As Integer
        Dim index As Integer = 0

        'search loop
        For lRow As Integer = 2 To flxComm.Rows.Count
            entrynr = flxComm.GetUserData(lRow - 1, CCOLENTRYNUMBER)
            If first Then
                ' result = 0 marks "nothing taken yet", so the first row scanned always becomes
                ' the starting minimum.
                If entrynr < result Or result = 0 Then
                    result = entrynr
                    index = lRow - 1
                End If
            Else
                ' Starting from result = 0, only a row with an entry number above 0 can be picked
                ' as the maximum.
                If entrynr > result Then
                    result = entrynr
                    index = lRow - 1
                End If
            End If
        Next lRow
        'set result
        GetGridEntry = index
    End Function

    ''' <summary>
    ''' Reverses the "[n]" suffix that btSave_Click appends. The text before the last "[" is written
    ''' back to str, and the number between it and "]" is returned. For example, "Device[3]" becomes
    ''' "Device" and the function returns 3. It returns 0 when the bracket content is not numeric.
    ''' </summary>
    Private Function ExtractEnumInBrackets(ByRef str As String) As Integer
        Dim prefix As String
        Dim num As String

        prefix = clsStringUtil.NextString(str, "[")
        ' Earlier "[" characters are put back into the prefix, so only the last bracket pair is
        ' treated as the number. For example, "A[x][2]" gives "A[x]" and 2.
        While str.IndexOf("[") >= 0
            prefix = prefix & "[" & clsStringUtil.NextString(str, "[")
        End While
        num = clsStringUtil.NextString(str, "]")

        str = prefix
        ' For text with no brackets, the number part is not numeric, so 0 is returned.
        If IsNumeric(num) Then
            Return CInt(num)
        End If
        Return 0
    End Function

#End Region

#Region "Public functions"

    ''' <summary>
    ''' Reports whether a visible row below the current selection matches the pattern, without
    ''' changing the selection.
    ''' </summary>
    Friend Function HasNextGridEntry(ByVal pattern As String) As Boolean
        HasNextGridEntry = FindGridEntry(pattern, True, False)
    End Function

    Friend Function HasPreviousGridEntry(ByVal pattern As String) As Boolean
        HasPreviousGridEntry = FindGridEntry(pattern, False, False)
    End Function

    ''' <summary>
    ''' Like HasNextGridEntry, but it also selects the found row and scrolls it into view.
    ''' </summary>
    Friend Function GotoNextGridEntry(ByVal pattern As String) As Boolean
        GotoNextGridEntry = FindGridEntry(pattern, True, True)
    End Function

    Friend Function GotoPreviousGridEntry(ByVal pattern As String) As Boolean
        GotoPreviousGridEntry = FindGridEntry(pattern, False, True)
    End Function

    ''' <summary>
    ''' Searches visible rows from the current selection in one direction for a message text
    ''' matching FilterRegExpression. An empty expression matches the first visible row reached.
    ''' Rows hidden by ApplyFilter are skipped. The result is whether a row was found, and with
    ''' DoSelect the found row becomes the only selection.
    ''' </summary>
    Private Function FindGridEntry(ByVal FilterRegExpression As String, ByVal NextEntry As Boolean, ByVal DoSelect As Boolean) As Boolean
        Dim found As Boolean = False
        Dim SearchIndex As Integer
        Dim MsgText As String

        'get start of search 
        If flxComm.Rows.Selected.Count >= 1 Then
            ' A forward search starts after the last selected row and a backward search before the
            ' first selected row, so repeated calls step through the matches without finding the
            ' same row again.
            If NextEntry Then
                SearchIndex = flxComm.Rows.Selected(flxComm.Rows.Selected.Count - 1).SafeIndex
            Else
                SearchIndex = flxComm.Rows.Selected(0).SafeIndex
            End If
        Else
            ' Without a selection, the forward search starts at 0 so that its first step checks
            ' row 1. The backward search starts at Rows.Count so that its first step checks the
            ' last row. For example, with a header and four rows, the forward search checks 1..4
            ' and the backward search checks 4..1. Row 0 is never checked.
            If NextEntry Then
                'start of grid
                SearchIndex = 0
            Else
                'end of grid
                SearchIndex = flxComm.Rows.Count
            End If
        End If
        'search loop
        While NextEntry And flxComm.Rows.Count > SearchIndex + 1 Or Not NextEntry And SearchIndex > 1
            'next entry
            SearchIndex = SearchIndex + If(NextEntry, 1, -1)
            ' Rows made invisible by the display filter are not search candidates.
            If flxComm.Rows(SearchIndex).Visible Then
                'line not filtered, check regular expression
                MsgText = flxComm.GetData(SearchIndex, CCOLMSGTEXT)
                ' The pattern is matched against the displayed text, including any indentation
                ' spaces.
                If Len(FilterRegExpression) > 0 Then
                    If IsRegExMatch(FilterRegExpression, MsgText) Then
                        'condition matches
                        found = True
                        Exit While
                    End If
                Else
                    'no filter 
                    found = True
                    Exit While
                End If
            End If
        End While
        'select row
        If found And DoSelect Then
            ' The selection is cleared first, so a search leaves exactly one selected row.
            For Each r As Row In flxComm.Rows.Selected
                r.Selected = False
            Next r
            flxComm.Rows(SearchIndex).Selected = True
            flxComm.ShowCell(SearchIndex, 0)
            FindGridEntry = True
        Else
            FindGridEntry = found
        End If
    End Function

    ''' <summary>
    ''' Fills all out parameters from the selected row and returns True only when exactly one row is
    ''' selected. It returns False with the parameters unchanged when nothing or several rows are
    ''' selected.
    ''' </summary>
    Friend Function GetSelectedGridEntry(ByRef EntryNr As Integer, ByRef Source As String, ByRef Destination As String, ByRef TimeStamp As Date, ByRef MsgClass As MESSAGE_CLASS, ByRef MsgText As String) As Boolean
        Dim RowIndex As Integer

        If flxComm.Rows.Selected.Count = 1 Then
            RowIndex = flxComm.Rows.Selected(0).SafeIndex
            ' EntryNr is read from the displayed cell, while MsgClass is read from user data
            ' because the displayed class is translated text.
            EntryNr = flxComm.GetData(RowIndex, CCOLENTRYNUMBER)
            Source = flxComm.GetData(RowIndex, CCOLSOURCE)
            Destination = flxComm.GetData(RowIndex, CCOLDESTINATION)
            TimeStamp = flxComm.GetData(RowIndex, CCOLTIMESTAMP)
            MsgClass = flxComm.GetUserData(RowIndex, CCOLMSGCLASS)
            ' MsgText is the stored text, including the indentation added by AddGridEntry.
            MsgText = flxComm.GetData(RowIndex, CCOLMSGTEXT)
            GetSelectedGridEntry = True
        Else
            GetSelectedGridEntry = False
        End If
    End Function

    ''' <summary>
    ''' Builds the display format of the time stamp column from the current culture: the short date
    ''' pattern, two spaces, and the long time pattern with milliseconds added after the seconds.
    ''' For example, "HH:mm:ss" becomes "HH:mm:ss.fff".
    ''' </summary>
    Friend Function GetTimeStampFormat() As String
        Dim str As String

        'get time format
        str = DateTimeFormatInfo.CurrentInfo.LongTimePattern
        'add milliseconds
        If (InStr(str, "mm") > 0) Then
            ' When the pattern has "mm", seconds are assumed to be "ss". A pattern with no "ss" is
            ' left without milliseconds.
            str = str.Replace("ss", "ss.fff")
        ElseIf (InStr(str, "m") > 0) Then
            ' For patterns with single-letter fields, "s" becomes "s.fff". For example, "h:m:s tt"
            ' becomes "h:m:s.fff tt". A pattern with no "m" at all is left unchanged.
            str = str.Replace("s", "s.fff")
        End If
        'add date format to timestamp
        str = DateTimeFormatInfo.CurrentInfo.ShortDatePattern & "  " & str
        'set result
        GetTimeStampFormat = str
    End Function

#End Region

#Region "Interface implementation"

    Protected Overrides ReadOnly Property IPACTwareDescriptor_Id() As String
        Get
            Return CCLASSID_CTRL_MONITOR
        End Get
    End Property

    ''' <summary>
    ''' Loads a new Icon from the embedded "MONITOR.ICO" resource next to this type on every read.
    ''' </summary>
    Public Overrides ReadOnly Property IPACTwareInfomation_Icon() As System.Drawing.Icon
        Get
            Return New System.Drawing.Icon(Me.GetType, "MONITOR.ICO")
        End Get
    End Property

    ''' <summary>
    ''' Runs the base initialization first and does the rest only when it succeeds. Then it binds
    ''' the add-in, publishes this window's id as MonitorWndId, restores the column layout and
    ''' applies the language. Any exception is shown and the result is False.
    ''' </summary>
    Protected Overrides Function OnInitialized() As Boolean
        Dim bResult As Boolean = False
        Try
            PWDebug.TraceIn()

            If MyBase.OnInitialized Then
                'set some attributes
                m_Source = CType(Me.Source, clsAddin)
                m_Language = New clsControlLanguageHelper(m_Source.MainLanguage, Me, Nothing)
                ' Storing the window id in the add-in lets other code find the open monitor.
                ' OnUnload resets it to an empty string.
                m_Source.MonitorWndId = CType(Me.Wnd, IPACTwareDescriptor).Id
                '
                'load settings
                LoadSettings()
                '
                'set language
                m_Language = New clsControlLanguageHelper(m_Source.MainLanguage, Me, Nothing)
                ' SetLanguage calls m_Language.Update, so the helper must exist before this call.
                SetLanguage()

                bResult = True
            End If
            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Runs the base unload first. When that succeeds, it saves the column layout, unregisters the
    ''' window id from the add-in and detaches the log handlers attached in OnHandleCreated, so that
    ''' no more messages reach this control.
    ''' </summary>
    Protected Overrides Function OnUnload() As Boolean
        Dim bResult As Boolean = False
        Try
            PWDebug.TraceIn()

            If (MyBase.OnUnload) Then
                'save settings
                SaveSettings()
                If m_Source IsNot Nothing Then
                    m_Source.MonitorWndId = ""
                    m_Source = Nothing
                End If
                '
                'release objects and handler
                If PWBOLog IsNot Nothing Then
                    RemoveHandler PWBOLog.LogEvent, AddressOf Log_Log
                    RemoveHandler PWBOLog.ClearEvent, AddressOf Log_Clear
                End If

                bResult = True
            End If
            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
        Return bResult
    End Function

    Protected Overrides Sub OnLanguage()
        Try
            PWDebug.TraceIn()

            MyBase.OnLanguage()
            ' The control's language is passed on to the shared language object before the texts
            ' are reloaded, so that SetLanguage reads strings in the new language.
            m_Source.MainLanguage.SetLanguageLcid(Me.Language, False)
            SetLanguage()

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handler for live log messages, possibly called on a foreign thread. It does nothing in
    ''' display mode or for a null descriptor. Filtering runs on the calling thread. Accepted
    ''' messages are added directly on the UI thread or queued with BeginInvoke otherwise. Any
    ''' exception is discarded.
    ''' </summary>
    Private Sub Log_Log(ByVal sender As Object, ByVal e As PWID.EventArgs.PACTwareEventLogDescriptorArgs)
        Dim logdesc As PACTwareLogDescriptor
        Dim Source As String
        Dim SourceType As PACTwareEnumObjectTyp
        Dim Destination As String
        Dim DestinationType As PACTwareEnumObjectTyp
        Dim MsgClass As MESSAGE_CLASS
        Dim TimeStamp As Date

        Try
            logdesc = e.Log

            Source = ""
            Destination = ""
            ' In display mode the grid holds loaded or filtered content, so live messages are
            ' neither added nor counted.
            If (m_DisplayMode) Then
                Exit Sub
            End If
            If (logdesc Is Nothing) Then
                Exit Sub
            End If

            ' IsFilteredLog fills the row fields here, so the queued AddLog receives values that
            ' are already computed, including the time stamp taken at arrival.
            If Not IsFilteredLog(logdesc, Source, SourceType, Destination, DestinationType, MsgClass, TimeStamp) Then
                If Not Me.InvokeRequired Then
                    AddLog(logdesc, Source, SourceType, Destination, DestinationType, MsgClass, TimeStamp)
                Else
                    ' BeginInvoke returns without waiting, so rows appear in the order the UI
                    ' thread processes the queue.
                    Me.BeginInvoke(m_AddLogDelegate, logdesc, Source, SourceType, Destination, DestinationType, MsgClass, TimeStamp)
                End If
            Else
                'log is filtered
                Threading.Interlocked.Increment(m_nFiltered)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handler for the log clear event. It empties the grid on the UI thread, directly or through
    ''' BeginInvoke, and discards any exception.
    ''' </summary>
    Private Sub Log_Clear(ByVal sender As Object, ByVal e As PWID.EventArgs.PACTwareEventActionBaseArgs)
        Try
            If Not Me.InvokeRequired Then
                ClearLogs()
            Else
                Me.BeginInvoke(m_ClearLogsDelegate)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "New"

    ''' <summary>
    ''' Sets up the designer controls and then reads the filter settings. OnHandleCreated later
    ''' filters the collected logs, so the settings must be loaded here first. It also sets the time
    ''' stamp format, the inactive highlight style and the delegates used for cross-thread calls.
    ''' </summary>
    Sub New()

        ' This call is required by Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        GetMonitorSettings()
        ' Behelfsweise Anzeigeformat für Zeitstempel aktualisieren
        flxComm.Cols(CCOLTIMESTAMP).Format = GetTimeStampFormat()

        'set default appearance of flexgrid in the local environments
        ChangeHighlightStyle(False)

        'Create delegates for synchronizing foreign thread execution with current active Windows thread
        m_AddLogDelegate = AddressOf AddLog
        ' These delegates must exist before any handler can use BeginInvoke. The handlers are
        ' attached only later, in OnHandleCreated.
        m_ClearLogsDelegate = AddressOf ClearLogs

        ' Sets the width limits of the mode panel inside the button bar.
        ButtonBar.UseMaxLeftOffset = True
        ButtonBar.SetMinWidth(panelMode, panelMode.Width)
        ButtonBar.SetMaxWidth(panelMode, 0)
    End Sub

#End Region

#Region "Form events"

    ''' <summary>
    ''' In recording mode the clear request goes to PWBOLog rather than emptying the grid directly.
    ''' In display mode only this grid is emptied.
    ''' </summary>
    Private Sub btClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btClear.Click
        If Not m_DisplayMode Then
            PWBOLog.BeginClear(clsGuid.GetGuid(False), Nothing, Nothing)
        Else
            ClearLogs()
        End If
    End Sub

    ''' <summary>
    ''' Writes the visible rows as CSV to a file chosen by the user. The first line holds the column
    ''' names and the columns follow the current grid column order. Commas inside values are
    ''' replaced by "." so each line splits back into the same fields. Hidden rows are not written.
    ''' </summary>
    Private Sub btSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btSave.Click
        Dim sFilename As String
        Dim nFile As Integer
        ' One slot per grid column. It is reused for the header line and for every data row.
        Dim astr(flxComm.Cols.Count - 1) As String
        Dim str As String = ""
        Dim csv As String
        Dim col As Integer
        Dim row As Integer

        With comdlgSave
            'set filename
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                sFilename = .FileName
            End If
        End With

        'open file for writing
        On Error GoTo ErrorHandler
        'create file and print header lines
        nFile = FreeFile()
        ' OpenMode.Output creates or overwrites the file.
        FileOpen(nFile, sFilename, OpenMode.Output)
        'create table header
        For col = 1 To flxComm.Cols.Count
            ' Only the grid column names are written, not the translated captions. This keeps the
            ' header readable by btOpen_Click in any language.
            astr(col - 1) = flxComm.Cols(col - 1).Name.Replace(CCSVDELIMITER, CDELIMREPLACER)
        Next col
        csv = Join(astr, CCSVDELIMITER)
        PrintLine(nFile, csv)
        'parse messages
        For row = 2 To flxComm.Rows.Count
            ' Only rows left visible by the display filter are saved, so a filtered view saves a
            ' filtered file.
            If flxComm.Rows(row - 1).Visible Then
                For col = 1 To flxComm.Cols.Count
                    Select Case flxComm.Cols(col - 1).Name
                        Case CCOLENTRYNUMBER
                            str = flxComm.GetData(row - 1, CCOLENTRYNUMBER)
                        Case CCOLSOURCE
                            str = flxComm.GetData(row - 1, CCOLSOURCE)
                            ' A type value above 0 is appended in brackets. For example, source
                            ' "Device" with type 3 is written as "Device[3]", and
                            ' ExtractEnumInBrackets splits it again on load.
                            If (CInt(flxComm.GetUserData(row - 1, CCOLSOURCE)) > 0) Then
                                str &= "[" & CStr(flxComm.GetUserData(row - 1, CCOLSOURCE)) & "]"
                            End If
                        Case CCOLDESTINATION
                            str = flxComm.GetData(row - 1, CCOLDESTINATION)
                            If (CInt(flxComm.GetUserData(row - 1, CCOLDESTINATION)) > 0) Then
                                str &= "[" & CStr(flxComm.GetUserData(row - 1, CCOLDESTINATION)) & "]"
                            End If
                        Case CCOLTIMESTAMP
                            ' The time stamp is written in the fixed CCSVTIMESTAMPFORMAT,
                            ' independent of the culture-based display format.
                            str = Format(flxComm.GetData(row - 1, CCOLTIMESTAMP), CCSVTIMESTAMPFORMAT)
                        Case CCOLMSGCLASS
                            str = flxComm.GetData(row - 1, CCOLMSGCLASS)
                            If (CInt(flxComm.GetUserData(row - 1, CCOLMSGCLASS)) > 0) Then
                                str &= "[" & CStr(flxComm.GetUserData(row - 1, CCOLMSGCLASS)) & "]"
                            End If
                        Case CCOLMSGTEXT
                            str = flxComm.GetData(row - 1, CCOLMSGTEXT)
                    End Select
                    'set value and inhibit field delimiter in column data 
                    astr(col - 1) = str.Replace(CCSVDELIMITER, CDELIMREPLACER)
                Next col
                ' Each line is one PrintLine call, so a message text that contains line breaks
                ' spreads over several lines of the file.
                csv = Join(astr, CCSVDELIMITER)
                PrintLine(nFile, csv)
            End If
        Next row
        'close file
        FileClose(nFile)
        Exit Sub

' Any error ends the save with a message. The file is closed and a partially written file stays on disk.
ErrorHandler:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        On Error Resume Next
        FileClose(nFile)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Loads a CSV file written by btSave_Click into the grid, which is possible only in display
    ''' mode where btOpen is enabled. Columns are found by header name in any order. Each later line
    ''' becomes one row through AddGridEntry, and the display filter is applied at the end.
    ''' </summary>
    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen.Click
        Dim sFilename As String
        Dim nFile As Integer
        Dim sLine As String
        Dim asLine() As String
        Dim str As String

        'column index for entry number
        Dim ColEntryNr As Integer = 0
        'column index for source
        Dim ColSource As Integer = 0
        Dim SourceEnum As PACTwareEnumObjectTyp = Nothing
        'column index for Destination
        Dim ColDestination As Integer = 0
        Dim DestinationEnum As PACTwareEnumObjectTyp = Nothing
        'column index for TimeStamp
        Dim ColTimeStamp As Integer = 0
        Dim TimeStamp As Date
        'column index for MsgClass
        Dim ColMsgClass As Integer = 0
        Dim MsgClass As MESSAGE_CLASS = MESSAGE_CLASS.MSG_UNKNOWN
        'column index for MsgText
        Dim ColMsgText As Integer = 0

        ' These values are declared outside the row loop. A column missing from a line keeps the
        ' value from the previous line, and a file without an entry number column gives every row
        ' 0.
        Dim EntryNr As Integer = 0
        Dim SourceStr As String = ""
        Dim DestinationStr As String = ""
        Dim MsgText As String = ""

        Dim nRow As Integer
        Dim nCol As Integer

        With comdlgOpen
            'set filename
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                sFilename = .FileName
            End If
        End With

        On Error GoTo ErrorHandler
        'open file
        nFile = FreeFile()
        ' The file is opened before the grid is cleared, so a file that cannot be opened leaves
        ' the current rows in place.
        FileOpen(nFile, sFilename, OpenMode.Input)
        Seek(nFile, 1)

        'clear grid output
        ClearLogs()

        'read table header and search column names
        sLine = LineInput(nFile)
        ' Column positions are 1-based. A column whose name never appears keeps the index 0, and 0
        ' never matches nCol in the row loop.
        asLine = Split(sLine, CCSVDELIMITER)
        For nCol = 1 To asLine.Length
            str = asLine(nCol - 1).Trim()
            'read column filter
            Select Case str
                Case CCOLENTRYNUMBER
                    ColEntryNr = nCol
                Case CCOLSOURCE
                    ColSource = nCol
                Case CCOLDESTINATION
                    ColDestination = nCol
                Case CCOLTIMESTAMP
                    ColTimeStamp = nCol
                Case CCOLMSGCLASS
                    ColMsgClass = nCol
                Case CCOLMSGTEXT
                    ColMsgText = nCol
            End Select
        Next nCol
        'parse messages
        nRow = 1
        ' The row loop reads until end of file. nRow only counts the lines read.
        Do Until EOF(nFile)
            nRow += 1
            'read row and array
            sLine = LineInput(nFile)
            asLine = Split(sLine, CCSVDELIMITER)
            'check all columns
            For nCol = 1 To asLine.Length
                str = asLine(nCol - 1).Trim()
                ' A Select on nCol with the found column positions as Case values sends each field
                ' to the column it belongs to.
                Select Case nCol
                    Case ColEntryNr
                        If IsNumeric(str) Then
                            EntryNr = CInt(str)
                        End If
                    Case ColSource
                        ' The bracket suffix is removed from the text and returned as the object
                        ' type.
                        SourceEnum = ExtractEnumInBrackets(str)
                        SourceStr = str
                    Case ColDestination
                        DestinationEnum = ExtractEnumInBrackets(str)
                        DestinationStr = str
                    Case ColTimeStamp
                        ' A time stamp that fails to parse leaves TimeStamp as Nothing, which is
                        ' the default date. The error does not end the load.
                        On Error Resume Next
                        'get timestamp the fast way
                        TimeStamp = Nothing
                        TimeStamp = Date.ParseExact(str, CCSVTIMESTAMPFORMAT, System.Globalization.CultureInfo.CurrentCulture)
                        On Error GoTo ErrorHandler
                    Case ColMsgClass
                        ' The class is restored from the "[n]" suffix only. The displayed class
                        ' text is recomputed from it by AddGridEntry in the current language.
                        MsgClass = ExtractEnumInBrackets(str)
                    Case ColMsgText
                        ' Trim has removed the saved indentation spaces. AddGridEntry indents the
                        ' text again from the "+" and "-" prefixes.
                        MsgText = str
                End Select
            Next nCol
            'Add grid entry
            AddGridEntry(EntryNr, SourceStr, SourceEnum, DestinationStr, DestinationEnum, TimeStamp, MsgClass, MsgText)
        Loop
        'close file
        FileClose(nFile)
        'show records
        ApplyFilter()
        Exit Sub

' Any other error closes the file and ends the load silently. Rows added so far stay in the grid,
' and ApplyFilter is not run for them.
ErrorHandler:
        On Error Resume Next
        FileClose(nFile)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Opens the settings dialog with the time stamps of the oldest and newest entries, or the
    ''' current time when the grid is empty. After the dialog returns True, the settings are read
    ''' again from the registry and the current mode is applied again.
    ''' </summary>
    Private Sub btSettings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btSettings.Click
        Dim FormSettings As frmMonitorSettings
        Dim FirstTimeStamp As Date
        Dim LastTimeStamp As Date

        'get time stamp of first und last entry in grid
        If Not GetTimeStamp(True, FirstTimeStamp) Then
            FirstTimeStamp = Now
        End If
        If Not GetTimeStamp(False, LastTimeStamp) Then
            LastTimeStamp = Now
        End If
        'execute setting dialog
        FormSettings = New frmMonitorSettings()
        ' Both time stamps are taken by entry number, not by grid position, so a sorted grid still
        ' passes the real oldest and newest entries.
        If FormSettings.ShowDialog(m_Source.MainLanguage, m_DisplayMode, FirstTimeStamp, LastTimeStamp) Then
            GetMonitorSettings()
            ' The CheckedChanged handler is called directly, so the new filters take effect even
            ' when the radio button was already checked and no event is raised.
            If m_DisplayMode Then
                rdModeShow.Checked = True
                rdModeShow_CheckedChanged(rdModeShow, New System.EventArgs())
            Else
                rdModeSave.Checked = True
                rdModeSave_CheckedChanged(rdModeSave, New System.EventArgs())
            End If
        End If
        FormSettings.Dispose()
    End Sub

    ''' <summary>
    ''' The column show/hide items appear only when the menu opens over the header row, which is row
    ''' 0.
    ''' </summary>
    Private Sub cmnComm_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnComm.Popup
        'set menu visibility flags
        mnColumnSource.Visible = (flxComm.MouseRow = 0)
        mnColumnDestination.Visible = (flxComm.MouseRow = 0)
        mnColumnTimeStamp.Visible = (flxComm.MouseRow = 0)
        mnColumnMsgClass.Visible = (flxComm.MouseRow = 0)
        mnColumnMsgText.Visible = (flxComm.MouseRow = 0)
    End Sub

    ''' <summary>
    ''' Toggles the checked state of the clicked column menu item, then applies all five states to
    ''' the grid.
    ''' </summary>
    Private Sub mnColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnColumnSource.Click, mnColumnDestination.Click, mnColumnTimeStamp.Click, mnColumnMsgClass.Click, mnColumnMsgText.Click
        Try
            PWDebug.TraceIn()

            'toggle visiblity
            If (sender Is mnColumnSource) Then
                mnColumnSource.Checked = Not mnColumnSource.Checked
            ElseIf (sender Is mnColumnDestination) Then
                mnColumnDestination.Checked = Not mnColumnDestination.Checked
            ElseIf (sender Is mnColumnTimeStamp) Then
                mnColumnTimeStamp.Checked = Not mnColumnTimeStamp.Checked
            ElseIf (sender Is mnColumnMsgClass) Then
                mnColumnMsgClass.Checked = Not mnColumnMsgClass.Checked
            ElseIf (sender Is mnColumnMsgText) Then
                mnColumnMsgText.Checked = Not mnColumnMsgText.Checked
            End If
            UpdateMenus()

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the visibility of each toggled column match its menu item. The entry number column is
    ''' not affected.
    ''' </summary>
    Private Sub UpdateMenus()
        Try
            PWDebug.TraceIn()

            flxComm.SuspendLayout()
            'change visiblity
            flxComm.Cols(CCOLSOURCE).Visible = mnColumnSource.Checked
            flxComm.Cols(CCOLDESTINATION).Visible = mnColumnDestination.Checked
            flxComm.Cols(CCOLTIMESTAMP).Visible = mnColumnTimeStamp.Checked
            flxComm.Cols(CCOLMSGCLASS).Visible = mnColumnMsgClass.Checked
            flxComm.Cols(CCOLMSGTEXT).Visible = mnColumnMsgText.Checked
            ' The last column is stretched only while at least one of the five toggled columns is
            ' visible.
            flxComm.ExtendLastCol = (mnColumnSource.Checked Or mnColumnDestination.Checked Or mnColumnTimeStamp.Checked Or mnColumnMsgClass.Checked Or mnColumnMsgText.Checked)
            flxComm.ResumeLayout(True)

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

#End Region

#Region "Grid events"

    ''' <summary>
    ''' The time stamp column is sorted with this control's own comparer, so rows with equal time
    ''' stamps keep entry order. Every other column uses the grid's default sort.
    ''' </summary>
    Private Sub flxComm_BeforeSort(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) Handles flxComm.BeforeSort
        'clear sort state of date colum
        ResetSortState()
        'if sorting in time stamp column, Then own sort algorithm: EntryNr as secundary sort field
        If e.Col = flxComm.Cols(CCOLTIMESTAMP).SafeIndex Then
            'cancel default algorithm
            e.Cancel = True
            'update column sort state
            If flxComm.Cols(CCOLTIMESTAMP).Sort = SortFlags.Ascending Then
                ' Each click on the time stamp header reverses the direction. From any state other
                ' than ascending, the next sort is ascending. The header glyph is set to match.
                flxComm.Cols(CCOLTIMESTAMP).Sort = SortFlags.Descending
                flxComm.SetCellImage(0, flxComm.Cols(CCOLTIMESTAMP).SafeIndex, flxComm.Glyphs(GlyphEnum.Descending))
            Else
                flxComm.Cols(CCOLTIMESTAMP).Sort = SortFlags.Ascending
                flxComm.SetCellImage(0, flxComm.Cols(CCOLTIMESTAMP).SafeIndex, flxComm.Glyphs(GlyphEnum.Ascending))
            End If
            'execute sort with own comparer
            flxComm.Sort(Me)
        End If
    End Sub

    ''' <summary>
    ''' IComparer for flxComm.Sort(Me): x and y are grid rows. Rows are ordered by time stamp, and
    ''' ties are broken by the entry number. The direction comes from the
    ''' Sort flag that BeforeSort sets just before calling Sort.
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim result As Integer
        Dim comp1 As C1.Win.C1FlexGrid.Row
        Dim comp2 As C1.Win.C1FlexGrid.Row

        comp1 = x
        comp2 = y
        'if time stamps are equal, the two grid entries are compared by entry number
        If Date.Compare(flxComm.GetData(comp1.SafeIndex, CCOLTIMESTAMP), flxComm.GetData(comp2.SafeIndex, CCOLTIMESTAMP)) = 0 Then
            ' For example, two rows with the same time stamp and entry numbers 7 and 9 give -1, so
            ' 7 comes first in an ascending sort.
            result = CInt(flxComm.GetData(comp1.SafeIndex, CCOLENTRYNUMBER)).CompareTo(CInt(flxComm.GetData(comp2.SafeIndex, CCOLENTRYNUMBER)))
        Else
            result = CDate(flxComm.GetData(comp1.SafeIndex, CCOLTIMESTAMP)).CompareTo(CDate(flxComm.GetData(comp2.SafeIndex, CCOLTIMESTAMP)))
        End If
        'change sort direction (ascending if default ordering)
        If flxComm.Cols(CCOLTIMESTAMP).Sort = SortFlags.Descending Then
            ' Inverting the result reverses both the time order and the entry number tie-break.
            result *= -1
        End If
        Return result
    End Function

    ''' <summary>
    ''' Removes the sort glyph from the time stamp header. The Sort flag itself stays, so the next
    ''' click still continues from it.
    ''' </summary>
    Private Sub ResetSortState()
        flxComm.SetCellImage(0, flxComm.Cols(CCOLTIMESTAMP).SafeIndex, Nothing)
    End Sub

    ''' <summary>
    ''' A double click on a data row opens the properties dialog for this control. A double click on
    ''' the header row does nothing.
    ''' </summary>
    Private Sub flxComm_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxComm.DoubleClick
        Dim properties As frmMsgProperties

        If flxComm.MouseRow <> 0 Then
            properties = New frmMsgProperties(Me, m_Source.MainLanguage)
            properties.ShowDialog()
            properties.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Turns the grid selection into the SelectionChanged event: -1 unless exactly one row is
    ''' selected.
    ''' </summary>
    Private Sub flxComm_SelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxComm.SelChange
        Dim SelectedRow As Integer = -1

        If flxComm.Rows.Selected.Count = 1 Then
            SelectedRow = flxComm.Rows.Selected(0).SafeIndex
        End If
        RaiseEvent SelectionChanged(SelectedRow, (flxComm.Rows.Selected.Count > 1))
    End Sub

    ''' <summary>
    ''' A column made narrower than COL_MINWIDTH is widened back to it, so columns cannot be dragged
    ''' to near zero width.
    ''' </summary>
    Private Sub flxComm_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxComm.AfterResizeColumn
        'restrict minimum of visible column
        If flxComm.Cols(e.Col).Width < COL_MINWIDTH Then
            flxComm.Cols(e.Col).Width = COL_MINWIDTH
        End If
    End Sub

    ''' <summary>
    ''' While the grid has focus, selected rows use the original highlight colors. When focus
    ''' leaves, they use the greyed inactive style.
    ''' </summary>
    Private Sub flxComm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxComm.Enter
        ChangeHighlightStyle(True)
    End Sub

    Private Sub flxComm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxComm.Leave
        ChangeHighlightStyle(False)
    End Sub

    ''' <summary>
    ''' Switches the grid's Highlight style between the original look and an inactive look. Both are
    ''' kept as named styles. The first call, made from New, copies the designer's Highlight style
    ''' before anything changes it. Later calls only copy colors and border into Highlight.
    ''' </summary>
    Private Sub ChangeHighlightStyle(ByVal bActivated As Boolean)
        Dim HighlightStyle As CellStyle

        Try
            PWDebug.TraceIn()

            'backup original highlight style
            If Not flxComm.Styles.Contains("_HighlightOriginal") Then
                ' This backup must be taken before the first change to Highlight. Otherwise the
                ' original colors would be lost.
                flxComm.Styles.Add("_HighlightOriginal", flxComm.Styles.Highlight)
            End If
            'create inactive highlight style
            If Not flxComm.Styles.Contains("_HighlightInactive") Then
                ' The inactive style starts from the current Highlight and replaces its colors
                ' with system control colors and a vertical light border.
                With flxComm.Styles.Add("_HighlightInactive", flxComm.Styles.Highlight)
                    .BackColor = System.Drawing.SystemColors.Control
                    .ForeColor = System.Drawing.SystemColors.WindowText
                    .Border.Color = System.Drawing.SystemColors.ControlLightLight
                    .Border.Direction = BorderDirEnum.Vertical
                End With
            End If

            ' The values are copied field by field into the existing Highlight style instead of
            ' replacing it.
            HighlightStyle = If(bActivated, flxComm.Styles("_HighlightOriginal"), flxComm.Styles("_HighlightInactive"))
            With flxComm.Styles.Highlight
                .BackColor = HighlightStyle.BackColor
                .ForeColor = HighlightStyle.ForeColor
                .Border.Color = HighlightStyle.Border.Color
                .Border.Direction = HighlightStyle.Border.Direction
            End With

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

#End Region

#Region "Settings"

    ''' <summary>
    ''' Restores the width, position and visibility state of all six columns from the registry, then
    ''' applies the visibility through UpdateMenus. The entry number column has no menu item, so its
    ''' visibility is not stored.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            PWDebug.TraceIn()

            'restore width and index of all columns
            GetColumnSettings(CCOLENTRYNUMBER, Nothing)
            GetColumnSettings(CCOLSOURCE, mnColumnSource)
            GetColumnSettings(CCOLDESTINATION, mnColumnDestination)
            GetColumnSettings(CCOLTIMESTAMP, mnColumnTimeStamp)
            GetColumnSettings(CCOLMSGCLASS, mnColumnMsgClass)
            GetColumnSettings(CCOLMSGTEXT, mnColumnMsgText)
            UpdateMenus()

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Restores one column. Each registry lookup uses the current value as its default, so a column
    ''' never saved keeps its designer width, position and visibility.
    ''' </summary>
    Private Sub GetColumnSettings(ByVal ColName As String, ByVal mnItem As MenuItem)
        Dim column As Column

        column = flxComm.Cols(ColName)
        ' Val of a damaged entry gives 0, which would set the width to 0. The minimum width is
        ' enforced only after a user resize.
        column.Width = CInt(Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CCOLUMNPREFIX & ColName & CCOLUMNWIDTHSUFFIX, column.Width.ToString())))
        column.Move(CInt(Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CCOLUMNPREFIX & ColName & CCOLUMNINDEXSUFFIX, column.Index.ToString()))))
        'if menu is passed, get its graphical state
        If mnItem IsNot Nothing Then
            ' The default is CInt(True) as text, "-1", or "0". The saved values are "1" or "0".
            ' CBool reads any non-zero number as True.
            mnItem.Checked = CBool(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, CCOLUMNPREFIX & ColName & CCOLUMNVISSUFFIX, CInt(column.Visible).ToString()))
        End If
    End Sub

    ''' <summary>
    ''' Writes the layout of the six columns to the registry. It is called from OnUnload, so the
    ''' next OnInitialized restores the same layout.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            PWDebug.TraceIn()

            'save width and index of all columns
            SetColumnSettings(CCOLENTRYNUMBER, Nothing)
            SetColumnSettings(CCOLSOURCE, mnColumnSource)
            SetColumnSettings(CCOLDESTINATION, mnColumnDestination)
            SetColumnSettings(CCOLTIMESTAMP, mnColumnTimeStamp)
            SetColumnSettings(CCOLMSGCLASS, mnColumnMsgClass)
            SetColumnSettings(CCOLMSGTEXT, mnColumnMsgText)

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores one column's width, current index and, when a menu item is given, its checked state
    ''' as "1" or "0". These are the keys GetColumnSettings reads.
    ''' </summary>
    Private Sub SetColumnSettings(ByVal ColName As String, ByVal mnItem As MenuItem)
        Dim column As Column

        column = flxComm.Cols(ColName)
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CCOLUMNPREFIX & ColName & CCOLUMNWIDTHSUFFIX, column.Width.ToString())
        clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CCOLUMNPREFIX & ColName & CCOLUMNINDEXSUFFIX, column.Index.ToString())
        'if menu is passed, save graphical state
        If mnItem IsNot Nothing Then
            clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, CCOLUMNPREFIX & ColName & CCOLUMNVISSUFFIX, If(mnItem.Checked, "1", "0"))
        End If
    End Sub

#End Region

#Region "Display mode"

    ''' <summary>
    ''' Switching to display mode stops live additions in Log_Log, enables opening files and hides
    ''' rows with the display filters.
    ''' </summary>
    Private Sub rdModeShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdModeShow.CheckedChanged
        m_DisplayMode = True
        btOpen.Enabled = True
        ApplyFilter()
    End Sub

    ''' <summary>
    ''' Switching to recording mode disables opening files, shows all rows again and trims the grid
    ''' to the recording maximum. Rows loaded from a file may be removed here.
    ''' </summary>
    Private Sub rdModeSave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdModeSave.CheckedChanged
        m_DisplayMode = False
        btOpen.Enabled = False
        ResetFilter()
        LimitLogLen()
    End Sub

#End Region

    ''' <summary>
    ''' Subscribes to live logs, then replays the logs already collected so messages from before the
    ''' control existed appear. This runs on the UI thread, so AddLog is called directly. A recreated
    ''' handle keeps the subscription and the rows it has.
    ''' </summary>
    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
        MyBase.OnHandleCreated(e)
        ' A recreated handle keeps the subscription and rows, so this exit stops handlers from
        ' being attached twice and logs from being added twice.
        If RecreatingHandle Then Exit Sub
        Dim Source As String = ""
        Dim SourceType As PACTwareEnumObjectTyp = Nothing
        Dim Destination As String = ""

        ' The handlers are attached before the collection is replayed. A message logged on another
        ' thread during the replay can therefore arrive through BeginInvoke as well as in the
        ' collection.
        AddHandler PWBOLog.LogEvent, AddressOf Log_Log
        AddHandler PWBOLog.ClearEvent, AddressOf Log_Clear
        Dim DestinationType As PACTwareEnumObjectTyp
        Dim MsgClass As MESSAGE_CLASS
        Dim TimeStamp As Date
        '
        'process current logs
        If (Not m_DisplayMode) Then
            ' Each collected log goes through the same recording filter as live logs. Its time
            ' stamp is the replay time, not the time it was logged.
            For Each log As PACTwareLogDescriptor In PWBOLog.Collection
                If Not IsFilteredLog(log, Source, SourceType, Destination, DestinationType, MsgClass, TimeStamp) Then
                    AddLog(log, Source, SourceType, Destination, DestinationType, MsgClass, TimeStamp)
                Else
                    'log is filtered
                    m_nFiltered += 1
                End If
            Next
        End If
        ' Setting the radio button to the current mode makes its CheckedChanged handler apply the
        ' filter or length limit, whenever the checked state actually changes.
        If (m_DisplayMode) Then
            rdModeShow.Checked = True
        Else
            rdModeSave.Checked = True
        End If
    End Sub

End Class
