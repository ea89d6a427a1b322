Option Explicit On
Option Strict On

Imports System.Collections.ObjectModel
Imports System.Windows.Forms
Imports PWID
Imports PWID.Enumerations
Imports PWID.EventArgs
Imports PWID.Classes
Imports PWID.Interfaces
Imports PWUtil5

Public Class clsAddin
    Inherits clsPWBase
    Implements IPACTwareControlInformation
    Implements IPACTwareAddinKernel

    ''' <summary>
    ''' The two markers travel as the typinfo of Window requests. The menu item carries LOAD while
    ''' no monitor window id is recorded and UNLOAD once one is. ActionGetUserInterfaceInfo only
    ''' answers LOAD, and ActionStartApplication only acts on UNLOAD.
    ''' </summary>
    Private Const CUIMONITORLOAD As String = "####MONITORLOAD####"
    Private Const CUIMONITORUNLOAD As String = "####MONITORUNLOAD####"

    ' Strings für die Sprache
    Private m_PACTware As IPACTwareSystemInformation
    ''' <summary>
    ''' Localised menu caption, filled by SetLanguage and read each time ActionGetMenu builds the
    ''' main menu.
    ''' </summary>
    Private m_MenuViewMonitorStr As String
    ''' <summary>
    ''' An empty string means no monitor window is recorded. The value decides the menu item's
    ''' Boolean flags and marker, the window ActionStartApplication unloads, and whether
    ''' ActionUnload saves "1".
    ''' </summary>
    Private m_MonitorWndId As String
    ''' <summary>
    ''' Created in ActionInitialise. SetLanguage, ActionSetLanguage and the Language property all
    ''' dereference it, so they need initialise to have run first.
    ''' </summary>
    Private m_MainLanguage As clsLanguage
    Private m_NameStr As String

