' Stand-in for the host frame application's UI kernel: the windows it shows for the add-ins, its
' log and its system information. Every UI change runs on the main window's thread.

Public Class clsUIKernel
    Implements IPACTwareUIKernel2, IPACTwareKernel, IPACTwareSystemInformation

    Private ReadOnly m_Main As Form
    Private ReadOnly m_LanguagePath As String
    Private ReadOnly m_Windows As New List(Of frmWindow)

    Friend ReadOnly Log As New clsLog
    ''' <summary>The LCID that the host's Language menu chose.</summary>
    Friend Language As Integer = 1031

    Public Event InitialiseFinishedEvent As EventHandler(Of PACTwareEventBaseArgs) Implements IPACTwareUIKernel2.InitialiseFinishedEvent

    Public Sub New(ByVal main As Form, ByVal languagePath As String)
        m_Main = main
        m_LanguagePath = languagePath
    End Sub

    ''' <summary>Runs action on the main window's thread: at once when called there.</summary>
    Friend Sub OnUi(ByVal action As Action)
        If m_Main.InvokeRequired Then
            m_Main.BeginInvoke(action)
        Else
            action()
        End If
    End Sub

    Friend Sub RaiseInitialiseFinished()
        RaiseEvent InitialiseFinishedEvent(Me, New PACTwareEventBaseArgs())
    End Sub

    Friend Sub RemoveWindow(ByVal wnd As frmWindow)
        SyncLock m_Windows
            m_Windows.Remove(wnd)
        End SyncLock
    End Sub

    Public ReadOnly Property PACTwareKernel As IPACTwareKernel Implements IPACTwareUIKernel2.PACTwareKernel
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property IPACTwareKernel_Log As IPACTwareLog Implements IPACTwareKernel.Log
        Get
            Return Log
        End Get
    End Property

    Public ReadOnly Property SystemInformation As IPACTwareSystemInformation Implements IPACTwareUIKernel2.SystemInformation
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property LanguagePath As String Implements IPACTwareSystemInformation.LanguagePath
        Get
            Return m_LanguagePath
        End Get
    End Property

    Public ReadOnly Property WPFUiSupported As Boolean Implements IPACTwareUIKernel2.WPFUiSupported
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property WindowCollection As ReadOnlyCollection(Of IPACTwareWindow) Implements IPACTwareUIKernel2.WindowCollection
        Get
            SyncLock m_Windows
                Return New ReadOnlyCollection(Of IPACTwareWindow)(m_Windows.ToArray())
            End SyncLock
        End Get
    End Property

    Public Function GetWindow(ByVal id As String) As IPACTwareWindow Implements IPACTwareUIKernel2.GetWindow
        Return WindowCollection.FirstOrDefault(Function(wnd) wnd.Id = id)
    End Function

    Public Function BeginShowWindow(ByVal id As String, ByVal source As Object, ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IPACTwareUIKernel2.BeginShowWindow
        Return ShowWindow(id, source, typ, typinfo, False, Nothing, callback, state)
    End Function

    Public Function BeginShowModalWindow(ByVal id As String, ByVal source As Object, ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal owner As IPACTwareWindow, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IPACTwareUIKernel2.BeginShowModalWindow
        Return ShowWindow(id, source, typ, typinfo, True, owner, callback, state)
    End Function

    ''' <summary>
    ''' Asks the source which control to show, creates it from the source's assembly and shows it in
    ''' a new window; completes with True once shown (a modal one: once closed), False when the
    ''' source names no control.
    ''' </summary>
    Private Function ShowWindow(ByVal id As String, ByVal source As Object, ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal modal As Boolean, ByVal owner As IPACTwareWindow, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Dim result As New AsyncResult(Of Boolean)(callback, state)

        Return AsyncResultFactory.StartAction(New ActionParameter(result, id),
            Sub(params)
                Try
                    Dim info As IPACTwareControlInformation = CType(source, IPACTwareControlInformation)
                    Dim uiInfo As PACTwareUserInterfaceInformation = info.EndGetUserInterfaceInfo(info.BeginGetUserInterfaceInfo(typ, typinfo, Nothing, Nothing))
                    If uiInfo Is Nothing OrElse uiInfo.ControlName = "" Then
                        result.SetAsCompleted(False, False)
                        Exit Sub
                    End If
                    OnUi(Sub()
                             Try
                                 Dim controlType As Type = source.GetType().Assembly.GetTypes().First(Function(t) t.Name = uiInfo.ControlName)
                                 Dim wnd As New frmWindow(Me, id, CType(Activator.CreateInstance(controlType), ctrlPWBase), source, modal)
                                 SyncLock m_Windows
                                     m_Windows.Add(wnd)
                                 End SyncLock
                                 If Not wnd.Content.Initialise() Then
                                     RemoveWindow(wnd)
                                     wnd.Dispose()
                                     result.SetAsCompleted(False, False)
                                 ElseIf modal Then
                                     wnd.ShowDialog(If(TryCast(owner, Form), m_Main))
                                     wnd.Dispose()
                                     result.SetAsCompleted(True, False)
                                 Else
                                     wnd.Show()
                                     result.SetAsCompleted(True, False)
                                 End If
                             Catch ex As Exception
                                 PWDebug.ShowException(ex)
                                 result.SetAsCompleted(ex, False)
                             End Try
                         End Sub)
                Catch ex As Exception
                    PWDebug.ShowException(ex)
                    result.SetAsCompleted(ex, False)
                End Try
            End Sub)
    End Function

End Class
