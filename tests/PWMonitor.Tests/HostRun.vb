''' <summary>
''' A host stand-in started on the tests' UI thread as its program starts it, loading the add-in
''' beside the tests; disposing closes it as a user closes the host.
''' </summary>
Friend Class HostRun
    Implements IDisposable

    Friend ReadOnly Host As frmHost

    Friend Sub New(Optional ByVal keepSettings As Boolean = False)
        If Not keepSettings Then Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(SETTINGSKEY, False)
        Host = OnUi(Function()
                        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
                        Dim h As New frmHost(IO.Path.Combine(folder, "PWMonitor.dll"), folder)
                        h.Show()
                        Return h
                    End Function)
        WaitUntil(Function() MenuEntry() IsNot Nothing, "the add-in's menu entry")
    End Sub

    Friend ReadOnly Property Addin As IPACTwareAddinKernel
        Get
            Return OnUi(Function() Host.Addins.Single())
        End Get
    End Property

    Friend Function MenuEntry() As MenuItem
        Return OnUi(Function() Host.mnView.MenuItems.Cast(Of MenuItem)().SingleOrDefault())
    End Function

    Friend Function Window() As frmWindow
        Return OnUi(Function() Host.Kernel.WindowCollection.OfType(Of frmWindow)().FirstOrDefault(Function(w) TypeOf w.Content Is PWMonitor.ctrlMonitor))
    End Function

    Friend Function Monitor() As PWMonitor.ctrlMonitor
        Dim wnd As frmWindow = Window()
        Return If(wnd Is Nothing, Nothing, CType(wnd.Content, PWMonitor.ctrlMonitor))
    End Function

    ''' <summary>Chooses the add-in's entry in the View menu and waits until it has turned.</summary>
    Friend Sub ChooseEntry()
        Dim wasChecked As Boolean = OnUi(Function() MenuEntry().Checked)
        OnUi(Sub() MenuEntry().PerformClick())
        WaitUntil(Function() MenuEntry().Checked <> wasChecked AndAlso (Monitor() IsNot Nothing) <> wasChecked, "the monitor to open or close")
    End Sub

    Friend Function OpenMonitor() As PWMonitor.ctrlMonitor
        ChooseEntry()
        Return Monitor()
    End Function

    ''' <summary>Feeds entries to the host's log from this thread, as its input reader does.</summary>
    Friend Sub Feed(ByVal ParamArray lines As String())
        For Each line As String In lines
            Host.Kernel.Log.AddEntry(line)
        Next
    End Sub

    Friend Sub Dispose() Implements IDisposable.Dispose
        OnUi(Sub()
                 Host.Close()
                 Host.Dispose()
             End Sub)
    End Sub

End Class
