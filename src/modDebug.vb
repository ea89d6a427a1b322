' Routes debug text to two optional sinks: a late-bound trace object, created only when a window
' with a given title exists, and the host log in modGlobalVariables. ShowData is the common path.
' It runs Initialize on its first call, then forwards each message to whichever sinks exist.
' TraceIn and TraceOut read the caller's stack frame to write entry and exit lines and share
' m_StackDepth as an indentation level, so they belong in pairs around a method body. ShowExeption
' reports an exception to the host log and falls back to a message box.
Imports System.Reflection
Imports PWID
Imports PWUtil4

Module modDebug

    Public Const PROT_INFO As Integer = 0
    Public Const PROT_ERROR As Integer = 1
    Public Const PROT_TRACE As Integer = 2

    Private Declare Auto Function FindWindow Lib "user32" Alias "FindWindow" (ByVal lpClassName As Integer, ByVal lpWindowName As String) As Int32

    Private m_Name As String
    Private m_DebugClass As clsDebug
    Private m_TracObj As Object = Nothing
    Private m_Initialized As Boolean = False
    Private m_StackDepth As Integer = 0


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialize Debug
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub Initialize()
        Dim r As Integer

        If m_Initialized Then Exit Sub

        Dim myAssemb As [Assembly] = [Assembly].GetCallingAssembly()
        m_Name = myAssemb.FullName
        m_Name = clsStringUtil.NextString(m_Name, ",", "", False)

        m_DebugClass = New clsDebug
        ' The flag is set before the window lookup, so the lookup runs only once; if no window
        ' exists then, the trace object is never created later.
        m_Initialized = True

        ' Debug Trace Window
        ' connect if exists
        r = FindWindow(0, "SELBERO Debug Tracer")
        ' FindWindow returns zero when no top-level window has that title, leaving m_TracObj
        ' Nothing.
        If r = 0 Then Exit Sub

        'Late binding because without the engineering 
        'version of PACDiTools the clsDebugTrace is not shipped
        'and does not exists
        Try
            m_TracObj = CreateObject("FSDebugTrace.clsDebugTrace")
        Catch ex As Exception
            m_TracObj = Nothing
        End Try


        Exit Sub
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shows an exception
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub ShowExeption(ByVal exp As Exception)
        ' The outer Try swallows any failure, so reporting an exception never throws back into the
        ' caller.
        Try
            Dim ErrorInPWBampMsgBox As Boolean

            Dim st As StackFrame
            Dim mb As MethodBase

            ' Frame 1 is the method that called ShowExeption; its type and name label the report.
            st = New StackFrame(1)
            ErrorInPWBampMsgBox = True

            mb = st.GetMethod
            ' ShowData runs Initialize, so m_DebugClass exists before the log call below uses it.
            ShowData(PROT_ERROR, Space(m_StackDepth) & "ERROR: " & exp.Message)

            If modGlobalVariables.PWBOLog IsNot Nothing Then 'PWBOLog is possibly not initialized yet in case of calling this method on startup
                Try
                    modGlobalVariables.PWBOLog.Add(m_DebugClass, PACTwareEnumLogTyp.DEBUG_ERROR, "!!!!! Unhandled PACTware Exception !!!!" & vbCrLf & vbCrLf & "METHOD: " & mb.ReflectedType.Name & "->" & mb.Name & vbCrLf & "ERROR : " & exp.ToString)
                Catch
                    ' A log that throws on Add is treated like a missing one and triggers the
                    ' message box.
                    ErrorInPWBampMsgBox = False
                End Try
            Else
                ErrorInPWBampMsgBox = False
            End If

            ' The message box appears only when the host log is missing or rejected the entry.
            If ErrorInPWBampMsgBox = False Then
                MsgBox("!!!!! Unhandled PACTware Exception !!!!" & vbCrLf & vbCrLf & "METHOD: " & mb.ReflectedType.Name & "->" & mb.Name & vbCrLf & "ERROR : " & exp.ToString, MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Shows some data according to its type
    ''' </summary>
    ''' <param name="typ">INFO,ERROR,TRACE</param>
    ''' <param name="datastr">String to show</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub ShowData(ByVal typ As Integer, ByVal datastr As String)
        Dim LogTyp As PACTwareEnumLogTyp

        Initialize()

        Try
            If Not m_TracObj Is Nothing Then
                ' The message is indented by the current depth. A depth of 2 prefixes two spaces.
                m_TracObj.ShowData(m_Name, typ, Space(m_StackDepth) & datastr)
            End If
        Catch
            ' A trace object that fails once is dropped, so later calls skip it instead of failing
            ' again.
            m_TracObj = Nothing
        End Try

        If modGlobalVariables.PWBOLog IsNot Nothing Then
            Select Case typ
                Case PROT_ERROR
                    LogTyp = PACTwareEnumLogTyp.DEBUG_ERROR
                Case PROT_TRACE
                    LogTyp = PACTwareEnumLogTyp.DEBUG_TRACE
                Case PROT_INFO
                    LogTyp = PACTwareEnumLogTyp.DEBUG_INFO
                ' Unknown type codes are logged as info rather than rejected.
                Case Else
                    LogTyp = PACTwareEnumLogTyp.DEBUG_INFO
            End Select
            ' The host log gets the text without the indentation the trace object receives.
            modGlobalVariables.PWBOLog.Add(m_DebugClass, LogTyp, datastr)
        End If

    End Sub

    Public Sub TraceIn()
        Dim st As StackFrame
        Dim mb As MethodBase
        Try
            st = New StackFrame(1)
            mb = st.GetMethod
            ShowData(PROT_TRACE, "+" & mb.ReflectedType.Name & "->" & mb.Name)
            ' Depth rises after the entry line is written. With depth 0, "+A->M" has no indent and
            ' lines inside M get one space.
            m_StackDepth += 1
        Catch
        End Try
    End Sub
    Public Sub TraceOut(Optional ByVal debugtime As clsTimeMeasure = Nothing)
        Dim st As StackFrame
        Dim mb As MethodBase
        Dim trstr As String

        Try
            st = New StackFrame(1)
            ' Depth drops before the exit line, so "-A->M" lines up with its "+" line. The clamp
            ' keeps an unmatched TraceOut from passing a negative count to Space, which would
            ' throw.
            m_StackDepth -= 1
            If m_StackDepth < 0 Then
                m_StackDepth = 0
            End If
            mb = st.GetMethod
            trstr = mb.ReflectedType.Name & "->" & mb.Name
            If Not debugtime Is Nothing Then
                trstr = trstr & " (" & debugtime.ToString & ")"
            End If
            ShowData(PROT_TRACE, "-" & trstr)
        Catch
        End Try
    End Sub

End Module
