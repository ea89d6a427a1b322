' Stand-in for the grid control library used by ctrlMonitor, written from its calls:
' enumerations, event arguments and the text format of ColumnInfo and StyleInfo.
Option Strict On

Namespace C1.Win.C1FlexGrid

    ' Row: a click selects one row. ListBox: Ctrl+click toggles a row, Shift+click selects a range.
    Public Enum SelectionModeEnum
        Row
        ListBox
    End Enum

    Public Enum SortFlags
        None
        Ascending
        Descending
    End Enum

    ' Grid lines a cell draws: Vertical is its right edge, Horizontal its bottom edge.
    Public Enum BorderDirEnum
        Both
        Horizontal
        Vertical
        None
    End Enum

    Public Enum GlyphEnum
        Ascending
        Descending
    End Enum

    Public Class SortColEventArgs
        Inherits EventArgs

        Public Sub New(col As Integer)
            Me.Col = col
        End Sub

        Public ReadOnly Property Col As Integer
        ' True skips the grid's own sort.
        Public Property Cancel As Boolean
    End Class

    Public Delegate Sub SortColEventHandler(sender As Object, e As SortColEventArgs)

    Public Class RowColEventArgs
        Inherits EventArgs

        Public Sub New(row As Integer, col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
    End Class

    Public Delegate Sub RowColEventHandler(sender As Object, e As RowColEventArgs)

    ' One line of ColumnInfo or StyleInfo: "Name: Key=Value; Key=Value", e.g.
    ' "TimeStamp: Width=150; DataType=DateTime" or "MsgError: ForeColor=Red". Blank lines are skipped.
    Friend Class InfoLine
        Friend ReadOnly Name As String
        Friend ReadOnly Props As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Private Sub New(name As String)
            Me.Name = name
        End Sub

        Friend Shared Function Parse(text As String) As List(Of InfoLine)
            Dim result As New List(Of InfoLine)
            For Each line As String In If(text, "").Split({ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                If line.Trim().Length = 0 Then Continue For
                Dim colon As Integer = line.IndexOf(":"c)
                Dim info As New InfoLine(If(colon < 0, line, line.Substring(0, colon)).Trim())
                If info.Name.Length = 0 Then Throw New FormatException("Missing name in '" & line & "'.")
                If colon >= 0 Then
                    For Each part As String In line.Substring(colon + 1).Split(";"c)
                        If part.Trim().Length = 0 Then Continue For
                        Dim eq As Integer = part.IndexOf("="c)
                        If eq < 0 Then Throw New FormatException("Expected Key=Value in '" & line & "'.")
                        info.Props(part.Substring(0, eq).Trim()) = part.Substring(eq + 1).Trim()
                    Next
                End If
                result.Add(info)
            Next
            Return result
        End Function

        ' A known colour name (Red, Gray, WindowText ...) or #RRGGBB.
        Friend Shared Function ParseColor(text As String) As Color
            If text.StartsWith("#") Then Return Color.FromArgb(&HFF000000 Or Convert.ToInt32(text.Substring(1), 16))
            Dim c As Color = Color.FromName(text)
            If Not c.IsKnownColor Then Throw New FormatException("Unknown colour '" & text & "'.")
            Return c
        End Function
    End Class

End Namespace
