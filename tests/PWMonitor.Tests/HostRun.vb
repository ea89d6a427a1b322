Imports Microsoft.Win32

''' <summary>
''' A host stand-in started on the tests' UI thread as its program starts it, loading the add-in
''' beside the tests; disposing closes it as a user closes the host.
''' </summary>
Friend Class HostRun
    Implements IDisposable

    Friend ReadOnly Host As frmHost

    ''' <summary>Starts with the add-in's stored settings as they are.</summary>
    Friend Sub New(ByVal keepSettings As Boolean)
        Host = OnUi(Function()
                        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
                        Dim h As New frmHost(IO.Path.Combine(folder, "PWMonitor.dll"), folder)
                        h.Show()
                        Return h
                    End Function)
        WaitUntil(Function() MenuEntry() IsNot Nothing, "the add-in's menu entry")
    End Sub

    ''' <summary>Starts with no stored settings but these "name=value" pairs.</summary>
    Friend Sub New(ByVal ParamArray settings As String())
        Me.New(StoreSettings(settings))
    End Sub

    Private Shared Function StoreSettings(ByVal settings As String()) As Boolean
        ' Values are deleted, not the key: Mono keeps one handler a key and writes it later.
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(SETTINGSKEY)
            For Each name As String In key.GetValueNames()
                key.DeleteValue(name)
            Next
            For Each setting As String In settings
                key.SetValue(setting.Substring(0, setting.IndexOf("="c)), setting.Substring(setting.IndexOf("="c) + 1))
            Next
        End Using
        Return True
    End Function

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
