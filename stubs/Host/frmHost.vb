' Stand-in for the host frame application: its main window with the menu bar. It loads the add-ins,
' shows their menu entries, switches the language, offers their About dialogs and unloads them when
' it closes.

Public Class frmHost
    Inherits Form

    Friend ReadOnly Kernel As clsUIKernel
    Friend ReadOnly Addins As New List(Of IPACTwareAddinKernel)
    Friend ReadOnly mnView As New MenuItem("&View")
    Friend ReadOnly mnLanguage As New MenuItem("&Language")
    Friend ReadOnly mnHelp As New MenuItem("&Help")
    Private ReadOnly m_AddinPath As String
    Private ReadOnly m_MenuItems As New Dictionary(Of IPACTwareAddinKernel, List(Of MenuItem))
    Private ReadOnly m_HelpItems As New Dictionary(Of IPACTwareAddinKernel, MenuItem)
    ' The newest menu request of each add-in; older answers are dropped.
    Private ReadOnly m_MenuRequests As New Dictionary(Of IPACTwareAddinKernel, Integer)

    Public Sub New(ByVal addinPath As String, ByVal languagePath As String)
        m_AddinPath = addinPath
        Kernel = New clsUIKernel(Me, languagePath)
        Text = "Host"
        ClientSize = New Drawing.Size(520, 40)
        Menu = New MainMenu(New MenuItem() {mnView, mnLanguage, mnHelp})
        mnLanguage.MenuItems.Add(New MenuItem("Deutsch", AddressOf mnLanguage_Click) With {.Tag = 1031, .RadioCheck = True, .Checked = True})
        mnLanguage.MenuItems.Add(New MenuItem("English", AddressOf mnLanguage_Click) With {.Tag = 1033, .RadioCheck = True})
        Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = "Log entries on standard input, one a line: Typ;Source;Destination;Text"})
    End Sub

    ''' <summary>Waits for an add-in call while the UI thread goes on handling its messages.</summary>
    Friend Shared Function Wait(ByVal asyncResult As IAsyncResult) As IAsyncResult
        Do Until asyncResult.IsCompleted
            Application.DoEvents()
            Thread.Sleep(5)
        Loop
        Return asyncResult
    End Function

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        LoadAddins()
    End Sub

    ''' <summary>
    ''' Creates and initialises each public add-in class of the add-in file, shows its menu entries,
    ''' then reports to all that initialisation has finished.
    ''' </summary>
    Friend Sub LoadAddins()
        For Each addinType As Type In Reflection.Assembly.LoadFrom(m_AddinPath).GetExportedTypes()
            If GetType(IPACTwareAddinKernel).IsAssignableFrom(addinType) And Not addinType.IsAbstract Then
                Try
                    Dim addin As IPACTwareAddinKernel = CType(Activator.CreateInstance(addinType), IPACTwareAddinKernel)
                    If addin.EndInitialise(Wait(addin.BeginInitialise(Kernel, Nothing, Nothing))) Then
                        Addins.Add(addin)
                        m_MenuItems(addin) = New List(Of MenuItem)
                        m_MenuRequests(addin) = 0
                        m_HelpItems(addin) = mnHelp.MenuItems.Add(CType(addin, IPACTwareInfomation).Name, Sub() StartApplication(addin, PACTwareEnumUserinterfaceType.Dialog, ""))
                        AddHandler addin.MenuChangedEvent, Sub(sender, args) If args.MenuTyp = PACTwareEnumMenuTyp.MainMenu Then Kernel.OnUi(Sub() RefreshMenu(addin))
                        RefreshMenu(addin)
                    End If
                Catch ex As Exception
                    PWDebug.ShowException(ex)
                End Try
            End If
        Next
        Kernel.RaiseInitialiseFinished()
    End Sub

    ''' <summary>Fetches the add-in's main menu entries and shows them in the View menu.</summary>
    Private Sub RefreshMenu(ByVal addin As IPACTwareAddinKernel)
        m_MenuRequests(addin) += 1
        Dim request As Integer = m_MenuRequests(addin)
        addin.BeginGetMenu(PACTwareEnumMenuTyp.MainMenu, Nothing, Sub(ar)
                                                                       Dim items As ReadOnlyCollection(Of PACTwareMenuItem) = addin.EndGetMenu(ar)
                                                                       Kernel.OnUi(Sub() If request = m_MenuRequests(addin) Then ShowMenu(addin, items))
                                                                   End Sub, Nothing)
    End Sub

    Private Sub ShowMenu(ByVal addin As IPACTwareAddinKernel, ByVal items As ReadOnlyCollection(Of PACTwareMenuItem))
        For Each old As MenuItem In m_MenuItems(addin)
            mnView.MenuItems.Remove(old)
        Next
        m_MenuItems(addin).Clear()
        If items IsNot Nothing Then
            For Each item As PACTwareMenuItem In items
                Dim entry As MenuItem = mnView.MenuItems.Add(item.Text, Sub() MenuEntry_Click(addin, item))
                entry.Checked = item.Checked
                entry.Enabled = item.Enabled
                m_MenuItems(addin).Add(entry)
            Next
        End If
        m_HelpItems(addin).Text = CType(addin, IPACTwareInfomation).Name
    End Sub

    Private Sub MenuEntry_Click(ByVal addin As IPACTwareAddinKernel, ByVal item As PACTwareMenuItem)
        If item.OpensWindow Then
            Kernel.BeginShowWindow(clsGuid.GetGuid(), addin, item.UserInterfaceTyp, item.TypInfo, Nothing, Nothing)
        Else
            StartApplication(addin, item.UserInterfaceTyp, item.TypInfo)
        End If
    End Sub

    Private Sub StartApplication(ByVal addin As IPACTwareAddinKernel, ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String)
        addin.BeginStartApplication(typ, typinfo, Sub(ar)
                                                      Try
                                                          addin.EndStartApplication(ar)
                                                      Catch ex As Exception
                                                          PWDebug.ShowException(ex)
                                                      End Try
                                                  End Sub, Nothing)
    End Sub

    ''' <summary>
    ''' The add-ins load the new language first; then the open controls get it, and the menus are
    ''' fetched again with the new texts.
    ''' </summary>
    Private Sub mnLanguage_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim lcid As Integer = CInt(CType(sender, MenuItem).Tag)

        For Each item As MenuItem In mnLanguage.MenuItems
            item.Checked = item Is sender
        Next
        Kernel.Language = lcid
        For Each addin As IPACTwareAddinKernel In Addins
            Try
                addin.EndSetLanguage(Wait(addin.BeginSetLanguage(lcid, Nothing, Nothing)))
            Catch ex As Exception
                PWDebug.ShowException(ex)
            End Try
        Next
        For Each wnd As frmWindow In Kernel.WindowCollection
            wnd.Content.Language = lcid
        Next
        For Each addin As IPACTwareAddinKernel In Addins
            RefreshMenu(addin)
        Next
    End Sub

    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        For Each addin As IPACTwareAddinKernel In Addins
            Try
                addin.EndUnload(Wait(addin.BeginUnload(Nothing, Nothing)))
            Catch ex As Exception
                PWDebug.ShowException(ex)
            End Try
        Next
        Addins.Clear()
        MyBase.OnFormClosing(e)
    End Sub

End Class
