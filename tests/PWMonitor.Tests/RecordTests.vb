''' <summary>The monitor records, replays and clears the host's log entries.</summary>
Public Class RecordTests

    <Fact>
    Public Sub RecordShowsEachEntryAsARow()
        ' Turns on recording of the Debug, FDT and Com classes, so all five entries make rows.
        Using run As New HostRun("RecMsgDebug=1", "RecMsgFDTCall=1", "RecMsgCom=1")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = monitor.flxComm
            run.Feed("Debug;Dev[2];;+open", "Info;Dev[2];;inside", "Warning;Dev[2];;-close", "Com;Port;;bytes", "Critical;Frame;Dev[2];call")
            WaitUntil(Function() grid.Rows.Count = 6, "five rows")
            Assert.Equal({"1", "2", "3", "4", "5"}, Cells(grid, "EntryNr"))
            Assert.Equal({"Dev", "Dev", "Dev", "Port", "Frame"}, Cells(grid, "Source"))
            Assert.Equal({"", "", "", "", "Dev"}, Cells(grid, "Destination"))
            ' Info is shown as Trace, Warning as Fehler, Com as Komm-Ausgabe and Critical as
            ' FDT-Aufruf.
            Assert.Equal({"Debug", "Trace", "Fehler", "Komm-Ausgabe", "FDT-Aufruf"}, Cells(grid, "MsgClass"))
            ' Text between +open and -close is indented one space.
            Assert.Equal({"+open", " inside", "-close", "bytes", "call"}, Cells(grid, "MsgText"))
            Assert.True(OnUi(Function() TypeOf grid.GetData(1, "TimeStamp") Is Date))
            ' The Debug, error and FDT rows take their named styles, while a Trace row has none.
            Assert.Equal({True, True, True, True}, OnUi(Function() {grid.Rows(1).Style Is grid.Styles("MsgDebug"), grid.Rows(2).Style Is Nothing, grid.Rows(3).Style Is grid.Styles("MsgError"), grid.Rows(5).Style Is grid.Styles("MsgFDTCall")}))

            OnUi(Sub() Raise(grid, "Enter", EventArgs.Empty))
            ' The highlight color follows focus: the system highlight on Enter, the control color
            ' on Leave.
            Assert.Equal(SystemColors.Highlight, OnUi(Function() grid.Styles.Highlight.BackColor))
            OnUi(Sub() Raise(grid, "Leave", EventArgs.Empty))
            Assert.Equal(SystemColors.Control, OnUi(Function() grid.Styles.Highlight.BackColor))
        End Using
    End Sub

    <Fact>
    Public Sub RecordFiltersDropEntriesByClassAndPattern()
        ' The source must start with Dev, the destination must be empty or Y, and the text must
        ' contain keep.
        Using run As New HostRun("RecRegExSource=^Dev", "RecRegExDestination=^(|Y)$", "RecRegExMsgText=keep", "RecMsgFDTCall=1")
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = run.OpenMonitor().flxComm
            ' Dropped in turn: another source, two classes not switched on, text without keep, and
            ' destination X.
            run.Feed("Info;Dev;;keep 1", "Info;Other;;keep", "Debug;Dev;;keep", "Com;Dev;;keep", "Info;Dev;;drop", "Info;Dev;Y;keep 2", "Info;Dev;X;keep", "Critical;Dev;;keep 3")
            ' Dropped entries add no rows, so the wait is for the last kept text rather than for a
            ' row count.
            WaitUntil(Function() Cells(grid, "MsgText").Contains("keep 3"), "the last entry")
            Assert.Equal({"keep 1", "keep 2", "keep 3"}, Cells(grid, "MsgText"))
            Assert.Equal({"Trace", "FDT-Aufruf", "Fehler"}, Cells(grid, "MsgClass"))
        End Using
    End Sub

    <Fact>
    Public Sub NestingIndentsTextBetweenPlusAndMinus()
        Using run As New HostRun()
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = run.OpenMonitor().flxComm
            run.Feed("Info;A;;+a", "Info;A;;b", "Info;A;;+c", "Info;A;;d", "Info;A;;-c", "Info;A;;-a", "Info;A;;-x", "Info;A;;e")
            WaitUntil(Function() grid.Rows.Count = 9, "eight rows")
            ' Each + line opens a level after it is shown, and each - line closes one before it is
            ' shown. The surplus -x stays at level zero.
            Assert.Equal({"+a", " b", " +c", "  d", " -c", "-a", "-x", "e"}, Cells(grid, "MsgText"))
        End Using
    End Sub

    <Fact>
    Public Sub MaximumLengthTrimsOldestRowsAndNumbersGoOn()
        Using run As New HostRun("RecMaxLogLen=3")
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = run.OpenMonitor().flxComm
            run.Feed("Info;A;;1", "Info;A;;2", "Info;A;;3", "Info;A;;4", "Info;A;;5")
            WaitUntil(Function() Cells(grid, "MsgText").Contains("5"), "the fifth entry")
            ' Only the newest three rows remain, and entry numbers keep counting past the removed
            ' ones.
            Assert.Equal({"3", "4", "5"}, Cells(grid, "EntryNr"))
            run.Feed("Info;A;;6")
            WaitUntil(Function() Cells(grid, "MsgText").Contains("6"), "the sixth entry")
            Assert.Equal({"4", "5", "6"}, Cells(grid, "EntryNr"))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningReplaysTheHostsLogFiltered()
        Using run As New HostRun()
            ' Entries logged before opening are replayed, and the default filter leaves out the
            ' Debug one.
            run.Feed("Info;A;;one", "Debug;A;;hidden", "Warning;A;;two")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            Assert.Equal({"one", "two"}, Cells(monitor.flxComm, "MsgText"))

            ' A new window handle, as after re-docking, neither replays nor subscribes again.
            OnUi(Sub() GetType(Control).GetMethod("RecreateHandle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(monitor, Nothing))
            run.Feed("Info;A;;three")
            ' Waits for the new row, then lets pending UI messages run so that a doubled row would
            ' also appear.
            WaitUntil(Function() monitor.flxComm.Rows.Count > 3, "the third entry")
            OnUi(Sub() Application.DoEvents())
            Assert.Equal({"one", "two", "three"}, Cells(monitor.flxComm, "MsgText"))
        End Using
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheLogInRecordModeAndOnlyTheGridInDisplayMode()
        Using run As New HostRun()
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            run.Feed("Info;A;;one", "Info;A;;two")
            WaitUntil(Function() monitor.flxComm.Rows.Count = 3, "two rows")
            OnUi(Sub() monitor.btClear.PerformClick())
            WaitUntil(Function() monitor.flxComm.Rows.Count = 1, "the grid to empty")
            ' In record mode Clear also empties the host's log.
            Assert.Empty(run.Host.Kernel.Log.Collection)

            run.Feed("Info;A;;three")
            ' Numbering starts again at 1 after the clear.
            WaitUntil(Function() Cells(monitor.flxComm, "EntryNr").SequenceEqual({"1"}), "numbering from 1 again")
            OnUi(Sub() monitor.rdModeShow.PerformClick())
            OnUi(Sub() monitor.btClear.PerformClick())
            Assert.Equal(1, OnUi(Function() monitor.flxComm.Rows.Count))
            ' Clear in display mode leaves the host's entry in place.
            Assert.Single(run.Host.Kernel.Log.Collection)
        End Using
    End Sub

    <Fact>
    Public Sub DisplayModeHidesFilteredRowsAndRecordModeShowsAllTrimmed()
        Dim file As String = IO.Path.GetTempFileName() & ".LOG"
        IO.File.WriteAllLines(file, {"EntryNr,MsgClass,MsgText", "1,Trace[2],one", "2,Fehler[3],two", "3,Fehler[3],three"})
        Using run As New HostRun("RecMaxLogLen=2", "DispMsgTrace=0")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            OnUi(Sub() monitor.rdModeShow.PerformClick())
            Assert.True(OnUi(Function() monitor.btOpen.Enabled))
            AnswerFileDialog(monitor.btOpen, file)
            ' With Trace hidden in display mode, row one is not shown, and the limit of 2 does not
            ' trim a loaded file.
            Assert.Equal({"two", "three"}, Cells(monitor.flxComm, "MsgText"))
            run.Feed("Warning;A;;live")
            OnUi(Sub() Application.DoEvents())
            ' The header plus three loaded rows: the live entry is not added while a file is
            ' displayed.
            Assert.Equal(4, OnUi(Function() monitor.flxComm.Rows.Count))

            OnUi(Sub() monitor.rdModeSave.PerformClick())
            Assert.False(OnUi(Function() monitor.btOpen.Enabled))
            Assert.Equal({"two", "three"}, Cells(monitor.flxComm, "MsgText"))
            ' Back in record mode all rows show, trimmed to the limit of 2: one is removed and the
            ' live entry does not appear.
            Assert.Equal(3, OnUi(Function() monitor.flxComm.Rows.Count))
        End Using
    End Sub

End Class
