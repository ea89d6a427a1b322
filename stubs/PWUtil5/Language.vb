' Stand-in for the host utility library's language support (PWUtil5), written from the add-in's
' calls. A language's texts are read from the plain text file <prefix>_<LCID>.lng in the folder that
' the host's system information names:
'   [section]
'   key=text
' A text that no file holds is the default that the caller gives.

Public Class clsLanguage

    Private ReadOnly m_Folder As String
    Private ReadOnly m_FilePrefix As String
    Private m_SelectedLCID As Integer
    Private m_Texts As Dictionary(Of String, String)

    ''' <summary>
    ''' helpFile, languageAbbreviation and languageName describe the default language (lcid); they
    ''' are not used by this stand-in.
    ''' </summary>
    Public Sub New(ByVal systemInformation As IPACTwareSystemInformation, ByVal filePrefix As String, ByVal helpFile As String, ByVal languageAbbreviation As String, ByVal languageName As String, ByVal lcid As Integer)
        m_Folder = systemInformation.LanguagePath
        m_FilePrefix = filePrefix
        SetLanguageLcid(lcid, True)
    End Sub

    Public ReadOnly Property SelectedLCID As Integer
        Get
            Return m_SelectedLCID
        End Get
    End Property

    ''' <summary>Loads the texts of lcid, unless it is already selected and force is False.</summary>
    Public Sub SetLanguageLcid(ByVal lcid As Integer, Optional ByVal force As Boolean = False)
        If lcid = m_SelectedLCID And Not force Then Exit Sub

        Dim texts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim file As String = IO.Path.Combine(m_Folder, m_FilePrefix & "_" & lcid & ".lng")
        Dim section As String = ""

        If IO.File.Exists(file) Then
            For Each line As String In IO.File.ReadAllLines(file)
                If line.StartsWith("[") And line.TrimEnd().EndsWith("]") Then
                    section = line.Trim().Trim("["c, "]"c)
                ElseIf line.Contains("=") Then
                    Dim key As String = clsStringUtil.NextString(line, "=")
                    texts(section & "|" & key.Trim()) = line
                End If
            Next
        End If
        m_Texts = texts
        m_SelectedLCID = lcid
    End Sub

    Public Function GetString(ByVal section As String, ByVal key As String, ByVal defaultText As String) As String
        Dim text As String = Nothing
        If m_Texts.TryGetValue(section & "|" & key, text) Then Return text
        Return defaultText
    End Function
End Class

''' <summary>
''' Translates the texts of a form's or control's child controls, looked up under the root's type
''' name and each control's name; controls tagged "NOLANG" and text boxes keep their text.
''' </summary>
Public Class clsControlLanguageHelper
    Implements IDisposable

    Private m_Language As clsLanguage
    Private m_Root As Control
    Private m_ToolTip As ToolTip
    ' The designer's texts, the defaults of every later lookup.
    Private ReadOnly m_Defaults As New Dictionary(Of Control, String)
    Private ReadOnly m_ToolTipDefaults As New Dictionary(Of Control, String)

    Public Sub New(ByVal language As clsLanguage, ByVal root As Control, ByVal toolTip As ToolTip)
        m_Language = language
        m_Root = root
        m_ToolTip = toolTip
    End Sub

    Public Sub Update()
        UpdateChildren(m_Root)
    End Sub

    Private Sub UpdateChildren(ByVal parent As Control)
        For Each child As Control In parent.Controls
            If Not "NOLANG".Equals(child.Tag) And Not TypeOf child Is TextBoxBase Then
                If Not m_Defaults.ContainsKey(child) Then m_Defaults(child) = child.Text
                If m_Defaults(child) <> "" Then child.Text = GetString(child.Name, m_Defaults(child))
                If m_ToolTip IsNot Nothing Then
                    If Not m_ToolTipDefaults.ContainsKey(child) Then m_ToolTipDefaults(child) = m_ToolTip.GetToolTip(child)
                    If m_ToolTipDefaults(child) <> "" Then m_ToolTip.SetToolTip(child, GetString(child.Name & "ToolTip", m_ToolTipDefaults(child)))
                End If
            End If
            UpdateChildren(child)
        Next
    End Sub

    Public Function GetString(ByVal key As String, ByVal defaultText As String) As String
        Return m_Language.GetString(TypeName(m_Root), key, defaultText)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Language = Nothing
        m_Root = Nothing
        m_ToolTip = Nothing
    End Sub
End Class
