' Stand-in for the grid control library used by ctrlMonitor, written from its calls:
' rows, columns, cell styles and sort glyphs of the grid.
Option Strict On

Namespace C1.Win.C1FlexGrid

    Friend Enum CellKind
        Data
        UserData
        Image
    End Enum

    Public Class Row
        Friend Grid As C1FlexGrid ' Nothing once removed
        Friend Index As Integer
        ''' <summary>
        ''' In this stub the field is Friend, so only AutoSizeRow sets it. In C1FlexGrid, Row.Height
        ''' is a public property that callers may set.
        ''' </summary>
        Friend Height As Integer = -1 ' -1: Rows.DefaultSize
        Friend IsSelected As Boolean
        Private m_Visible As Boolean = True
        Private m_Style As CellStyle
        ' Per CellKind, the values indexed by Column.Key, so they stay with a moved column.
        Private m_Cells As Object()() = New Object(2)() {}

        Friend Sub New(grid As C1FlexGrid, index As Integer)
            Me.Grid = grid
            Me.Index = index
        End Sub

        ' Current index in the grid (0 is the header row), -1 after removal.
        Public ReadOnly Property SafeIndex As Integer
            Get
                Return If(Grid Is Nothing, -1, Index)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                Grid?.Changed(True)
            End Set
        End Property

        ' Setting it changes the grid's selection and raises SelChange.
        Public Property Selected As Boolean
            Get
                Return IsSelected
            End Get
            Set(value As Boolean)
                If SetSelected(value) Then Grid?.OnSelChange()
            End Set
        End Property

        ' Nothing: the grid's Normal style.
        Public Property Style As CellStyle
            Get
                Return m_Style
            End Get
            Set(value As CellStyle)
                m_Style = value
                Grid?.Changed(False)
            End Set
        End Property

        ' Changes the state without an event; True when it changed. The header row is never selected.
        Friend Function SetSelected(value As Boolean) As Boolean
            value = value AndAlso Index > 0
            If value = IsSelected Then Return False
            IsSelected = value
            Return True
        End Function

        Friend Function GetValue(kind As CellKind, key As Integer) As Object
            Dim cells As Object() = m_Cells(kind)
            Return If(cells Is Nothing OrElse key >= cells.Length, Nothing, cells(key))
        End Function

        Friend Sub SetValue(kind As CellKind, key As Integer, value As Object)
            If m_Cells(kind) Is Nothing OrElse key >= m_Cells(kind).Length Then Array.Resize(m_Cells(kind), key + 1)
            m_Cells(kind)(key) = value
        End Sub

        Friend Sub ClearCells()
            m_Cells = New Object(2)() {}
        End Sub
    End Class

    ' All rows; row 0 is the fixed header row holding the column captions.
    Public Class RowCollection
        Private ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly List As New List(Of Row)
        Private m_DefaultSize As Integer = 17

        Friend Sub New(grid As C1FlexGrid)
            m_Grid = grid
            List.Add(New Row(grid, 0))
        End Sub

        ' Rows including the header; setting it drops rows from the end or appends empty ones (at least 1).
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(value As Integer)
                Dim selectionLost As Boolean = False
                For i As Integer = List.Count - 1 To Math.Max(1, value) Step -1
                    selectionLost = selectionLost Or List(i).IsSelected
                    List(i).Grid = Nothing
                    List.RemoveAt(i)
                Next
                While List.Count < value
                    List.Add(New Row(m_Grid, List.Count))
                End While
                m_Grid.Changed(True)
                If selectionLost Then m_Grid.OnSelChange()
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return List(index)
            End Get
        End Property

        Public Function Add() As Row
            Count = List.Count + 1
            Return List(List.Count - 1)
        End Function

        Public Sub Remove(index As Integer)
            If index < 1 OrElse index >= List.Count Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Dim r As Row = List(index)
            List.RemoveAt(index)
            r.Grid = Nothing
            Renumber(index)
            m_Grid.Changed(True)
            If r.IsSelected Then m_Grid.OnSelChange()
        End Sub

        ' A snapshot of the selected rows in grid order.
        Public ReadOnly Property Selected As ReadOnlyCollection(Of Row)
            Get
                Return List.FindAll(Function(r) r.IsSelected).AsReadOnly()
            End Get
        End Property

        ' Height of rows not sized by AutoSizeRow.
        Public Property DefaultSize As Integer
            Get
                Return m_DefaultSize
            End Get
            Set(value As Integer)
                m_DefaultSize = Math.Max(1, value)
                m_Grid.Changed(True)
            End Set
        End Property

        Friend Sub Renumber(first As Integer)
            For i As Integer = first To List.Count - 1
                List(i).Index = i
            Next
        End Sub
    End Class

    Public Class Column
        Private ReadOnly m_Grid As C1FlexGrid
        Friend ReadOnly Key As Integer ' slot of this column's values in every row; kept when moved
        Friend IndexValue As Integer
        ''' <summary>
        ''' Columns here start 100 pixels wide, and the setter turns -1 into 0. In C1FlexGrid a
        ''' Width of -1 means the column uses Cols.DefaultSize.
        ''' </summary>
        Private m_Width As Integer = 100
        Private m_Visible As Boolean = True
        Private m_Format As String = ""

        Friend Sub New(grid As C1FlexGrid, name As String, key As Integer)
            m_Grid = grid
            Me.Name = name
            Me.Key = key
            IndexValue = key
        End Sub

        ''' <summary>
        ''' Name is read-only in this stub and is only set from ColumnInfo. C1FlexGrid lets callers
        ''' set Column.Name.
        ''' </summary>
        Public ReadOnly Property Name As String

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(value As Integer)
                m_Width = Math.Max(0, value)
                m_Grid.Changed(False)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                m_Grid.Changed(False)
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return IndexValue
            End Get
        End Property

        ''' <summary>
        ''' Here SafeIndex keeps the last position even after setting ColumnInfo drops the column
        ''' from the grid. C1FlexGrid gives -1 for a column that has been removed.
        ''' </summary>
        Public ReadOnly Property SafeIndex As Integer
            Get
                Return IndexValue
            End Get
        End Property

        ' Direction of the last sort by this column; a header click switches it.
        Public Property Sort As SortFlags

        ' Format string for drawing formattable values such as dates; empty draws ToString().
        Public Property Format As String
            Get
                Return m_Format
            End Get
            Set(value As String)
                m_Format = If(value, "")
                m_Grid.Changed(False)
            End Set
        End Property

        ' The type of the column's values, from ColumnInfo.
        Public Property DataType As Type

        ' Moves the column to position newIndex; the columns between shift by one.
        Public Sub Move(newIndex As Integer)
            Dim list As List(Of Column) = m_Grid.Cols.List
            list.Remove(Me)
            list.Insert(Math.Max(0, Math.Min(newIndex, list.Count)), Me)
            For i As Integer = 0 To list.Count - 1
                list(i).IndexValue = i
            Next
            m_Grid.Changed(False)
        End Sub
    End Class

    Public Class ColumnCollection
        Friend ReadOnly List As New List(Of Column)

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Column
            Get
                Dim c As Column = List.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If c Is Nothing Then Throw New ArgumentException("No column named '" & name & "'.", NameOf(name))
                Return c
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
    End Class

    Public Class CellBorder
        Private ReadOnly m_Grid As C1FlexGrid
        Private m_Color As Color = SystemColors.ControlDark
        Private m_Direction As BorderDirEnum = BorderDirEnum.Both

        Friend Sub New(grid As C1FlexGrid)
            m_Grid = grid
        End Sub

        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                m_Color = value
                m_Grid.Changed(False)
            End Set
        End Property

        Public Property Direction As BorderDirEnum
            Get
                Return m_Direction
            End Get
            Set(value As BorderDirEnum)
                m_Direction = value
                m_Grid.Changed(False)
            End Set
        End Property
    End Class

    ' Colours and grid lines of a row; the grid reads them at every paint.
    Public Class CellStyle
        Private ReadOnly m_Grid As C1FlexGrid
        Private m_BackColor As Color = SystemColors.Window
        Private m_ForeColor As Color = SystemColors.WindowText

        Friend Sub New(grid As C1FlexGrid)
            m_Grid = grid
            Border = New CellBorder(grid)
        End Sub

        Public ReadOnly Property Border As CellBorder

        Public Property BackColor As Color
            Get
                Return m_BackColor
            End Get
            Set(value As Color)
                m_BackColor = value
                m_Grid.Changed(False)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return m_ForeColor
            End Get
            Set(value As Color)
                m_ForeColor = value
                m_Grid.Changed(False)
            End Set
        End Property
    End Class

    ' Named styles; Normal (data rows), Fixed (header row) and Highlight (selected rows) always exist.
    Public Class CellStyleCollection
        Private ReadOnly m_Grid As C1FlexGrid
        Private ReadOnly m_Styles As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(grid As C1FlexGrid)
            m_Grid = grid
            Normal = Add("Normal", Nothing)
            Fixed = Add("Fixed", Nothing)
            Fixed.BackColor = SystemColors.Control
            Fixed.ForeColor = SystemColors.ControlText
            Highlight = Add("Highlight", Nothing)
            Highlight.BackColor = SystemColors.Highlight
            Highlight.ForeColor = SystemColors.HighlightText
        End Sub

        ''' <summary>
        ''' Normal and Fixed are Friend in this stub, so callers outside it can't reach them. In
        ''' C1FlexGrid, Styles.Normal and Styles.Fixed are public like Highlight.
        ''' </summary>
        Friend ReadOnly Property Normal As CellStyle
        Friend ReadOnly Property Fixed As CellStyle
        Public ReadOnly Property Highlight As CellStyle

        ' The style of that name, or Nothing.
        Default Public ReadOnly Property Item(name As String) As CellStyle
            Get
                Dim s As CellStyle = Nothing
                m_Styles.TryGetValue(name, s)
                Return s
            End Get
        End Property

        Public Function Contains(name As String) As Boolean
            Return m_Styles.ContainsKey(name)
        End Function

        ' Adds, or replaces, a style holding a copy of basedOn's settings.
        Public Function Add(name As String, basedOn As CellStyle) As CellStyle
            Dim s As New CellStyle(m_Grid)
            If basedOn IsNot Nothing Then
                s.BackColor = basedOn.BackColor
                s.ForeColor = basedOn.ForeColor
                s.Border.Color = basedOn.Border.Color
                s.Border.Direction = basedOn.Border.Direction
            End If
            m_Styles(name) = s
            Return s
        End Function

        ' Applies StyleInfo text; a name not yet known starts as a copy of Normal.
        Friend Sub Load(text As String)
            For Each line As InfoLine In InfoLine.Parse(text)
                Dim s As CellStyle = If(Item(line.Name), Add(line.Name, Normal))
                For Each p As KeyValuePair(Of String, String) In line.Props
                    Select Case p.Key.ToLowerInvariant()
                        Case "backcolor" : s.BackColor = InfoLine.ParseColor(p.Value)
                        Case "forecolor" : s.ForeColor = InfoLine.ParseColor(p.Value)
                        Case "border.color" : s.Border.Color = InfoLine.ParseColor(p.Value)
                        Case "border.direction" : s.Border.Direction = DirectCast([Enum].Parse(GetType(BorderDirEnum), p.Value, True), BorderDirEnum)
                        Case Else : Throw New FormatException("Unknown style property '" & p.Key & "'.")
                    End Select
                Next
            Next
        End Sub
    End Class

    ' Small sort arrows, drawn on first use.
    Public Class GlyphCollection
        Private ReadOnly m_Images As New Dictionary(Of GlyphEnum, Image)

        Default Public ReadOnly Property Item(glyph As GlyphEnum) As Image
            Get
                Dim img As Image = Nothing
                If Not m_Images.TryGetValue(glyph, img) Then
                    Dim bmp As New Bitmap(9, 5)
                    For y As Integer = 0 To 4
                        For x As Integer = 4 - y To 4 + y
                            bmp.SetPixel(x, If(glyph = GlyphEnum.Ascending, y, 4 - y), SystemColors.ControlText)
                        Next
                    Next
                    img = bmp
                    m_Images(glyph) = img
                End If
                Return img
            End Get
        End Property
    End Class

End Namespace
