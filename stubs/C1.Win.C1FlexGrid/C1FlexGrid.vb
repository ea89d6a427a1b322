' Stand-in for the grid control library used by ctrlMonitor, written from its calls:
' the grid control: cells, drawing, scrolling, selection, sorting and column resizing.
Option Strict On

Namespace C1.Win.C1FlexGrid

    ' A grid with a fixed header row (row 0) over data rows drawn in their row style. Columns come
    ' from ColumnInfo, named styles from StyleInfo. Only vertical scrolling is offered.
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        ' Pixels on either side of a header cell's right edge that start a column resize.
        Private Const ResizeZone As Integer = 3

        Private Structure ColSpan
            Dim Col As Column
            Dim Left As Integer
            Dim Width As Integer
        End Structure

        Private ReadOnly m_VBar As New VScrollBar()
        Private m_ExtendLastCol As Boolean
        Private m_Initializing As Boolean
        Private m_LayoutDirty As Boolean = True
        Private m_TotalHeight As Integer
        Private m_ScrollY As Integer
        Private m_SettingScroll As Boolean
        Private m_MouseRow As Integer = -1
        ' Row of the last plain or Ctrl click; Shift+click selects from here.
        Private m_Anchor As Row
        Private m_ResizeCol As Column
        Private m_ResizeStartX As Integer
        Private m_ResizeStartWidth As Integer
        Private m_PressedCol As Column
        Private m_ColumnInfo As String = ""
        Private m_StyleInfo As String = ""

        Public Event SelChange As EventHandler
        Public Event BeforeSort As SortColEventHandler
        Public Event AfterResizeColumn As RowColEventHandler

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                     ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            Styles = New CellStyleCollection(Me)
            Cols = New ColumnCollection()
            Rows = New RowCollection(Me)
            m_VBar.Dock = DockStyle.Right
            m_VBar.Visible = False
            AddHandler m_VBar.ValueChanged, AddressOf VBar_ValueChanged
            Controls.Add(m_VBar)
        End Sub

        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public ReadOnly Property Styles As CellStyleCollection
        Public ReadOnly Property Glyphs As New GlyphCollection()
        ''' <summary>
        ''' This stub defaults to Row. C1FlexGrid starts at SelectionModeEnum.Default.
        ''' </summary>
        Public Property SelectionMode As SelectionModeEnum = SelectionModeEnum.Row

        ' Row under the mouse: 0 on the header, -1 where there is no row.
        Public ReadOnly Property MouseRow As Integer
            Get
                Return m_MouseRow
            End Get
        End Property

        ' Stretches the last visible column to the right edge.
        Public Property ExtendLastCol As Boolean
            Get
                Return m_ExtendLastCol
            End Get
            Set(value As Boolean)
                m_ExtendLastCol = value
                Changed(False)
            End Set
        End Property

        ' One line per column in display order, "Name: Width=70; DataType=DateTime" (see InfoLine).
        ' Setting it replaces all columns, empties every cell and puts the column names in row 0.
        Public Property ColumnInfo As String
            Get
                Return m_ColumnInfo
            End Get
            Set(value As String)
                Cols.List.Clear()
                For Each line As InfoLine In InfoLine.Parse(value)
                    Dim c As New Column(Me, line.Name, Cols.List.Count)
                    For Each p As KeyValuePair(Of String, String) In line.Props
                        Select Case p.Key.ToLowerInvariant()
                            Case "width" : c.Width = Integer.Parse(p.Value, CultureInfo.InvariantCulture)
                            Case "datatype" : c.DataType = System.Type.GetType("System." & p.Value, True)
                            Case Else : Throw New FormatException("Unknown column property '" & p.Key & "'.")
                        End Select
                    Next
                    Cols.List.Add(c)
                Next
                For Each r As Row In Rows.List
                    r.ClearCells()
                Next
                For Each c As Column In Cols.List
                    Rows.List(0).SetValue(CellKind.Data, c.Key, c.Name)
                Next
                m_ColumnInfo = value
                Changed(True)
            End Set
        End Property

        ' One line per style, "Name: BackColor=Window; ForeColor=Red; Border.Color=#C0C0C0; Border.Direction=Both".
        Public Property StyleInfo As String
            Get
                Return m_StyleInfo
            End Get
            Set(value As String)
                Styles.Load(value)
                m_StyleInfo = value
            End Set
        End Property

        Public Function GetData(row As Integer, col As Integer) As Object
            Return Rows(row).GetValue(CellKind.Data, Cols(col).Key)
        End Function

        Public Function GetData(row As Integer, col As String) As Object
            Return Rows(row).GetValue(CellKind.Data, Cols(col).Key)
        End Function

        Public Sub SetData(row As Integer, col As Integer, value As Object)
            StoreData(row, Cols(col), value)
        End Sub

        Public Sub SetData(row As Integer, col As String, value As Object)
            StoreData(row, Cols(col), value)
        End Sub

        Private Sub StoreData(row As Integer, c As Column, value As Object)
            ' The stub stores the value exactly as given and never applies the DataType read from
            ' ColumnInfo. C1FlexGrid's SetData converts the value to the column's DataType by
            ' default.
            Rows(row).SetValue(CellKind.Data, c.Key, value)
            Changed(False)
        End Sub

        Public Function GetUserData(row As Integer, col As Integer) As Object
            Return Rows(row).GetValue(CellKind.UserData, Cols(col).Key)
        End Function

        Public Function GetUserData(row As Integer, col As String) As Object
            Return Rows(row).GetValue(CellKind.UserData, Cols(col).Key)
        End Function

        Public Sub SetUserData(row As Integer, col As Integer, value As Object)
            Rows(row).SetValue(CellKind.UserData, Cols(col).Key, value)
        End Sub

        Public Sub SetUserData(row As Integer, col As String, value As Object)
            Rows(row).SetValue(CellKind.UserData, Cols(col).Key, value)
        End Sub

        ' An image drawn at the right of the cell; Nothing removes it.
        Public Sub SetCellImage(row As Integer, col As Integer, image As Image)
            Rows(row).SetValue(CellKind.Image, Cols(col).Key, image)
            Changed(False)
        End Sub

        ' Makes the row as high as its tallest multi-line text, at least Rows.DefaultSize.
        Public Sub AutoSizeRow(row As Integer)
            Dim r As Row = Rows(row)
            Dim h As Integer = -1
            For Each c As Column In Cols.List
                Dim text As String = CellText(r, c)
                If text.IndexOf(ControlChars.Lf) >= 0 Then h = Math.Max(h, TextRenderer.MeasureText(text, Font).Height + 4)
            Next
            r.Height = If(h < 0, -1, Math.Max(Rows.DefaultSize, h))
            Changed(True)
        End Sub

        Private Function CellText(r As Row, c As Column) As String
            Dim value As Object = r.GetValue(CellKind.Data, c.Key)
            If value Is Nothing Then Return ""
            Dim f As IFormattable = TryCast(value, IFormattable)
            If r.Index > 0 AndAlso f IsNot Nothing AndAlso c.Format.Length > 0 Then Return f.ToString(c.Format, CultureInfo.CurrentCulture)
            Return value.ToString()
        End Function

        ' Sorts the data rows with a comparer given Row objects; equal rows keep their order.
        Public Sub Sort(comparer As IComparer)
            SortRows(Function(a, b) comparer.Compare(a, b))
        End Sub

        ' Sorts a copy of the data rows, so each row's SafeIndex stays valid while the comparer
        ' runs, then puts them back in the new order.
        Private Sub SortRows(compare As Comparison(Of Row))
            Dim data As Row() = Rows.List.GetRange(1, Rows.List.Count - 1).ToArray()
            Array.Sort(data, Function(a, b)
                                 Dim result As Integer = compare(a, b)
                                 Return If(result <> 0, result, a.Index.CompareTo(b.Index))
                             End Function)
            Rows.List.RemoveRange(1, data.Length)
            Rows.List.AddRange(data)
            Rows.Renumber(1)
            Changed(True)
        End Sub

        ' A header click: BeforeSort, then, unless cancelled, a sort by the column's values, ascending first.
        Private Sub HeaderClick(c As Column)
            Dim e As New SortColEventArgs(c.Index)
            RaiseEvent BeforeSort(Me, e)
            If e.Cancel Then Return
            Dim order As SortFlags = If(c.Sort = SortFlags.Ascending, SortFlags.Descending, SortFlags.Ascending)
            For Each other As Column In Cols.List
                other.Sort = SortFlags.None
            Next
            c.Sort = order
            Dim sign As Integer = If(order = SortFlags.Descending, -1, 1)
            SortRows(Function(a, b) sign * CompareValues(a.GetValue(CellKind.Data, c.Key), b.GetValue(CellKind.Data, c.Key)))
        End Sub

        ' Empty cells first; values of one comparable type by their own order, others as text.
        Private Shared Function CompareValues(a As Object, b As Object) As Integer
            If a Is Nothing OrElse b Is Nothing Then Return If(a Is Nothing, If(b Is Nothing, 0, -1), 1)
            If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then Return DirectCast(a, IComparable).CompareTo(b)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture)
        End Function

        ' Called after every change: repaints, and with layout=True also recounts heights.
        Friend Sub Changed(layout As Boolean)
            If layout Then m_LayoutDirty = True
            If Not m_Initializing Then Invalidate()
        End Sub

        Private Function RowHeight(r As Row) As Integer
            Return If(r.Height < 0, Rows.DefaultSize, r.Height)
        End Function

        Private Function HeaderHeight() As Integer
            Return RowHeight(Rows.List(0))
        End Function

        Private Function ViewHeight() As Integer
            Return Math.Max(0, ClientSize.Height - HeaderHeight())
        End Function

        ' Sums the heights of the visible data rows and shows the scroll bar when they don't fit.
        Private Sub UpdateLayout()
            If Not m_LayoutDirty Then Return
            m_LayoutDirty = False
            Dim total As Integer = 0
            For i As Integer = 1 To Rows.List.Count - 1
                If Rows.List(i).Visible Then total += RowHeight(Rows.List(i))
            Next
            m_TotalHeight = total
            m_SettingScroll = True
            m_VBar.Visible = total > ViewHeight
            m_VBar.Minimum = 0
            m_VBar.Maximum = Math.Max(0, total - 1)
            m_VBar.LargeChange = Math.Max(1, ViewHeight)
            m_VBar.SmallChange = Rows.DefaultSize
            m_SettingScroll = False
            SetScroll(m_ScrollY)
        End Sub

        Private Sub SetScroll(y As Integer)
            y = Math.Max(0, Math.Min(y, m_TotalHeight - ViewHeight))
            If m_VBar.Visible AndAlso m_VBar.Value <> y Then
                m_SettingScroll = True
                m_VBar.Value = y
                m_SettingScroll = False
            End If
            If y <> m_ScrollY Then
                m_ScrollY = y
                Invalidate()
            End If
        End Sub

        Private Sub VBar_ValueChanged(sender As Object, e As EventArgs)
            If m_SettingScroll Then Return
            m_ScrollY = m_VBar.Value
            Invalidate()
        End Sub

        ' Left edge and drawn width of each visible column in display order.
        Private Function ColumnSpans() As List(Of ColSpan)
            Dim spans As New List(Of ColSpan)
            Dim x As Integer = 0
            For Each c As Column In Cols.List
                If Not c.Visible Then Continue For
                spans.Add(New ColSpan With {.Col = c, .Left = x, .Width = c.Width})
                x += c.Width
            Next
            Dim right As Integer = ClientSize.Width - If(m_VBar.Visible, m_VBar.Width, 0)
            If m_ExtendLastCol AndAlso spans.Count > 0 AndAlso x < right Then
                Dim last As ColSpan = spans(spans.Count - 1)
                last.Width += right - x
                spans(spans.Count - 1) = last
            End If
            Return spans
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            UpdateLayout()
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim spans As List(Of ColSpan) = ColumnSpans()
            Dim top As Integer = HeaderHeight
            Dim y As Integer = top - m_ScrollY
            For i As Integer = 1 To Rows.List.Count - 1
                Dim r As Row = Rows.List(i)
                If Not r.Visible Then Continue For
                Dim h As Integer = RowHeight(r)
                If y >= ClientSize.Height Then Exit For
                If y + h > top Then DrawRow(g, r, If(r.IsSelected, Styles.Highlight, If(r.Style, Styles.Normal)), y, h, spans)
                y += h
            Next
            ' The header is drawn last, over any row scrolled partly under it.
            DrawRow(g, Rows.List(0), Styles.Fixed, 0, top, spans)
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawRow(g As Graphics, r As Row, style As CellStyle, y As Integer, h As Integer, spans As List(Of ColSpan))
            Dim dir As BorderDirEnum = style.Border.Direction
            Using back As New SolidBrush(style.BackColor), pen As New Pen(style.Border.Color)
                For Each s As ColSpan In spans
                    Dim cell As New Rectangle(s.Left, y, s.Width, h)
                    g.FillRectangle(back, cell)
                    Dim textRect As New Rectangle(cell.X + 2, cell.Y + 1, cell.Width - 4, cell.Height - 2)
                    Dim img As Image = TryCast(r.GetValue(CellKind.Image, s.Col.Key), Image)
                    If img IsNot Nothing Then
                        g.DrawImage(img, cell.Right - img.Width - 4, y + (h - img.Height) \ 2, img.Width, img.Height)
                        textRect.Width -= img.Width + 4
                    End If
                    Dim text As String = CellText(r, s.Col)
                    Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPadding
                    If text.IndexOf(ControlChars.Lf) < 0 Then flags = flags Or TextFormatFlags.SingleLine Or TextFormatFlags.VerticalCenter
                    TextRenderer.DrawText(g, text, Font, textRect, style.ForeColor, flags)
                    If dir = BorderDirEnum.Both OrElse dir = BorderDirEnum.Vertical Then g.DrawLine(pen, cell.Right - 1, cell.Top, cell.Right - 1, cell.Bottom - 1)
                    If dir = BorderDirEnum.Both OrElse dir = BorderDirEnum.Horizontal Then g.DrawLine(pen, cell.Left, cell.Bottom - 1, cell.Right - 1, cell.Bottom - 1)
                Next
            End Using
        End Sub

        ' Scrolls the row fully into view; the grid has no horizontal scrolling, so col is not used.
        Public Sub ShowCell(row As Integer, col As Integer)
            ' This stub never scrolls sideways. C1FlexGrid also scrolls horizontally to bring col
            ' into view.
            UpdateLayout()
            If row < 1 OrElse row >= Rows.List.Count OrElse Not Rows.List(row).Visible Then Return
            Dim top As Integer = 0
            For i As Integer = 1 To row - 1
                If Rows.List(i).Visible Then top += RowHeight(Rows.List(i))
            Next
            Dim h As Integer = RowHeight(Rows.List(row))
            If top < m_ScrollY Then
                SetScroll(top)
            ElseIf top + h > m_ScrollY + ViewHeight Then
                SetScroll(top + h - ViewHeight)
            End If
        End Sub

        Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
            Changed(True)
            MyBase.OnClientSizeChanged(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            Changed(True)
        End Sub

        ' Row index at y: 0 on the header, -1 below the last row.
        Private Function RowAt(y As Integer) As Integer
            UpdateLayout()
            If y < 0 Then Return -1
            Dim top As Integer = HeaderHeight
            If y < top Then Return 0
            top -= m_ScrollY
            For i As Integer = 1 To Rows.List.Count - 1
                If Not Rows.List(i).Visible Then Continue For
                top += RowHeight(Rows.List(i))
                If y < top Then Return i
            Next
            Return -1
        End Function

        Private Function ColAt(x As Integer) As Column
            For Each s As ColSpan In ColumnSpans()
                If x >= s.Left AndAlso x < s.Left + s.Width Then Return s.Col
            Next
            Return Nothing
        End Function

        ' The header column whose right edge is within ResizeZone of the point, if any.
        Private Function EdgeAt(x As Integer, y As Integer, ByRef drawnWidth As Integer) As Column
            If y < 0 OrElse y >= HeaderHeight Then Return Nothing
            For Each s As ColSpan In ColumnSpans()
                If Math.Abs(x - (s.Left + s.Width)) <= ResizeZone Then
                    drawnWidth = s.Width
                    Return s.Col
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Here a mouse press only resizes, sorts or selects, and no key handling moves the
        ''' selection. C1FlexGrid by default also lets the user edit a clicked cell and moves the
        ''' selection with the arrow keys.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            m_MouseRow = RowAt(e.Y)
            If CanFocus AndAlso Not Focused Then Focus()
            If e.Button = MouseButtons.Left Then
                Dim width As Integer
                Dim edge As Column = EdgeAt(e.X, e.Y, width)
                If edge IsNot Nothing Then
                    m_ResizeCol = edge
                    m_ResizeStartX = e.X
                    m_ResizeStartWidth = width
                ElseIf m_MouseRow = 0 Then
                    m_PressedCol = ColAt(e.X)
                ElseIf m_MouseRow > 0 Then
                    ClickRow(Rows.List(m_MouseRow), ModifierKeys)
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If m_ResizeCol IsNot Nothing Then
                m_ResizeCol.Width = Math.Max(1, m_ResizeStartWidth + e.X - m_ResizeStartX)
            Else
                m_MouseRow = RowAt(e.Y)
                Cursor = If(EdgeAt(e.X, e.Y, 0) Is Nothing, Cursors.Default, Cursors.SizeWE)
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If m_ResizeCol IsNot Nothing Then
                Dim c As Column = m_ResizeCol
                m_ResizeCol = Nothing
                RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(0, c.Index))
            ElseIf m_PressedCol IsNot Nothing AndAlso RowAt(e.Y) = 0 AndAlso ColAt(e.X) Is m_PressedCol Then
                HeaderClick(m_PressedCol)
            End If
            m_PressedCol = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            UpdateLayout()
            SetScroll(m_ScrollY - e.Delta * 3 * Rows.DefaultSize \ 120)
            MyBase.OnMouseWheel(e)
        End Sub

        ' Selects as a click on r does: only r, or in ListBox mode with Ctrl toggles r and with
        ' Shift selects the visible rows from the anchor to r (Ctrl+Shift keeps the others).
        Private Sub ClickRow(r As Row, keys As Keys)
            Dim ctrl As Boolean = SelectionMode = SelectionModeEnum.ListBox AndAlso (keys And Keys.Control) = Keys.Control
            Dim shift As Boolean = SelectionMode = SelectionModeEnum.ListBox AndAlso (keys And Keys.Shift) = Keys.Shift AndAlso
                                   m_Anchor IsNot Nothing AndAlso m_Anchor.Grid Is Me
            Dim changed As Boolean = False
            If ctrl AndAlso Not shift Then
                changed = r.SetSelected(Not r.IsSelected)
            Else
                Dim first As Integer = If(shift, Math.Min(m_Anchor.Index, r.Index), r.Index)
                Dim last As Integer = If(shift, Math.Max(m_Anchor.Index, r.Index), r.Index)
                For i As Integer = 1 To Rows.List.Count - 1
                    Dim x As Row = Rows.List(i)
                    Dim inRange As Boolean = i >= first AndAlso i <= last AndAlso x.Visible
                    changed = x.SetSelected(inRange OrElse (ctrl AndAlso x.IsSelected)) Or changed
                Next
            End If
            If Not shift Then m_Anchor = r
            If changed Then OnSelChange()
        End Sub

        Friend Sub OnSelChange()
            Changed(False)
            RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
