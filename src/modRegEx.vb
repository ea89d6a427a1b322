Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions

Friend Module modRegEx

    ''' <summary>
    ''' Any exception gives False, including a pattern of Nothing.
    ''' </summary>
    Public Function IsValidRegExPattern(ByVal pattern As String) As Boolean
        Dim re As Regex

        'Create a Regular Expression Object with this pattern and try it
        Try
            'If creation succeeds, return true,
            'If creation fails, return false
            re = New Regex(pattern)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The pattern is parsed again on every call. A bad pattern or an input of Nothing returns
    ''' False, the same as no match.
    ''' </summary>
    Public Function IsRegExMatch(ByVal pattern As String, ByVal input As String) As Boolean
        'purpose:  accept a reg exp pattern and input string
        'return whether the input matches the pattern
        'assumes that pattern is validated

        Try
            Dim re As Regex = New Regex(pattern)
            Return re.IsMatch(input)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
