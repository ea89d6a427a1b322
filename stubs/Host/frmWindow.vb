' Stand-in for a window of the host frame application: it holds one add-in control, gives it its
' source, window and language, and unloads it when the window closes.

Public Class frmWindow
    Inherits Form
    Implements IPACTwareWindow

    Private ReadOnly m_Kernel As clsUIKernel
    Private ReadOnly m_Id As String
    Private m_Unloaded As Boolean

    Friend ReadOnly Content As ctrlPWBase

    Public Sub New(ByVal kernel As clsUIKernel, ByVal id As String, ByVal content As ctrlPWBase, ByVal source As Object, ByVal modal As Boolean)
        m_Kernel = kernel
        m_Id = id
        Me.Content = content
        If content.IPACTwareInfomation_Icon IsNot Nothing Then Icon = content.IPACTwareInfomation_Icon
        ClientSize = content.Size
        content.Dock = DockStyle.Fill
        Controls.Add(content)
        If modal Then
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterScreen
        End If
        content.Source = source
        content.Wnd = Me
        content.Language = kernel.Language
    End Sub

    Public ReadOnly Property Id As String Implements IPACTwareDescriptor.Id
        Get
            Return m_Id
        End Get
    End Property

    Public ReadOnly Property ObjectTyp As PACTwareEnumObjectTyp Implements IPACTwareDescriptor.ObjectTyp
        Get
            Return PACTwareEnumObjectTyp.Unknown
        End Get
    End Property

    ''' <summary>Unloads the control, then closes the window, on the main window's thread.</summary>
    Public Function BeginUnload(ByVal refid As String, Optional ByVal callback As AsyncCallback = Nothing, Optional ByVal state As Object = Nothing) As IAsyncResult Implements IPACTwareWindow.BeginUnload
        Dim result As New AsyncResult(Of Boolean)(callback, state)
        m_Kernel.OnUi(Sub()
                          Try
                              Dim unloaded As Boolean = UnloadContent()
                              Close()
                              result.SetAsCompleted(unloaded, False)
                          Catch ex As Exception
                              result.SetAsCompleted(ex, False)
                          End Try
                      End Sub)
        Return result
    End Function

    Public Function EndUnload(ByVal asyncResult As IAsyncResult) As Boolean Implements IPACTwareWindow.EndUnload
        Return AsyncResultFactory.EndActionBool(asyncResult)
    End Function

    Public Function BeginSetCaption(ByVal refid As String, ByVal caption As String, Optional ByVal callback As AsyncCallback = Nothing, Optional ByVal state As Object = Nothing) As IAsyncResult Implements IPACTwareWindow.BeginSetCaption
        Dim result As New AsyncResult(Of Boolean)(callback, state)
        m_Kernel.OnUi(Sub()
                          Text = caption
                          result.SetAsCompleted(True, False)
                      End Sub)
        Return result
    End Function

    Private Function UnloadContent() As Boolean
        If m_Unloaded Then Return True
        m_Unloaded = True
        Return Content.Unload()
    End Function

    ''' <summary>The close box unloads the control as BeginUnload does.</summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        UnloadContent()
        MyBase.OnFormClosing(e)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        m_Kernel.RemoveWindow(Me)
        MyBase.OnFormClosed(e)
    End Sub

End Class
