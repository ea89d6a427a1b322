' Stand-in for the host utility library's asynchronous call helpers (PWUtil5), written from the
' add-in's calls: each Begin call packs its arguments, runs the action on a worker thread, and the
' End call waits for the result or rethrows the exception that the action stored.

Public Class AsyncResult(Of T)
    Implements IAsyncResult

    Private ReadOnly m_Callback As AsyncCallback
    Private ReadOnly m_State As Object
    Private ReadOnly m_Done As New ManualResetEvent(False)
    Private m_CompletedSynchronously As Boolean
    Private m_Result As T
    Private m_Exception As Exception

    Public Sub New(ByVal callback As AsyncCallback, ByVal state As Object)
        m_Callback = callback
        m_State = state
    End Sub

    Public Sub SetAsCompleted(ByVal result As T, ByVal completedSynchronously As Boolean)
        m_Result = result
        Complete(completedSynchronously)
    End Sub

    ' Generic, so that SetAsCompleted(Nothing, ...) picks the result overload.
    Public Sub SetAsCompleted(Of TException As Exception)(ByVal exception As TException, ByVal completedSynchronously As Boolean)
        m_Exception = exception
        Complete(completedSynchronously)
    End Sub

    Private Sub Complete(ByVal completedSynchronously As Boolean)
        m_CompletedSynchronously = completedSynchronously
        m_Done.Set()
        If m_Callback IsNot Nothing Then m_Callback(Me)
    End Sub

    ''' <summary>Waits for completion, then returns the result or rethrows the stored exception.</summary>
    Public Function EndInvoke() As T
        m_Done.WaitOne()
        If m_Exception IsNot Nothing Then Throw m_Exception
        Return m_Result
    End Function

    Public ReadOnly Property AsyncState As Object Implements IAsyncResult.AsyncState
        Get
            Return m_State
        End Get
    End Property

    Public ReadOnly Property AsyncWaitHandle As WaitHandle Implements IAsyncResult.AsyncWaitHandle
        Get
            Return m_Done
        End Get
    End Property

    Public ReadOnly Property CompletedSynchronously As Boolean Implements IAsyncResult.CompletedSynchronously
        Get
            Return m_CompletedSynchronously
        End Get
    End Property

    Public ReadOnly Property IsCompleted As Boolean Implements IAsyncResult.IsCompleted
        Get
            Return m_Done.WaitOne(0)
        End Get
    End Property
End Class

Public Class ActionParameter
    Public ReadOnly Property AsyncResult As IAsyncResult

    ' id is not used by this stand-in.
    Public Sub New(ByVal asyncResult As IAsyncResult, ByVal id As String)
        Me.AsyncResult = asyncResult
    End Sub
End Class

Public Class ActionParameterResult1(Of T1)
    Inherits ActionParameter
    Public ReadOnly Property Result1 As T1

    Public Sub New(ByVal asyncResult As IAsyncResult, ByVal id As String, ByVal result1 As T1)
        MyBase.New(asyncResult, id)
        Me.Result1 = result1
    End Sub
End Class

Public Class ActionParameterResult2(Of T1, T2)
    Inherits ActionParameterResult1(Of T1)
    Public ReadOnly Property Result2 As T2

    Public Sub New(ByVal asyncResult As IAsyncResult, ByVal id As String, ByVal result1 As T1, ByVal result2 As T2)
        MyBase.New(asyncResult, id, result1)
        Me.Result2 = result2
    End Sub
End Class

Public NotInheritable Class AsyncResultFactory

    Private Sub New()
    End Sub

    ''' <summary>Runs action(params) on a worker thread and returns the parameters' async result.</summary>
    Public Shared Function StartAction(ByVal params As ActionParameter, ByVal action As WaitCallback) As IAsyncResult
        Dim worker As New Thread(Sub() action(params))
        worker.IsBackground = True
        worker.Start()
        Return params.AsyncResult
    End Function

    Public Shared Function EndAction(Of T)(ByVal asyncResult As IAsyncResult) As T
        Return DirectCast(asyncResult, AsyncResult(Of T)).EndInvoke()
    End Function

    Public Shared Function EndActionBool(ByVal asyncResult As IAsyncResult) As Boolean
        Return EndAction(Of Boolean)(asyncResult)
    End Function

    Public Shared Function EndActionString(ByVal asyncResult As IAsyncResult) As String
        Return EndAction(Of String)(asyncResult)
    End Function
End Class
