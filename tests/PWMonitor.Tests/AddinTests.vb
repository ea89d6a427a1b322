Imports PWID.Classes

''' <summary>The add-in as the host calls it.</summary>
Public Class AddinTests

    ''' <summary>
    ''' Implements only the base IPACTwareUIKernel and not IPACTwareUIKernel2.
    ''' LoadInitialisesWithTheHostsKernel uses it to show that initialising with such a kernel ends
    ''' in an InvalidCastException.
    ''' </summary>
    Private Class PlainKernel
        Implements IPACTwareUIKernel
    End Class

    ''' <summary>
    ''' Calls EndGetMenu straight away on the IAsyncResult from BeginGetMenu, with no node, callback
    ''' or state, so the helper waits for the menu. For ContextMenu the result is Nothing rather
    ''' than an empty list.
    ''' </summary>
    Private Shared Function GetMenu(ByVal addin As IPACTwareAddinKernel, ByVal typ As PACTwareEnumMenuTyp) As IList(Of PACTwareMenuItem)
        Return addin.EndGetMenu(addin.BeginGetMenu(typ, Nothing, Nothing, Nothing))
    End Function

    ''' <summary>
    ''' The add-in's name, the Help menu's first entry and the main-menu entry all start with the
    ''' German texts; the English ones appear only after the language switch in
    ''' LanguageSwitchReloadsTextsAndRecaptionsTheMonitor.
    ''' </summary>
    <Fact>
    Public Sub LoadInitialisesWithTheHostsKernel()
        Using run As New HostRun()
            Assert.Equal("Trace-Monitor", CType(run.Addin, IPACTwareInfomation).Name)
            Assert.Equal("Trace-Monitor", OnUi(Function() run.Host.mnHelp.MenuItems(0).Text))
            Assert.Equal("&Tracemonitor", OnUi(Function() run.MenuEntry().Text))
        End Using
        ' Made outside any HostRun. The exception surfaces from EndInitialise, so both calls sit
        ' inside Assert.Throws.
        Dim addin As IPACTwareAddinKernel = New PWMonitor.clsAddin()
        Assert.Throws(Of InvalidCastException)(Sub() addin.EndInitialise(addin.BeginInitialise(New PlainKernel(), Nothing, Nothing)))
    End Sub

    ''' <summary>
    ''' The entry flips between two states, checked against the PACTwareMenuItem rule. While the
    ''' monitor is closed it opens a window with TypInfo "####MONITORLOAD####". Once the monitor is
    ''' open it is checked and no longer opens a window, so choosing it goes to
    ''' BeginStartApplication with "####MONITORUNLOAD####".
    ''' </summary>
    <Fact>
    Public Sub MenuEntryOpensOrClosesTheMonitor()
        Using run As New HostRun()
            Dim item As PACTwareMenuItem = GetMenu(run.Addin, PACTwareEnumMenuTyp.MainMenu).Single()
            Assert.Equal({"&Tracemonitor", "####MONITORLOAD####"}, {item.Text, item.TypInfo})
            Assert.True(item.OpensWindow And Not item.Checked)
            Assert.Null(GetMenu(run.Addin, PACTwareEnumMenuTyp.ContextMenu))

            run.OpenMonitor()
            item = GetMenu(run.Addin, PACTwareEnumMenuTyp.MainMenu).Single()
            Assert.Equal("####MONITORUNLOAD####", item.TypInfo)
            Assert.True(item.Checked And Not item.OpensWindow)
            Assert.True(OnUi(Function() run.MenuEntry().Checked))
        End Using
    End Sub

    ''' <summary>
    ''' The setting handed to HostRun must reach the Source column, so a width of 200 comes back as
    ''' 200. The header shows the German "Quelle", and the save mode is expected to be selected.
    ''' </summary>
    <Fact>
    Public Sub OpenShowsTheMonitorWithItsSettings()
        Using run As New HostRun("ColumnSourceWidth=200")
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            Assert.Equal("Trace-Monitor", OnUi(Function() run.Window().Text))
            Assert.Equal(200, OnUi(Function() monitor.flxComm.Cols("Source").Width))
            Assert.Equal("Quelle", OnUi(Function() monitor.flxComm.GetData(0, "Source")))
            Assert.True(OnUi(Function() monitor.rdModeSave.Checked))
        End Using
    End Sub

    ''' <summary>
    ''' Both ways of closing must unload the monitor, uncheck the menu entry and store the column
    ''' width.
    ''' </summary>
    <Fact>
    Public Sub CloseByTheEntryOrTheCloseBoxUnloadsTheMonitor()
        Using run As New HostRun()
            Dim kernel As IPACTwareAddinKernel = run.Addin
            ' With no monitor open, the unload request still succeeds and returns an empty refid.
            Assert.Equal("", kernel.EndStartApplication(kernel.BeginStartApplication(PACTwareEnumUserinterfaceType.Window, "####MONITORUNLOAD####", Nothing, Nothing)))

            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            ' The width is changed on the UI thread so that the stored "210" read later can only
            ' come from saving on close.
            OnUi(Sub() monitor.flxComm.Cols("Source").Width = 210)
            Dim refid As String = kernel.EndStartApplication(kernel.BeginStartApplication(PACTwareEnumUserinterfaceType.Window, "####MONITORUNLOAD####", Nothing, Nothing))
            Assert.NotEmpty(refid)
            ' The close happens after EndStartApplication returns, so the test polls instead of
            ' asserting at once.
            WaitUntil(Function() run.Monitor() Is Nothing And Not run.MenuEntry().Checked, "the monitor to close")
            Assert.Equal("210", Setting("ColumnSourceWidth"))

            run.OpenMonitor()
            OnUi(Sub() run.Window().Close())
            WaitUntil(Function() run.Monitor() Is Nothing And Not run.MenuEntry().Checked, "the monitor to close by its close box")
            Assert.Equal(Nothing, run.Window())
        End Using
    End Sub

    ''' <summary>
    ''' The click runs through StartOnUi and is finished only after OK is pressed. Until then the
    ''' About window stays open and its fields can be read.
    ''' </summary>
    <Fact>
    Public Sub AboutShowsNameVersionAndPath()
        Using run As New HostRun()
            Dim click As IAsyncResult = StartOnUi(Sub() run.Host.mnHelp.MenuItems(0).PerformClick())
            WaitUntil(Function() Application.OpenForms.OfType(Of frmWindow)().Any(Function(w) TypeOf w.Content Is PWMonitor.ctrlAbout And w.Visible), "the About window")
            Dim wnd As frmWindow = OnUi(Function() Application.OpenForms.OfType(Of frmWindow)().Single(Function(w) TypeOf w.Content Is PWMonitor.ctrlAbout))
            Dim about As PWMonitor.ctrlAbout = CType(wnd.Content, PWMonitor.ctrlAbout)
            Dim addinFile As Reflection.AssemblyName = GetType(PWMonitor.clsAddin).Assembly.GetName()
            Assert.Equal({"Trace-Monitor Info", "Trace-Monitor", addinFile.Version.ToString(), GetType(PWMonitor.clsAddin).Assembly.Location},
                         OnUi(Function() {wnd.Text, about.lblTitle.Text, about.txtVersion.Text, about.txtPath.Text}))
            ' OK is both the AcceptButton and the CancelButton, so Enter and Escape both close the
            ' window the same way.
            Assert.True(OnUi(Function() wnd.AcceptButton Is about.btOK And wnd.CancelButton Is about.btOK))
            OnUi(Sub() about.btOK.PerformClick())
            Finish(click)
            Assert.False(OnUi(Function() wnd.Visible))
        End Using
    End Sub

    ''' <summary>
    ''' A fed entry is used so that a data row's text, as well as the header and the caption, has to
    ''' follow each language switch.
    ''' </summary>
    <Fact>
    Public Sub LanguageSwitchReloadsTextsAndRecaptionsTheMonitor()
        Using run As New HostRun()
            Dim monitor As PWMonitor.ctrlMonitor = run.OpenMonitor()
            run.Feed("Warning;Device;;broken")
            ' Two rows means the header at row 0 plus the fed entry at row 1. The reads of
            ' GetData(0, ...) and GetData(1, "MsgClass") rely on this layout.
            WaitUntil(Function() monitor.flxComm.Rows.Count = 2, "the entry")
            Dim english As MenuItem = OnUi(Function() run.Host.mnLanguage.MenuItems(1))
            OnUi(Sub() english.PerformClick())
            WaitUntil(Function() run.MenuEntry().Text = "&Trace monitor", "the English menu text")
            Assert.Equal("Trace Monitor", CType(run.Addin, IPACTwareInfomation).Name)
            Assert.Equal({"Source", "Error", "Trace Monitor"}, OnUi(Function() {monitor.flxComm.GetData(0, "Source"), monitor.flxComm.GetData(1, "MsgClass"), run.Window().Text}))
            ' Setting 1033, the LCID of English (US), while English is already selected must still
            ' return True.
            Assert.True(run.Addin.EndSetLanguage(run.Addin.BeginSetLanguage(1033, Nothing, Nothing)))

            Dim german As MenuItem = OnUi(Function() run.Host.mnLanguage.MenuItems(0))
            OnUi(Sub() german.PerformClick())
            WaitUntil(Function() run.MenuEntry().Text = "&Tracemonitor", "the German menu text")
            Assert.Equal({"Quelle", "Fehler", "Trace-Monitor"}, OnUi(Function() {monitor.flxComm.GetData(0, "Source"), monitor.flxComm.GetData(1, "MsgClass"), run.Window().Text}))
        End Using
    End Sub

    ''' <summary>
    ''' Across three host runs, the "frmMonitor" setting records whether the monitor was open at
    ''' unload. "1" makes the next run reopen it by itself, and "0" keeps it closed.
    ''' </summary>
    <Fact>
    Public Sub UnloadStoresWhetherTheMonitorReopens()
        Using run As New HostRun()
            run.OpenMonitor()
        End Using
        Assert.Equal("1", Setting("frmMonitor"))
        Assert.Null(OnUi(Function() Application.OpenForms.OfType(Of frmWindow)().FirstOrDefault()))

        ' keepSettings:=True carries the stored "1" over from the run before.
        Using run As New HostRun(keepSettings:=True)
            WaitUntil(Function() run.Monitor() IsNot Nothing And run.MenuEntry().Checked, "the monitor to reopen by itself")
            run.ChooseEntry()
        End Using
        Assert.Equal("0", Setting("frmMonitor"))

        Using run As New HostRun(keepSettings:=True)
            ' There is no event that signals a reopen did not happen, so a fixed pause gives one
            ' time to occur before asserting there is none.
            Threading.Thread.Sleep(500)
            Assert.Null(run.Monitor())
        End Using
    End Sub

End Class
