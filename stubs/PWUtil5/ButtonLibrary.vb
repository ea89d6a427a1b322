' Stand-in for the host utility library's button library (PWUtil5.ButtonLibrary), written from the
' add-in's calls.

Namespace ButtonLibrary

    Public Class CommandButton
        Inherits Button
    End Class

    ''' <summary>
    ''' A bar that lines its controls up from the right edge, in the order they were added. A control
    ''' given a minimum width is stretched over the room left of the others when UseMaxLeftOffset is
    ''' set, up to its maximum width (0: none).
    ''' </summary>
    Public Class ButtonBar
        Inherits Panel

        Private Const CGAP As Integer = 6
        Private ReadOnly m_MinWidths As New Dictionary(Of Control, Integer)
        Private ReadOnly m_MaxWidths As New Dictionary(Of Control, Integer)
        Private m_UseMaxLeftOffset As Boolean

        Public Property UseMaxLeftOffset As Boolean
            Get
                Return m_UseMaxLeftOffset
            End Get
            Set(ByVal value As Boolean)
                m_UseMaxLeftOffset = value
                PerformLayout()
            End Set
        End Property

        Public Sub SetMinWidth(ByVal ctrl As Control, ByVal width As Integer)
            m_MinWidths(ctrl) = width
            PerformLayout()
        End Sub

        Public Sub SetMaxWidth(ByVal ctrl As Control, ByVal width As Integer)
            m_MaxWidths(ctrl) = width
            PerformLayout()
        End Sub

        Protected Overrides Sub OnLayout(ByVal levent As LayoutEventArgs)
            Dim right As Integer = ClientSize.Width - CGAP

            For Each ctrl As Control In Controls
                If Not ctrl.Visible Then Continue For
                Dim width As Integer = ctrl.Width
                If m_MinWidths.ContainsKey(ctrl) Then
                    width = m_MinWidths(ctrl)
                    If m_UseMaxLeftOffset Then width = Math.Max(width, right)
                    If m_MaxWidths.ContainsKey(ctrl) AndAlso m_MaxWidths(ctrl) > 0 Then width = Math.Min(width, m_MaxWidths(ctrl))
                End If
                ctrl.SetBounds(right - width, ctrl.Top, width, ctrl.Height)
                right -= width + CGAP
            Next
            MyBase.OnLayout(levent)
        End Sub
    End Class

End Namespace
