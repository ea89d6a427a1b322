''' <summary>The settings dialog, the column menu and the message properties.</summary>
Public Class DialogTests

    ''' <summary>Clicks the monitor's settings button; click ends when the dialog has closed.</summary>
    Private Shared Function OpenSettings(ByVal monitor As PWMonitor.ctrlMonitor, ByRef click As IAsyncResult) As PWMonitor.frmMonitorSettings
        ' Uses BeginInvoke because the button shows the dialog modally and blocks until it closes.
        ' The caller passes click to Finish after closing the dialog.
        click = StartOnUi(Sub() monitor.btSettings.PerformClick())
        Return WaitForForm(Of PWMonitor.frmMonitorSettings)()
    End Function

    <Fact>
    Public Sub SettingsShowStoredValuesAndOkStoresAndApplies()
        ' HostRun deletes all stored values and writes only this one.
        Using run As New HostRun("RecMaxLogLen=7")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            run.Feed("Info;A;;one", "Info;A;;two")
            ' Row 0 is the header, so two entries make three rows.
            WaitUntil(Function() monitor.flxComm.Rows.Count = 3, "two rows")
            OnUi(Sub() monitor.rdModeShow.PerformClick())
            Dim click As IAsyncResult = Nothing
            Dim settings As PWMonitor.frmMonitorSettings = OpenSettings(monitor, click)
            ' No DispMsgTrace value is stored, so a checked box is the dialog's default.
            Assert.True(OnUi(Function() settings.TabControl1.SelectedTab Is settings.tbpDispMode And settings.txtRecMaxLogLength.Text = "7" And settings.chkDispMsgTrace.Checked))

            Dim first As Date = OnUi(Function() CDate(monitor.flxComm.GetData(1, "TimeStamp")))
            OnUi(Sub() settings.chkDispTimeSpan.Checked = False)
            Assert.False(OnUi(Function() settings.dtpDispStartDate.Enabled Or settings.btDispGotoFirst.Enabled))
            OnUi(Sub() settings.chkDispTimeSpan.Checked = True)
            OnUi(Sub() settings.btDispGotoFirst.PerformClick())
            ' The start time is the first row's time cut to whole seconds. For example,
            ' 10:00:01.500 drops 5,000,000 ticks and becomes 10:00:01.
            Assert.Equal(first.AddTicks(-(first.Ticks Mod TimeSpan.TicksPerSecond)), OnUi(Function() settings.dtpDispStartTime.Value))

            OnUi(Sub() settings.chkDispTimeSpan.Checked = False)
            OnUi(Sub() settings.chkDispMsgTrace.Checked = False)
            OnUi(Sub() settings.btOK.PerformClick())
            Finish(click)
            Assert.Equal(" 0", Setting("DispMsgTrace"))
            ' Both rows are Info entries, which are classed Trace, so hiding Trace leaves no
            ' visible row.
            Assert.Empty(Cells(monitor.flxComm, "MsgText"))

            settings = OpenSettings(monitor, click)
            OnUi(Sub() settings.txtRecMaxLogLength.Text = "9")
            OnUi(Sub() settings.btCancel.PerformClick())
            Finish(click)
            ' Cancel discards the typed 9, so the stored length stays 7.
            Assert.Equal("7", Setting("RecMaxLogLen"))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsOkWithBadValuesMarksThemAndStaysOpen()
        Using run As New HostRun()
            Dim click As IAsyncResult = Nothing
            Dim settings As PWMonitor.frmMonitorSettings = OpenSettings(run.OpenMonitor(), click)
            OnUi(Sub()
                     ' The unbalanced parenthesis makes the pattern invalid, and 1.5 is not a
                     ' whole length.
                     settings.regexDispDest.Text = "x)"
                     settings.txtRecMaxLogLength.Text = "1.5"
                 End Sub)
            ' OK shows a modal message box here, so it is started without waiting and finished
            ' after the box is answered.
            Dim ok As IAsyncResult = StartOnUi(Sub() settings.btOK.PerformClick())
            AnswerMessageBox()
            Finish(ok)
            ' Only the bad fields are marked: the other pattern stays valid, the length box turns
            ' red and the dialog stays open.
            Assert.True(OnUi(Function() settings.Visible And Not settings.regexDispDest.Valid And settings.regexRecSource.Valid And settings.txtRecMaxLogLength.BackColor = Color.Red))
            Assert.True(OnUi(Function() settings.TabControl1.SelectedTab Is settings.tbpDispMode))
            ' A failed OK writes nothing, so the value is still absent.
            Assert.Null(Setting("DispRegExDest"))

            OnUi(Sub()
                     settings.regexDispDest.Text = "x"
                     settings.txtRecMaxLogLength.Text = "4"
                 End Sub)
            Assert.Equal(SystemColors.Window, OnUi(Function() settings.txtRecMaxLogLength.BackColor))
            OnUi(Sub() settings.btOK.PerformClick())
            ' This OK closes the dialog and so completes the click started by OpenSettings.
            Finish(click)
            Assert.Equal({"x", "4"}, {Setting("DispRegExDest"), Setting("RecMaxLogLen")})
        End Using
    End Sub

    <Fact>
    Public Sub ColumnMenuAndWidthsAreStoredAndRestored()
        Using run As New HostRun()
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = monitor.flxComm
            OnUi(Sub()
                     ' At y 60 the pointer is below the 17-pixel header, so the Destination entry
                     ' is expected to be hidden in the popup.
                     Mouse(grid, "MouseMove", 10, 60)
                     Raise(monitor.cmnComm, "Popup", EventArgs.Empty)
                 End Sub)
            Assert.False(OnUi(Function() monitor.mnColumnDestination.Visible))
            OnUi(Sub()
                     ' At y 5 the pointer is on the header, where the entry shows.
                     Mouse(grid, "MouseMove", 10, 5)
                     Raise(monitor.cmnComm, "Popup", EventArgs.Empty)
                 End Sub)
            Assert.True(OnUi(Function() monitor.mnColumnDestination.Visible))
            OnUi(Sub() monitor.mnColumnDestination.PerformClick())
            Assert.False(OnUi(Function() grid.Cols("Destination").Visible))

            ' Right edge of the Source column: the widths of the visible columns before it plus
            ' its own width.
            Dim edge As Integer = ColumnLeft(grid, "Source") + OnUi(Function() grid.Cols("Source").Width)
            OnUi(Sub()
                     ' Dragging that edge 100 pixels left on the header row is expected to leave
                     ' Source 50 pixels wide.
                     Mouse(grid, "MouseDown", edge, 8)
                     Mouse(grid, "MouseMove", edge - 100, 8)
                     Mouse(grid, "MouseUp", edge - 100, 8)
                 End Sub)
            Assert.Equal(50, OnUi(Function() grid.Cols("Source").Width))

            ' Choosing the menu entry again closes this monitor. The next OpenMonitor builds a new
            ' one, which must read back the stored column state.
            run.ChooseEntry()
            monitor = run.OpenMonitor()
            Assert.Equal({False, False}, OnUi(Function() {monitor.flxComm.Cols("Destination").Visible, monitor.mnColumnDestination.Checked}))
            Assert.Equal(50, OnUi(Function() monitor.flxComm.Cols("Source").Width))
        End Using
    End Sub

    <Fact>
    Public Sub PropertiesShowTheSelectedEntryAndFollowNextAndPrevious()
        Using run As New HostRun("RecMsgFDTCall=1")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = monitor.flxComm
            ' Each entry reads class;source;destination;text, so the middle entry goes from Frame
            ' to Dev.
            run.Feed("Info;Dev;;first", "Critical;Frame;Dev;second", "Warning;Dev;;third")
            WaitUntil(Function() grid.Rows.Count = 4, "three rows")
            ' Clicking row 1 selects the first entry, and the double click opens the properties
            ' dialog modally, hence StartOnUi.
            Dim click As IAsyncResult = StartOnUi(Sub()
                                                      ClickGrid(grid, 20, 1)
                                                      Raise(grid, "DoubleClick", EventArgs.Empty)
                                                  End Sub)
            Dim props As PWMonitor.frmMsgProperties = WaitForForm(Of PWMonitor.frmMsgProperties)()
            ' All six values are read as strings in one UI call, so each step compares a single
            ' array.
            Dim shown As Func(Of String()) = Function() OnUi(Function() {props.txtSource.Text, props.txtDestination.Text, props.txtMsgClass.Text, props.txtMsgText.Text, props.btPrev.Enabled.ToString(), props.btNext.Enabled.ToString()})
            ' On the first entry Prev is disabled; on the last entry Next is.
            Assert.Equal({"Dev", "", "Trace", "first", "False", "True"}, shown())
            Assert.Equal(Format(OnUi(Function() grid.GetData(1, "TimeStamp")), monitor.GetTimeStampFormat()), OnUi(Function() props.txtTimeStamp.Text))
            OnUi(Sub() props.btNext.PerformClick())
            Assert.Equal({"Frame", "Dev", "FDT-Aufruf", "second", "True", "True"}, shown())
            OnUi(Sub() props.btNext.PerformClick())
            Assert.Equal({"Dev", "", "Fehler", "third", "True", "False"}, shown())

            OnUi(Sub() props.btExpand.PerformClick())
            Assert.True(OnUi(Function() props.pnlExpand.Visible And props.btExpand.Text = "Reduzieren"))
            ' With a pattern in the expanded panel, Prev and Next step only to entries whose text
            ' matches. Only first matches fir, so both buttons end up disabled.
            OnUi(Sub() props.CtrlRegExEditor1.Text = "fir")
            OnUi(Sub() props.btPrev.PerformClick())
            Assert.Equal({"Dev", "", "Trace", "first", "False", "False"}, shown())
            OnUi(Sub() props.btExpand.PerformClick())
            Assert.False(OnUi(Function() props.pnlExpand.Visible))
            OnUi(Sub() props.btClose.PerformClick())
            Finish(click)
        End Using
    End Sub

End Class
