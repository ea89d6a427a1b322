Imports System.Threading

''' <summary>
''' One UI thread with a message loop for all tests, as the host's own; a test hands its UI work to it
''' and waits for what the program does there.
''' </summary>
Friend Module Ui

    Friend Const SETTINGSKEY As String = "Software\PACTware\PACTware 4.0\Settings\{F6B6122F-C519-435b-97BB-0A88F5E0FC44}"
    Private ReadOnly s_Lock As New Object
    Private s_Invoker As Form

    Private Function Invoker() As Form
        SyncLock s_Lock
            If s_Invoker Is Nothing Then
                Dim ready As New ManualResetEvent(False)
                Dim uiThread As New Thread(Sub()
                                               s_Invoker = New Form()
                                               s_Invoker.Handle.ToInt32()
                                               ready.Set()
                                               Application.Run()
                                           End Sub)
                uiThread.IsBackground = True
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
                ready.WaitOne()
            End If
            Return s_Invoker
        End SyncLock
    End Function

    Friend Function OnUi(Of T)(ByVal work As Func(Of T)) As T
        Return CType(Invoker().Invoke(work), T)
    End Function

    Friend Sub OnUi(ByVal work As Action)
        Invoker().Invoke(work)
    End Sub

    ''' <summary>Starts work on the UI thread without waiting, for work that opens a modal dialog.</summary>
    Friend Sub StartOnUi(ByVal work As Action)
        Invoker().BeginInvoke(work)
    End Sub

    Friend Sub WaitUntil(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim limit As Date = Now.AddSeconds(15)
        Do Until OnUi(condition)
            If Now > limit Then Throw New TimeoutException("waited for " & what)
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Waits for the open form of that type, as a user sees it appear.</summary>
    Friend Function WaitForForm(Of T As Form)() As T
        WaitUntil(Function() Application.OpenForms.OfType(Of T)().Any(Function(f) f.Visible), GetType(T).Name)
        Return OnUi(Function() Application.OpenForms.OfType(Of T)().First())
    End Function

    ''' <summary>The first control of that type and name inside parent.</summary>
    Friend Function Find(Of T As Control)(ByVal parent As Control, Optional ByVal name As String = Nothing) As T
        For Each child As Control In parent.Controls
            If TypeOf child Is T AndAlso (name Is Nothing OrElse child.Name = name) Then Return CType(child, T)
            Dim inner As T = Find(Of T)(child, name)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Module
