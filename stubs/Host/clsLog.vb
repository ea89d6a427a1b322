' Stand-in for the host frame application's log: every entry so far, an event for each new one,
' and clearing. Entries are read as text, one a line: Typ;Source;Destination;Text.

Public Class clsLog
    Implements IPACTwareLog

    Private ReadOnly m_Entries As New List(Of PACTwareLogDescriptor)
    Private ReadOnly m_Objects As New Dictionary(Of String, clsHostObject)

    Public Event LogEvent As EventHandler(Of PACTwareEventLogDescriptorArgs) Implements IPACTwareLog.LogEvent
    Public Event ClearEvent As EventHandler(Of PACTwareEventActionBaseArgs) Implements IPACTwareLog.ClearEvent

    Public ReadOnly Property Collection As ReadOnlyCollection(Of PACTwareLogDescriptor) Implements IPACTwareLog.Collection
        Get
            SyncLock m_Entries
                Return New ReadOnlyCollection(Of PACTwareLogDescriptor)(m_Entries.ToArray())
            End SyncLock
        End Get
    End Property

    Public Function BeginClear(ByVal refid As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult Implements IPACTwareLog.BeginClear
        Dim result As New AsyncResult(Of Boolean)(callback, state)
        SyncLock m_Entries
            m_Entries.Clear()
        End SyncLock
        RaiseEvent ClearEvent(Me, New PACTwareEventActionBaseArgs())
        result.SetAsCompleted(True, False)
        Return result
    End Function

    ''' <summary>Adds each line of reader as an entry until the reader ends.</summary>
    Friend Sub ReadEntries(ByVal reader As IO.TextReader)
        Dim line As String = reader.ReadLine()
        Do While line IsNot Nothing
            AddEntry(line)
            line = reader.ReadLine()
        Loop
    End Sub

    ''' <summary>
    ''' Adds the entry "Typ;Source;Destination;Text" and raises LogEvent on the calling thread. Typ is
    ''' one of Debug, Info, Warning, Critical, Com; source and destination may be empty.
    ''' </summary>
    Friend Sub AddEntry(ByVal line As String)
        Dim fields As String() = line.Split(New Char() {";"c}, 4)
        Dim typ As PACTwareEnumLogTyp

        If fields.Length < 4 OrElse IsNumeric(fields(0)) OrElse Not [Enum].TryParse(fields(0).Trim(), True, typ) Then
            Console.Error.WriteLine("Not a log entry (Typ;Source;Destination;Text): " & line)
            Exit Sub
        End If
        Dim entry As New PACTwareLogDescriptor(typ, FindObject(fields(1)), FindObject(fields(2)), fields(3))
        SyncLock m_Entries
            m_Entries.Add(entry)
        End SyncLock
        RaiseEvent LogEvent(Me, New PACTwareEventLogDescriptorArgs(entry))
    End Sub

    ''' <summary>The host object of that name, made on first use; a name ending in [n] has object type n.</summary>
    Private Function FindObject(ByVal name As String) As IPACTwareDescriptor
        Dim found As clsHostObject = Nothing

        name = name.Trim()
        If name = "" Then Return Nothing
        SyncLock m_Objects
            If Not m_Objects.TryGetValue(name, found) Then
                Dim plainName As String = name
                Dim typ As Integer = 0
                Dim bracket As Integer = name.LastIndexOf("["c)
                If name.EndsWith("]") And bracket > 0 AndAlso Integer.TryParse(name.Substring(bracket + 1, name.Length - bracket - 2), typ) Then
                    plainName = name.Substring(0, bracket)
                End If
                found = New clsHostObject(plainName, CType(typ, PACTwareEnumObjectTyp))
                m_Objects(name) = found
            End If
        End SyncLock
        Return found
    End Function

End Class

''' <summary>An object of the host that log entries name as their source or destination.</summary>
Public Class clsHostObject
    Implements IPACTwareDescriptor, IPACTwareInfomation

    Private ReadOnly m_Id As String = clsGuid.GetGuid()
    Private ReadOnly m_Name As String
    Private ReadOnly m_ObjectTyp As PACTwareEnumObjectTyp

    Public Sub New(ByVal name As String, ByVal objectTyp As PACTwareEnumObjectTyp)
        m_Name = name
        m_ObjectTyp = objectTyp
    End Sub

    Public ReadOnly Property Id As String Implements IPACTwareDescriptor.Id
        Get
            Return m_Id
        End Get
    End Property

    Public ReadOnly Property ObjectTyp As PACTwareEnumObjectTyp Implements IPACTwareDescriptor.ObjectTyp
        Get
            Return m_ObjectTyp
        End Get
    End Property

    Public ReadOnly Property Name As String Implements IPACTwareInfomation.Name
        Get
            Return m_Name
        End Get
    End Property

    Public ReadOnly Property Icon As Drawing.Icon Implements IPACTwareInfomation.Icon
        Get
            Return Nothing
        End Get
    End Property

End Class
