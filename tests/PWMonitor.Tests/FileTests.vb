Imports System.Text.RegularExpressions

''' <summary>Saving, opening and sorting the monitor's rows.</summary>
Public Class FileTests

    ''' <summary>
    ''' The columns are in a different order from the one Save writes. Bracketed numbers follow the
    ''' class, source and destination names, and + and - mark nesting.
    ''' </summary>
    Private Shared ReadOnly LoadedLog As String() = {
        "MsgText,MsgClass,TimeStamp,Source,EntryNr,Destination",
        "+first,Trace[2],01-02-2026 10:00:00.000,Dev[2],1,",
        "second,Fehler[3],01-02-2026 10:00:01.500,Dev[2],2,",
        "debug,Debug[1],01-02-2026 10:00:02.000,Dev[2],3,",
        "-last,FDT-Aufruf[4],01-02-2026 10:00:03.000,Frame,4,Dev[2]"}

    Private Shared Function TempLog(ByVal ParamArray lines As String()) As String
        ' GetTempFileName creates an empty file. The added extension names a different path, which
        ' exists only once lines are written or the program saves to it.
        Dim file As String = IO.Path.GetTempFileName() & ".LOG"
        If lines.Length > 0 Then IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    ''' <summary>Switches to display mode and opens the file through the Open button's dialog.</summary>
    Private Shared Sub OpenInDisplayMode(ByVal monitor As PWMonitor.ctrlMonitor, ByVal file As String)
        ' Open is enabled only in display mode.
        OnUi(Sub() monitor.rdModeShow.PerformClick())
        AnswerFileDialog(monitor.btOpen, file)
    End Sub

    <Fact>
    Public Sub SaveWritesVisibleRowsAsCommaSeparatedText()
        Using run As New HostRun("RecMsgFDTCall=1")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            ' The text contains a comma, which is the separator of the saved file.
            run.Feed("Info;Dev[2];;+hello, world", "Critical;Frame;Dev[2];-call")
            WaitUntil(Function() monitor.flxComm.Rows.Count = 3, "two rows")
            Dim file As String = TempLog()
            AnswerFileDialog(monitor.btSave, file)
            Dim lines As String() = IO.File.ReadAllLines(file)
            Assert.Equal("EntryNr,Source,Destination,TimeStamp,MsgClass,MsgText", lines(0))
            ' The comma is written as a period, and Source keeps its bracketed number, as in
            ' Dev[2].
            Assert.Matches("^1,Dev\[2\],,\d\d-\d\d-\d{4} \d\d:\d\d:\d\d\.\d{3},Trace\[2\],\+hello\. world$", lines(1))
            ' The 23 characters fit the time form dd-dd-dddd dd:dd:dd.ddd: 10 for the date, one
            ' space and 12 for the time.
            Assert.Matches("^2,Frame,Dev\[2\],[-\d :.]{23},FDT-Aufruf\[4\],-call$", lines(2))
            Assert.Equal(3, lines.Length)
        End Using
    End Sub

    <Fact>
    Public Sub OpenLoadsColumnsByHeaderNameAndFilters()
        Using run As New HostRun()
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            OpenInDisplayMode(monitor, TempLog(LoadedLog))
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = monitor.flxComm
            ' Only the first two rows stay visible. The Debug and FDT-Aufruf rows are loaded but
            ' hidden when no display settings are stored.
            Assert.Equal({"1", "2"}, Cells(grid, "EntryNr"))
            ' The indent is rebuilt on load: second follows +first, so it gains one space.
            Assert.Equal({"+first", " second"}, Cells(grid, "MsgText"))
            Assert.Equal({"Trace", "Fehler"}, Cells(grid, "MsgClass"))
            ' 01-02-2026 is read day first, as 1 February, and is held as a Date.
            Assert.Equal(New Date(2026, 2, 1, 10, 0, 1, 500), OnUi(Function() grid.GetData(2, "TimeStamp")))
            ' Dev[2] splits into the shown name Dev and the user data 2. GetData reads row 4 even
            ' though Cells skips it as hidden.
            Assert.Equal({"Dev", "2", "Dev"}, OnUi(Function() {grid.GetData(4, "Destination"), CStr(grid.GetUserData(4, "Destination")), grid.GetData(1, "Source")}))
        End Using
    End Sub

    <Fact>
    Public Sub SavedFileOpensToTheSameRows()
        ' Recording and showing every class keeps all four rows visible before saving and after
        ' opening.
        Using run As New HostRun("RecMsgDebug=1", "RecMsgFDTCall=1", "RecMsgCom=1", "DispMsgDebug=1", "DispMsgFDTCall=1", "DispMsgCom=1")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = monitor.flxComm
            run.Feed("Debug;Dev[2];;+a, b", "Com;Port[3];;bytes", "Info;Frame[1];Dev[2];call", "Warning;;;-end")
            WaitUntil(Function() grid.Rows.Count = 5, "four rows")
            Dim columns As String() = {"EntryNr", "Source", "Destination", "MsgClass"}
            ' Snapshots of the text columns and of Source's user data, compared after the round
            ' trip.
            Dim saved As String()() = columns.Select(Function(c) Cells(grid, c)).ToArray()
            Dim types As Object() = OnUi(Function() Enumerable.Range(1, 4).Select(Function(r) grid.GetUserData(r, "Source")).ToArray())
            Dim file As String = TempLog()
            AnswerFileDialog(monitor.btSave, file)

            OnUi(Sub() monitor.rdModeShow.PerformClick())
            ' In display mode Clear empties only the grid, so the reopened rows come from the file
            ' alone.
            OnUi(Sub() monitor.btClear.PerformClick())
            OpenInDisplayMode(monitor, file)
            Assert.Equal(saved, columns.Select(Function(c) Cells(grid, c)).ToArray())
            ' The comma comes back as a period, and the nesting indents are rebuilt.
            Assert.Equal({"+a. b", " bytes", " call", "-end"}, Cells(grid, "MsgText"))
            Assert.Equal(types.Select(Function(t) CInt(t)), OnUi(Function() Enumerable.Range(1, 4).Select(Function(r) CInt(grid.GetUserData(r, "Source"))).ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub DisplayFilterHidesRowsOutsideTheTimeSpan()
        Dim startTime As New Date(2026, 2, 1, 10, 0, 1)
        Dim endTime As New Date(2026, 2, 1, 10, 0, 2)
        ' The window runs from 10:00:01 to 10:00:02, written in the current culture's short date
        ' and long time forms.
        Using run As New HostRun("DispMsgDebug=1", "DispFilterTimeStamp=1",
                                 "DispStartDate=" & FormatDateTime(startTime, DateFormat.ShortDate), "DispStartTime=" & FormatDateTime(startTime, DateFormat.LongTime),
                                 "DispEndDate=" & FormatDateTime(endTime, DateFormat.ShortDate), "DispEndTime=" & FormatDateTime(endTime, DateFormat.LongTime))
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            OpenInDisplayMode(monitor, TempLog(LoadedLog))
            ' The rows at 10:00:01.5 and 10:00:02 fall inside, so the end is inclusive. The debug
            ' row keeps the indent from +first even though +first is hidden.
            Assert.Equal({" second", " debug"}, Cells(monitor.flxComm, "MsgText"))
        End Using
    End Sub

    <Fact>
    Public Sub HeaderClickSortsByTimeThenEntryNumber()
        Using run As New HostRun()
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = monitor.flxComm
            ' A file with only some of the columns loads.
            OpenInDisplayMode(monitor, TempLog("EntryNr,TimeStamp,MsgClass,MsgText",
                                               "8,01-02-2026 10:00:05.000,Trace[2],c", "9,01-02-2026 10:00:01.000,Trace[2],a",
                                               "10,01-02-2026 10:00:01.000,Trace[2],b", "11,01-02-2026 10:00:00.000,Trace[2],z"))
            Dim timeStampX As Integer = ColumnLeft(grid, "TimeStamp") + 20
            OnUi(Sub() ClickGrid(grid, timeStampX, 0))
            ' Sorted by ascending time. Entries 9 and 10 tie at 10:00:01 and are ordered by entry
            ' number.
            Assert.Equal({"11", "9", "10", "8"}, Cells(grid, "EntryNr"))
            OnUi(Sub() ClickGrid(grid, timeStampX, 0))
            ' Descending order reverses the tie too, putting 10 before 9.
            Assert.Equal({"8", "10", "9", "11"}, Cells(grid, "EntryNr"))
            OnUi(Sub() ClickGrid(grid, ColumnLeft(grid, "MsgText") + 20, 0))
            Assert.Equal({"a", "b", "c", "z"}, Cells(grid, "MsgText"))
        End Using
    End Sub

End Class
