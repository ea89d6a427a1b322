' An about panel that, once base initialization succeeds, reads the add-in instance passed as
' Source and shows the file location of the assembly defining its type, its version and its name,
' and sets the window caption. Language changes are pushed into the add-in's language object and
' then reapplied through the control language helper. OK, Enter and Escape all request the window
' to unload.
Option Strict On
Option Explicit On

Public Class ctrlAbout

#Region "Locals"
    Private m_Source As clsAddin '- Referenz auf die Instanzdaten 
    Private m_Language As PWUtil5.clsControlLanguageHelper

#Region "Language"
    Public Sub SetLanguage()
        ' Needs OnInitialized to have run first, because m_Language is only created there.
        m_Language.Update()
    End Sub
#End Region 'Language
#End Region 'Locals

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region "Overrides"
    Protected Overrides Function OnInitialized() As Boolean
        Dim fRet As Boolean = False

        Try
            PWUtil5.PWDebug.TraceIn()

            ' If the base initialization fails, nothing is filled in and False is returned.
            If (MyBase.OnInitialized) Then
                m_Source = CType(Me.Source, clsAddin)
                m_Language = New PWUtil5.clsControlLanguageHelper(m_Source.MainLanguage, Me, Nothing)

                With Reflection.Assembly.GetAssembly(m_Source.GetType)
                    txtPath.Text = .Location
                    ToolTip.SetToolTip(txtPath, .Location)
                End With

                txtVersion.Text = m_Source.Version

                Dim sName As String = m_Source.Name
                lblTitle.Text = sName
                Wnd.BeginSetCaption(PWUtil5.clsGuid.GetGuid, sName & " Info")
                fRet = True
            End If

            PWUtil5.PWDebug.TraceOut()
        Catch ex As Exception
            ' Any exception is shown and fRet stays False, so a half-filled panel reports failure.
            PWUtil5.PWDebug.ShowException(ex)
        End Try

        Return (fRet)
    End Function
    Protected Overrides Function OnUnload() As Boolean
        Dim fRet As Boolean = False

        Try
            PWUtil5.PWDebug.TraceIn()

            If (MyBase.OnUnload) Then
                m_Source = Nothing
                fRet = True
            End If

            PWUtil5.PWDebug.TraceOut()
        Catch ex As Exception
            PWUtil5.PWDebug.ShowException(ex)
        End Try

        Return (fRet)
    End Function
    Protected Overrides Sub OnLanguage()
        Try
            PWUtil5.PWDebug.TraceIn()
            MyBase.OnLanguage()
            ' The LCID is set before SetLanguage so the helper's Update reads the new language.
            m_Source.MainLanguage.SetLanguageLcid(Me.Language)
            SetLanguage()
            PWUtil5.PWDebug.TraceOut()
        Catch ex As Exception
            PWUtil5.PWDebug.ShowException(ex)
        End Try
    End Sub
#End Region 'Overrides

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Wnd.BeginUnload(PWUtil5.clsGuid.GetGuid)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            PWUtil5.PWDebug.TraceIn()
            ' Both buttons map to btOK, so Enter and Escape close the window the same way;
            ' MyBase.OnLoad below still runs even if this fails.
            Me.ParentForm.AcceptButton = btOK
            Me.ParentForm.CancelButton = btOK
            PWUtil5.PWDebug.TraceOut()
        Catch ex As Exception
            PWUtil5.PWDebug.ShowException(ex)
        End Try
        MyBase.OnLoad(e)
    End Sub
End Class
