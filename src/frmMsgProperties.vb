''' <summary>
''' Shows the details of the message currently selected in a monitor control and lets the user step
''' to the previous or next message. The constructor stores the monitor and the language. OnLoad
''' then builds the language helper, loads the localized strings, collapses the filter panel and
''' fills the fields, in that order, because the later steps read those strings. Whenever the
''' monitor raises SelectionChanged, FillForm re-reads the selected entry, so the navigation buttons
''' only move the selection and rely on that event to refresh the form. While the panel is expanded,
''' the regular-expression editor's text is passed to the monitor as the filter for navigation and
''' for enabling the buttons.
''' </summary>
Friend Class frmMsgProperties
    Inherits PWUtil5.frmBaseForm

    '**********************************************************************
    '* Variables
    '**********************************************************************

    Private WithEvents m_Monitor As ctrlMonitor
    ''' <summary>
    ''' Stays Nothing until OnLoad, because the helper needs the finished form and its ToolTip.
    ''' </summary>
    Private m_Language As PWUtil5.clsControlLanguageHelper = Nothing
    Private m_MainLanguage As PWUtil5.clsLanguage = Nothing
    ''' <summary>
    ''' Starts True so that the SetExpanded(False) call in OnLoad gets past its guard and really
    ''' hides the panel and shrinks the form.
    ''' </summary>
    Private m_Expanded As Boolean = True

    ''' <summary>
    ''' Localized display names for the message classes, set by SetLanguage and read by FillForm.
    ''' </summary>
    Private m_MsgUnknown, _
            m_MsgDebug, _
            m_MsgTrace, _
            m_MsgError, _
            m_MsgFDTCall, _
            m_MsgCom As String
    ''' <summary>
    ''' Button captions that SetExpanded swaps when the panel is toggled.
    ''' </summary>
    Private m_Expand As String
    Private m_Collapse As String

    '**********************************************************************
    '* Constructor
    '**********************************************************************
    '*
    '* Name      : ctor
    '* Purpose   : Initialize object  
    '* Inputs    : I Monitor  : The monitor control that holds the messages
    '*           : I language : The language dictionary
    '* Requires  : -
    '* State     : not tested
    '* Return    : -
    '*
    '**********************************************************************

    Public Sub New(ByVal Monitor As ctrlMonitor, _
                            ByVal language As PWUtil5.clsLanguage)

        MyBase.New()

        ' Kept only until OnLoad, where the control language helper is built from it.
        m_MainLanguage = language

        '*
        '*    This call is required by the Win Form Designer.
        '*

        InitializeComponent()

        '*
        '*    Add initialization code after InitializeComponent
        '*

        Me.Font = New System.Drawing.Font(System.Windows.Forms.SystemInformation.MenuFont, System.Drawing.FontStyle.Regular)

        ' Assigning the WithEvents field attaches the SelectionChanged handler, so the form
        ' follows the monitor's selection from here on.
        m_Monitor = Monitor
    End Sub

    '**********************************************************************
    '* Methods
    '**********************************************************************
    '*
    '* Name       : SetLanguage
    '* Purpose    : Set the localized strings 
    '* Inputs      : -
    '* Required  : 
    '* State     : not tested
    '* Return    : -
    '*
    '**********************************************************************

    Private Sub SetLanguage()

        ' Refreshes the helper before any strings are read; each key is paired with built-in text.
        m_Language.Update()

        m_MsgUnknown = m_Language.GetString("MsgUnknown", "Unbekannt")
        m_MsgDebug = m_Language.GetString("MsgDebug", "Debug")
        m_MsgTrace = m_Language.GetString("MsgTrace", "Trace")
        m_MsgError = m_Language.GetString("MsgError", "Fehler")
        m_MsgFDTCall = m_Language.GetString("MsgFDTCall", "FDT-Aufruf")
        m_MsgCom = m_Language.GetString("MsgCom", "Komm-Ausgabe")

        m_Expand = m_Language.GetString("Expand", "Erweitern")
        m_Collapse = m_Language.GetString("Collapse", "Reduzieren")

    End Sub


    '**********************************************************************
    '* Methods
    '**********************************************************************
    '*
    '* Name       : FillForm
    '* Purpose    : Fill the form 
    '* Inputs     : -
    '* Required   : 
    '* State      : not tested
    '* Return     : -
    '*
    '**********************************************************************

    Private Sub FillForm()

        '*
        '* initialize form:
        '*

        Dim EntryNr As Integer
        Dim Source As String = ""
        Dim Destination As String = ""
        Dim TimeStamp As Date
        Dim MsgClass As modGlobalConsts.MESSAGE_CLASS
        Dim MsgText As String = ""

        ' The monitor fills the ByRef variables. When it returns False, no entry is available and
        ' every field is cleared instead.
        If m_Monitor.GetSelectedGridEntry(EntryNr, Source, Destination, TimeStamp, MsgClass, MsgText) Then

            Dim s As String

            txtSource.Text = Source
            txtDestination.Text = Destination

            ' Uses the monitor's own timestamp format so the text matches what the grid shows.
            txtTimeStamp.Text = Format(TimeStamp, m_Monitor.GetTimeStampFormat())

            ' Any class value not listed here shows the Unknown text.
            Select Case MsgClass
                Case modGlobalConsts.MESSAGE_CLASS.MSG_DEBUG : s = m_MsgDebug
                Case modGlobalConsts.MESSAGE_CLASS.MSG_TRACE : s = m_MsgTrace
                Case modGlobalConsts.MESSAGE_CLASS.MSG_ERROR : s = m_MsgError
                Case modGlobalConsts.MESSAGE_CLASS.MSG_FDTCALL : s = m_MsgFDTCall
                Case modGlobalConsts.MESSAGE_CLASS.MSG_COM : s = m_MsgCom
                Case Else : s = m_MsgUnknown
            End Select

            txtMsgClass.Text = s

            txtMsgText.Text = MsgText
        Else
            txtSource.Text = ""
            txtDestination.Text = ""
            txtTimeStamp.Text = ""
            txtMsgClass.Text = ""
            txtMsgText.Text = ""
        End If

        ' An empty filter is used while collapsed, so hidden editor text does not affect which
        ' neighbours count.
        Dim RegEx As String = ""
        If m_Expanded Then
            RegEx = CtrlRegExEditor1.Text
        End If

        ' Recomputed on every refresh, including when nothing is selected, so the buttons track
        ' the current position and filter.
        btNext.Enabled = m_Monitor.HasNextGridEntry(RegEx)
        btPrev.Enabled = m_Monitor.HasPreviousGridEntry(RegEx)

    End Sub

    Private Sub SetExpanded(ByVal Expanded As Boolean)
        ' The guard makes repeated calls do nothing, so the height is never changed twice. For
        ' example, with a 120-pixel panel a 400-pixel form expands to 520, and a second expand
        ' call leaves it at 520.
        If (Expanded And Not m_Expanded) Then
            pnlExpand.Visible = True
            Me.Height = Me.Height + pnlExpand.Height
            btExpand.Text = m_Collapse
            ' Image 1 goes with the Collapse caption and image 0 with Expand.
            btExpand.ImageIndex = 1
            m_Expanded = True
        ElseIf (Not Expanded And m_Expanded) Then
            pnlExpand.Visible = False
            Me.Height = Me.Height - pnlExpand.Height
            btExpand.Text = m_Expand
            btExpand.ImageIndex = 0
            m_Expanded = False
        End If
    End Sub

    '**********************************************************************
    '* Events
    '**********************************************************************
    '*
    '* Name       : btClose_Click
    '* Purpose    : 
    '* Inputs     : I eventSender 
    '*            : I eventArgs 
    '* Required   : 
    '* State      : not tested
    '* Return     : -
    '*
    '**********************************************************************

    Private Sub btClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    '**********************************************************************
    '*
    '* Name       : btPrev_Click
    '* Purpose    : 
    '* Inputs     : I eventSender 
    '*            : I eventArgs 
    '* Required   : 
    '* State      : not tested
    '* Return     : -
    '*
    '**********************************************************************

    Private Sub btPrev_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btPrev.Click, btNext.Click

        ' Any runtime error from the navigation calls is skipped, and the form is not refreshed
        ' here.
        On Error Resume Next

        Dim RegEx As String = ""
        If m_Expanded Then
            RegEx = CtrlRegExEditor1.Text
        End If

        ' One handler serves both buttons, and the sender decides the direction.
        If eventSender Is btNext Then
            ' Moving the selection makes the monitor raise SelectionChanged, which in turn calls
            ' FillForm.
            m_Monitor.GotoNextGridEntry(RegEx)
        Else
            m_Monitor.GotoPreviousGridEntry(RegEx)
        End If

        'FillForm() wird selbständig über einen Event aufgerufen
    End Sub

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA1811:AvoidUncalledPrivateCode")> _
    Private Sub btExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpand.Click
        SetExpanded(Not m_Expanded)
    End Sub

    '**********************************************************************
    '* 
    '* Name       : Load
    '* Purpose    : Initialize object's data 
    '* Inputs     : I e : 
    '* Required   : 
    '* State      : not tested
    '* Return     : -
    ' *
    '**********************************************************************

    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            PWUtil5.PWDebug.TraceIn()

            ' Built here rather than in the constructor because it needs the form's controls and
            ' the ToolTip.
            m_Language = New PWUtil5.clsControlLanguageHelper(m_MainLanguage, Me, ToolTip)

            SetLanguage()
            ' Must follow SetLanguage, because it sets the button caption from m_Expand.
            SetExpanded(False)
            '*
            '* initialize form:
            '*
            FillForm()

            PWUtil5.PWDebug.TraceOut(Nothing)

        Catch ex As System.Exception
            ' Exceptions are shown to the user, and the base OnLoad below still runs because it
            ' sits outside the Try.
            PWUtil5.PWDebug.ShowException(ex)
        End Try

        MyBase.OnLoad(e)
    End Sub

    Private Sub m_Monitor_SelectionChanged(ByVal newRowIndex As Integer, ByVal manyRowsSelected As Boolean) Handles m_Monitor.SelectionChanged

        ' The row index and multi-selection flag are not used. FillForm asks the monitor for the
        ' selected entry itself.
        FillForm()
    End Sub
End Class
