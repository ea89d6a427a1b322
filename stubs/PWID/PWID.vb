' Stand-in for the host's interface definitions (PWID): the interfaces, enumerations, classes and
' event arguments that the add-in in src/ names, written from its calls. stubs/Host implements them.

Namespace PWID.Enumerations

    Public Enum PACTwareEnumObjectTyp
        Unknown = 0
        Addin = 1
    End Enum

    Public Enum PACTwareEnumAddinTyp
        Menu
    End Enum

    Public Enum PACTwareEnumMenuTyp
        MainMenu
        ContextMenu
    End Enum

    Public Enum PACTwareEnumUserinterfaceType
        Window
        Dialog
    End Enum

    Public Enum PACTwareEnumWindowDisplayTyp
        [Default]
        WPFDock
    End Enum

    Public Enum PACTwareEnumLogTyp
        Debug
        Info
        Warning
        Critical
        Com
    End Enum

End Namespace

Namespace PWID.Interfaces

    Public Interface IPACTwareDescriptor
        ReadOnly Property Id As String
        ReadOnly Property ObjectTyp As PACTwareEnumObjectTyp
    End Interface

    Public Interface IPACTwareInfomation
        ReadOnly Property Name As String
        ReadOnly Property Icon As Drawing.Icon
    End Interface

    Public Interface IPACTwareProjectNode
    End Interface

    Public Interface IPACTwareSystemInformation
        ''' <summary>The folder that holds the language files.</summary>
        ReadOnly Property LanguagePath As String
    End Interface

    Public Interface IPACTwareLog
        Event LogEvent As EventHandler(Of PACTwareEventLogDescriptorArgs)
        Event ClearEvent As EventHandler(Of PACTwareEventActionBaseArgs)
        ReadOnly Property Collection As ReadOnlyCollection(Of PACTwareLogDescriptor)
        Function BeginClear(ByVal refid As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
    End Interface

    Public Interface IPACTwareKernel
        ReadOnly Property Log As IPACTwareLog
    End Interface

    Public Interface IPACTwareWindow
        Inherits IPACTwareDescriptor
        Function BeginUnload(ByVal refid As String, Optional ByVal callback As AsyncCallback = Nothing, Optional ByVal state As Object = Nothing) As IAsyncResult
        Function EndUnload(ByVal asyncResult As IAsyncResult) As Boolean
        Function BeginSetCaption(ByVal refid As String, ByVal caption As String, Optional ByVal callback As AsyncCallback = Nothing, Optional ByVal state As Object = Nothing) As IAsyncResult
    End Interface

    Public Interface IPACTwareUIKernel
    End Interface

    Public Interface IPACTwareUIKernel2
        Inherits IPACTwareUIKernel
        Event InitialiseFinishedEvent As EventHandler(Of PACTwareEventBaseArgs)
        ReadOnly Property PACTwareKernel As IPACTwareKernel
        ReadOnly Property SystemInformation As IPACTwareSystemInformation
        ReadOnly Property WPFUiSupported As Boolean
        ReadOnly Property WindowCollection As ReadOnlyCollection(Of IPACTwareWindow)
        Function GetWindow(ByVal id As String) As IPACTwareWindow
        ''' <summary>Shows the control that source (an IPACTwareControlInformation) names for typ and typinfo.</summary>
        Function BeginShowWindow(ByVal id As String, ByVal source As Object, ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function BeginShowModalWindow(ByVal id As String, ByVal source As Object, ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal owner As IPACTwareWindow, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
    End Interface

    Public Interface IPACTwareControlInformation
        Function BeginGetUserInterfaceInfo(ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndGetUserInterfaceInfo(ByVal asyncResult As IAsyncResult) As PACTwareUserInterfaceInformation
    End Interface

    Public Interface IPACTwareAddinKernel
        ReadOnly Property AddinTyp As PACTwareEnumAddinTyp
        ReadOnly Property Language As Integer
        Event MenuChangedEvent As EventHandler(Of PACTwareEventMenuChangedArgs)
        Function BeginInitialise(ByVal kernel As IPACTwareUIKernel, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndInitialise(ByVal asyncResult As IAsyncResult) As Boolean
        Function BeginGetMenu(ByVal typ As PACTwareEnumMenuTyp, ByVal node As IPACTwareProjectNode, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndGetMenu(ByVal asyncResult As IAsyncResult) As ReadOnlyCollection(Of PACTwareMenuItem)
        Function BeginSetLanguage(ByVal languageid As Integer, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndSetLanguage(ByVal asyncResult As IAsyncResult) As Boolean
        Function BeginStartApplication(ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndStartApplication(ByVal asyncResult As IAsyncResult) As String
        Function BeginTerminateApplication(ByVal refid As String, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndTerminateApplication(ByVal asyncResult As IAsyncResult) As Boolean
        Function BeginUnload(ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
        Function EndUnload(ByVal asyncResult As IAsyncResult) As Boolean
    End Interface

End Namespace

Namespace PWID.Classes

    Public Class PACTwareLogDescriptor
        Public ReadOnly Property Source As IPACTwareDescriptor
        Public ReadOnly Property Destination As IPACTwareDescriptor
        Public ReadOnly Property Typ As PACTwareEnumLogTyp
        Public ReadOnly Property Description As String

        Public Sub New(ByVal typ As PACTwareEnumLogTyp, ByVal source As IPACTwareDescriptor, ByVal destination As IPACTwareDescriptor, ByVal description As String)
            Me.Typ = typ
            Me.Source = source
            Me.Destination = destination
            Me.Description = description
        End Sub
    End Class

    ''' <summary>
    ''' A menu entry. OpensWindow set: choosing it shows the window for UserInterfaceTyp and TypInfo
    ''' through the UI kernel; otherwise it goes to the add-in's BeginStartApplication.
    ''' </summary>
    Public Class PACTwareMenuItem
        Public ReadOnly Property OpensWindow As Boolean
        Public ReadOnly Property Text As String
        Public ReadOnly Property Checked As Boolean
        Public ReadOnly Property Enabled As Boolean
        Public ReadOnly Property UserInterfaceTyp As PACTwareEnumUserinterfaceType
        Public ReadOnly Property TypInfo As String

        ' icon and subItems are not used by this stand-in.
        Public Sub New(ByVal opensWindow As Boolean, ByVal text As String, ByVal checked As Boolean, ByVal enabled As Boolean, ByVal icon As Drawing.Icon, ByVal subItems As ReadOnlyCollection(Of PACTwareMenuItem), ByVal typ As PACTwareEnumUserinterfaceType, ByVal typinfo As String)
            Me.OpensWindow = opensWindow
            Me.Text = text
            Me.Checked = checked
            Me.Enabled = enabled
            UserInterfaceTyp = typ
            Me.TypInfo = typinfo
        End Sub
    End Class

    Public Class PACTwareUserInterfaceInformation
        ''' <summary>The class name of the control to show, in the source's assembly.</summary>
        Public ReadOnly Property ControlName As String

        ' displayTyp is not used by this stand-in, which shows no WPF windows.
        Public Sub New(Optional ByVal controlName As String = "", Optional ByVal displayTyp As PACTwareEnumWindowDisplayTyp = PACTwareEnumWindowDisplayTyp.Default)
            Me.ControlName = controlName
        End Sub
    End Class

End Namespace

Namespace PWID.EventArgs

    Public Class PACTwareEventBaseArgs
        Inherits System.EventArgs
    End Class

    Public Class PACTwareEventActionBaseArgs
        Inherits PACTwareEventBaseArgs
    End Class

    Public Class PACTwareEventLogDescriptorArgs
        Inherits PACTwareEventBaseArgs
        Public ReadOnly Property Log As PACTwareLogDescriptor

        Public Sub New(ByVal log As PACTwareLogDescriptor)
            Me.Log = log
        End Sub
    End Class

    Public Class PACTwareEventMenuChangedArgs
        Inherits PACTwareEventBaseArgs
        Public ReadOnly Property MenuTyp As PACTwareEnumMenuTyp

        ' node is not used by this stand-in.
        Public Sub New(ByVal menuTyp As PACTwareEnumMenuTyp, ByVal node As IPACTwareProjectNode)
            Me.MenuTyp = menuTyp
        End Sub
    End Class

End Namespace