#Region "Form"
    ''' <summary>
    ''' Looks strings up under the runtime type name, passing the third argument as the default
    ''' text. Both the name and the caption stay Nothing until this has run once.
    ''' </summary>
    Private Sub SetLanguage()
        Dim className As String

        className = TypeName(Me)

        ' Tracemonitor anzeigen 
        m_MenuViewMonitorStr = m_MainLanguage.GetString(className, "MenuViewMonitor", "&Tracemonitor")
        ' Name des Addins
        m_NameStr = m_MainLanguage.GetString(className, className, "Trace-Monitor")
    End Sub

    ''' <summary>
    ''' Setting the id raises MenuChangedEvent for the main menu, so subscribers can fetch the menu
    ''' again through BeginGetMenu, which rebuilds the item from the new value.
    ''' </summary>
    Friend WriteOnly Property MonitorWndId() As String
        Set(ByVal value As String)
            m_MonitorWndId = value
            RaiseEvent MenuChangedEvent(Me, New PACTwareEventMenuChangedArgs(PACTwareEnumMenuTyp.MainMenu, Nothing))
        End Set
    End Property

    Friend ReadOnly Property MainLanguage() As clsLanguage
        Get
            Return m_MainLanguage
        End Get
    End Property

    ''' <summary>
    ''' Returns whatever SetLanguage last stored. Before initialise this is Nothing.
    ''' </summary>
    Protected Overrides ReadOnly Property IPACTwareInfomation_Name As String
        Get
            Return m_NameStr
        End Get
    End Property
#End Region

#Region "IPACTwareControlInformation"

    ''' <summary>
    ''' Worker behind BeginGetUserInterfaceInfo. A Window request with the LOAD marker yields
    ''' "ctrlMonitor", using the WPF dock display type when the kernel reports WPF support. Any
    ''' Dialog request yields "ctrlAbout". Every other combination, including Window with UNLOAD,
    ''' completes with Nothing.
    ''' </summary>
    Private Sub ActionGetUserInterfaceInfo(ByVal state As Object)
        Try
            PWDebug.TraceIn()
            Dim failure As System.Exception = Nothing
            Dim result As PACTwareUserInterfaceInformation = Nothing
            ' These casts must match the types built in BeginGetUserInterfaceInfo. If one throws,
            ' the outer catch only shows the exception and asyncResult is not completed from here.
            Dim params As ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String) = DirectCast(state, ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String))
            Dim asyncResult As AsyncResult(Of PACTwareUserInterfaceInformation) = DirectCast(params.AsyncResult, AsyncResult(Of PACTwareUserInterfaceInformation))

            Try
                Dim typ As PACTwareEnumUserinterfaceType = params.Result1
                Dim typinfo As String = params.Result2

                Select Case typ
                    Case PACTwareEnumUserinterfaceType.Window
                        If typinfo = CUIMONITORLOAD Then
                            If PWPOUiKernel.WPFUiSupported Then
                                result = New PACTwareUserInterfaceInformation("ctrlMonitor", PACTwareEnumWindowDisplayTyp.WPFDock)
                            Else
                                result = New PACTwareUserInterfaceInformation("ctrlMonitor")
                            End If
                        End If
                    Case PACTwareEnumUserinterfaceType.Dialog
                        result = New PACTwareUserInterfaceInformation("ctrlAbout")
                End Select

            Catch ex As System.Exception
                failure = ex
            End Try

            If failure IsNot Nothing Then
                asyncResult.SetAsCompleted(failure, False)
            Else
                asyncResult.SetAsCompleted(result, False)
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As System.Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The IAsyncResult returned to the host is whatever StartAction gives back for this params and
    ''' worker pair.
    ''' </summary>
    Private Overloads Function BeginGetUserInterfaceInfo(ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal callback As System.AsyncCallback, ByVal state As Object) As IAsyncResult Implements IPACTwareControlInformation.BeginGetUserInterfaceInfo
        Dim asyncResult As AsyncResult(Of PACTwareUserInterfaceInformation)
        Dim params As ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String)

        asyncResult = New AsyncResult(Of PACTwareUserInterfaceInformation)(callback, state)
        params = New ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String)(asyncResult, "", typ, typinfo)
        Return AsyncResultFactory.StartAction(params, AddressOf ActionGetUserInterfaceInfo)
    End Function

    ''' <summary>
    ''' The type argument must match the AsyncResult(Of PACTwareUserInterfaceInformation) created in
    ''' the Begin method.
    ''' </summary>
    Private Overloads Function EndGetUserInterfaceInfo(ByVal asyncResult As System.IAsyncResult) As PACTwareUserInterfaceInformation Implements IPACTwareControlInformation.EndGetUserInterfaceInfo
        Return AsyncResultFactory.EndAction(Of PACTwareUserInterfaceInformation)(asyncResult)
    End Function
#End Region

#Region "IPACTwareDescriptor"

    Protected Overrides ReadOnly Property IPACTwareDescriptor_Id As String
        Get
            ' CSETTINGS, the settings key used in ActionUnload and UIKernel_InitialiseFinished,
            ' contains the same GUID.
            Return CCLASSID_ADDIN
        End Get
    End Property

    Protected Overrides ReadOnly Property IPACTwareDescriptor_ObjectTyp() As PACTwareEnumObjectTyp
        Get
            Return PACTwareEnumObjectTyp.Addin
        End Get
    End Property
#End Region

#Region "IPACTwareMenuAddinKernel"
    ReadOnly Property AddinTyp() As PACTwareEnumAddinTyp Implements PWID.Interfaces.IPACTwareAddinKernel.AddinTyp
        Get
            Return PACTwareEnumAddinTyp.Menu
        End Get
    End Property

    Public Event MenuChangedEvent As EventHandler(Of PACTwareEventMenuChangedArgs) Implements PWID.Interfaces.IPACTwareAddinKernel.MenuChangedEvent

    ''' <summary>
    ''' Worker behind BeginGetMenu. Only MainMenu produces a list, containing the single monitor
    ''' entry. Every other menu type completes with Nothing rather than an empty list.
    ''' </summary>
    Private Sub ActionGetMenu(ByVal state As Object)
        Try
            PWDebug.TraceIn()
            Dim params As ActionParameterResult2(Of PACTwareEnumMenuTyp, IPACTwareProjectNode) = DirectCast(state, ActionParameterResult2(Of PACTwareEnumMenuTyp, IPACTwareProjectNode))
            Dim asyncResult As AsyncResult(Of ReadOnlyCollection(Of PACTwareMenuItem)) = DirectCast(params.AsyncResult, AsyncResult(Of ReadOnlyCollection(Of PACTwareMenuItem)))
            Dim failure As System.Exception = Nothing
            Dim items As List(Of PACTwareMenuItem) = Nothing

            Try
                Select Case params.Result1
                    Case PACTwareEnumMenuTyp.MainMenu
                        items = New List(Of PACTwareMenuItem)
                        ' Both Booleans and the marker come from m_MonitorWndId. When it is "",
                        ' the first flag is True, the second is False and the marker is LOAD. When
                        ' it is, for example, "w1", the flags swap and the marker becomes UNLOAD,
                        ' so choosing the item closes the window.
                        items.Add(New PACTwareMenuItem(m_MonitorWndId = "", m_MenuViewMonitorStr, Not m_MonitorWndId = "", True, Nothing, Nothing, PACTwareEnumUserinterfaceType.Window, If(Not m_MonitorWndId = "", CUIMONITORUNLOAD, CUIMONITORLOAD)))
                End Select

            Catch ex As Exception
                failure = ex
            End Try

            If failure IsNot Nothing Then
                asyncResult.SetAsCompleted(failure, False)
            ElseIf Not items Is Nothing Then
                ' The caller receives a read-only wrapper around the freshly built list.
                asyncResult.SetAsCompleted(items.AsReadOnly, False)
            Else
                asyncResult.SetAsCompleted(Nothing, False)
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The AsyncResult is typed to the read-only menu collection, matching the cast in
    ''' ActionGetMenu and the type argument in EndGetMenu.
    ''' </summary>
    Public Function BeginGetMenu(ByVal typ As PACTwareEnumMenuTyp, ByVal node As IPACTwareProjectNode, ByVal callback As System.AsyncCallback, ByVal [state] As Object) As IAsyncResult Implements PWID.Interfaces.IPACTwareAddinKernel.BeginGetMenu
        Dim asyncResult As AsyncResult(Of ReadOnlyCollection(Of PACTwareMenuItem))
        Dim params As ActionParameterResult2(Of PACTwareEnumMenuTyp, IPACTwareProjectNode)

        asyncResult = New AsyncResult(Of ReadOnlyCollection(Of PACTwareMenuItem))(callback, [state])
        params = New ActionParameterResult2(Of PACTwareEnumMenuTyp, IPACTwareProjectNode)(asyncResult, "", typ, node)
        Return AsyncResultFactory.StartAction(params, AddressOf ActionGetMenu)
    End Function

    Public Function EndGetMenu(ByVal asyncResult As IAsyncResult) As ReadOnlyCollection(Of PACTwareMenuItem) Implements PWID.Interfaces.IPACTwareAddinKernel.EndGetMenu
        Return AsyncResultFactory.EndAction(Of ReadOnlyCollection(Of PACTwareMenuItem))(asyncResult)
    End Function
#End Region

#Region "IPACTwareAddinKernel"
    ''' <summary>
    ''' Worker behind BeginInitialise. It stores the UI kernel, hooks the end-of-initialisation
    ''' event, takes the kernel log, builds the language object from the system information and
    ''' loads the strings. The result is True only if every step ran without throwing.
    ''' </summary>
    Private Sub ActionInitialise(ByVal state As Object)
        Try
            PWDebug.TraceIn()
            Dim result As Boolean = False
            Dim params As ActionParameterResult1(Of IPACTwareUIKernel) = DirectCast(state, ActionParameterResult1(Of IPACTwareUIKernel))

            Dim asyncResult As AsyncResult(Of Boolean) = DirectCast(params.AsyncResult, AsyncResult(Of Boolean))
            Dim failure As System.Exception = Nothing

            Try
                ' Throws InvalidCastException if the kernel does not implement
                ' IPACTwareUIKernel2. That exception is passed on through the async result,
                ' and result stays False.
                PWPOUiKernel = DirectCast(params.Result1, IPACTwareUIKernel2)
                ' This subscription is removed again in ActionUnload. It is the hook that lets a
                ' window saved as open be reopened at start-up.
                AddHandler PWPOUiKernel.InitialiseFinishedEvent, AddressOf UIKernel_InitialiseFinished
                PWBOLog = PWPOUiKernel.PACTwareKernel.Log

                m_PACTware = PWPOUiKernel.SystemInformation
                m_MainLanguage = New clsLanguage(m_PACTware, "PWMONLNG", "PWHLPGER.CHM", "GER", "Deutsch", 1031)
                ' Has to follow the creation of m_MainLanguage on the line before, since
                ' SetLanguage reads from it.
                SetLanguage()
                result = True

            Catch ex As System.Exception
                failure = ex
            End Try

            If failure IsNot Nothing Then
                asyncResult.SetAsCompleted(failure, False)
            Else
                asyncResult.SetAsCompleted(result, False)
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As System.Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    Public Function BeginInitialise(ByVal kernel As IPACTwareUIKernel, ByVal callback As System.AsyncCallback, ByVal state As Object) As IAsyncResult Implements PWID.Interfaces.IPACTwareAddinKernel.BeginInitialise
        Dim asyncResult As AsyncResult(Of Boolean)
        Dim params As ActionParameterResult1(Of IPACTwareUIKernel)

        asyncResult = New AsyncResult(Of Boolean)(callback, state)
        params = New ActionParameterResult1(Of IPACTwareUIKernel)(asyncResult, "", kernel)
        Return AsyncResultFactory.StartAction(params, AddressOf ActionInitialise)
    End Function

    Public Function EndInitialise(ByVal asyncResult As IAsyncResult) As Boolean Implements PWID.Interfaces.IPACTwareAddinKernel.EndInitialise
        Return AsyncResultFactory.EndActionBool(asyncResult)
    End Function

    ''' <summary>
    ''' Worker behind BeginSetLanguage. Strings are reloaded only when the requested id differs from
    ''' the current one, and the result is True either way. No MenuChangedEvent is raised, so the
    ''' new caption appears only in menus built after this call.
    ''' </summary>
    Private Sub ActionSetLanguage(ByVal state As Object)
        Try
            PWDebug.TraceIn()
            Dim result As Boolean = False
            Dim params As ActionParameterResult1(Of Integer) = DirectCast(state, ActionParameterResult1(Of Integer))

            Dim asyncResult As AsyncResult(Of Boolean) = DirectCast(params.AsyncResult, AsyncResult(Of Boolean))
            Dim failure As System.Exception = Nothing

            Try
                ' MainLanguage returns the same object as m_MainLanguage, so both sides of this
                ' comparison refer to one instance.
                If params.Result1 <> MainLanguage.SelectedLCID Then
                    m_MainLanguage.SetLanguageLcid(params.Result1, False)
                    SetLanguage()
                End If
                result = True

            Catch ex As Exception
                failure = ex
            End Try

            If failure IsNot Nothing Then
                asyncResult.SetAsCompleted(failure, False)
            Else
                asyncResult.SetAsCompleted(result, False)
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    Public Function BeginSetLanguage(ByVal languageid As Integer, ByVal callback As System.AsyncCallback, ByVal state As Object) As IAsyncResult Implements PWID.Interfaces.IPACTwareAddinKernel.BeginSetLanguage
        Dim asyncResult As AsyncResult(Of Boolean)
        Dim params As ActionParameterResult1(Of Integer)

        asyncResult = New AsyncResult(Of Boolean)(callback, state)
        params = New ActionParameterResult1(Of Integer)(asyncResult, "", languageid)
        Return AsyncResultFactory.StartAction(params, AddressOf ActionSetLanguage)
    End Function

    Public Function EndSetLanguage(ByVal asyncResult As IAsyncResult) As Boolean Implements PWID.Interfaces.IPACTwareAddinKernel.EndSetLanguage
        Return AsyncResultFactory.EndActionBool(asyncResult)
    End Function

    ''' <summary>
    ''' Worker behind BeginStartApplication. The result is a new GUID string used as the reference
    ''' id of the unload or dialog it starts, or "" when nothing was started.
    ''' </summary>
    Private Sub ActionStartApplication(ByVal state As Object)
        Try
            PWDebug.TraceIn()
            Dim params As ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String) = DirectCast(state, ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String))
            Dim asyncResult As AsyncResult(Of String) = DirectCast(params.AsyncResult, AsyncResult(Of String))
            Dim failure As System.Exception = Nothing
            Dim result As String = ""

            Try
                Dim typinfo As String = ""
                ' Result2 is typed String, so this check is False only for Nothing, which turns a
                ' missing typinfo into "".
                If TypeOf params.Result2 Is String Then
                    typinfo = params.Result2
                End If
                Select Case params.Result1
                    Case PACTwareEnumUserinterfaceType.Window
                        ' A Window request with the LOAD marker falls through here and returns "".
                        If typinfo = CUIMONITORUNLOAD Then
                            If Not m_MonitorWndId = "" Then
                                Dim piwin As IPACTwareWindow
                                ' Unloads the first window whose Id equals the recorded id. If
                                ' none matches, result stays "". This method never clears
                                ' m_MonitorWndId; it changes only through the MonitorWndId
                                ' property.
                                For Each piwin In PWPOUiKernel.WindowCollection
                                    If piwin.Id = m_MonitorWndId Then
                                        result = clsGuid.GetGuid(False)
                                        piwin.BeginUnload(result, Nothing, Nothing)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Case PACTwareEnumUserinterfaceType.Dialog
                        result = clsGuid.GetGuid(False)
                        ' Opens a modal Dialog for this add-in. For a Dialog request,
                        ' ActionGetUserInterfaceInfo answers with "ctrlAbout".
                        PWPOUiKernel.BeginShowModalWindow(result, Me, PACTwareEnumUserinterfaceType.Dialog, "", Nothing, Nothing, Nothing)

                End Select

            Catch ex As Exception
                failure = ex
            End Try

            If failure IsNot Nothing Then
                asyncResult.SetAsCompleted(failure, False)
            Else
                asyncResult.SetAsCompleted(result, False)
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    Private Function BeginStartApplication(ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal callback As System.AsyncCallback, ByVal [state] As Object) As System.IAsyncResult Implements IPACTwareAddinKernel.BeginStartApplication
        Dim params As ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String)
        Dim asyncResult As AsyncResult(Of String)
        asyncResult = New AsyncResult(Of String)(callback, [state])
        params = New ActionParameterResult2(Of PACTwareEnumUserinterfaceType, String)(asyncResult, "", typ, typinfo)
        Return AsyncResultFactory.StartAction(params, AddressOf ActionStartApplication)
    End Function

    Private Function EndStartApplication(ByVal asyncResult As System.IAsyncResult) As String Implements IPACTwareAddinKernel.EndStartApplication
        Return AsyncResultFactory.EndActionString(asyncResult)
    End Function

    Private Function BeginTerminateApplication(ByVal refid As String, ByVal callback As System.AsyncCallback, ByVal [state] As Object) As System.IAsyncResult Implements IPACTwareAddinKernel.BeginTerminateApplication
        Return Nothing
    End Function

    Private Function EndTerminateApplication(ByVal asyncResult As System.IAsyncResult) As Boolean Implements IPACTwareAddinKernel.EndTerminateApplication
        Return False
    End Function

    ''' <summary>
    ''' Worker behind BeginUnload. It saves "1" only when an id is recorded, the kernel still
    ''' returns that window, and the window is not a minimised Form; every other case saves "0". For
    ''' example, an open but minimised monitor saves "0" and will not reopen at the next start.
    ''' </summary>
    Private Sub ActionUnload(ByVal state As Object)
        Try
            PWDebug.TraceIn()
            Dim result As Boolean = False
            Dim params As ActionParameter = DirectCast(state, ActionParameter)

            Dim asyncResult As AsyncResult(Of Boolean) = DirectCast(params.AsyncResult, AsyncResult(Of Boolean))
            Dim failure As System.Exception = Nothing

            Try
                Dim RegistryValueStr As String = "0"
                Dim piwin As IPACTwareWindow

                If Not m_MonitorWndId = "" Then
                    piwin = PWPOUiKernel.GetWindow(m_MonitorWndId)
                    If Not piwin Is Nothing Then
                        RegistryValueStr = "1"
                        If TypeOf piwin Is Form Then
                            If DirectCast(piwin, Form).WindowState = FormWindowState.Minimized Then
                                RegistryValueStr = "0"
                            End If
                        End If
                    End If
                    If Not piwin Is Nothing Then
                        ' Calls EndUnload on the returned handle before moving on, so the window's
                        ' unload is handled before the kernel references are released below.
                        Dim myAsync = piwin.BeginUnload(clsGuid.GetGuid(False), Nothing, Nothing)
                        If Not myAsync Is Nothing Then
                            piwin.EndUnload(myAsync)
                        End If
                    End If
                End If

                ' This key and value name must match the ones read in
                ' UIKernel_InitialiseFinished.
                clsRegistry.SaveSettingExt(CREGPATH, CSETTINGS, "frmMonitor", RegistryValueStr)
                ' Unhooks before clearing PWPOUiKernel, because RemoveHandler needs the same
                ' kernel instance that AddHandler used.
                If Not PWPOUiKernel Is Nothing Then
                    RemoveHandler PWPOUiKernel.InitialiseFinishedEvent, AddressOf UIKernel_InitialiseFinished
                End If
                PWPOUiKernel = Nothing
                PWBOLog = Nothing

                m_PACTware = Nothing
                result = True

            Catch ex As System.Exception
                failure = ex
            End Try

            If failure IsNot Nothing Then
                asyncResult.SetAsCompleted(failure, False)
            Else
                asyncResult.SetAsCompleted(result, False)
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As System.Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unload takes no inputs, so the plain ActionParameter carries only the AsyncResult.
    ''' </summary>
    Public Function BeginUnload(ByVal callback As System.AsyncCallback, ByVal state As Object) As IAsyncResult Implements IPACTwareAddinKernel.BeginUnload
        Dim asyncResult As AsyncResult(Of Boolean)
        Dim params As ActionParameter

        asyncResult = New AsyncResult(Of Boolean)(callback, state)
        params = New ActionParameter(asyncResult, "")
        Return AsyncResultFactory.StartAction(params, AddressOf ActionUnload)
    End Function

    Public Function EndUnload(ByVal asyncResult As IAsyncResult) As Boolean Implements IPACTwareAddinKernel.EndUnload
        Return AsyncResultFactory.EndActionBool(asyncResult)
    End Function

    ''' <summary>
    ''' Before initialise, m_MainLanguage is Nothing, so reading this property throws
    ''' NullReferenceException.
    ''' </summary>
    Public ReadOnly Property Language() As Integer Implements PWID.Interfaces.IPACTwareAddinKernel.Language
        Get
            Return m_MainLanguage.SelectedLCID
        End Get
    End Property

    ''' <summary>
    ''' Runs when the kernel finishes initialising. Val takes the leading number of the stored text,
    ''' and a missing value falls back to "0". A saved "1" requests the Window with the LOAD marker,
    ''' which ActionGetUserInterfaceInfo answers with "ctrlMonitor". Non-numeric text gives 0, so
    ''' the window is not reopened.
    ''' </summary>
    Private Sub UIKernel_InitialiseFinished(sender As Object, e As PACTwareEventBaseArgs)
        Try
            PWDebug.TraceIn()

            ' Fenster wieder öffnen?
            If Val(clsRegistry.GetSettingExt(CREGPATH, CSETTINGS, "frmMonitor", "0")) <> 0 Then
                PWPOUiKernel.BeginShowWindow(clsGuid.GetGuid(False), Me, PACTwareEnumUserinterfaceType.Window, CUIMONITORLOAD, Nothing, Nothing)
            End If

            PWDebug.TraceOut(Nothing)
        Catch ex As Exception
            PWDebug.ShowException(ex)
        End Try
    End Sub

#End Region

End Class
