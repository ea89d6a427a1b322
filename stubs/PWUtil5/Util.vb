' Stand-in for the host utility library's helpers (PWUtil5), written from the add-in's calls.

Public NotInheritable Class PWDebug

    Private Sub New()
    End Sub

    ''' <summary>Writes the entry into the calling method to the trace.</summary>
    Public Shared Sub TraceIn()
        Trace.WriteLine("-> " & CallerName())
    End Sub

    Public Shared Sub TraceOut(Optional ByVal result As Object = Nothing)
        Trace.WriteLine("<- " & CallerName() & If(result Is Nothing, "", " = " & result.ToString()))
    End Sub

    ''' <summary>Writes the exception to the trace and to standard error.</summary>
    Public Shared Sub ShowException(ByVal ex As Exception)
        Dim text As String = CallerName() & ": " & ex.ToString()
        Trace.WriteLine(text)
        Console.Error.WriteLine(text)
    End Sub

    Private Shared Function CallerName() As String
        Dim method As Reflection.MethodBase = New StackFrame(2).GetMethod()
        Return method.DeclaringType.Name & "." & method.Name
    End Function
End Class

Public NotInheritable Class clsGuid

    Private Sub New()
    End Sub

    ''' <summary>A new GUID as text, in braces unless braces is False.</summary>
    Public Shared Function GetGuid(Optional ByVal braces As Boolean = True) As String
        Return Guid.NewGuid().ToString(If(braces, "B", "D"))
    End Function
End Class

Public NotInheritable Class clsStringUtil

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the text before the first separator and leaves the text after it in str; without a
    ''' separator returns all of str and leaves "".
    ''' </summary>
    Public Shared Function NextString(ByRef str As String, ByVal separator As String) As String
        Dim result As String
        Dim pos As Integer = str.IndexOf(separator, StringComparison.Ordinal)

        If pos < 0 Then
            result = str
            str = ""
        Else
            result = str.Substring(0, pos)
            str = str.Substring(pos + separator.Length)
        End If
        Return result
    End Function
End Class

Public NotInheritable Class clsCheckbox

    Private Sub New()
    End Sub

    Public Shared Sub SetCheckbox(ByVal box As CheckBox, ByVal value As Boolean)
        box.Checked = value
    End Sub

    Public Shared Function GetCheckbox(ByVal box As CheckBox, ByVal checkedValue As Integer, ByVal uncheckedValue As Integer) As Integer
        Return If(box.Checked, checkedValue, uncheckedValue)
    End Function
End Class

''' <summary>Settings in the current user's registry, under root &amp; section.</summary>
Public NotInheritable Class clsRegistry

    Private Sub New()
    End Sub

    Public Shared Function GetSettingExt(ByVal root As String, ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(root & section)
            If regKey Is Nothing Then Return defaultValue
            Return CStr(regKey.GetValue(key, defaultValue))
        End Using
    End Function

    Public Shared Sub SaveSettingExt(ByVal root As String, ByVal section As String, ByVal key As String, ByVal value As String)
        Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(root & section)
            regKey.SetValue(key, value)
        End Using
    End Sub
End Class
