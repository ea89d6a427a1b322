' Declares shared string constants and one enum for use elsewhere in the assembly. The strings are
' a registry path, a file name, a settings subkey, class ID strings, and value names for filter,
' buffer and column settings. MESSAGE_CLASS gives each message kind an Integer code.
Option Explicit On
Option Strict On

Friend Module modGlobalConsts

    ''' <summary>
    ''' The trailing backslash lets subkey text be appended directly; CREGPATH below holds the same
    ''' string.
    ''' </summary>
    Public Const REG_PACTWARE As String = "Software\PACTware\PACTware 4.0\"

#Region "Constants for COM Classes"
    Public Const CREGPATH As String = REG_PACTWARE
    Public Const CWINDOWDEFAULT As String = "PACTWAREWNDPOS.DEF"
    ''' <summary>
    ''' This subkey ends in the same GUID string as CCLASSID_ADDIN, so a change to one should be
    ''' matched in the other.
    ''' </summary>
    Public Const CSETTINGS As String = "Settings\{F6B6122F-C519-435b-97BB-0A88F5E0FC44}"
    Public Const CCLASSID_DEBUG As String = "{BB6F4B39-B911-4bfa-9C1E-2ED259490283}"
    Public Const CCLASSID_ADDIN As String = "{F6B6122F-C519-435b-97BB-0A88F5E0FC44}"
    Public Const CCLASSID_CTRL_MONITOR As String = "{9D188F36-B1E5-410b-A9A1-FA683F5B9236}"

    'Registry variables for Filter values
    Public Const CRECREGEXSOURCE As String = "RecRegExSource"
    Public Const CRECREGEXDEST As String = "RecRegExDestination"
    Public Const CDISPREGEXSOURCE As String = "DispRegExSource"
    Public Const CDISPREGEXDEST As String = "DispRegExDest"
    ''' <summary>
    ''' The Rec and Disp value names each cover five message kinds, one for each MESSAGE_CLASS
    ''' member other than MSG_UNKNOWN.
    ''' </summary>
    Public Const CRECMSGDEBUG As String = "RecMsgDebug"
    Public Const CRECMSGTRACE As String = "RecMsgTrace"
    Public Const CRECMSGERROR As String = "RecMsgError"
    Public Const CRECMSGFDTCALL As String = "RecMsgFDTCall"
    Public Const CRECMSGCOMM As String = "RecMsgCom"
    Public Const CDISPMSGDEBUG As String = "DispMsgDebug"
    Public Const CDISPMSGTRACE As String = "DispMsgTrace"
    Public Const CDISPMSGERROR As String = "DispMsgError"
    Public Const CDISPMSGFDTCALL As String = "DispMsgFDTCall"
    Public Const CDISPMSGCOMM As String = "DispMsgCom"
    Public Const CRECREGEXMSGTEXT As String = "RecRegExMsgText"
    Public Const CDISPREGEXMSGTEXT As String = "DispRegExMsgText"
    Public Const CDISPTIMESTAMP As String = "DispFilterTimeStamp"
    Public Const CDISPSTARTDATE As String = "DispStartDate"
    Public Const CDISPSTARTTIME As String = "DispStartTime"
    Public Const CDISPENDDATE As String = "DispEndDate"
    Public Const CDISPENDTIME As String = "DispEndTime"

    'Buffer Size values
    Public Const CRECMAXLOGLEN As String = "RecMaxLogLen"

    'Column Name Suffixes
    Public Const CCOLUMNPREFIX As String = "Column"
    Public Const CCOLUMNWIDTHSUFFIX As String = "Width"
    Public Const CCOLUMNVISSUFFIX As String = "Visible"
    Public Const CCOLUMNINDEXSUFFIX As String = "Index"


#End Region

    ''' <summary>
    ''' MSG_UNKNOWN is 0, the default value of any variable of this type that has not been assigned.
    ''' </summary>
    Public Enum MESSAGE_CLASS As Integer
        MSG_UNKNOWN = 0
        MSG_DEBUG = 1
        MSG_TRACE = 2
        MSG_ERROR = 3
        MSG_FDTCALL = 4
        MSG_COM = 5
    End Enum

End Module
