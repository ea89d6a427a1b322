' Stand-in for the tab control library that frmMonitorSettings uses, written from its designer's
' calls and built on WinForms' own tab control. Title is the tab's text and TextTips shows the
' pages' ToolTip; the other properties that the designer sets are kept.

Namespace Crownwood.DotNetMagic.Common

    Public Enum VisualStyle
        [Default]
    End Enum

End Namespace

Namespace Crownwood.DotNetMagic.Controls

    Public Enum OfficeStyle
        [Default]
    End Enum

    Public Class TabControl
        Inherits System.Windows.Forms.TabControl

        ''' <summary>
        ''' These are only stored and nothing here reads them, so, unlike in the library's control,
        ''' setting them changes neither tab dragging nor how the tabs look.
        ''' </summary>
        Public Property AllowDragReorder As Boolean
        Public Property MediaPlayerDockSides As Boolean
        Public Property OfficeDockSides As Boolean
        Public Property OfficeStyle As OfficeStyle
        Public Property ShowDropSelect As Boolean
        Public Property Style As Common.VisualStyle

        Public Property PositionTop As Boolean
            Get
                Return Alignment = System.Windows.Forms.TabAlignment.Top
            End Get
            Set(ByVal value As Boolean)
                Alignment = If(value, System.Windows.Forms.TabAlignment.Top, System.Windows.Forms.TabAlignment.Bottom)
            End Set
        End Property

        Public Property TextTips As Boolean
            Get
                Return ShowToolTips
            End Get
            Set(ByVal value As Boolean)
                ShowToolTips = value
            End Set
        End Property
    End Class

    Public Class TabPage
        Inherits System.Windows.Forms.TabPage

        ''' <summary>
        ''' These are only stored, so the tabs are never drawn in these colours, unlike in the
        ''' library.
        ''' </summary>
        Public Property InactiveBackColor As Color
        Public Property InactiveTextBackColor As Color
        Public Property InactiveTextColor As Color
        Public Property SelectBackColor As Color
        Public Property SelectTextBackColor As Color
        Public Property SelectTextColor As Color
        Public Property Selected As Boolean

        Public Property Title As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Property ToolTip As String
            Get
                Return ToolTipText
            End Get
            Set(ByVal value As String)
                ToolTipText = value
            End Set
        End Property
    End Class

End Namespace
